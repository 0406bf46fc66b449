Namespace AccountFilterForms
Partial Friend Class AccountFilterForm
	Inherits System.Windows.Forms.Form

#Region "Codice generato da Progettazione Windows Form"
	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla nell'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountFilterForm))
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.ToolTipHint = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdFiltro = New System.Windows.Forms.Button
		Me.cmdAnnulla = New System.Windows.Forms.Button
		Me.cmdConferma = New System.Windows.Forms.Button
		Me.FrameFiltro = New System.Windows.Forms.GroupBox
		Me.chkSaldi = New System.Windows.Forms.CheckBox
		Me.txtFiltroDescrizione = New mrTextbox.mrTextbox
		Me.comboMastro = New System.Windows.Forms.ComboBox
		Me.CheckPassivita = New System.Windows.Forms.CheckBox
		Me.CheckAttivita = New System.Windows.Forms.CheckBox
		Me.CheckRicavi = New System.Windows.Forms.CheckBox
		Me.CheckCosti = New System.Windows.Forms.CheckBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.chkContropartita = New System.Windows.Forms.CheckBox
		Me.chkSelTutti = New System.Windows.Forms.CheckBox
		Me.mskConto = New mrTextbox.mrTextbox
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblDeskConto = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me.FrameFiltro.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdFiltro
		'
		Me.cmdFiltro.BackColor = System.Drawing.Color.White
		Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
		Me.cmdFiltro.Location = New System.Drawing.Point(375, 91)
		Me.cmdFiltro.Name = "cmdFiltro"
		Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFiltro.Size = New System.Drawing.Size(57, 33)
		Me.cmdFiltro.TabIndex = 11
		Me.cmdFiltro.TabStop = False
		Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ToolTipHint.SetToolTip(Me.cmdFiltro, "Filtra La Lista")
		Me.cmdFiltro.UseVisualStyleBackColor = False
		'
		'cmdAnnulla
		'
		Me.cmdAnnulla.BackColor = System.Drawing.Color.White
		Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
		Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdAnnulla.Location = New System.Drawing.Point(12, 10)
		Me.cmdAnnulla.Name = "cmdAnnulla"
		Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnnulla.Size = New System.Drawing.Size(77, 33)
		Me.cmdAnnulla.TabIndex = 15
		Me.cmdAnnulla.TabStop = False
		Me.cmdAnnulla.Text = "Annulla"
		Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ToolTipHint.SetToolTip(Me.cmdAnnulla, "Chiude La Maschera Senza Aggiornare")
		Me.cmdAnnulla.UseVisualStyleBackColor = False
		'
		'cmdConferma
		'
		Me.cmdConferma.BackColor = System.Drawing.Color.White
		Me.cmdConferma.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdConferma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdConferma.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdConferma.Image = CType(resources.GetObject("cmdConferma.Image"), System.Drawing.Image)
		Me.cmdConferma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdConferma.Location = New System.Drawing.Point(12, 58)
		Me.cmdConferma.Name = "cmdConferma"
		Me.cmdConferma.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdConferma.Size = New System.Drawing.Size(77, 33)
		Me.cmdConferma.TabIndex = 14
		Me.cmdConferma.TabStop = False
		Me.cmdConferma.Text = "Conferma"
		Me.cmdConferma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ToolTipHint.SetToolTip(Me.cmdConferma, "Aggiorna Le Modifiche E Chiude La Maschera")
		Me.cmdConferma.UseVisualStyleBackColor = False
		'
		'FrameFiltro
		'
		Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
		Me.FrameFiltro.Controls.Add(Me.chkSaldi)
		Me.FrameFiltro.Controls.Add(Me.txtFiltroDescrizione)
		Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
		Me.FrameFiltro.Controls.Add(Me.comboMastro)
		Me.FrameFiltro.Controls.Add(Me.CheckPassivita)
		Me.FrameFiltro.Controls.Add(Me.CheckAttivita)
		Me.FrameFiltro.Controls.Add(Me.CheckRicavi)
		Me.FrameFiltro.Controls.Add(Me.CheckCosti)
		Me.FrameFiltro.Controls.Add(Me.Label3)
		Me.FrameFiltro.Controls.Add(Me.Label2)
		Me.FrameFiltro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.FrameFiltro.Location = New System.Drawing.Point(104, 0)
		Me.FrameFiltro.Name = "FrameFiltro"
		Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameFiltro.Size = New System.Drawing.Size(441, 137)
		Me.FrameFiltro.TabIndex = 3
		Me.FrameFiltro.TabStop = False
		Me.FrameFiltro.Text = "Filtro Strumento Di Ricerca"
		'
		'chkSaldi
		'
		Me.chkSaldi.BackColor = System.Drawing.Color.Transparent
		Me.chkSaldi.Checked = True
		Me.chkSaldi.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSaldi.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaldi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSaldi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkSaldi.Location = New System.Drawing.Point(304, 15)
		Me.chkSaldi.Name = "chkSaldi"
		Me.chkSaldi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaldi.Size = New System.Drawing.Size(105, 19)
		Me.chkSaldi.TabIndex = 13
		Me.chkSaldi.TabStop = False
		Me.chkSaldi.Text = "Dei Saldi"
		Me.chkSaldi.UseVisualStyleBackColor = False
		'
		'txtFiltroDescrizione
		'
		Me.txtFiltroDescrizione.AllowNegative = False
		Me.txtFiltroDescrizione.AutoTab = False
		Me.txtFiltroDescrizione.BorderColor = System.Drawing.Color.Black
		Me.txtFiltroDescrizione.BP = False
		Me.txtFiltroDescrizione.CMcopy = ""
		Me.txtFiltroDescrizione.CMcut = ""
		Me.txtFiltroDescrizione.CMdel = ""
		Me.txtFiltroDescrizione.CMpaste = ""
		Me.txtFiltroDescrizione.CtlEnabled = True
		Me.txtFiltroDescrizione.DecimalPlaces = 0
		Me.txtFiltroDescrizione.DecimalSign = "."
		Me.txtFiltroDescrizione.ErrorBeep = False
		Me.txtFiltroDescrizione.Flash = False
		Me.txtFiltroDescrizione.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtFiltroDescrizione.IsTextToBeSelected = False
		Me.txtFiltroDescrizione.Location = New System.Drawing.Point(8, 104)
		Me.txtFiltroDescrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroDescrizione.MaxLength = 50
		Me.txtFiltroDescrizione.MaxNumber = CType(0, Long)
		Me.txtFiltroDescrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtFiltroDescrizione.MinNumber = CType(0, Long)
		Me.txtFiltroDescrizione.mrAlignment = 0
		Me.txtFiltroDescrizione.mrAppearance = 0
		Me.txtFiltroDescrizione.mrBorderStyle = CType(2, Short)
		Me.txtFiltroDescrizione.mrTextType = 0
		Me.txtFiltroDescrizione.Name = "txtFiltroDescrizione"
		Me.txtFiltroDescrizione.NegativeAllowed = False
		Me.txtFiltroDescrizione.NumericEmptyIsNotZero = False
		Me.txtFiltroDescrizione.Range = False
		Me.txtFiltroDescrizione.RangeMax = 0
		Me.txtFiltroDescrizione.RangeMin = 0
		Me.txtFiltroDescrizione.ShortcutsEnabled = False
		Me.txtFiltroDescrizione.ShowCalendar = False
		Me.txtFiltroDescrizione.Size = New System.Drawing.Size(345, 20)
		Me.txtFiltroDescrizione.TabIndex = 9
		Me.txtFiltroDescrizione.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.txtFiltroDescrizione.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.txtFiltroDescrizione.ValidCharaters = ""
		Me.txtFiltroDescrizione.Value = New Date(2024, 7, 12, 16, 39, 51, 756)
		Me.txtFiltroDescrizione.WhatType = CType(0, mrTextbox.mrTextbox._Type)
		'
		'comboMastro
		'
		Me.comboMastro.BackColor = System.Drawing.Color.White
		Me.comboMastro.Cursor = System.Windows.Forms.Cursors.Default
		Me.comboMastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.comboMastro.ForeColor = System.Drawing.SystemColors.WindowText
		Me.comboMastro.Location = New System.Drawing.Point(8, 56)
		Me.comboMastro.Name = "comboMastro"
		Me.comboMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comboMastro.Size = New System.Drawing.Size(353, 22)
		Me.comboMastro.TabIndex = 8
		Me.comboMastro.TabStop = False
		Me.comboMastro.Text = "0"
		'
		'CheckPassivita
		'
		Me.CheckPassivita.BackColor = System.Drawing.Color.Transparent
		Me.CheckPassivita.Checked = True
		Me.CheckPassivita.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckPassivita.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckPassivita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckPassivita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.CheckPassivita.Location = New System.Drawing.Point(88, 15)
		Me.CheckPassivita.Name = "CheckPassivita"
		Me.CheckPassivita.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckPassivita.Size = New System.Drawing.Size(65, 19)
		Me.CheckPassivita.TabIndex = 7
		Me.CheckPassivita.TabStop = False
		Me.CheckPassivita.Text = "Passivita"
		Me.CheckPassivita.UseVisualStyleBackColor = False
		'
		'CheckAttivita
		'
		Me.CheckAttivita.BackColor = System.Drawing.Color.Transparent
		Me.CheckAttivita.Checked = True
		Me.CheckAttivita.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckAttivita.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckAttivita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckAttivita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.CheckAttivita.Location = New System.Drawing.Point(16, 15)
		Me.CheckAttivita.Name = "CheckAttivita"
		Me.CheckAttivita.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckAttivita.Size = New System.Drawing.Size(65, 19)
		Me.CheckAttivita.TabIndex = 6
		Me.CheckAttivita.TabStop = False
		Me.CheckAttivita.Text = "Attivita"
		Me.CheckAttivita.UseVisualStyleBackColor = False
		'
		'CheckRicavi
		'
		Me.CheckRicavi.BackColor = System.Drawing.Color.Transparent
		Me.CheckRicavi.Checked = True
		Me.CheckRicavi.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckRicavi.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckRicavi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckRicavi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.CheckRicavi.Location = New System.Drawing.Point(232, 15)
		Me.CheckRicavi.Name = "CheckRicavi"
		Me.CheckRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckRicavi.Size = New System.Drawing.Size(57, 19)
		Me.CheckRicavi.TabIndex = 5
		Me.CheckRicavi.TabStop = False
		Me.CheckRicavi.Text = "Ricavi"
		Me.CheckRicavi.UseVisualStyleBackColor = False
		'
		'CheckCosti
		'
		Me.CheckCosti.BackColor = System.Drawing.Color.Transparent
		Me.CheckCosti.Checked = True
		Me.CheckCosti.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckCosti.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckCosti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckCosti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.CheckCosti.Location = New System.Drawing.Point(168, 15)
		Me.CheckCosti.Name = "CheckCosti"
		Me.CheckCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckCosti.Size = New System.Drawing.Size(57, 19)
		Me.CheckCosti.TabIndex = 4
		Me.CheckCosti.TabStop = False
		Me.CheckCosti.Text = "Costi"
		Me.CheckCosti.UseVisualStyleBackColor = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.Label3.Location = New System.Drawing.Point(8, 88)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(361, 17)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Descrizione"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("MS Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.Label2.Location = New System.Drawing.Point(8, 40)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(65, 17)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = "Mastro"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.chkContropartita)
		Me.Frame1.Controls.Add(Me.chkSelTutti)
		Me.Frame1.Controls.Add(Me.mskConto)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.lblDeskConto)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(547, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(445, 137)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		'
		'chkContropartita
		'
		Me.chkContropartita.BackColor = System.Drawing.Color.Transparent
		Me.chkContropartita.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkContropartita.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkContropartita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkContropartita.Location = New System.Drawing.Point(8, 10)
		Me.chkContropartita.Name = "chkContropartita"
		Me.chkContropartita.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkContropartita.Size = New System.Drawing.Size(434, 19)
		Me.chkContropartita.TabIndex = 17
		Me.chkContropartita.TabStop = False
		Me.chkContropartita.Text = " Se Voce E' Attivata Ricerca Le Contropartite"
		Me.chkContropartita.UseVisualStyleBackColor = False
		'
		'chkSelTutti
		'
		Me.chkSelTutti.BackColor = System.Drawing.Color.Transparent
		Me.chkSelTutti.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSelTutti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSelTutti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkSelTutti.Location = New System.Drawing.Point(8, 65)
		Me.chkSelTutti.Name = "chkSelTutti"
		Me.chkSelTutti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSelTutti.Size = New System.Drawing.Size(434, 25)
		Me.chkSelTutti.TabIndex = 16
		Me.chkSelTutti.TabStop = False
		Me.chkSelTutti.Text = "Seleziona Tutti"
		Me.chkSelTutti.UseVisualStyleBackColor = False
		'
		'mskConto
		'
		Me.mskConto.AllowNegative = False
		Me.mskConto.AutoTab = False
		Me.mskConto.BorderColor = System.Drawing.Color.Black
		Me.mskConto.BP = False
		Me.mskConto.CMcopy = ""
		Me.mskConto.CMcut = ""
		Me.mskConto.CMdel = ""
		Me.mskConto.CMpaste = ""
		Me.mskConto.CtlEnabled = True
		Me.mskConto.DecimalPlaces = 0
		Me.mskConto.DecimalSign = "."
		Me.mskConto.ErrorBeep = False
		Me.mskConto.Flash = False
		Me.mskConto.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.mskConto.IsTextToBeSelected = False
		Me.mskConto.Location = New System.Drawing.Point(96, 32)
		Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MaxLength = 50
		Me.mskConto.MaxNumber = CType(0, Long)
		Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskConto.MinNumber = CType(0, Long)
		Me.mskConto.mrAlignment = 0
		Me.mskConto.mrAppearance = 0
		Me.mskConto.mrBorderStyle = CType(2, Short)
		Me.mskConto.mrTextType = 0
		Me.mskConto.Name = "mskConto"
		Me.mskConto.NegativeAllowed = False
		Me.mskConto.NumericEmptyIsNotZero = False
		Me.mskConto.Range = False
		Me.mskConto.RangeMax = 0
		Me.mskConto.RangeMin = 0
		Me.mskConto.ShortcutsEnabled = False
		Me.mskConto.ShowCalendar = False
		Me.mskConto.Size = New System.Drawing.Size(73, 20)
		Me.mskConto.TabIndex = 18
		Me.mskConto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.mskConto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.mskConto.ValidCharaters = ""
		Me.mskConto.Value = New Date(2024, 7, 12, 16, 39, 51, 809)
		Me.mskConto.WhatType = CType(0, mrTextbox.mrTextbox._Type)
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(8, 115)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(434, 17)
		Me.Label1.TabIndex = 21
		Me.Label1.Text = "Lista Dei Conti"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblDeskConto
		'
		Me.lblDeskConto.BackColor = System.Drawing.Color.Transparent
		Me.lblDeskConto.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDeskConto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblDeskConto.Location = New System.Drawing.Point(176, 34)
		Me.lblDeskConto.Name = "lblDeskConto"
		Me.lblDeskConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDeskConto.Size = New System.Drawing.Size(264, 17)
		Me.lblDeskConto.TabIndex = 20
		Me.lblDeskConto.Text = "Lynx"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.Label5.Location = New System.Drawing.Point(8, 37)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(81, 17)
		Me.Label5.TabIndex = 19
		Me.Label5.Text = "Conto"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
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
		Me.FlexConti.Location = New System.Drawing.Point(16, 142)
		Me.FlexConti.Name = "FlexConti"
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = True
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle5.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
		Me.FlexConti.RowHeadersVisible = False
		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexConti.RowSel = 0
		Me.FlexConti.ScrollTrack = True
		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexConti.SetGridStyle = 7
		Me.FlexConti.ShowCellToolTips = False
		Me.FlexConti.Size = New System.Drawing.Size(977, 432)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 0
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 577)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
		Me.StatusBar1.SizingGrip = False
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
		Me._StatusBar1_Panel1.Text = "Modalita"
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
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(446, 22)
		Me._StatusBar1_Panel2.Spring = True
		Me._StatusBar1_Panel2.Text = "QuickMastro"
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
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(446, 22)
		Me._StatusBar1_Panel3.Spring = True
		Me._StatusBar1_Panel3.Text = "Risultato :"
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FrmRicercaMastroNew
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(1004, 599)
		Me.Controls.Add(Me.FrameFiltro)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdConferma)
		Me.Controls.Add(Me.cmdAnnulla)
		Me.Controls.Add(Me.FlexConti)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmRicercaMastroNew"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Ricerca Conto"
		Me.FrameFiltro.ResumeLayout(False)
		Me.FrameFiltro.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
