Namespace ChartOfAccountsForms
Partial Class ChartOfAccountsForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChartOfAccountsForm))
		Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.workGrid = New UC_FLEXGRID.UC_DataGridView
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.txtDataReg = New mrTextbox.mrTextbox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._txtDeskConto_0 = New mrTextbox.mrTextbox
		Me._txtCodice_0 = New mrTextbox.mrTextbox
		Me._txtCodice_1 = New mrTextbox.mrTextbox
		Me._txtCodice_2 = New mrTextbox.mrTextbox
		Me._txtDeskConto_1 = New mrTextbox.mrTextbox
		Me._txtDeskConto_2 = New mrTextbox.mrTextbox
		Me._txtDescrizione_0 = New mrTextbox.mrTextbox
		Me._txtDescrizione_1 = New mrTextbox.mrTextbox
		Me._txtDescrizione_2 = New mrTextbox.mrTextbox
		Me._txtDescrizione_3 = New mrTextbox.mrTextbox
		Me._txtDescrizione_4 = New mrTextbox.mrTextbox
		Me.txtMastroAttivo = New mrTextbox.mrTextbox
		Me.txtMastroPassivo = New mrTextbox.mrTextbox
		Me.txtDeskMastroAttivo = New mrTextbox.mrTextbox
		Me.txtDeskMastroPassivo = New mrTextbox.mrTextbox
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.workRiclassi = New UC_FLEXGRID.UC_DataGridView
		Me.workIndici = New UC_FLEXGRID.UC_DataGridView
		CType(Me.workGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.workRiclassi, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.workIndici, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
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
		Me.cmdCancel.Location = New System.Drawing.Point(533, 9)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(57, 49)
		Me.cmdCancel.TabIndex = 28
		Me.cmdCancel.Text = "Esci"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HintToolTip.SetToolTip(Me.cmdCancel, "Esci")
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
		Me.cmdOK.Location = New System.Drawing.Point(608, 9)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(65, 49)
		Me.cmdOK.TabIndex = 27
		Me.cmdOK.Text = "&Conferma"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HintToolTip.SetToolTip(Me.cmdOK, "Conferma")
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'workGrid
		'
		Me.workGrid.AllowUserToAddRows = False
		Me.workGrid.AllowUserToDeleteRows = False
		Me.workGrid.AllowUserToResizeColumns = False
		Me.workGrid.AllowUserToResizeRows = False
		Me.workGrid.BackColorFixed = System.Drawing.SystemColors.Control
		Me.workGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.workGrid.CausesValidation = False
		Me.workGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.workGrid.ClipSeparators = ""
		Me.workGrid.ColSel = 0
		Me.workGrid.ColumCount = 0
		Me.workGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.workGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.workGrid.DecimalSeparator = ""
		Me.workGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.workGrid.EnableHeadersVisualStyles = False
		Me.workGrid.ExtendLastCol = False
		Me.workGrid.FixedCols = 0
		Me.workGrid.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.workGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.workGrid.IsNewTable = False
		Me.workGrid.IsOnHeaderClick_AvvisoRiordina = False
		Me.workGrid.LeftCol = 0
		Me.workGrid.Location = New System.Drawing.Point(416, 16)
		Me.workGrid.Name = "workGrid"
		Me.workGrid.NextCurrentCol = -1
		Me.workGrid.NextCurrentRow = -1
		Me.workGrid.OnEnterGoNextCol = True
		Me.workGrid.Row = 0
		Me.workGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.workGrid.RowHeadersDefaultCellStyle = dataGridViewCellStyle1
		Me.workGrid.RowHeadersVisible = False
		Me.workGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.workGrid.RowSel = 0
		Me.workGrid.ScrollTrack = True
		Me.workGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.workGrid.SetGridStyle = 7
		Me.workGrid.ShowCellToolTips = False
		Me.workGrid.Size = New System.Drawing.Size(41, 25)
		Me.workGrid.StandardTab = True
		Me.workGrid.StopPaint = False
		Me.workGrid.TabIndex = 26
		Me.workGrid.Visible = False
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 364)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(685, 22)
		Me.StatusBar1.TabIndex = 22
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel1.BorderSides = CType(ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Top Or ToolStripStatusLabelBorderSides.Right Or ToolStripStatusLabelBorderSides.Bottom, System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "Modifica"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel2
		'
		Me._StatusBar1_Panel2.AutoSize = False
		Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel2.BorderSides = CType(((((ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Top) _
					Or ToolStripStatusLabelBorderSides.Right) _
					Or ToolStripStatusLabelBorderSides.Bottom) _
					Or ToolStripStatusLabelBorderSides.None), System.Windows.Forms.ToolStripStatusLabelBorderSides)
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
		Me._StatusBar1_Panel3.BorderSides = CType(((((ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Top) _
					Or ToolStripStatusLabelBorderSides.Right) _
					Or ToolStripStatusLabelBorderSides.Bottom) _
					Or ToolStripStatusLabelBorderSides.None), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel4
		'
		Me._StatusBar1_Panel4.AutoSize = False
		Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel4.BorderSides = CType(((((ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Top) _
					Or ToolStripStatusLabelBorderSides.Right) _
					Or ToolStripStatusLabelBorderSides.Bottom) _
					Or ToolStripStatusLabelBorderSides.None), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(100, 22)
		Me._StatusBar1_Panel4.Text = "(Barra spaziatrice) Sel."
		Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel5
		'
		Me._StatusBar1_Panel5.AutoSize = False
		Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel5.BorderSides = CType(((((ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Top) _
					Or ToolStripStatusLabelBorderSides.Right) _
					Or ToolStripStatusLabelBorderSides.Bottom) _
					Or ToolStripStatusLabelBorderSides.None), System.Windows.Forms.ToolStripStatusLabelBorderSides)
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
		Me._StatusBar1_Panel6.BorderSides = CType((((ToolStripStatusLabelBorderSides.Left Or ToolStripStatusLabelBorderSides.Top) _
					Or ToolStripStatusLabelBorderSides.Right) _
					Or ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel6.Text = "Codice valido"
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.txtDataReg)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.Color.Black
		Me.Frame2.Location = New System.Drawing.Point(8, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(233, 49)
		Me.Frame2.TabIndex = 20
		Me.Frame2.TabStop = False
		'
		'txtDataReg
		'
		Me.txtDataReg.AllowEmptyDateTextValue = False
		Me.txtDataReg.AllowNegative = False
		Me.txtDataReg.AutoTab = False
		Me.txtDataReg.BorderColor = System.Drawing.Color.Black
		Me.txtDataReg.BP = True
		Me.txtDataReg.CMcopy = "&Copia"
		Me.txtDataReg.CMcut = "T&aglia"
		Me.txtDataReg.CMdel = "&Cancella"
		Me.txtDataReg.CMpaste = "&Incolla"
		Me.txtDataReg.CtlEnabled = True
		Me.txtDataReg.DecimalPlaces = 0
		Me.txtDataReg.DecimalSign = ""
		Me.txtDataReg.ErrorBeep = True
		Me.txtDataReg.Flash = False
		Me.txtDataReg.InputType = mrTextbox.mrTextbox._IType.TypeDate
		Me.txtDataReg.IsTextToBeSelected = False
		Me.txtDataReg.Location = New System.Drawing.Point(110, 16)
		Me.txtDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDataReg.MaxLength = 10
		Me.txtDataReg.MaxNumber = 0
		Me.txtDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDataReg.MinNumber = 0
		Me.txtDataReg.mrAlignment = 0
		Me.txtDataReg.mrAppearance = 0
		Me.txtDataReg.mrBorderStyle = 2
		Me.txtDataReg.mrTextType = 2
		Me.txtDataReg.Name = "txtDataReg"
		Me.txtDataReg.NegativeAllowed = False
		Me.txtDataReg.NumericEmptyIsNotZero = False
		Me.txtDataReg.Range = False
		Me.txtDataReg.RangeMax = 0
		Me.txtDataReg.RangeMin = 0
		Me.txtDataReg.ShortcutsEnabled = False
		Me.txtDataReg.ShowCalendar = True
		Me.txtDataReg.Size = New System.Drawing.Size(107, 24)
		Me.txtDataReg.TabIndex = 0
		Me.txtDataReg.Text = "04/04/2023"
		Me.txtDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me.txtDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.txtDataReg.ValidCharaters = ""
		Me.txtDataReg.Value = New Date(2024, 10, 18, 11, 6, 48, 824)
		Me.txtDataReg.WhatType = 2
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(8, 23)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(97, 17)
		Me.Label1.TabIndex = 21
		Me.Label1.Text = "Data registrazione:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me._txtDeskConto_0)
		Me.Frame1.Controls.Add(Me._txtCodice_0)
		Me.Frame1.Controls.Add(Me._txtCodice_1)
		Me.Frame1.Controls.Add(Me._txtCodice_2)
		Me.Frame1.Controls.Add(Me._txtDeskConto_1)
		Me.Frame1.Controls.Add(Me._txtDeskConto_2)
		Me.Frame1.Controls.Add(Me._txtDescrizione_0)
		Me.Frame1.Controls.Add(Me._txtDescrizione_1)
		Me.Frame1.Controls.Add(Me._txtDescrizione_2)
		Me.Frame1.Controls.Add(Me._txtDescrizione_3)
		Me.Frame1.Controls.Add(Me._txtDescrizione_4)
		Me.Frame1.Controls.Add(Me.txtMastroAttivo)
		Me.Frame1.Controls.Add(Me.txtMastroPassivo)
		Me.Frame1.Controls.Add(Me.txtDeskMastroAttivo)
		Me.Frame1.Controls.Add(Me.txtDeskMastroPassivo)
		Me.Frame1.Controls.Add(Me.Label14)
		Me.Frame1.Controls.Add(Me.Label13)
		Me.Frame1.Controls.Add(Me.Label12)
		Me.Frame1.Controls.Add(Me.Label11)
		Me.Frame1.Controls.Add(Me.Label10)
		Me.Frame1.Controls.Add(Me.Label9)
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.Color.Black
		Me.Frame1.Location = New System.Drawing.Point(8, 64)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(665, 297)
		Me.Frame1.TabIndex = 9
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Valori"
		'
		'_txtDeskConto_0
		'
		Me._txtDeskConto_0.AllowEmptyDateTextValue = False
		Me._txtDeskConto_0.AllowNegative = False
		Me._txtDeskConto_0.AutoTab = False
		Me._txtDeskConto_0.BorderColor = System.Drawing.Color.Black
		Me._txtDeskConto_0.BP = False
		Me._txtDeskConto_0.CMcopy = "&Copia"
		Me._txtDeskConto_0.CMcut = "T&aglia"
		Me._txtDeskConto_0.CMdel = "&Cancella"
		Me._txtDeskConto_0.CMpaste = "&Incolla"
		Me._txtDeskConto_0.CtlEnabled = True
		Me._txtDeskConto_0.DecimalPlaces = 0
		Me._txtDeskConto_0.DecimalSign = ""
		Me._txtDeskConto_0.ErrorBeep = False
		Me._txtDeskConto_0.Flash = False
		Me._txtDeskConto_0.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDeskConto_0.IsTextToBeSelected = False
		Me._txtDeskConto_0.Location = New System.Drawing.Point(232, 32)
		Me._txtDeskConto_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDeskConto_0.MaxLength = 50
		Me._txtDeskConto_0.MaxNumber = 0
		Me._txtDeskConto_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDeskConto_0.MinNumber = 0
		Me._txtDeskConto_0.mrAlignment = 0
		Me._txtDeskConto_0.mrAppearance = 0
		Me._txtDeskConto_0.mrBorderStyle = 2
		Me._txtDeskConto_0.mrTextType = 0
		Me._txtDeskConto_0.Name = "_txtDeskConto_0"
		Me._txtDeskConto_0.NegativeAllowed = False
		Me._txtDeskConto_0.NumericEmptyIsNotZero = False
		Me._txtDeskConto_0.Range = False
		Me._txtDeskConto_0.RangeMax = 0
		Me._txtDeskConto_0.RangeMin = 0
		Me._txtDeskConto_0.ShortcutsEnabled = False
		Me._txtDeskConto_0.ShowCalendar = False
		Me._txtDeskConto_0.Size = New System.Drawing.Size(369, 21)
		Me._txtDeskConto_0.TabIndex = 23
		Me._txtDeskConto_0.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDeskConto_0.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDeskConto_0.ValidCharaters = ""
		Me._txtDeskConto_0.Value = New Date(2024, 10, 18, 11, 6, 48, 860)
		Me._txtDeskConto_0.WhatType = 0
		'
		'_txtCodice_0
		'
		Me._txtCodice_0.AllowEmptyDateTextValue = False
		Me._txtCodice_0.AllowNegative = False
		Me._txtCodice_0.AutoTab = False
		Me._txtCodice_0.BorderColor = System.Drawing.Color.Black
		Me._txtCodice_0.BP = False
		Me._txtCodice_0.CMcopy = "&Copia"
		Me._txtCodice_0.CMcut = "T&aglia"
		Me._txtCodice_0.CMdel = "&Cancella"
		Me._txtCodice_0.CMpaste = "&Incolla"
		Me._txtCodice_0.CtlEnabled = True
		Me._txtCodice_0.DecimalPlaces = 0
		Me._txtCodice_0.DecimalSign = ""
		Me._txtCodice_0.ErrorBeep = False
		Me._txtCodice_0.Flash = False
		Me._txtCodice_0.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtCodice_0.IsTextToBeSelected = False
		Me._txtCodice_0.Location = New System.Drawing.Point(160, 32)
		Me._txtCodice_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtCodice_0.MaxLength = 50
		Me._txtCodice_0.MaxNumber = 0
		Me._txtCodice_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtCodice_0.MinNumber = 0
		Me._txtCodice_0.mrAlignment = 0
		Me._txtCodice_0.mrAppearance = 0
		Me._txtCodice_0.mrBorderStyle = 2
		Me._txtCodice_0.mrTextType = 0
		Me._txtCodice_0.Name = "_txtCodice_0"
		Me._txtCodice_0.NegativeAllowed = False
		Me._txtCodice_0.NumericEmptyIsNotZero = False
		Me._txtCodice_0.Range = False
		Me._txtCodice_0.RangeMax = 0
		Me._txtCodice_0.RangeMin = 0
		Me._txtCodice_0.ShortcutsEnabled = False
		Me._txtCodice_0.ShowCalendar = False
		Me._txtCodice_0.Size = New System.Drawing.Size(67, 21)
		Me._txtCodice_0.TabIndex = 1
		Me._txtCodice_0.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtCodice_0.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtCodice_0.ValidCharaters = ""
		Me._txtCodice_0.Value = New Date(2024, 10, 18, 11, 6, 48, 863)
		Me._txtCodice_0.WhatType = 0
		'
		'_txtCodice_1
		'
		Me._txtCodice_1.AllowEmptyDateTextValue = False
		Me._txtCodice_1.AllowNegative = False
		Me._txtCodice_1.AutoTab = False
		Me._txtCodice_1.BorderColor = System.Drawing.Color.Black
		Me._txtCodice_1.BP = False
		Me._txtCodice_1.CMcopy = "&Copia"
		Me._txtCodice_1.CMcut = "T&aglia"
		Me._txtCodice_1.CMdel = "&Cancella"
		Me._txtCodice_1.CMpaste = "&Incolla"
		Me._txtCodice_1.CtlEnabled = True
		Me._txtCodice_1.DecimalPlaces = 0
		Me._txtCodice_1.DecimalSign = ""
		Me._txtCodice_1.ErrorBeep = False
		Me._txtCodice_1.Flash = False
		Me._txtCodice_1.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtCodice_1.IsTextToBeSelected = False
		Me._txtCodice_1.Location = New System.Drawing.Point(160, 56)
		Me._txtCodice_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtCodice_1.MaxLength = 50
		Me._txtCodice_1.MaxNumber = 0
		Me._txtCodice_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtCodice_1.MinNumber = 0
		Me._txtCodice_1.mrAlignment = 0
		Me._txtCodice_1.mrAppearance = 0
		Me._txtCodice_1.mrBorderStyle = 2
		Me._txtCodice_1.mrTextType = 0
		Me._txtCodice_1.Name = "_txtCodice_1"
		Me._txtCodice_1.NegativeAllowed = False
		Me._txtCodice_1.NumericEmptyIsNotZero = False
		Me._txtCodice_1.Range = False
		Me._txtCodice_1.RangeMax = 0
		Me._txtCodice_1.RangeMin = 0
		Me._txtCodice_1.ShortcutsEnabled = False
		Me._txtCodice_1.ShowCalendar = False
		Me._txtCodice_1.Size = New System.Drawing.Size(67, 21)
		Me._txtCodice_1.TabIndex = 2
		Me._txtCodice_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtCodice_1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtCodice_1.ValidCharaters = ""
		Me._txtCodice_1.Value = New Date(2024, 10, 18, 11, 6, 48, 866)
		Me._txtCodice_1.WhatType = 0
		'
		'_txtCodice_2
		'
		Me._txtCodice_2.AllowEmptyDateTextValue = False
		Me._txtCodice_2.AllowNegative = False
		Me._txtCodice_2.AutoTab = False
		Me._txtCodice_2.BorderColor = System.Drawing.Color.Black
		Me._txtCodice_2.BP = False
		Me._txtCodice_2.CMcopy = "&Copia"
		Me._txtCodice_2.CMcut = "T&aglia"
		Me._txtCodice_2.CMdel = "&Cancella"
		Me._txtCodice_2.CMpaste = "&Incolla"
		Me._txtCodice_2.CtlEnabled = True
		Me._txtCodice_2.DecimalPlaces = 0
		Me._txtCodice_2.DecimalSign = ""
		Me._txtCodice_2.ErrorBeep = False
		Me._txtCodice_2.Flash = False
		Me._txtCodice_2.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtCodice_2.IsTextToBeSelected = False
		Me._txtCodice_2.Location = New System.Drawing.Point(160, 80)
		Me._txtCodice_2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtCodice_2.MaxLength = 50
		Me._txtCodice_2.MaxNumber = 0
		Me._txtCodice_2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtCodice_2.MinNumber = 0
		Me._txtCodice_2.mrAlignment = 0
		Me._txtCodice_2.mrAppearance = 0
		Me._txtCodice_2.mrBorderStyle = 2
		Me._txtCodice_2.mrTextType = 0
		Me._txtCodice_2.Name = "_txtCodice_2"
		Me._txtCodice_2.NegativeAllowed = False
		Me._txtCodice_2.NumericEmptyIsNotZero = False
		Me._txtCodice_2.Range = False
		Me._txtCodice_2.RangeMax = 0
		Me._txtCodice_2.RangeMin = 0
		Me._txtCodice_2.ShortcutsEnabled = False
		Me._txtCodice_2.ShowCalendar = False
		Me._txtCodice_2.Size = New System.Drawing.Size(67, 21)
		Me._txtCodice_2.TabIndex = 3
		Me._txtCodice_2.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtCodice_2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtCodice_2.ValidCharaters = ""
		Me._txtCodice_2.Value = New Date(2024, 10, 18, 11, 6, 48, 870)
		Me._txtCodice_2.WhatType = 0
		'
		'_txtDeskConto_1
		'
		Me._txtDeskConto_1.AllowEmptyDateTextValue = False
		Me._txtDeskConto_1.AllowNegative = False
		Me._txtDeskConto_1.AutoTab = False
		Me._txtDeskConto_1.BorderColor = System.Drawing.Color.Black
		Me._txtDeskConto_1.BP = False
		Me._txtDeskConto_1.CMcopy = "&Copia"
		Me._txtDeskConto_1.CMcut = "T&aglia"
		Me._txtDeskConto_1.CMdel = "&Cancella"
		Me._txtDeskConto_1.CMpaste = "&Incolla"
		Me._txtDeskConto_1.CtlEnabled = True
		Me._txtDeskConto_1.DecimalPlaces = 0
		Me._txtDeskConto_1.DecimalSign = ""
		Me._txtDeskConto_1.ErrorBeep = False
		Me._txtDeskConto_1.Flash = False
		Me._txtDeskConto_1.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDeskConto_1.IsTextToBeSelected = False
		Me._txtDeskConto_1.Location = New System.Drawing.Point(232, 56)
		Me._txtDeskConto_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDeskConto_1.MaxLength = 50
		Me._txtDeskConto_1.MaxNumber = 0
		Me._txtDeskConto_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDeskConto_1.MinNumber = 0
		Me._txtDeskConto_1.mrAlignment = 0
		Me._txtDeskConto_1.mrAppearance = 0
		Me._txtDeskConto_1.mrBorderStyle = 2
		Me._txtDeskConto_1.mrTextType = 0
		Me._txtDeskConto_1.Name = "_txtDeskConto_1"
		Me._txtDeskConto_1.NegativeAllowed = False
		Me._txtDeskConto_1.NumericEmptyIsNotZero = False
		Me._txtDeskConto_1.Range = False
		Me._txtDeskConto_1.RangeMax = 0
		Me._txtDeskConto_1.RangeMin = 0
		Me._txtDeskConto_1.ShortcutsEnabled = False
		Me._txtDeskConto_1.ShowCalendar = False
		Me._txtDeskConto_1.Size = New System.Drawing.Size(369, 21)
		Me._txtDeskConto_1.TabIndex = 24
		Me._txtDeskConto_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDeskConto_1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDeskConto_1.ValidCharaters = ""
		Me._txtDeskConto_1.Value = New Date(2024, 10, 18, 11, 6, 48, 873)
		Me._txtDeskConto_1.WhatType = 0
		'
		'_txtDeskConto_2
		'
		Me._txtDeskConto_2.AllowEmptyDateTextValue = False
		Me._txtDeskConto_2.AllowNegative = False
		Me._txtDeskConto_2.AutoTab = False
		Me._txtDeskConto_2.BorderColor = System.Drawing.Color.Black
		Me._txtDeskConto_2.BP = False
		Me._txtDeskConto_2.CMcopy = "&Copia"
		Me._txtDeskConto_2.CMcut = "T&aglia"
		Me._txtDeskConto_2.CMdel = "&Cancella"
		Me._txtDeskConto_2.CMpaste = "&Incolla"
		Me._txtDeskConto_2.CtlEnabled = True
		Me._txtDeskConto_2.DecimalPlaces = 0
		Me._txtDeskConto_2.DecimalSign = ""
		Me._txtDeskConto_2.ErrorBeep = False
		Me._txtDeskConto_2.Flash = False
		Me._txtDeskConto_2.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDeskConto_2.IsTextToBeSelected = False
		Me._txtDeskConto_2.Location = New System.Drawing.Point(232, 80)
		Me._txtDeskConto_2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDeskConto_2.MaxLength = 50
		Me._txtDeskConto_2.MaxNumber = 0
		Me._txtDeskConto_2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDeskConto_2.MinNumber = 0
		Me._txtDeskConto_2.mrAlignment = 0
		Me._txtDeskConto_2.mrAppearance = 0
		Me._txtDeskConto_2.mrBorderStyle = 2
		Me._txtDeskConto_2.mrTextType = 0
		Me._txtDeskConto_2.Name = "_txtDeskConto_2"
		Me._txtDeskConto_2.NegativeAllowed = False
		Me._txtDeskConto_2.NumericEmptyIsNotZero = False
		Me._txtDeskConto_2.Range = False
		Me._txtDeskConto_2.RangeMax = 0
		Me._txtDeskConto_2.RangeMin = 0
		Me._txtDeskConto_2.ShortcutsEnabled = False
		Me._txtDeskConto_2.ShowCalendar = False
		Me._txtDeskConto_2.Size = New System.Drawing.Size(369, 21)
		Me._txtDeskConto_2.TabIndex = 25
		Me._txtDeskConto_2.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDeskConto_2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDeskConto_2.ValidCharaters = ""
		Me._txtDeskConto_2.Value = New Date(2024, 10, 18, 11, 6, 48, 876)
		Me._txtDeskConto_2.WhatType = 0
		'
		'_txtDescrizione_0
		'
		Me._txtDescrizione_0.AllowEmptyDateTextValue = False
		Me._txtDescrizione_0.AllowNegative = False
		Me._txtDescrizione_0.AutoTab = False
		Me._txtDescrizione_0.BorderColor = System.Drawing.Color.Black
		Me._txtDescrizione_0.BP = False
		Me._txtDescrizione_0.CMcopy = "&Copia"
		Me._txtDescrizione_0.CMcut = "T&aglia"
		Me._txtDescrizione_0.CMdel = "&Cancella"
		Me._txtDescrizione_0.CMpaste = "&Incolla"
		Me._txtDescrizione_0.CtlEnabled = True
		Me._txtDescrizione_0.DecimalPlaces = 0
		Me._txtDescrizione_0.DecimalSign = ""
		Me._txtDescrizione_0.ErrorBeep = False
		Me._txtDescrizione_0.Flash = False
		Me._txtDescrizione_0.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDescrizione_0.IsTextToBeSelected = False
		Me._txtDescrizione_0.Location = New System.Drawing.Point(288, 104)
		Me._txtDescrizione_0.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_0.MaxLength = 50
		Me._txtDescrizione_0.MaxNumber = 0
		Me._txtDescrizione_0.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_0.MinNumber = 0
		Me._txtDescrizione_0.mrAlignment = 0
		Me._txtDescrizione_0.mrAppearance = 0
		Me._txtDescrizione_0.mrBorderStyle = 2
		Me._txtDescrizione_0.mrTextType = 0
		Me._txtDescrizione_0.Name = "_txtDescrizione_0"
		Me._txtDescrizione_0.NegativeAllowed = False
		Me._txtDescrizione_0.NumericEmptyIsNotZero = False
		Me._txtDescrizione_0.Range = False
		Me._txtDescrizione_0.RangeMax = 0
		Me._txtDescrizione_0.RangeMin = 0
		Me._txtDescrizione_0.ShortcutsEnabled = False
		Me._txtDescrizione_0.ShowCalendar = False
		Me._txtDescrizione_0.Size = New System.Drawing.Size(369, 21)
		Me._txtDescrizione_0.TabIndex = 4
		Me._txtDescrizione_0.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDescrizione_0.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDescrizione_0.ValidCharaters = ""
		Me._txtDescrizione_0.Value = New Date(2024, 10, 18, 11, 6, 48, 880)
		Me._txtDescrizione_0.WhatType = 0
		'
		'_txtDescrizione_1
		'
		Me._txtDescrizione_1.AllowEmptyDateTextValue = False
		Me._txtDescrizione_1.AllowNegative = False
		Me._txtDescrizione_1.AutoTab = False
		Me._txtDescrizione_1.BorderColor = System.Drawing.Color.Black
		Me._txtDescrizione_1.BP = False
		Me._txtDescrizione_1.CMcopy = "&Copia"
		Me._txtDescrizione_1.CMcut = "T&aglia"
		Me._txtDescrizione_1.CMdel = "&Cancella"
		Me._txtDescrizione_1.CMpaste = "&Incolla"
		Me._txtDescrizione_1.CtlEnabled = True
		Me._txtDescrizione_1.DecimalPlaces = 0
		Me._txtDescrizione_1.DecimalSign = ""
		Me._txtDescrizione_1.ErrorBeep = False
		Me._txtDescrizione_1.Flash = False
		Me._txtDescrizione_1.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDescrizione_1.IsTextToBeSelected = False
		Me._txtDescrizione_1.Location = New System.Drawing.Point(288, 128)
		Me._txtDescrizione_1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_1.MaxLength = 50
		Me._txtDescrizione_1.MaxNumber = 0
		Me._txtDescrizione_1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_1.MinNumber = 0
		Me._txtDescrizione_1.mrAlignment = 0
		Me._txtDescrizione_1.mrAppearance = 0
		Me._txtDescrizione_1.mrBorderStyle = 2
		Me._txtDescrizione_1.mrTextType = 0
		Me._txtDescrizione_1.Name = "_txtDescrizione_1"
		Me._txtDescrizione_1.NegativeAllowed = False
		Me._txtDescrizione_1.NumericEmptyIsNotZero = False
		Me._txtDescrizione_1.Range = False
		Me._txtDescrizione_1.RangeMax = 0
		Me._txtDescrizione_1.RangeMin = 0
		Me._txtDescrizione_1.ShortcutsEnabled = False
		Me._txtDescrizione_1.ShowCalendar = False
		Me._txtDescrizione_1.Size = New System.Drawing.Size(369, 21)
		Me._txtDescrizione_1.TabIndex = 5
		Me._txtDescrizione_1.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDescrizione_1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDescrizione_1.ValidCharaters = ""
		Me._txtDescrizione_1.Value = New Date(2024, 10, 18, 11, 6, 48, 883)
		Me._txtDescrizione_1.WhatType = 0
		'
		'_txtDescrizione_2
		'
		Me._txtDescrizione_2.AllowEmptyDateTextValue = False
		Me._txtDescrizione_2.AllowNegative = False
		Me._txtDescrizione_2.AutoTab = False
		Me._txtDescrizione_2.BorderColor = System.Drawing.Color.Black
		Me._txtDescrizione_2.BP = False
		Me._txtDescrizione_2.CMcopy = "&Copia"
		Me._txtDescrizione_2.CMcut = "T&aglia"
		Me._txtDescrizione_2.CMdel = "&Cancella"
		Me._txtDescrizione_2.CMpaste = "&Incolla"
		Me._txtDescrizione_2.CtlEnabled = True
		Me._txtDescrizione_2.DecimalPlaces = 0
		Me._txtDescrizione_2.DecimalSign = ""
		Me._txtDescrizione_2.ErrorBeep = False
		Me._txtDescrizione_2.Flash = False
		Me._txtDescrizione_2.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDescrizione_2.IsTextToBeSelected = False
		Me._txtDescrizione_2.Location = New System.Drawing.Point(288, 160)
		Me._txtDescrizione_2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_2.MaxLength = 50
		Me._txtDescrizione_2.MaxNumber = 0
		Me._txtDescrizione_2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_2.MinNumber = 0
		Me._txtDescrizione_2.mrAlignment = 0
		Me._txtDescrizione_2.mrAppearance = 0
		Me._txtDescrizione_2.mrBorderStyle = 2
		Me._txtDescrizione_2.mrTextType = 0
		Me._txtDescrizione_2.Name = "_txtDescrizione_2"
		Me._txtDescrizione_2.NegativeAllowed = False
		Me._txtDescrizione_2.NumericEmptyIsNotZero = False
		Me._txtDescrizione_2.Range = False
		Me._txtDescrizione_2.RangeMax = 0
		Me._txtDescrizione_2.RangeMin = 0
		Me._txtDescrizione_2.ShortcutsEnabled = False
		Me._txtDescrizione_2.ShowCalendar = False
		Me._txtDescrizione_2.Size = New System.Drawing.Size(369, 21)
		Me._txtDescrizione_2.TabIndex = 6
		Me._txtDescrizione_2.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDescrizione_2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDescrizione_2.ValidCharaters = ""
		Me._txtDescrizione_2.Value = New Date(2024, 10, 18, 11, 6, 48, 886)
		Me._txtDescrizione_2.WhatType = 0
		'
		'_txtDescrizione_3
		'
		Me._txtDescrizione_3.AllowEmptyDateTextValue = False
		Me._txtDescrizione_3.AllowNegative = False
		Me._txtDescrizione_3.AutoTab = False
		Me._txtDescrizione_3.BorderColor = System.Drawing.Color.Black
		Me._txtDescrizione_3.BP = False
		Me._txtDescrizione_3.CMcopy = "&Copia"
		Me._txtDescrizione_3.CMcut = "T&aglia"
		Me._txtDescrizione_3.CMdel = "&Cancella"
		Me._txtDescrizione_3.CMpaste = "&Incolla"
		Me._txtDescrizione_3.CtlEnabled = True
		Me._txtDescrizione_3.DecimalPlaces = 0
		Me._txtDescrizione_3.DecimalSign = ""
		Me._txtDescrizione_3.ErrorBeep = False
		Me._txtDescrizione_3.Flash = False
		Me._txtDescrizione_3.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDescrizione_3.IsTextToBeSelected = False
		Me._txtDescrizione_3.Location = New System.Drawing.Point(288, 184)
		Me._txtDescrizione_3.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_3.MaxLength = 50
		Me._txtDescrizione_3.MaxNumber = 0
		Me._txtDescrizione_3.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_3.MinNumber = 0
		Me._txtDescrizione_3.mrAlignment = 0
		Me._txtDescrizione_3.mrAppearance = 0
		Me._txtDescrizione_3.mrBorderStyle = 2
		Me._txtDescrizione_3.mrTextType = 0
		Me._txtDescrizione_3.Name = "_txtDescrizione_3"
		Me._txtDescrizione_3.NegativeAllowed = False
		Me._txtDescrizione_3.NumericEmptyIsNotZero = False
		Me._txtDescrizione_3.Range = False
		Me._txtDescrizione_3.RangeMax = 0
		Me._txtDescrizione_3.RangeMin = 0
		Me._txtDescrizione_3.ShortcutsEnabled = False
		Me._txtDescrizione_3.ShowCalendar = False
		Me._txtDescrizione_3.Size = New System.Drawing.Size(369, 21)
		Me._txtDescrizione_3.TabIndex = 7
		Me._txtDescrizione_3.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDescrizione_3.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDescrizione_3.ValidCharaters = ""
		Me._txtDescrizione_3.Value = New Date(2024, 10, 18, 11, 6, 48, 889)
		Me._txtDescrizione_3.WhatType = 0
		'
		'_txtDescrizione_4
		'
		Me._txtDescrizione_4.AllowEmptyDateTextValue = False
		Me._txtDescrizione_4.AllowNegative = False
		Me._txtDescrizione_4.AutoTab = False
		Me._txtDescrizione_4.BorderColor = System.Drawing.Color.Black
		Me._txtDescrizione_4.BP = False
		Me._txtDescrizione_4.CMcopy = "&Copia"
		Me._txtDescrizione_4.CMcut = "T&aglia"
		Me._txtDescrizione_4.CMdel = "&Cancella"
		Me._txtDescrizione_4.CMpaste = "&Incolla"
		Me._txtDescrizione_4.CtlEnabled = True
		Me._txtDescrizione_4.DecimalPlaces = 0
		Me._txtDescrizione_4.DecimalSign = ""
		Me._txtDescrizione_4.ErrorBeep = False
		Me._txtDescrizione_4.Flash = False
		Me._txtDescrizione_4.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me._txtDescrizione_4.IsTextToBeSelected = False
		Me._txtDescrizione_4.Location = New System.Drawing.Point(288, 208)
		Me._txtDescrizione_4.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_4.MaxLength = 50
		Me._txtDescrizione_4.MaxNumber = 0
		Me._txtDescrizione_4.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me._txtDescrizione_4.MinNumber = 0
		Me._txtDescrizione_4.mrAlignment = 0
		Me._txtDescrizione_4.mrAppearance = 0
		Me._txtDescrizione_4.mrBorderStyle = 2
		Me._txtDescrizione_4.mrTextType = 0
		Me._txtDescrizione_4.Name = "_txtDescrizione_4"
		Me._txtDescrizione_4.NegativeAllowed = False
		Me._txtDescrizione_4.NumericEmptyIsNotZero = False
		Me._txtDescrizione_4.Range = False
		Me._txtDescrizione_4.RangeMax = 0
		Me._txtDescrizione_4.RangeMin = 0
		Me._txtDescrizione_4.ShortcutsEnabled = False
		Me._txtDescrizione_4.ShowCalendar = False
		Me._txtDescrizione_4.Size = New System.Drawing.Size(369, 21)
		Me._txtDescrizione_4.TabIndex = 8
		Me._txtDescrizione_4.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me._txtDescrizione_4.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me._txtDescrizione_4.ValidCharaters = ""
		Me._txtDescrizione_4.Value = New Date(2024, 10, 18, 11, 6, 48, 893)
		Me._txtDescrizione_4.WhatType = 0
		'
		'txtMastroAttivo
		'
		Me.txtMastroAttivo.AllowEmptyDateTextValue = False
		Me.txtMastroAttivo.AllowNegative = False
		Me.txtMastroAttivo.AutoTab = False
		Me.txtMastroAttivo.BorderColor = System.Drawing.Color.Black
		Me.txtMastroAttivo.BP = False
		Me.txtMastroAttivo.CMcopy = "&Copia"
		Me.txtMastroAttivo.CMcut = "T&aglia"
		Me.txtMastroAttivo.CMdel = "&Cancella"
		Me.txtMastroAttivo.CMpaste = "&Incolla"
		Me.txtMastroAttivo.CtlEnabled = True
		Me.txtMastroAttivo.DecimalPlaces = 0
		Me.txtMastroAttivo.DecimalSign = ""
		Me.txtMastroAttivo.ErrorBeep = False
		Me.txtMastroAttivo.Flash = False
		Me.txtMastroAttivo.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me.txtMastroAttivo.IsTextToBeSelected = False
		Me.txtMastroAttivo.Location = New System.Drawing.Point(192, 240)
		Me.txtMastroAttivo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtMastroAttivo.MaxLength = 50
		Me.txtMastroAttivo.MaxNumber = 0
		Me.txtMastroAttivo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtMastroAttivo.MinNumber = 0
		Me.txtMastroAttivo.mrAlignment = 0
		Me.txtMastroAttivo.mrAppearance = 0
		Me.txtMastroAttivo.mrBorderStyle = 2
		Me.txtMastroAttivo.mrTextType = 0
		Me.txtMastroAttivo.Name = "txtMastroAttivo"
		Me.txtMastroAttivo.NegativeAllowed = False
		Me.txtMastroAttivo.NumericEmptyIsNotZero = False
		Me.txtMastroAttivo.Range = False
		Me.txtMastroAttivo.RangeMax = 0
		Me.txtMastroAttivo.RangeMin = 0
		Me.txtMastroAttivo.ShortcutsEnabled = False
		Me.txtMastroAttivo.ShowCalendar = False
		Me.txtMastroAttivo.Size = New System.Drawing.Size(41, 21)
		Me.txtMastroAttivo.TabIndex = 29
		Me.txtMastroAttivo.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me.txtMastroAttivo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.txtMastroAttivo.ValidCharaters = ""
		Me.txtMastroAttivo.Value = New Date(2024, 10, 18, 11, 6, 48, 896)
		Me.txtMastroAttivo.WhatType = 0
		'
		'txtMastroPassivo
		'
		Me.txtMastroPassivo.AllowEmptyDateTextValue = False
		Me.txtMastroPassivo.AllowNegative = False
		Me.txtMastroPassivo.AutoTab = False
		Me.txtMastroPassivo.BorderColor = System.Drawing.Color.Black
		Me.txtMastroPassivo.BP = False
		Me.txtMastroPassivo.CMcopy = "&Copia"
		Me.txtMastroPassivo.CMcut = "T&aglia"
		Me.txtMastroPassivo.CMdel = "&Cancella"
		Me.txtMastroPassivo.CMpaste = "&Incolla"
		Me.txtMastroPassivo.CtlEnabled = True
		Me.txtMastroPassivo.DecimalPlaces = 0
		Me.txtMastroPassivo.DecimalSign = ""
		Me.txtMastroPassivo.ErrorBeep = False
		Me.txtMastroPassivo.Flash = False
		Me.txtMastroPassivo.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me.txtMastroPassivo.IsTextToBeSelected = False
		Me.txtMastroPassivo.Location = New System.Drawing.Point(192, 264)
		Me.txtMastroPassivo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtMastroPassivo.MaxLength = 50
		Me.txtMastroPassivo.MaxNumber = 0
		Me.txtMastroPassivo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtMastroPassivo.MinNumber = 0
		Me.txtMastroPassivo.mrAlignment = 0
		Me.txtMastroPassivo.mrAppearance = 0
		Me.txtMastroPassivo.mrBorderStyle = 2
		Me.txtMastroPassivo.mrTextType = 0
		Me.txtMastroPassivo.Name = "txtMastroPassivo"
		Me.txtMastroPassivo.NegativeAllowed = False
		Me.txtMastroPassivo.NumericEmptyIsNotZero = False
		Me.txtMastroPassivo.Range = False
		Me.txtMastroPassivo.RangeMax = 0
		Me.txtMastroPassivo.RangeMin = 0
		Me.txtMastroPassivo.ShortcutsEnabled = False
		Me.txtMastroPassivo.ShowCalendar = False
		Me.txtMastroPassivo.Size = New System.Drawing.Size(41, 21)
		Me.txtMastroPassivo.TabIndex = 30
		Me.txtMastroPassivo.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me.txtMastroPassivo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.txtMastroPassivo.ValidCharaters = ""
		Me.txtMastroPassivo.Value = New Date(2024, 10, 18, 11, 6, 48, 899)
		Me.txtMastroPassivo.WhatType = 0
		'
		'txtDeskMastroAttivo
		'
		Me.txtDeskMastroAttivo.AllowEmptyDateTextValue = False
		Me.txtDeskMastroAttivo.AllowNegative = False
		Me.txtDeskMastroAttivo.AutoTab = False
		Me.txtDeskMastroAttivo.BorderColor = System.Drawing.Color.Black
		Me.txtDeskMastroAttivo.BP = False
		Me.txtDeskMastroAttivo.CMcopy = "&Copia"
		Me.txtDeskMastroAttivo.CMcut = "T&aglia"
		Me.txtDeskMastroAttivo.CMdel = "&Cancella"
		Me.txtDeskMastroAttivo.CMpaste = "&Incolla"
		Me.txtDeskMastroAttivo.CtlEnabled = True
		Me.txtDeskMastroAttivo.DecimalPlaces = 0
		Me.txtDeskMastroAttivo.DecimalSign = ""
		Me.txtDeskMastroAttivo.ErrorBeep = False
		Me.txtDeskMastroAttivo.Flash = False
		Me.txtDeskMastroAttivo.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me.txtDeskMastroAttivo.IsTextToBeSelected = False
		Me.txtDeskMastroAttivo.Location = New System.Drawing.Point(240, 240)
		Me.txtDeskMastroAttivo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskMastroAttivo.MaxLength = 50
		Me.txtDeskMastroAttivo.MaxNumber = 0
		Me.txtDeskMastroAttivo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskMastroAttivo.MinNumber = 0
		Me.txtDeskMastroAttivo.mrAlignment = 0
		Me.txtDeskMastroAttivo.mrAppearance = 0
		Me.txtDeskMastroAttivo.mrBorderStyle = 2
		Me.txtDeskMastroAttivo.mrTextType = 0
		Me.txtDeskMastroAttivo.Name = "txtDeskMastroAttivo"
		Me.txtDeskMastroAttivo.NegativeAllowed = False
		Me.txtDeskMastroAttivo.NumericEmptyIsNotZero = False
		Me.txtDeskMastroAttivo.Range = False
		Me.txtDeskMastroAttivo.RangeMax = 0
		Me.txtDeskMastroAttivo.RangeMin = 0
		Me.txtDeskMastroAttivo.ShortcutsEnabled = False
		Me.txtDeskMastroAttivo.ShowCalendar = False
		Me.txtDeskMastroAttivo.Size = New System.Drawing.Size(417, 21)
		Me.txtDeskMastroAttivo.TabIndex = 31
		Me.txtDeskMastroAttivo.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me.txtDeskMastroAttivo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.txtDeskMastroAttivo.ValidCharaters = ""
		Me.txtDeskMastroAttivo.Value = New Date(2024, 10, 18, 11, 6, 48, 903)
		Me.txtDeskMastroAttivo.WhatType = 0
		'
		'txtDeskMastroPassivo
		'
		Me.txtDeskMastroPassivo.AllowEmptyDateTextValue = False
		Me.txtDeskMastroPassivo.AllowNegative = False
		Me.txtDeskMastroPassivo.AutoTab = False
		Me.txtDeskMastroPassivo.BorderColor = System.Drawing.Color.Black
		Me.txtDeskMastroPassivo.BP = False
		Me.txtDeskMastroPassivo.CMcopy = "&Copia"
		Me.txtDeskMastroPassivo.CMcut = "T&aglia"
		Me.txtDeskMastroPassivo.CMdel = "&Cancella"
		Me.txtDeskMastroPassivo.CMpaste = "&Incolla"
		Me.txtDeskMastroPassivo.CtlEnabled = True
		Me.txtDeskMastroPassivo.DecimalPlaces = 0
		Me.txtDeskMastroPassivo.DecimalSign = ""
		Me.txtDeskMastroPassivo.ErrorBeep = False
		Me.txtDeskMastroPassivo.Flash = False
		Me.txtDeskMastroPassivo.InputType = mrTextbox.mrTextbox._IType.typeChar
		Me.txtDeskMastroPassivo.IsTextToBeSelected = False
		Me.txtDeskMastroPassivo.Location = New System.Drawing.Point(240, 264)
		Me.txtDeskMastroPassivo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtDeskMastroPassivo.MaxLength = 50
		Me.txtDeskMastroPassivo.MaxNumber = 0
		Me.txtDeskMastroPassivo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDeskMastroPassivo.MinNumber = 0
		Me.txtDeskMastroPassivo.mrAlignment = 0
		Me.txtDeskMastroPassivo.mrAppearance = 0
		Me.txtDeskMastroPassivo.mrBorderStyle = 2
		Me.txtDeskMastroPassivo.mrTextType = 0
		Me.txtDeskMastroPassivo.Name = "txtDeskMastroPassivo"
		Me.txtDeskMastroPassivo.NegativeAllowed = False
		Me.txtDeskMastroPassivo.NumericEmptyIsNotZero = False
		Me.txtDeskMastroPassivo.Range = False
		Me.txtDeskMastroPassivo.RangeMax = 0
		Me.txtDeskMastroPassivo.RangeMin = 0
		Me.txtDeskMastroPassivo.ShortcutsEnabled = False
		Me.txtDeskMastroPassivo.ShowCalendar = False
		Me.txtDeskMastroPassivo.Size = New System.Drawing.Size(417, 21)
		Me.txtDeskMastroPassivo.TabIndex = 32
		Me.txtDeskMastroPassivo.TriangleColor = mrTextbox.mrTextbox._TriColor.Positive
		Me.txtDeskMastroPassivo.TriPosition = mrTextbox.mrTextbox._TriPos.Right
		Me.txtDeskMastroPassivo.ValidCharaters = ""
		Me.txtDeskMastroPassivo.Value = New Date(2024, 10, 18, 11, 6, 48, 906)
		Me.txtDeskMastroPassivo.WhatType = 0
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.Color.Black
		Me.Label14.Location = New System.Drawing.Point(23, 268)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(169, 17)
		Me.Label14.TabIndex = 34
		Me.Label14.Text = "Conto passivo:"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.Color.Black
		Me.Label13.Location = New System.Drawing.Point(31, 244)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(161, 17)
		Me.Label13.TabIndex = 33
		Me.Label13.Text = "Conto attivo:"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.Color.Black
		Me.Label12.Location = New System.Drawing.Point(22, 211)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(265, 17)
		Me.Label12.TabIndex = 19
		Me.Label12.Text = "5-) Conti Economici finali"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.Color.Black
		Me.Label11.Location = New System.Drawing.Point(22, 187)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(265, 17)
		Me.Label11.TabIndex = 18
		Me.Label11.Text = "4-) Conti Economici"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.Color.Black
		Me.Label10.Location = New System.Drawing.Point(38, 163)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(249, 17)
		Me.Label10.TabIndex = 17
		Me.Label10.Text = "2-) Conti d'ordine"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.Color.Black
		Me.Label9.Location = New System.Drawing.Point(38, 132)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(249, 17)
		Me.Label9.TabIndex = 16
		Me.Label9.Text = "1-) Conti Patrimoniali"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.Color.Black
		Me.Label8.Location = New System.Drawing.Point(38, 108)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(249, 17)
		Me.Label8.TabIndex = 15
		Me.Label8.Text = "ZERO-) Riclassificazione"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(21, 36)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(137, 17)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "Codice:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(21, 60)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(137, 17)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "Sottocodice:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(21, 84)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(137, 17)
		Me.Label4.TabIndex = 12
		Me.Label4.Text = "Sottosottocodice:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(152, 16)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(81, 17)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "Mastro"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(232, 16)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(225, 17)
		Me.Label6.TabIndex = 10
		Me.Label6.Text = "Descrizione estesa"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'workRiclassi
		'
		Me.workRiclassi.AllowUserToAddRows = False
		Me.workRiclassi.AllowUserToDeleteRows = False
		Me.workRiclassi.AllowUserToResizeColumns = False
		Me.workRiclassi.AllowUserToResizeRows = False
		Me.workRiclassi.BackColorFixed = System.Drawing.SystemColors.Control
		Me.workRiclassi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.workRiclassi.CausesValidation = False
		Me.workRiclassi.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.workRiclassi.ClipSeparators = ""
		Me.workRiclassi.ColSel = 0
		Me.workRiclassi.ColumCount = 0
		Me.workRiclassi.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.workRiclassi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.workRiclassi.DecimalSeparator = ""
		Me.workRiclassi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.workRiclassi.EnableHeadersVisualStyles = False
		Me.workRiclassi.ExtendLastCol = False
		Me.workRiclassi.FixedCols = 0
		Me.workRiclassi.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.workRiclassi.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.workRiclassi.IsNewTable = False
		Me.workRiclassi.IsOnHeaderClick_AvvisoRiordina = False
		Me.workRiclassi.LeftCol = 0
		Me.workRiclassi.Location = New System.Drawing.Point(463, 33)
		Me.workRiclassi.Name = "workRiclassi"
		Me.workRiclassi.NextCurrentCol = -1
		Me.workRiclassi.NextCurrentRow = -1
		Me.workRiclassi.OnEnterGoNextCol = True
		Me.workRiclassi.Row = 0
		Me.workRiclassi.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.workRiclassi.RowHeadersDefaultCellStyle = dataGridViewCellStyle2
		Me.workRiclassi.RowHeadersVisible = False
		Me.workRiclassi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.workRiclassi.RowSel = 0
		Me.workRiclassi.ScrollTrack = True
		Me.workRiclassi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.workRiclassi.SetGridStyle = 7
		Me.workRiclassi.ShowCellToolTips = False
		Me.workRiclassi.Size = New System.Drawing.Size(41, 25)
		Me.workRiclassi.StandardTab = True
		Me.workRiclassi.StopPaint = False
		Me.workRiclassi.TabIndex = 35
		Me.workRiclassi.Visible = False
		'
		'workIndici
		'
		Me.workIndici.AllowUserToAddRows = False
		Me.workIndici.AllowUserToDeleteRows = False
		Me.workIndici.AllowUserToResizeColumns = False
		Me.workIndici.AllowUserToResizeRows = False
		Me.workIndici.BackColorFixed = System.Drawing.SystemColors.Control
		Me.workIndici.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.workIndici.CausesValidation = False
		Me.workIndici.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.workIndici.ClipSeparators = ""
		Me.workIndici.ColSel = 0
		Me.workIndici.ColumCount = 0
		Me.workIndici.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.workIndici.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.workIndici.DecimalSeparator = ""
		Me.workIndici.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.workIndici.EnableHeadersVisualStyles = False
		Me.workIndici.ExtendLastCol = False
		Me.workIndici.FixedCols = 0
		Me.workIndici.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.workIndici.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.workIndici.IsNewTable = False
		Me.workIndici.IsOnHeaderClick_AvvisoRiordina = False
		Me.workIndici.LeftCol = 0
		Me.workIndici.Location = New System.Drawing.Point(360, 8)
		Me.workIndici.Name = "workIndici"
		Me.workIndici.NextCurrentCol = -1
		Me.workIndici.NextCurrentRow = -1
		Me.workIndici.OnEnterGoNextCol = True
		Me.workIndici.Row = 0
		Me.workIndici.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
		dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
		dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.workIndici.RowHeadersDefaultCellStyle = dataGridViewCellStyle3
		Me.workIndici.RowHeadersVisible = False
		Me.workIndici.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.workIndici.RowSel = 0
		Me.workIndici.ScrollTrack = True
		Me.workIndici.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.workIndici.SetGridStyle = 7
		Me.workIndici.ShowCellToolTips = False
		Me.workIndici.Size = New System.Drawing.Size(41, 25)
		Me.workIndici.StandardTab = True
		Me.workIndici.StopPaint = False
		Me.workIndici.TabIndex = 36
		Me.workIndici.Visible = False
		'
		'CMheader
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(685, 386)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.workGrid)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.workRiclassi)
		Me.Controls.Add(Me.workIndici)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(2, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "CMheader"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Struttura Piano dei Conti"
		CType(Me.workGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.workRiclassi, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.workIndici, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
#End Region
End Class
End Namespace
