Namespace LedgerBalances
Partial Class LedgerBalanceForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedgerBalanceForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdScadeForni = New System.Windows.Forms.Button()
        Me.cmdScadeClienti = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.btnSintetico = New System.Windows.Forms.Button()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtCodConto = New mrTextbox.mrTextbox()
        Me.lblNomeConto = New System.Windows.Forms.Label()
        Me.txtMastro = New mrTextbox.mrTextbox()
        Me.chkHideSaldate = New System.Windows.Forms.CheckBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtGiorniFiltro = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTesto2 = New System.Windows.Forms.Label()
        Me.lblTesto = New System.Windows.Forms.Label()
        Me.lblData = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.FlexGridMastri = New UC_FLEXGRID.UC_DataGridView()
        Me.labelfondo = New System.Windows.Forms.Label()
        Me.labeltop = New System.Windows.Forms.Label()
        Me.ExportExcelButton = New System.Windows.Forms.Button()
        Me.ExportPdfButton = New System.Windows.Forms.Button()
        Me.btnCopiaTabella = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexGridMastri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdScadeForni
        '
        Me.cmdScadeForni.BackColor = System.Drawing.Color.White
        Me.cmdScadeForni.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdScadeForni.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdScadeForni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdScadeForni.Image = CType(resources.GetObject("cmdScadeForni.Image"), System.Drawing.Image)
        Me.cmdScadeForni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdScadeForni.Location = New System.Drawing.Point(138, 43)
        Me.cmdScadeForni.Name = "cmdScadeForni"
        Me.cmdScadeForni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdScadeForni.Size = New System.Drawing.Size(82, 36)
        Me.cmdScadeForni.TabIndex = 19
        Me.cmdScadeForni.Text = "Fornitori"
        Me.cmdScadeForni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdScadeForni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdScadeForni, "Mostra scadenzario fornitori")
        Me.cmdScadeForni.UseVisualStyleBackColor = False
        '
        'cmdScadeClienti
        '
        Me.cmdScadeClienti.BackColor = System.Drawing.Color.White
        Me.cmdScadeClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdScadeClienti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdScadeClienti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdScadeClienti.Image = CType(resources.GetObject("cmdScadeClienti.Image"), System.Drawing.Image)
        Me.cmdScadeClienti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdScadeClienti.Location = New System.Drawing.Point(138, 5)
        Me.cmdScadeClienti.Name = "cmdScadeClienti"
        Me.cmdScadeClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdScadeClienti.Size = New System.Drawing.Size(82, 36)
        Me.cmdScadeClienti.TabIndex = 18
        Me.cmdScadeClienti.Text = "Clienti"
        Me.cmdScadeClienti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdScadeClienti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdScadeClienti, "Mostra scadenzario clienti")
        Me.cmdScadeClienti.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(30, 44)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(49, 36)
        Me.cmdPrint.TabIndex = 4
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdPrint, "Stampa griglia")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'btnSintetico
        '
        Me.btnSintetico.BackColor = System.Drawing.Color.White
        Me.btnSintetico.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSintetico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSintetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSintetico.Image = CType(resources.GetObject("btnSintetico.Image"), System.Drawing.Image)
        Me.btnSintetico.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSintetico.Location = New System.Drawing.Point(492, 8)
        Me.btnSintetico.Name = "btnSintetico"
        Me.btnSintetico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSintetico.Size = New System.Drawing.Size(82, 35)
        Me.btnSintetico.TabIndex = 25
        Me.btnSintetico.Text = "&Sintetico"
        Me.btnSintetico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpToolTip.SetToolTip(Me.btnSintetico, "Sintetizza")
        Me.btnSintetico.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdApplica.Location = New System.Drawing.Point(492, 46)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(82, 31)
        Me.cmdApplica.TabIndex = 12
        Me.cmdApplica.Text = "&Applica"
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.btnSintetico)
        Me.Frame1.Controls.Add(Me.txtCodConto)
        Me.Frame1.Controls.Add(Me.lblNomeConto)
        Me.Frame1.Controls.Add(Me.txtMastro)
        Me.Frame1.Controls.Add(Me.cmdApplica)
        Me.Frame1.Controls.Add(Me.chkHideSaldate)
        Me.Frame1.Controls.Add(Me.mskData2)
        Me.Frame1.Controls.Add(Me.mskData1)
        Me.Frame1.Controls.Add(Me.txtGiorniFiltro)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.lblTesto2)
        Me.Frame1.Controls.Add(Me.lblTesto)
        Me.Frame1.Controls.Add(Me.lblData)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(227, -3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(727, 83)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        '
        'txtCodConto
        '
        Me.txtCodConto.AllowEmptyDateTextValue = False
        Me.txtCodConto.AllowNegative = False
        Me.txtCodConto.AutoTab = False
        Me.txtCodConto.BorderColor = System.Drawing.Color.Black
        Me.txtCodConto.BP = False
        Me.txtCodConto.CMcopy = ""
        Me.txtCodConto.CMcut = ""
        Me.txtCodConto.CMdel = ""
        Me.txtCodConto.CMpaste = ""
        Me.txtCodConto.CtlEnabled = True
        Me.txtCodConto.DecimalPlaces = 0
        Me.txtCodConto.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.txtCodConto.ErrorBeep = False
        Me.txtCodConto.Flash = False
        Me.txtCodConto.InputType = mrTextbox.mrTextbox._IType.mrStringa
        Me.txtCodConto.IsTextToBeSelected = False
        Me.txtCodConto.Location = New System.Drawing.Point(280, 29)
        Me.txtCodConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodConto.MaxLength = 50
        Me.txtCodConto.MaxNumber = CType(0, Long)
        Me.txtCodConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodConto.MinNumber = CType(0, Long)
        Me.txtCodConto.mrAlignment = 0
        Me.txtCodConto.mrAppearance = 0
        Me.txtCodConto.mrBorderStyle = CType(2, Short)
        Me.txtCodConto.mrTextType = CType(0, Short)
        Me.txtCodConto.Name = "txtCodConto"
        Me.txtCodConto.NegativeAllowed = False
        Me.txtCodConto.NumericEmptyIsNotZero = False
        Me.txtCodConto.Range = False
        Me.txtCodConto.RangeMax = 0R
        Me.txtCodConto.RangeMin = 0R
        Me.txtCodConto.ShortcutsEnabled = False
        Me.txtCodConto.ShowCalendar = False
        Me.txtCodConto.Size = New System.Drawing.Size(65, 20)
        Me.txtCodConto.TabIndex = 22
        Me.txtCodConto.TriangleColor = mrTextbox.mrTextbox._TriColor.mrGrigio
        Me.txtCodConto.TriPosition = mrTextbox.mrTextbox._TriPos.mrQuadrato
        Me.txtCodConto.ValidCharaters = ""
        Me.txtCodConto.Value = New Date(2024, 7, 10, 17, 46, 18, 572)
        Me.txtCodConto.WhatType = 0
        '
        'lblNomeConto
        '
        Me.lblNomeConto.BackColor = System.Drawing.Color.Transparent
        Me.lblNomeConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNomeConto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeConto.ForeColor = System.Drawing.Color.Black
        Me.lblNomeConto.Location = New System.Drawing.Point(268, 52)
        Me.lblNomeConto.Name = "lblNomeConto"
        Me.lblNomeConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNomeConto.Size = New System.Drawing.Size(169, 25)
        Me.lblNomeConto.TabIndex = 24
        '
        'txtMastro
        '
        Me.txtMastro.AllowEmptyDateTextValue = False
        Me.txtMastro.AllowNegative = False
        Me.txtMastro.AutoTab = False
        Me.txtMastro.BorderColor = System.Drawing.Color.Black
        Me.txtMastro.BP = False
        Me.txtMastro.CMcopy = ""
        Me.txtMastro.CMcut = ""
        Me.txtMastro.CMdel = ""
        Me.txtMastro.CMpaste = ""
        Me.txtMastro.CtlEnabled = True
        Me.txtMastro.DecimalPlaces = 0
        Me.txtMastro.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.txtMastro.ErrorBeep = False
        Me.txtMastro.Flash = False
        Me.txtMastro.InputType = mrTextbox.mrTextbox._IType.mrStringa
        Me.txtMastro.IsTextToBeSelected = False
        Me.txtMastro.Location = New System.Drawing.Point(274, 8)
        Me.txtMastro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtMastro.MaxLength = 50
        Me.txtMastro.MaxNumber = CType(0, Long)
        Me.txtMastro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtMastro.MinNumber = CType(0, Long)
        Me.txtMastro.mrAlignment = 0
        Me.txtMastro.mrAppearance = 0
        Me.txtMastro.mrBorderStyle = CType(2, Short)
        Me.txtMastro.mrTextType = CType(0, Short)
        Me.txtMastro.Name = "txtMastro"
        Me.txtMastro.NegativeAllowed = False
        Me.txtMastro.NumericEmptyIsNotZero = False
        Me.txtMastro.Range = False
        Me.txtMastro.RangeMax = 0R
        Me.txtMastro.RangeMin = 0R
        Me.txtMastro.ShortcutsEnabled = False
        Me.txtMastro.ShowCalendar = False
        Me.txtMastro.Size = New System.Drawing.Size(33, 20)
        Me.txtMastro.TabIndex = 20
        Me.txtMastro.TriangleColor = mrTextbox.mrTextbox._TriColor.mrGrigio
        Me.txtMastro.TriPosition = mrTextbox.mrTextbox._TriPos.mrQuadrato
        Me.txtMastro.ValidCharaters = ""
        Me.txtMastro.Value = New Date(2024, 7, 10, 17, 46, 18, 580)
        Me.txtMastro.WhatType = 0
        '
        'chkHideSaldate
        '
        Me.chkHideSaldate.BackColor = System.Drawing.Color.Transparent
        Me.chkHideSaldate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHideSaldate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHideSaldate.ForeColor = System.Drawing.Color.Black
        Me.chkHideSaldate.Location = New System.Drawing.Point(3, 58)
        Me.chkHideSaldate.Name = "chkHideSaldate"
        Me.chkHideSaldate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHideSaldate.Size = New System.Drawing.Size(205, 16)
        Me.chkHideSaldate.TabIndex = 7
        Me.chkHideSaldate.Text = "Escludi saldate"
        Me.chkHideSaldate.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = True
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = ""
        Me.mskData2.CMcut = ""
        Me.mskData2.CMdel = ""
        Me.mskData2.CMpaste = ""
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 2
        Me.mskData2.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.mrData
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(95, 29)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = CType(2, Short)
        Me.mskData2.mrTextType = CType(2, Short)
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = True
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(86, 20)
        Me.mskData2.TabIndex = 8
        Me.mskData2.Text = "__/__/____"
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.mrGrigio
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.mrQuadrato
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = ""
        Me.mskData1.CMcut = ""
        Me.mskData1.CMdel = ""
        Me.mskData1.CMpaste = ""
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 2
        Me.mskData1.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.mrData
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(3, 29)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = CType(2, Short)
        Me.mskData1.mrTextType = CType(2, Short)
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(87, 20)
        Me.mskData1.TabIndex = 9
        Me.mskData1.Text = "__/__/____"
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.mrGrigio
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.mrQuadrato
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'txtGiorniFiltro
        '
        Me.txtGiorniFiltro.AllowEmptyDateTextValue = False
        Me.txtGiorniFiltro.AllowNegative = False
        Me.txtGiorniFiltro.AutoTab = False
        Me.txtGiorniFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtGiorniFiltro.BP = False
        Me.txtGiorniFiltro.CMcopy = ""
        Me.txtGiorniFiltro.CMcut = ""
        Me.txtGiorniFiltro.CMdel = ""
        Me.txtGiorniFiltro.CMpaste = ""
        Me.txtGiorniFiltro.CtlEnabled = True
        Me.txtGiorniFiltro.DecimalPlaces = 0
        Me.txtGiorniFiltro.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.txtGiorniFiltro.ErrorBeep = False
        Me.txtGiorniFiltro.Flash = False
        Me.txtGiorniFiltro.InputType = mrTextbox.mrTextbox._IType.mrStringa
        Me.txtGiorniFiltro.IsTextToBeSelected = False
        Me.txtGiorniFiltro.Location = New System.Drawing.Point(446, 9)
        Me.txtGiorniFiltro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtGiorniFiltro.MaxLength = 50
        Me.txtGiorniFiltro.MaxNumber = CType(0, Long)
        Me.txtGiorniFiltro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtGiorniFiltro.MinNumber = CType(0, Long)
        Me.txtGiorniFiltro.mrAlignment = 0
        Me.txtGiorniFiltro.mrAppearance = 0
        Me.txtGiorniFiltro.mrBorderStyle = CType(2, Short)
        Me.txtGiorniFiltro.mrTextType = CType(0, Short)
        Me.txtGiorniFiltro.Name = "txtGiorniFiltro"
        Me.txtGiorniFiltro.NegativeAllowed = False
        Me.txtGiorniFiltro.NumericEmptyIsNotZero = False
        Me.txtGiorniFiltro.Range = False
        Me.txtGiorniFiltro.RangeMax = 0R
        Me.txtGiorniFiltro.RangeMin = 0R
        Me.txtGiorniFiltro.ShortcutsEnabled = False
        Me.txtGiorniFiltro.ShowCalendar = False
        Me.txtGiorniFiltro.Size = New System.Drawing.Size(41, 20)
        Me.txtGiorniFiltro.TabIndex = 17
        Me.txtGiorniFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.mrGrigio
        Me.txtGiorniFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.mrQuadrato
        Me.txtGiorniFiltro.ValidCharaters = ""
        Me.txtGiorniFiltro.Value = New Date(2024, 7, 10, 17, 46, 18, 599)
        Me.txtGiorniFiltro.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(168, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(104, 17)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Conto:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(168, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(104, 17)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Mastro:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(344, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(96, 33)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Giorni Filtro:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTesto2
        '
        Me.lblTesto2.BackColor = System.Drawing.Color.Transparent
        Me.lblTesto2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTesto2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTesto2.ForeColor = System.Drawing.Color.Black
        Me.lblTesto2.Location = New System.Drawing.Point(103, 13)
        Me.lblTesto2.Name = "lblTesto2"
        Me.lblTesto2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTesto2.Size = New System.Drawing.Size(48, 18)
        Me.lblTesto2.TabIndex = 11
        Me.lblTesto2.Text = "A :"
        Me.lblTesto2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTesto
        '
        Me.lblTesto.BackColor = System.Drawing.Color.Transparent
        Me.lblTesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTesto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTesto.ForeColor = System.Drawing.Color.Black
        Me.lblTesto.Location = New System.Drawing.Point(8, 13)
        Me.lblTesto.Name = "lblTesto"
        Me.lblTesto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTesto.Size = New System.Drawing.Size(64, 17)
        Me.lblTesto.TabIndex = 10
        Me.lblTesto.Text = "Dal  :"
        Me.lblTesto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblData
        '
        Me.lblData.BackColor = System.Drawing.Color.Transparent
        Me.lblData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData.ForeColor = System.Drawing.Color.Black
        Me.lblData.Location = New System.Drawing.Point(580, 10)
        Me.lblData.Name = "lblData"
        Me.lblData.Padding = New System.Windows.Forms.Padding(2)
        Me.lblData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblData.Size = New System.Drawing.Size(144, 68)
        Me.lblData.TabIndex = 6
        Me.lblData.Text = "Label5"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(8, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(71, 36)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "&Chiudi"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 504)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1002, 22)
        Me.StatusBar1.TabIndex = 3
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(461, 22)
        Me._StatusBar1_Panel1.Spring = True
        Me._StatusBar1_Panel1.Text = "ESC = Annulla o torna indietro"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(134, 22)
        Me._StatusBar1_Panel2.Text = "F2=Inserisci"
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(153, 22)
        Me._StatusBar1_Panel4.Text = "Insert/Overwrite Enabled"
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(47, 22)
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
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(236, 19)
        Me._StatusBar1_Panel7.Spring = True
        Me._StatusBar1_Panel7.Text = "F6=Stampa"
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(238, 162)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(539, 25)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 13
        Me.ProgressBar.Value = 20
        Me.ProgressBar.Visible = False
        '
        'FlexGridMastri
        '
        Me.FlexGridMastri.AllowUserToAddRows = False
        Me.FlexGridMastri.AllowUserToDeleteRows = False
        Me.FlexGridMastri.AllowUserToResizeColumns = False
        Me.FlexGridMastri.AllowUserToResizeRows = False
        Me.FlexGridMastri.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexGridMastri.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridMastri.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGridMastri.CausesValidation = False
        Me.FlexGridMastri.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGridMastri.ClipSeparators = ""
        Me.FlexGridMastri.ColSel = 0
        Me.FlexGridMastri.ColumCount = 0
        Me.FlexGridMastri.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGridMastri.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGridMastri.DateFormat = "dd/MM/yyyy"
        Me.FlexGridMastri.DecimalSeparator = ","
        Me.FlexGridMastri.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGridMastri.EnableHeadersVisualStyles = False
        Me.FlexGridMastri.ExtendLastCol = False
        Me.FlexGridMastri.FixedCols = 0
        Me.FlexGridMastri.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGridMastri.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGridMastri.IsNewTable = False
        Me.FlexGridMastri.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGridMastri.LeftCol = 0
        Me.FlexGridMastri.Location = New System.Drawing.Point(7, 86)
        Me.FlexGridMastri.Name = "FlexGridMastri"
        Me.FlexGridMastri.NextCurrentCol = -1
        Me.FlexGridMastri.NextCurrentRow = -1
        Me.FlexGridMastri.OnEnterGoNextCol = True
        Me.FlexGridMastri.Row = 0
        Me.FlexGridMastri.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGridMastri.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexGridMastri.RowHeadersVisible = False
        Me.FlexGridMastri.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGridMastri.RowSel = 0
        Me.FlexGridMastri.ScrollTrack = True
        Me.FlexGridMastri.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGridMastri.SetGridStyle = 7
        Me.FlexGridMastri.ShowCellToolTips = False
        Me.FlexGridMastri.Size = New System.Drawing.Size(989, 410)
        Me.FlexGridMastri.StandardTab = True
        Me.FlexGridMastri.StopPaint = False
        Me.FlexGridMastri.TabIndex = 0
        '
        'labelfondo
        '
        Me.labelfondo.BackColor = System.Drawing.Color.Transparent
        Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelfondo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelfondo.ForeColor = System.Drawing.Color.Black
        Me.labelfondo.Location = New System.Drawing.Point(238, 194)
        Me.labelfondo.Name = "labelfondo"
        Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelfondo.Size = New System.Drawing.Size(353, 17)
        Me.labelfondo.TabIndex = 15
        Me.labelfondo.Text = "Attendere..."
        Me.labelfondo.Visible = False
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.Color.Transparent
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.Color.Black
        Me.labeltop.Location = New System.Drawing.Point(238, 144)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(353, 17)
        Me.labeltop.TabIndex = 14
        Me.labeltop.Text = "Raccolta dati a elaborazione in corso"
        Me.labeltop.Visible = False
        '
        'ExportExcelButton
        '
        Me.ExportExcelButton.BackColor = System.Drawing.Color.White
        Me.ExportExcelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportExcelButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ExportExcelButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ExportExcelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportExcelButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.ExportExcelButton.Location = New System.Drawing.Point(84, 5)
        Me.ExportExcelButton.Name = "cmdXLS"
        Me.ExportExcelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportExcelButton.Size = New System.Drawing.Size(48, 36)
        Me.ExportExcelButton.TabIndex = 57
        Me.ExportExcelButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExportExcelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExportExcelButton.UseVisualStyleBackColor = False
        '
        'ExportPdfButton
        '
        Me.ExportPdfButton.BackColor = System.Drawing.Color.White
        Me.ExportPdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportPdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ExportPdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ExportPdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportPdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.ExportPdfButton.Location = New System.Drawing.Point(84, 44)
        Me.ExportPdfButton.Name = "cmdPDF"
        Me.ExportPdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportPdfButton.Size = New System.Drawing.Size(48, 36)
        Me.ExportPdfButton.TabIndex = 58
        Me.ExportPdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExportPdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ExportPdfButton.UseVisualStyleBackColor = False
        '
        'btnCopiaTabella
        '
        Me.btnCopiaTabella.BackColor = System.Drawing.Color.White
        Me.btnCopiaTabella.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCopiaTabella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCopiaTabella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCopiaTabella.Image = CType(resources.GetObject("btnCopiaTabella.Image"), System.Drawing.Image)
        Me.btnCopiaTabella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopiaTabella.Location = New System.Drawing.Point(958, 45)
        Me.btnCopiaTabella.Name = "btnCopiaTabella"
        Me.btnCopiaTabella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCopiaTabella.Size = New System.Drawing.Size(112, 31)
        Me.btnCopiaTabella.TabIndex = 59
        Me.btnCopiaTabella.Text = "Copia Tabella"
        Me.btnCopiaTabella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopiaTabella.UseVisualStyleBackColor = False
        '
        'LedgerBalanceForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1002, 526)
        Me.Controls.Add(Me.btnCopiaTabella)
        Me.Controls.Add(Me.ExportPdfButton)
        Me.Controls.Add(Me.ExportExcelButton)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexGridMastri)
        Me.Controls.Add(Me.cmdScadeForni)
        Me.Controls.Add(Me.cmdScadeClienti)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.labelfondo)
        Me.Controls.Add(Me.labeltop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LedgerBalanceForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestione documenti"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexGridMastri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
