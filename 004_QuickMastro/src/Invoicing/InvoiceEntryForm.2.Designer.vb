Namespace Invoicing
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.HelpHints = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdContabilizza = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdApplica = New System.Windows.Forms.Button()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.chkTotale = New System.Windows.Forms.CheckBox()
		Me.txtTotale = New mrTextbox.mrTextbox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.FlexScadenze = New UC_FLEXGRID.UC_DataGridView()
		Me.chkQualsiasiConto = New System.Windows.Forms.CheckBox()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.txtGiorniRate = New mrTextbox.mrTextbox()
		Me.chkFineMese = New System.Windows.Forms.CheckBox()
		Me.chkRateNN = New System.Windows.Forms.CheckBox()
		Me.chkRate4 = New System.Windows.Forms.CheckBox()
		Me.chkRate3 = New System.Windows.Forms.CheckBox()
		Me.chkRate2 = New System.Windows.Forms.CheckBox()
		Me.txtRateUguali = New mrTextbox.mrTextbox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.chkFatNC = New System.Windows.Forms.CheckBox()
		Me.txtDescrizione = New mrTextbox.mrTextbox()
		Me.txtDeskCassa = New mrTextbox.mrTextbox()
		Me.txtCodCassa = New mrTextbox.mrTextbox()
		Me.txtDeskCliForni = New mrTextbox.mrTextbox()
		Me.txtCodCliForni = New mrTextbox.mrTextbox()
		Me.txtNumOp = New mrTextbox.mrTextbox()
		Me.txtNumFatt = New mrTextbox.mrTextbox()
		Me.txtDatReg = New mrTextbox.mrTextbox()
		Me.lblAnnoFattura = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lblHelpLista = New System.Windows.Forms.Label()
		Me.LabelHelp = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lblForCli = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.lblPagInc = New System.Windows.Forms.Label()
		Me.lblNumFt = New System.Windows.Forms.Label()
		Me.lblNumOp = New System.Windows.Forms.Label()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.FlexScadenze, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame3.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdContabilizza
		'
		Me.cmdContabilizza.BackColor = System.Drawing.Color.White
		Me.cmdContabilizza.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdContabilizza.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdContabilizza.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdContabilizza.Image = CType(resources.GetObject("cmdContabilizza.Image"), System.Drawing.Image)
		Me.cmdContabilizza.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdContabilizza.Location = New System.Drawing.Point(344, 465)
		Me.cmdContabilizza.Name = "cmdContabilizza"
		Me.cmdContabilizza.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdContabilizza.Size = New System.Drawing.Size(84, 49)
		Me.cmdContabilizza.TabIndex = 8
		Me.cmdContabilizza.Text = "&Contabilizz."
		Me.cmdContabilizza.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpHints.SetToolTip(Me.cmdContabilizza, "Contabilizza i dati")
		Me.cmdContabilizza.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
		Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdCancel.Location = New System.Drawing.Point(530, 465)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(55, 49)
		Me.cmdCancel.TabIndex = 10
		Me.cmdCancel.Text = "&Annulla"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpHints.SetToolTip(Me.cmdCancel, "Annulla")
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
		Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdOK.Location = New System.Drawing.Point(445, 465)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(65, 49)
		Me.cmdOK.TabIndex = 9
		Me.cmdOK.Text = "&Si"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HelpHints.SetToolTip(Me.cmdOK, "Contabilizza i dati")
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdApplica
		'
		Me.cmdApplica.BackColor = System.Drawing.Color.White
		Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
		Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdApplica.Location = New System.Drawing.Point(8, 177)
		Me.cmdApplica.Name = "cmdApplica"
		Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdApplica.Size = New System.Drawing.Size(78, 31)
		Me.cmdApplica.TabIndex = 58
		Me.cmdApplica.Text = "&Applica"
		Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.HelpHints.SetToolTip(Me.cmdApplica, "Contabilizza i dati")
		Me.cmdApplica.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.chkTotale)
		Me.Frame2.Controls.Add(Me.txtTotale)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 448)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(297, 73)
		Me.Frame2.TabIndex = 18
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Prima Nota"
		'
		'chkTotale
		'
		Me.chkTotale.BackColor = System.Drawing.Color.Transparent
		Me.chkTotale.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTotale.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkTotale.Location = New System.Drawing.Point(128, 8)
		Me.chkTotale.Name = "chkTotale"
		Me.chkTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTotale.Size = New System.Drawing.Size(161, 42)
		Me.chkTotale.TabIndex = 25
		Me.chkTotale.TabStop = False
		Me.chkTotale.Text = "Contabilizza solo la somma Dare e Avere"
		Me.chkTotale.UseVisualStyleBackColor = False
		'
		'txtTotale
		'
		Me.txtTotale.AllowEmptyDateTextValue = False
		Me.txtTotale.AllowNegative = True
		Me.txtTotale.AutoTab = False
		Me.txtTotale.BorderColor = System.Drawing.Color.Black
		Me.txtTotale.BP = False
		Me.txtTotale.CMcopy = "Copia"
		Me.txtTotale.CMcut = "Taglia"
		Me.txtTotale.CMdel = "Elimina"
		Me.txtTotale.CMpaste = "Incolla"
		Me.txtTotale.CtlEnabled = True
		Me.txtTotale.DecimalPlaces = 2
		Me.txtTotale.DecimalSign = ","
		Me.txtTotale.ErrorBeep = False
		Me.txtTotale.Flash = False
		Me.txtTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTotale.InputType = mrTextbox.mrTextbox._IType.Money
		Me.txtTotale.IsTextToBeSelected = False
		Me.txtTotale.Location = New System.Drawing.Point(5, 17)
		Me.txtTotale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtTotale.MaxLength = 50
		Me.txtTotale.MaxNumber = 0
		Me.txtTotale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtTotale.MinNumber = 0
		Me.txtTotale.mrAlignment = 0
		Me.txtTotale.mrAppearance = 0
		Me.txtTotale.mrBorderStyle = 2
		Me.txtTotale.mrTextType = 1
		Me.txtTotale.Name = "txtTotale"
		Me.txtTotale.NegativeAllowed = True
		Me.txtTotale.NumericEmptyIsNotZero = False
		Me.txtTotale.Range = False
		Me.txtTotale.RangeMax = 0.0R
		Me.txtTotale.RangeMin = 0.0R
		Me.txtTotale.ShortcutsEnabled = False
		Me.txtTotale.ShowCalendar = False
		Me.txtTotale.Size = New System.Drawing.Size(113, 21)
		Me.txtTotale.TabIndex = 7
		Me.txtTotale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtTotale.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtTotale.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtTotale.ValidCharaters = ""
		Me.txtTotale.Value = New Date(2024, 7, 10, 17, 4, 28, 261)
		Me.txtTotale.WhatType = 1
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.FlexScadenze)
		Me.Frame1.Controls.Add(Me.chkQualsiasiConto)
		Me.Frame1.Controls.Add(Me.Frame3)
		Me.Frame1.Controls.Add(Me.chkFatNC)
		Me.Frame1.Controls.Add(Me.txtDescrizione)
		Me.Frame1.Controls.Add(Me.txtDeskCassa)
		Me.Frame1.Controls.Add(Me.txtCodCassa)
		Me.Frame1.Controls.Add(Me.txtDeskCliForni)
		Me.Frame1.Controls.Add(Me.txtCodCliForni)
		Me.Frame1.Controls.Add(Me.txtNumOp)
		Me.Frame1.Controls.Add(Me.txtNumFatt)
		Me.Frame1.Controls.Add(Me.txtDatReg)
		Me.Frame1.Controls.Add(Me.lblAnnoFattura)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.lblHelpLista)
		Me.Frame1.Controls.Add(Me.LabelHelp)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.lblForCli)
		Me.Frame1.Controls.Add(Me.Label9)
		Me.Frame1.Controls.Add(Me.Label13)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.lblPagInc)
		Me.Frame1.Controls.Add(Me.lblNumFt)
		Me.Frame1.Controls.Add(Me.lblNumOp)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(0, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(593, 449)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		'
		'FlexScadenze
		'
		Me.FlexScadenze.AllowUserToAddRows = False
		Me.FlexScadenze.AllowUserToDeleteRows = False
		Me.FlexScadenze.AllowUserToResizeColumns = False
		Me.FlexScadenze.AllowUserToResizeRows = False
		Me.FlexScadenze.BackColorFixed = System.Drawing.SystemColors.Control
		Me.FlexScadenze.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FlexScadenze.CausesValidation = False
		Me.FlexScadenze.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FlexScadenze.ClipSeparators = ""
		Me.FlexScadenze.ColSel = 0
		Me.FlexScadenze.ColumCount = 0
		Me.FlexScadenze.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexScadenze.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.FlexScadenze.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.FlexScadenze.DateFormat = "dd/MM/yyyy"
		Me.FlexScadenze.DecimalSeparator = ","
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DimGray
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.FlexScadenze.DefaultCellStyle = DataGridViewCellStyle2
		Me.FlexScadenze.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexScadenze.EnableHeadersVisualStyles = False
		Me.FlexScadenze.ExtendLastCol = False
		Me.FlexScadenze.FixedCols = 0
		Me.FlexScadenze.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexScadenze.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexScadenze.IsNewTable = False
		Me.FlexScadenze.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexScadenze.LeftCol = 0
		Me.FlexScadenze.Location = New System.Drawing.Point(8, 210)
		Me.FlexScadenze.Name = "FlexScadenze"
		Me.FlexScadenze.NextCurrentCol = -1
		Me.FlexScadenze.NextCurrentRow = -1
		Me.FlexScadenze.OnEnterGoNextCol = True
		Me.FlexScadenze.Row = 0
		Me.FlexScadenze.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexScadenze.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
		Me.FlexScadenze.RowHeadersVisible = False
		Me.FlexScadenze.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexScadenze.RowSel = 0
		Me.FlexScadenze.ScrollTrack = True
		Me.FlexScadenze.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexScadenze.SetGridStyle = 7
		Me.FlexScadenze.ShowCellToolTips = False
		Me.FlexScadenze.Size = New System.Drawing.Size(434, 232)
		Me.FlexScadenze.StandardTab = True
		Me.FlexScadenze.StopPaint = False
		Me.FlexScadenze.TabIndex = 51
		'
		'chkQualsiasiConto
		'
		Me.chkQualsiasiConto.BackColor = System.Drawing.Color.Transparent
		Me.chkQualsiasiConto.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkQualsiasiConto.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkQualsiasiConto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkQualsiasiConto.Location = New System.Drawing.Point(454, 106)
		Me.chkQualsiasiConto.Name = "chkQualsiasiConto"
		Me.chkQualsiasiConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkQualsiasiConto.Size = New System.Drawing.Size(132, 19)
		Me.chkQualsiasiConto.TabIndex = 40
		Me.chkQualsiasiConto.TabStop = False
		Me.chkQualsiasiConto.Text = "Qualsiasi conto"
		Me.chkQualsiasiConto.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me.txtGiorniRate)
		Me.Frame3.Controls.Add(Me.chkFineMese)
		Me.Frame3.Controls.Add(Me.chkRateNN)
		Me.Frame3.Controls.Add(Me.cmdApplica)
		Me.Frame3.Controls.Add(Me.chkRate4)
		Me.Frame3.Controls.Add(Me.chkRate3)
		Me.Frame3.Controls.Add(Me.chkRate2)
		Me.Frame3.Controls.Add(Me.txtRateUguali)
		Me.Frame3.Controls.Add(Me.Label3)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(448, 210)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(137, 227)
		Me.Frame3.TabIndex = 50
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Rateizz. Auto"
		'
		'txtGiorniRate
		'
		Me.txtGiorniRate.AllowEmptyDateTextValue = False
		Me.txtGiorniRate.AllowNegative = False
		Me.txtGiorniRate.AutoTab = False
		Me.txtGiorniRate.BorderColor = System.Drawing.Color.Black
		Me.txtGiorniRate.BP = False
		Me.txtGiorniRate.CMcopy = "Copia"
		Me.txtGiorniRate.CMcut = "Taglia"
		Me.txtGiorniRate.CMdel = "Elimina"
		Me.txtGiorniRate.CMpaste = "Incolla"
		Me.txtGiorniRate.CtlEnabled = True
		Me.txtGiorniRate.DecimalPlaces = 0
		Me.txtGiorniRate.DecimalSign = ","
		Me.txtGiorniRate.ErrorBeep = False
		Me.txtGiorniRate.Flash = False
		Me.txtGiorniRate.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtGiorniRate.IsTextToBeSelected = False
		Me.txtGiorniRate.Location = New System.Drawing.Point(88, 86)
		Me.txtGiorniRate.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtGiorniRate.MaxLength = 50
		Me.txtGiorniRate.MaxNumber = 0
		Me.txtGiorniRate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtGiorniRate.MinNumber = 0
		Me.txtGiorniRate.mrAlignment = 0
		Me.txtGiorniRate.mrAppearance = 0
		Me.txtGiorniRate.mrBorderStyle = 2
		Me.txtGiorniRate.mrTextType = 0
		Me.txtGiorniRate.Name = "txtGiorniRate"
		Me.txtGiorniRate.NegativeAllowed = False
		Me.txtGiorniRate.NumericEmptyIsNotZero = False
		Me.txtGiorniRate.Range = False
		Me.txtGiorniRate.RangeMax = 0.0R
		Me.txtGiorniRate.RangeMin = 0.0R
		Me.txtGiorniRate.ShortcutsEnabled = False
		Me.txtGiorniRate.ShowCalendar = False
		Me.txtGiorniRate.Size = New System.Drawing.Size(33, 20)
		Me.txtGiorniRate.TabIndex = 55
		Me.txtGiorniRate.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtGiorniRate.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtGiorniRate.ValidCharaters = ""
		Me.txtGiorniRate.Value = New Date(2024, 7, 10, 17, 4, 28, 277)
		Me.txtGiorniRate.WhatType = 0
		'
		'chkFineMese
		'
		Me.chkFineMese.BackColor = System.Drawing.Color.Transparent
		Me.chkFineMese.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFineMese.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkFineMese.Location = New System.Drawing.Point(43, 108)
		Me.chkFineMese.Name = "chkFineMese"
		Me.chkFineMese.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFineMese.Size = New System.Drawing.Size(90, 18)
		Me.chkFineMese.TabIndex = 56
		Me.chkFineMese.Text = "Fine mese"
		Me.chkFineMese.UseVisualStyleBackColor = False
		'
		'chkRateNN
		'
		Me.chkRateNN.BackColor = System.Drawing.Color.Transparent
		Me.chkRateNN.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRateNN.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRateNN.Location = New System.Drawing.Point(8, 89)
		Me.chkRateNN.Name = "chkRateNN"
		Me.chkRateNN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRateNN.Size = New System.Drawing.Size(81, 17)
		Me.chkRateNN.TabIndex = 54
		Me.chkRateNN.Text = "Rate NN"
		Me.chkRateNN.UseVisualStyleBackColor = False
		'
		'chkRate4
		'
		Me.chkRate4.BackColor = System.Drawing.Color.Transparent
		Me.chkRate4.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRate4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRate4.Location = New System.Drawing.Point(8, 65)
		Me.chkRate4.Name = "chkRate4"
		Me.chkRate4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRate4.Size = New System.Drawing.Size(113, 18)
		Me.chkRate4.TabIndex = 53
		Me.chkRate4.Text = "Primo + Quarto"
		Me.chkRate4.UseVisualStyleBackColor = False
		'
		'chkRate3
		'
		Me.chkRate3.BackColor = System.Drawing.Color.Transparent
		Me.chkRate3.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRate3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRate3.Location = New System.Drawing.Point(8, 41)
		Me.chkRate3.Name = "chkRate3"
		Me.chkRate3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRate3.Size = New System.Drawing.Size(113, 18)
		Me.chkRate3.TabIndex = 52
		Me.chkRate3.Text = "Primo + Terzo"
		Me.chkRate3.UseVisualStyleBackColor = False
		'
		'chkRate2
		'
		Me.chkRate2.BackColor = System.Drawing.Color.Transparent
		Me.chkRate2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRate2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkRate2.Location = New System.Drawing.Point(8, 17)
		Me.chkRate2.Name = "chkRate2"
		Me.chkRate2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRate2.Size = New System.Drawing.Size(113, 18)
		Me.chkRate2.TabIndex = 51
		Me.chkRate2.Text = "Primo + Secondo"
		Me.chkRate2.UseVisualStyleBackColor = False
		'
		'txtRateUguali
		'
		Me.txtRateUguali.AllowEmptyDateTextValue = False
		Me.txtRateUguali.AllowNegative = False
		Me.txtRateUguali.AutoTab = False
		Me.txtRateUguali.BorderColor = System.Drawing.Color.Black
		Me.txtRateUguali.BP = False
		Me.txtRateUguali.CMcopy = "Copia"
		Me.txtRateUguali.CMcut = "Taglia"
		Me.txtRateUguali.CMdel = "Elimina"
		Me.txtRateUguali.CMpaste = "Incolla"
		Me.txtRateUguali.CtlEnabled = True
		Me.txtRateUguali.DecimalPlaces = 0
		Me.txtRateUguali.DecimalSign = ","
		Me.txtRateUguali.ErrorBeep = False
		Me.txtRateUguali.Flash = False
		Me.txtRateUguali.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtRateUguali.IsTextToBeSelected = False
		Me.txtRateUguali.Location = New System.Drawing.Point(8, 135)
		Me.txtRateUguali.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtRateUguali.MaxLength = 50
		Me.txtRateUguali.MaxNumber = 0
		Me.txtRateUguali.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtRateUguali.MinNumber = 0
		Me.txtRateUguali.mrAlignment = 0
		Me.txtRateUguali.mrAppearance = 0
		Me.txtRateUguali.mrBorderStyle = 2
		Me.txtRateUguali.mrTextType = 0
		Me.txtRateUguali.Name = "txtRateUguali"
		Me.txtRateUguali.NegativeAllowed = False
		Me.txtRateUguali.NumericEmptyIsNotZero = False
		Me.txtRateUguali.Range = False
		Me.txtRateUguali.RangeMax = 0.0R
		Me.txtRateUguali.RangeMin = 0.0R
		Me.txtRateUguali.ShortcutsEnabled = False
		Me.txtRateUguali.ShowCalendar = False
		Me.txtRateUguali.Size = New System.Drawing.Size(25, 20)
		Me.txtRateUguali.TabIndex = 37
		Me.txtRateUguali.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtRateUguali.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtRateUguali.ValidCharaters = ""
		Me.txtRateUguali.Value = New Date(2024, 7, 10, 17, 4, 28, 297)
		Me.txtRateUguali.WhatType = 0
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(36, 137)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(96, 17)
		Me.Label3.TabIndex = 57
		Me.Label3.Text = "Rate di uguale"
		'
		'chkFatNC
		'
		Me.chkFatNC.BackColor = System.Drawing.Color.Transparent
		Me.chkFatNC.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFatNC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkFatNC.Location = New System.Drawing.Point(368, 48)
		Me.chkFatNC.Name = "chkFatNC"
		Me.chkFatNC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFatNC.Size = New System.Drawing.Size(161, 18)
		Me.chkFatNC.TabIndex = 21
		Me.chkFatNC.TabStop = False
		Me.chkFatNC.Text = "Consid.Fat.Nota di credito"
		Me.chkFatNC.UseVisualStyleBackColor = False
		'
		'txtDescrizione
		'
		Me.txtDescrizione.AllowEmptyDateTextValue = False
		Me.txtDescrizione.AllowNegative = False
		Me.txtDescrizione.AutoTab = False
		Me.txtDescrizione.BorderColor = System.Drawing.Color.Black
		Me.txtDescrizione.BP = False
		Me.txtDescrizione.CMcopy = "Copia"
		Me.txtDescrizione.CMcut = "Taglia"
		Me.txtDescrizione.CMdel = "Elimina"
		Me.txtDescrizione.CMpaste = "Incolla"
		Me.txtDescrizione.CtlEnabled = True
		Me.txtDescrizione.DecimalPlaces = 0
		Me.txtDescrizione.DecimalSign = ","
		Me.txtDescrizione.ErrorBeep = False
		Me.txtDescrizione.Flash = False
		Me.txtDescrizione.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtDescrizione.IsTextToBeSelected = False
		Me.txtDescrizione.Location = New System.Drawing.Point(88, 128)
		Me.txtDescrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDescrizione.MaxLength = 50
		Me.txtDescrizione.MaxNumber = 0
		Me.txtDescrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDescrizione.MinNumber = 0
		Me.txtDescrizione.mrAlignment = 0
		Me.txtDescrizione.mrAppearance = 0
		Me.txtDescrizione.mrBorderStyle = 2
		Me.txtDescrizione.mrTextType = 0
		Me.txtDescrizione.Name = "txtDescrizione"
		Me.txtDescrizione.NegativeAllowed = False
		Me.txtDescrizione.NumericEmptyIsNotZero = False
		Me.txtDescrizione.Range = False
		Me.txtDescrizione.RangeMax = 0.0R
		Me.txtDescrizione.RangeMin = 0.0R
		Me.txtDescrizione.ShortcutsEnabled = False
		Me.txtDescrizione.ShowCalendar = False
		Me.txtDescrizione.Size = New System.Drawing.Size(464, 20)
		Me.txtDescrizione.TabIndex = 6
		Me.txtDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtDescrizione.ValidCharaters = ""
		Me.txtDescrizione.Value = New Date(2024, 7, 10, 17, 4, 28, 314)
		Me.txtDescrizione.WhatType = 0
		'
		'txtDeskCassa
		'
		Me.txtDeskCassa.AllowEmptyDateTextValue = False
		Me.txtDeskCassa.AllowNegative = False
		Me.txtDeskCassa.AutoTab = False
		Me.txtDeskCassa.BorderColor = System.Drawing.Color.Black
		Me.txtDeskCassa.BP = False
		Me.txtDeskCassa.CMcopy = "Copia"
		Me.txtDeskCassa.CMcut = "Taglia"
		Me.txtDeskCassa.CMdel = "Elimina"
		Me.txtDeskCassa.CMpaste = "Incolla"
		Me.txtDeskCassa.CtlEnabled = True
		Me.txtDeskCassa.DecimalPlaces = 0
		Me.txtDeskCassa.DecimalSign = ","
		Me.txtDeskCassa.Enabled = False
		Me.txtDeskCassa.ErrorBeep = False
		Me.txtDeskCassa.Flash = False
		Me.txtDeskCassa.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtDeskCassa.IsTextToBeSelected = False
		Me.txtDeskCassa.Location = New System.Drawing.Point(160, 104)
		Me.txtDeskCassa.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCassa.MaxLength = 50
		Me.txtDeskCassa.MaxNumber = 0
		Me.txtDeskCassa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCassa.MinNumber = 0
		Me.txtDeskCassa.mrAlignment = 0
		Me.txtDeskCassa.mrAppearance = 0
		Me.txtDeskCassa.mrBorderStyle = 2
		Me.txtDeskCassa.mrTextType = 0
		Me.txtDeskCassa.Name = "txtDeskCassa"
		Me.txtDeskCassa.NegativeAllowed = False
		Me.txtDeskCassa.NumericEmptyIsNotZero = False
		Me.txtDeskCassa.Range = False
		Me.txtDeskCassa.RangeMax = 0.0R
		Me.txtDeskCassa.RangeMin = 0.0R
		Me.txtDeskCassa.ShortcutsEnabled = False
		Me.txtDeskCassa.ShowCalendar = False
		Me.txtDeskCassa.Size = New System.Drawing.Size(290, 20)
		Me.txtDeskCassa.TabIndex = 24
		Me.txtDeskCassa.TabStop = False
		Me.txtDeskCassa.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtDeskCassa.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtDeskCassa.ValidCharaters = ""
		Me.txtDeskCassa.Value = New Date(2024, 7, 10, 17, 4, 28, 318)
		Me.txtDeskCassa.WhatType = 0
		'
		'txtCodCassa
		'
		Me.txtCodCassa.AllowEmptyDateTextValue = False
		Me.txtCodCassa.AllowNegative = False
		Me.txtCodCassa.AutoTab = False
		Me.txtCodCassa.BorderColor = System.Drawing.Color.Black
		Me.txtCodCassa.BP = False
		Me.txtCodCassa.CMcopy = "Copia"
		Me.txtCodCassa.CMcut = "Taglia"
		Me.txtCodCassa.CMdel = "Elimina"
		Me.txtCodCassa.CMpaste = "Incolla"
		Me.txtCodCassa.CtlEnabled = True
		Me.txtCodCassa.DecimalPlaces = 0
		Me.txtCodCassa.DecimalSign = ","
		Me.txtCodCassa.ErrorBeep = False
		Me.txtCodCassa.Flash = False
		Me.txtCodCassa.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtCodCassa.IsTextToBeSelected = False
		Me.txtCodCassa.Location = New System.Drawing.Point(88, 104)
		Me.txtCodCassa.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodCassa.MaxLength = 50
		Me.txtCodCassa.MaxNumber = 0
		Me.txtCodCassa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodCassa.MinNumber = 0
		Me.txtCodCassa.mrAlignment = 0
		Me.txtCodCassa.mrAppearance = 0
		Me.txtCodCassa.mrBorderStyle = 2
		Me.txtCodCassa.mrTextType = 0
		Me.txtCodCassa.Name = "txtCodCassa"
		Me.txtCodCassa.NegativeAllowed = False
		Me.txtCodCassa.NumericEmptyIsNotZero = False
		Me.txtCodCassa.Range = False
		Me.txtCodCassa.RangeMax = 0.0R
		Me.txtCodCassa.RangeMin = 0.0R
		Me.txtCodCassa.ShortcutsEnabled = False
		Me.txtCodCassa.ShowCalendar = False
		Me.txtCodCassa.Size = New System.Drawing.Size(66, 20)
		Me.txtCodCassa.TabIndex = 5
		Me.txtCodCassa.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtCodCassa.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtCodCassa.ValidCharaters = ""
		Me.txtCodCassa.Value = New Date(2024, 7, 10, 17, 4, 28, 321)
		Me.txtCodCassa.WhatType = 0
		'
		'txtDeskCliForni
		'
		Me.txtDeskCliForni.AllowEmptyDateTextValue = False
		Me.txtDeskCliForni.AllowNegative = False
		Me.txtDeskCliForni.AutoTab = False
		Me.txtDeskCliForni.BorderColor = System.Drawing.Color.Black
		Me.txtDeskCliForni.BP = False
		Me.txtDeskCliForni.CMcopy = "Copia"
		Me.txtDeskCliForni.CMcut = "Taglia"
		Me.txtDeskCliForni.CMdel = "Elimina"
		Me.txtDeskCliForni.CMpaste = "Incolla"
		Me.txtDeskCliForni.CtlEnabled = True
		Me.txtDeskCliForni.DecimalPlaces = 0
		Me.txtDeskCliForni.DecimalSign = ","
		Me.txtDeskCliForni.Enabled = False
		Me.txtDeskCliForni.ErrorBeep = False
		Me.txtDeskCliForni.Flash = False
		Me.txtDeskCliForni.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtDeskCliForni.IsTextToBeSelected = False
		Me.txtDeskCliForni.Location = New System.Drawing.Point(160, 80)
		Me.txtDeskCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCliForni.MaxLength = 50
		Me.txtDeskCliForni.MaxNumber = 0
		Me.txtDeskCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskCliForni.MinNumber = 0
		Me.txtDeskCliForni.mrAlignment = 0
		Me.txtDeskCliForni.mrAppearance = 0
		Me.txtDeskCliForni.mrBorderStyle = 2
		Me.txtDeskCliForni.mrTextType = 0
		Me.txtDeskCliForni.Name = "txtDeskCliForni"
		Me.txtDeskCliForni.NegativeAllowed = False
		Me.txtDeskCliForni.NumericEmptyIsNotZero = False
		Me.txtDeskCliForni.Range = False
		Me.txtDeskCliForni.RangeMax = 0.0R
		Me.txtDeskCliForni.RangeMin = 0.0R
		Me.txtDeskCliForni.ShortcutsEnabled = False
		Me.txtDeskCliForni.ShowCalendar = False
		Me.txtDeskCliForni.Size = New System.Drawing.Size(290, 20)
		Me.txtDeskCliForni.TabIndex = 23
		Me.txtDeskCliForni.TabStop = False
		Me.txtDeskCliForni.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtDeskCliForni.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtDeskCliForni.ValidCharaters = ""
		Me.txtDeskCliForni.Value = New Date(2024, 7, 10, 17, 4, 28, 326)
		Me.txtDeskCliForni.WhatType = 0
		'
		'txtCodCliForni
		'
		Me.txtCodCliForni.AllowEmptyDateTextValue = False
		Me.txtCodCliForni.AllowNegative = False
		Me.txtCodCliForni.AutoTab = False
		Me.txtCodCliForni.BorderColor = System.Drawing.Color.Black
		Me.txtCodCliForni.BP = False
		Me.txtCodCliForni.CMcopy = "Copia"
		Me.txtCodCliForni.CMcut = "Taglia"
		Me.txtCodCliForni.CMdel = "Elimina"
		Me.txtCodCliForni.CMpaste = "Incolla"
		Me.txtCodCliForni.CtlEnabled = True
		Me.txtCodCliForni.DecimalPlaces = 0
		Me.txtCodCliForni.DecimalSign = ","
		Me.txtCodCliForni.ErrorBeep = False
		Me.txtCodCliForni.Flash = False
		Me.txtCodCliForni.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtCodCliForni.IsTextToBeSelected = False
		Me.txtCodCliForni.Location = New System.Drawing.Point(88, 80)
		Me.txtCodCliForni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCodCliForni.MaxLength = 50
		Me.txtCodCliForni.MaxNumber = 0
		Me.txtCodCliForni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCodCliForni.MinNumber = 0
		Me.txtCodCliForni.mrAlignment = 0
		Me.txtCodCliForni.mrAppearance = 0
		Me.txtCodCliForni.mrBorderStyle = 2
		Me.txtCodCliForni.mrTextType = 0
		Me.txtCodCliForni.Name = "txtCodCliForni"
		Me.txtCodCliForni.NegativeAllowed = False
		Me.txtCodCliForni.NumericEmptyIsNotZero = False
		Me.txtCodCliForni.Range = False
		Me.txtCodCliForni.RangeMax = 0.0R
		Me.txtCodCliForni.RangeMin = 0.0R
		Me.txtCodCliForni.ShortcutsEnabled = False
		Me.txtCodCliForni.ShowCalendar = False
		Me.txtCodCliForni.Size = New System.Drawing.Size(66, 20)
		Me.txtCodCliForni.TabIndex = 4
		Me.txtCodCliForni.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtCodCliForni.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtCodCliForni.ValidCharaters = ""
		Me.txtCodCliForni.Value = New Date(2024, 7, 10, 17, 4, 28, 330)
		Me.txtCodCliForni.WhatType = 0
		'
		'txtNumOp
		'
		Me.txtNumOp.AllowEmptyDateTextValue = False
		Me.txtNumOp.AllowNegative = False
		Me.txtNumOp.AutoTab = False
		Me.txtNumOp.BorderColor = System.Drawing.Color.Black
		Me.txtNumOp.BP = False
		Me.txtNumOp.CMcopy = "Copia"
		Me.txtNumOp.CMcut = "Taglia"
		Me.txtNumOp.CMdel = "Elimina"
		Me.txtNumOp.CMpaste = "Incolla"
		Me.txtNumOp.CtlEnabled = True
		Me.txtNumOp.DecimalPlaces = 0
		Me.txtNumOp.DecimalSign = ","
		Me.txtNumOp.ErrorBeep = False
		Me.txtNumOp.Flash = False
		Me.txtNumOp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNumOp.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtNumOp.IsTextToBeSelected = False
		Me.txtNumOp.Location = New System.Drawing.Point(128, 16)
		Me.txtNumOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MaxLength = 50
		Me.txtNumOp.MaxNumber = 0
		Me.txtNumOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MinNumber = 0
		Me.txtNumOp.mrAlignment = 0
		Me.txtNumOp.mrAppearance = 0
		Me.txtNumOp.mrBorderStyle = 2
		Me.txtNumOp.mrTextType = 0
		Me.txtNumOp.Name = "txtNumOp"
		Me.txtNumOp.NegativeAllowed = False
		Me.txtNumOp.NumericEmptyIsNotZero = False
		Me.txtNumOp.Range = False
		Me.txtNumOp.RangeMax = 0.0R
		Me.txtNumOp.RangeMin = 0.0R
		Me.txtNumOp.ShortcutsEnabled = False
		Me.txtNumOp.ShowCalendar = False
		Me.txtNumOp.Size = New System.Drawing.Size(57, 21)
		Me.txtNumOp.TabIndex = 1
		Me.txtNumOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtNumOp.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtNumOp.ValidCharaters = ""
		Me.txtNumOp.Value = New Date(2024, 7, 10, 17, 4, 28, 335)
		Me.txtNumOp.WhatType = 0
		'
		'txtNumFatt
		'
		Me.txtNumFatt.AllowEmptyDateTextValue = False
		Me.txtNumFatt.AllowNegative = False
		Me.txtNumFatt.AutoTab = False
		Me.txtNumFatt.BorderColor = System.Drawing.Color.Black
		Me.txtNumFatt.BP = False
		Me.txtNumFatt.CMcopy = "Copia"
		Me.txtNumFatt.CMcut = "Taglia"
		Me.txtNumFatt.CMdel = "Elimina"
		Me.txtNumFatt.CMpaste = "Incolla"
		Me.txtNumFatt.CtlEnabled = True
		Me.txtNumFatt.DecimalPlaces = 0
		Me.txtNumFatt.DecimalSign = ","
		Me.txtNumFatt.ErrorBeep = False
		Me.txtNumFatt.Flash = False
		Me.txtNumFatt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNumFatt.InputType = mrTextbox.mrTextbox._IType.Int
		Me.txtNumFatt.IsTextToBeSelected = False
		Me.txtNumFatt.Location = New System.Drawing.Point(296, 16)
		Me.txtNumFatt.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumFatt.MaxLength = 50
		Me.txtNumFatt.MaxNumber = 0
		Me.txtNumFatt.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumFatt.MinNumber = 0
		Me.txtNumFatt.mrAlignment = 0
		Me.txtNumFatt.mrAppearance = 0
		Me.txtNumFatt.mrBorderStyle = 2
		Me.txtNumFatt.mrTextType = 0
		Me.txtNumFatt.Name = "txtNumFatt"
		Me.txtNumFatt.NegativeAllowed = False
		Me.txtNumFatt.NumericEmptyIsNotZero = False
		Me.txtNumFatt.Range = False
		Me.txtNumFatt.RangeMax = 0.0R
		Me.txtNumFatt.RangeMin = 0.0R
		Me.txtNumFatt.ShortcutsEnabled = False
		Me.txtNumFatt.ShowCalendar = False
		Me.txtNumFatt.Size = New System.Drawing.Size(75, 21)
		Me.txtNumFatt.TabIndex = 2
		Me.txtNumFatt.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtNumFatt.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtNumFatt.ValidCharaters = ""
		Me.txtNumFatt.Value = New Date(2024, 7, 10, 17, 4, 28, 344)
		Me.txtNumFatt.WhatType = 0
		'
		'txtDatReg
		'
		Me.txtDatReg.AllowEmptyDateTextValue = False
		Me.txtDatReg.AllowNegative = False
		Me.txtDatReg.AutoTab = False
		Me.txtDatReg.BorderColor = System.Drawing.Color.Black
		Me.txtDatReg.BP = True
		Me.txtDatReg.CMcopy = "Copia"
		Me.txtDatReg.CMcut = "Taglia"
		Me.txtDatReg.CMdel = "Elimina"
		Me.txtDatReg.CMpaste = "Incolla"
		Me.txtDatReg.CtlEnabled = True
		Me.txtDatReg.DecimalPlaces = 0
		Me.txtDatReg.DecimalSign = ","
		Me.txtDatReg.ErrorBeep = True
		Me.txtDatReg.Flash = False
		Me.txtDatReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDatReg.InputType = mrTextbox.mrTextbox._IType.Data
		Me.txtDatReg.IsTextToBeSelected = False
		Me.txtDatReg.Location = New System.Drawing.Point(458, 16)
		Me.txtDatReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDatReg.MaxLength = 10
		Me.txtDatReg.MaxNumber = 0
		Me.txtDatReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDatReg.MinNumber = 0
		Me.txtDatReg.mrAlignment = 0
		Me.txtDatReg.mrAppearance = 0
		Me.txtDatReg.mrBorderStyle = 2
		Me.txtDatReg.mrTextType = 2
		Me.txtDatReg.Name = "txtDatReg"
		Me.txtDatReg.NegativeAllowed = False
		Me.txtDatReg.NumericEmptyIsNotZero = False
		Me.txtDatReg.Range = False
		Me.txtDatReg.RangeMax = 0.0R
		Me.txtDatReg.RangeMin = 0.0R
		Me.txtDatReg.ShortcutsEnabled = False
		Me.txtDatReg.ShowCalendar = True
		Me.txtDatReg.Size = New System.Drawing.Size(94, 21)
		Me.txtDatReg.TabIndex = 3
		Me.txtDatReg.Text = "__/__/____"
		Me.txtDatReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtDatReg.TriPosition = mrTextbox.mrTextbox._TriPos.Left
		Me.txtDatReg.ValidCharaters = ""
		Me.txtDatReg.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
		Me.txtDatReg.WhatType = 2
		'
		'lblAnnoFattura
		'
		Me.lblAnnoFattura.BackColor = System.Drawing.Color.Transparent
		Me.lblAnnoFattura.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAnnoFattura.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAnnoFattura.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblAnnoFattura.Location = New System.Drawing.Point(299, 38)
		Me.lblAnnoFattura.Name = "lblAnnoFattura"
		Me.lblAnnoFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAnnoFattura.Size = New System.Drawing.Size(60, 14)
		Me.lblAnnoFattura.TabIndex = 29
		Me.lblAnnoFattura.Text = "2004"
		Me.lblAnnoFattura.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 160)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(577, 30)
		Me.Label2.TabIndex = 28
		Me.Label2.Text = "1) Seleziona il numero di scadenze per azzerare il controvalore. "
		'
		'lblHelpLista
		'
		Me.lblHelpLista.BackColor = System.Drawing.Color.Transparent
		Me.lblHelpLista.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelpLista.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHelpLista.Location = New System.Drawing.Point(8, 40)
		Me.lblHelpLista.Name = "lblHelpLista"
		Me.lblHelpLista.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelpLista.Size = New System.Drawing.Size(289, 17)
		Me.lblHelpLista.TabIndex = 27
		Me.lblHelpLista.Text = "Seleziona Registro"
		Me.lblHelpLista.Visible = False
		'
		'LabelHelp
		'
		Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
		Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelHelp.Location = New System.Drawing.Point(8, 192)
		Me.LabelHelp.Name = "LabelHelp"
		Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelHelp.Size = New System.Drawing.Size(576, 17)
		Me.LabelHelp.TabIndex = 26
		Me.LabelHelp.Text = "2) Inserisci riga per riga gli scadenziari.  Ad ogni riga, lo scadenziario verrà " &
	"automaticamente accollato."
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(356, 19)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(103, 17)
		Me.Label1.TabIndex = 20
		Me.Label1.Text = "Data Registrazione"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblForCli
		'
		Me.lblForCli.BackColor = System.Drawing.Color.Transparent
		Me.lblForCli.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblForCli.ForeColor = System.Drawing.Color.Black
		Me.lblForCli.Location = New System.Drawing.Point(8, 80)
		Me.lblForCli.Name = "lblForCli"
		Me.lblForCli.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblForCli.Size = New System.Drawing.Size(73, 17)
		Me.lblForCli.TabIndex = 19
		Me.lblForCli.Text = "Fornitore"
		Me.lblForCli.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(160, 64)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(204, 18)
		Me.Label9.TabIndex = 17
		Me.Label9.Text = "Ragione Sociale"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(86, 64)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(73, 18)
		Me.Label13.TabIndex = 16
		Me.Label13.Text = "Codice"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(8, 131)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(73, 18)
		Me.Label5.TabIndex = 15
		Me.Label5.Text = "Descriz."
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblPagInc
		'
		Me.lblPagInc.BackColor = System.Drawing.Color.Transparent
		Me.lblPagInc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPagInc.ForeColor = System.Drawing.Color.Black
		Me.lblPagInc.Location = New System.Drawing.Point(8, 104)
		Me.lblPagInc.Name = "lblPagInc"
		Me.lblPagInc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPagInc.Size = New System.Drawing.Size(73, 17)
		Me.lblPagInc.TabIndex = 14
		Me.lblPagInc.Text = "Pag./Inc."
		Me.lblPagInc.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblNumFt
		'
		Me.lblNumFt.BackColor = System.Drawing.Color.Transparent
		Me.lblNumFt.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumFt.ForeColor = System.Drawing.Color.Black
		Me.lblNumFt.Location = New System.Drawing.Point(200, 19)
		Me.lblNumFt.Name = "lblNumFt"
		Me.lblNumFt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumFt.Size = New System.Drawing.Size(97, 17)
		Me.lblNumFt.TabIndex = 13
		Me.lblNumFt.Text = "Num. Fattura"
		Me.lblNumFt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblNumOp
		'
		Me.lblNumOp.BackColor = System.Drawing.Color.Transparent
		Me.lblNumOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumOp.ForeColor = System.Drawing.Color.Black
		Me.lblNumOp.Location = New System.Drawing.Point(8, 19)
		Me.lblNumOp.Name = "lblNumOp"
		Me.lblNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumOp.Size = New System.Drawing.Size(120, 17)
		Me.lblNumOp.TabIndex = 12
		Me.lblNumOp.Text = "Numero registraz."
		Me.lblNumOp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 524)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(597, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 22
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
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(68, 22)
		Me._StatusBar1_Panel1.Text = "Regist."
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
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(54, 22)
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
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(54, 22)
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
		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(54, 22)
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
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(54, 22)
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
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(54, 22)
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel7
		'
		Me._StatusBar1_Panel7.AutoSize = False
		Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(76, 22)
		Me._StatusBar1_Panel7.Text = "Cliente"
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'InvoiceEntryForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(597, 546)
		Me.Controls.Add(Me.cmdContabilizza)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "InvoiceEntryForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Dettaglio - Scadenziario"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.FlexScadenze, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
