Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(PrintPreviewForm))
        Dim DataGridViewCellStyle35 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me._helpTips = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdSendEmail = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.FlexAllegati = New UC_FLEXGRID.UC_DataGridView()
        Me.txtCopie = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.PanelScrolling = New System.Windows.Forms.Panel()
        Me.PB_Stampa = New System.Windows.Forms.PictureBox()
        Me.FlexStampa = New UC_FLEXGRID.UC_DataGridView()
        Me.btnPageSetup = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.frameOption = New System.Windows.Forms.Panel()
        Me.cmbPrinter = New System.Windows.Forms.ComboBox()
        Me.lblPrinter_FT = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        CType(Me.FlexAllegati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelScrolling.SuspendLayout()
        CType(Me.PB_Stampa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlexStampa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSendEmail
        '
        Me.cmdSendEmail.BackColor = System.Drawing.Color.White
        Me.cmdSendEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSendEmail.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSendEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSendEmail.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSendEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendEmail.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(477304)), System.Drawing.Image)
        Me.cmdSendEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSendEmail.Location = New System.Drawing.Point(90, 7)
        Me.cmdSendEmail.Name = Resources2.StringTable.GetString2(477344)
        Me.cmdSendEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSendEmail.Size = New System.Drawing.Size(76, 37)
        Me.cmdSendEmail.TabIndex = 1
        Me.cmdSendEmail.Text = Resources2.StringTable.GetString2(926726)
        Me.cmdSendEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._helpTips.SetToolTip(Me.cmdSendEmail, Resources2.StringTable.GetString2(477388))
        Me.cmdSendEmail.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(41910)), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(232, 7)
        Me.cmdPrint.Name = Resources2.StringTable.GetString2(41942)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(40, 37)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.TabStop = False
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._helpTips.SetToolTip(Me.cmdPrint, Resources2.StringTable.GetString2(53262))
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'FlexAllegati
        '
        Me.FlexAllegati.AllowUserToAddRows = False
        Me.FlexAllegati.AllowUserToDeleteRows = False
        Me.FlexAllegati.AllowUserToResizeColumns = False
        Me.FlexAllegati.AllowUserToResizeRows = False
        Me.FlexAllegati.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAllegati.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexAllegati.CausesValidation = False
        Me.FlexAllegati.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexAllegati.ClipSeparators = ""
        Me.FlexAllegati.ColSel = 0
        Me.FlexAllegati.ColumCount = 0
        Me.FlexAllegati.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexAllegati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexAllegati.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexAllegati.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexAllegati.EnableHeadersVisualStyles = False
        Me.FlexAllegati.ExtendLastCol = False
        Me.FlexAllegati.FixedCols = 0
        Me.FlexAllegati.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAllegati.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexAllegati.IsNewTable = False
        Me.FlexAllegati.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexAllegati.LeftCol = 0
        Me.FlexAllegati.Location = New System.Drawing.Point(657, 90)
        Me.FlexAllegati.Name = Resources2.StringTable.GetString2(926744)
        Me.FlexAllegati.NextCurrentCol = -1
        Me.FlexAllegati.NextCurrentRow = -1
        Me.FlexAllegati.OnEnterGoNextCol = True
        Me.FlexAllegati.Row = 0
        Me.FlexAllegati.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle35.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexAllegati.RowHeadersDefaultCellStyle = DataGridViewCellStyle35
        Me.FlexAllegati.RowHeadersVisible = False
        Me.FlexAllegati.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexAllegati.RowSel = 0
        Me.FlexAllegati.ScrollTrack = True
        Me.FlexAllegati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexAllegati.SetGridStyle = 7
        Me.FlexAllegati.ShowCellToolTips = False
        Me.FlexAllegati.Size = New System.Drawing.Size(97, 57)
        Me.FlexAllegati.StandardTab = True
        Me.FlexAllegati.StopPaint = False
        Me.FlexAllegati.TabIndex = 7
        Me.FlexAllegati.Visible = False
        '
        'txtCopie
        '
        Me.txtCopie.AllowNegative = False
        Me.txtCopie.AutoTab = False
        Me.txtCopie.BorderColor = System.Drawing.Color.Black
        Me.txtCopie.BP = False
        Me.txtCopie.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCopie.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCopie.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCopie.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCopie.CtlEnabled = True
        Me.txtCopie.DecimalPlaces = 0
        Me.txtCopie.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCopie.ErrorBeep = False
        Me.txtCopie.Flash = False
        Me.txtCopie.InputType = mrTextbox.mrTextbox._IType.NoSet
        Me.txtCopie.IsTextToBeSelected = False
        Me.txtCopie.Location = New System.Drawing.Point(841, 20)
        Me.txtCopie.MaxLength = 50
        Me.txtCopie.MaxNumber = CType(0, Long)
        Me.txtCopie.MinNumber = CType(0, Long)
        Me.txtCopie.mrAlignment = mrTextbox.mrTextbox._Alignment.MRTXT_LEFT
        Me.txtCopie.mrAppearance = mrTextbox.mrTextbox._Appearance.FLAT
        Me.txtCopie.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.BOXED
        Me.txtCopie.mrTextType = mrTextbox.mrTextbox._MRTextType.Text
        Me.txtCopie.Name = Resources2.StringTable.GetString2(926772)
        Me.txtCopie.NegativeAllowed = False
        Me.txtCopie.NumericEmptyIsNotZero = False
        Me.txtCopie.Range = False
        Me.txtCopie.RangeMax = 0.0R
        Me.txtCopie.RangeMin = 0.0R
        Me.txtCopie.ShortcutsEnabled = False
        Me.txtCopie.Size = New System.Drawing.Size(22, 20)
        Me.txtCopie.TabIndex = 9
        Me.txtCopie.TriangleColor = mrTextbox.mrTextbox._TriColor.DarkBlue
        Me.txtCopie.TriPosition = mrTextbox.mrTextbox._TriPos.Br
        Me.txtCopie.ValidCharaters = ""
        Me.txtCopie.WhatType = mrTextbox.mrTextbox._MRWhatType.NoSet
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(805, 26)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = Resources2.StringTable.GetString2(926792)
        '
        'PanelScrolling
        '
        Me.PanelScrolling.AutoScroll = True
        Me.PanelScrolling.AutoSize = True
        Me.PanelScrolling.BackColor = System.Drawing.Color.White
        Me.PanelScrolling.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelScrolling.Controls.Add(Me.PB_Stampa)
        Me.PanelScrolling.Controls.Add(Me.FlexStampa)
        Me.PanelScrolling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScrolling.Location = New System.Drawing.Point(0, 0)
        Me.PanelScrolling.Name = Resources2.StringTable.GetString2(926808)
        Me.PanelScrolling.Size = New System.Drawing.Size(876, 544)
        Me.PanelScrolling.TabIndex = 11
        '
        'PB_Stampa
        '
        Me.PB_Stampa.BackColor = System.Drawing.Color.White
        Me.PB_Stampa.Location = New System.Drawing.Point(3, 53)
        Me.PB_Stampa.Name = Resources2.StringTable.GetString2(926840)
        Me.PB_Stampa.Size = New System.Drawing.Size(400, 341)
        Me.PB_Stampa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PB_Stampa.TabIndex = 11
        Me.PB_Stampa.TabStop = False
        '
        'FlexStampa
        '
        Me.FlexStampa.AllowUserToAddRows = False
        Me.FlexStampa.AllowUserToDeleteRows = False
        Me.FlexStampa.AllowUserToResizeColumns = False
        Me.FlexStampa.AllowUserToResizeRows = False
        Me.FlexStampa.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexStampa.BackgroundColor = System.Drawing.Color.White
        Me.FlexStampa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FlexStampa.CausesValidation = False
        Me.FlexStampa.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.FlexStampa.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexStampa.ClipSeparators = ""
        Me.FlexStampa.ColSel = 0
        Me.FlexStampa.ColumCount = 0
        Me.FlexStampa.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle36.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexStampa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.FlexStampa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlexStampa.DecimalSeparator = Resources2.StringTable.GetString2(584)
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle37.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexStampa.DefaultCellStyle = DataGridViewCellStyle37
        Me.FlexStampa.Dock = System.Windows.Forms.DockStyle.Left
        Me.FlexStampa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.FlexStampa.EnableHeadersVisualStyles = False
        Me.FlexStampa.ExtendLastCol = False
        Me.FlexStampa.FixedCols = 0
        Me.FlexStampa.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexStampa.GrigliaColor = System.Drawing.Color.White
        Me.FlexStampa.IsNewTable = False
        Me.FlexStampa.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexStampa.LeftCol = 0
        Me.FlexStampa.Location = New System.Drawing.Point(0, 0)
        Me.FlexStampa.Name = Resources2.StringTable.GetString2(926862)
        Me.FlexStampa.NextCurrentCol = -1
        Me.FlexStampa.NextCurrentRow = -1
        Me.FlexStampa.OnEnterGoNextCol = True
        Me.FlexStampa.ReadOnly = True
        Me.FlexStampa.Row = 0
        Me.FlexStampa.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle38.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle38.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle38.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexStampa.RowHeadersDefaultCellStyle = DataGridViewCellStyle38
        Me.FlexStampa.RowHeadersVisible = False
        Me.FlexStampa.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexStampa.RowSel = 0
        Me.FlexStampa.ScrollTrack = True
        Me.FlexStampa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexStampa.SetGridStyle = 0
        Me.FlexStampa.ShowCellToolTips = False
        Me.FlexStampa.Size = New System.Drawing.Size(226, 542)
        Me.FlexStampa.StandardTab = True
        Me.FlexStampa.StopPaint = False
        Me.FlexStampa.TabIndex = 10
        '
        'btnPageSetup
        '
        Me.btnPageSetup.AccessibleDescription = Resources2.StringTable.GetString2(926886)
        Me.btnPageSetup.AccessibleName = Resources2.StringTable.GetString2(926948)
        Me.btnPageSetup.BackColor = System.Drawing.Color.White
        Me.btnPageSetup.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnPageSetup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPageSetup.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPageSetup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPageSetup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPageSetup.Location = New System.Drawing.Point(656, 7)
        Me.btnPageSetup.Name = Resources2.StringTable.GetString2(926986)
        Me.btnPageSetup.Size = New System.Drawing.Size(83, 37)
        Me.btnPageSetup.TabIndex = 8
        Me.btnPageSetup.Text = Resources2.StringTable.GetString2(927014)
        Me.btnPageSetup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPageSetup.UseVisualStyleBackColor = False
        Me.btnPageSetup.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(3, 7)
        Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(69, 37)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(52848)), System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(181, 7)
        Me.PdfButton.Name = Resources2.StringTable.GetString2(52876)
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(40, 37)
        Me.PdfButton.TabIndex = 1
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'frameOption
        '
        Me.frameOption.BackColor = System.Drawing.Color.Gray
        Me.frameOption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.frameOption.Controls.Add(Me.cmbPrinter)
        Me.frameOption.Controls.Add(Me.lblPrinter_FT)
        Me.frameOption.Controls.Add(Me.txtCopie)
        Me.frameOption.Controls.Add(Me.cmdExit)
        Me.frameOption.Controls.Add(Me.Label1)
        Me.frameOption.Controls.Add(Me.btnPageSetup)
        Me.frameOption.Controls.Add(Me.cmdSendEmail)
        Me.frameOption.Controls.Add(Me.PdfButton)
        Me.frameOption.Controls.Add(Me.cmdPrint)
        Me.frameOption.Dock = System.Windows.Forms.DockStyle.Top
        Me.frameOption.Location = New System.Drawing.Point(0, 0)
        Me.frameOption.Name = Resources2.StringTable.GetString2(477486)
        Me.frameOption.Size = New System.Drawing.Size(876, 50)
        Me.frameOption.TabIndex = 1
        '
        'cmbPrinter
        '
        Me.cmbPrinter.BackColor = System.Drawing.Color.White
        Me.cmbPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinter.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(167270), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPrinter.ForeColor = System.Drawing.Color.Black
        Me.cmbPrinter.Location = New System.Drawing.Point(284, 20)
        Me.cmbPrinter.Name = Resources2.StringTable.GetString2(927042)
        Me.cmbPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPrinter.Size = New System.Drawing.Size(250, 21)
        Me.cmbPrinter.TabIndex = 106
        '
        'lblPrinter_FT
        '
        Me.lblPrinter_FT.BackColor = System.Drawing.Color.Transparent
        Me.lblPrinter_FT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrinter_FT.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinter_FT.ForeColor = System.Drawing.Color.White
        Me.lblPrinter_FT.Location = New System.Drawing.Point(278, 2)
        Me.lblPrinter_FT.Name = Resources2.StringTable.GetString2(927066)
        Me.lblPrinter_FT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrinter_FT.Size = New System.Drawing.Size(65, 16)
        Me.lblPrinter_FT.TabIndex = 107
        Me.lblPrinter_FT.Text = Resources2.StringTable.GetString2(63850)
        Me.lblPrinter_FT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(876, 544)
        Me.Controls.Add(Me.FlexAllegati)
        Me.Controls.Add(Me.frameOption)
        Me.Controls.Add(Me.PanelScrolling)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(927096)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(927126)
        CType(Me.FlexAllegati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelScrolling.ResumeLayout(False)
        Me.PanelScrolling.PerformLayout()
        CType(Me.PB_Stampa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlexStampa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameOption.ResumeLayout(False)
        Me.frameOption.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
