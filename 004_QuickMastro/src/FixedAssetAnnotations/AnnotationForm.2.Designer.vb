Namespace FixedAssetAnnotations
Partial Friend Class AnnotationForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotationForm))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAnnullaBilancio = New System.Windows.Forms.Button()
        Me.cmdTrashAll = New System.Windows.Forms.Button()
        Me.cmdImportCespiti = New System.Windows.Forms.Button()
        Me.frmTipo = New System.Windows.Forms.GroupBox()
        Me.chkNumPagina = New System.Windows.Forms.CheckBox()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.cmbTipoAnnotazione = New System.Windows.Forms.ComboBox()
        Me.txtNumPag = New mrTextbox.mrTextbox()
        Me.txtAnno = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.frmBottoni = New System.Windows.Forms.GroupBox()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.chkIncludereCE = New System.Windows.Forms.CheckBox()
        Me.cmdImportStatoPatrimoniale = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdModify = New System.Windows.Forms.Button()
        Me.FlexCespiti = New UC_FLEXGRID.UC_DataGridView()
        Me.FlexIniCespiti = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.IvaGroup = New System.Windows.Forms.GroupBox()
        Me.FlexListAnnote = New UC_FLEXGRID.UC_DataGridView()
        Me.frmDetails = New System.Windows.Forms.GroupBox()
        Me.frmPulsanti = New System.Windows.Forms.Panel()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.FlexAnnote = New UC_FLEXGRID.UC_DataGridView()
        Me.txtDataReg = New mrTextbox.mrTextbox()
        Me.lblData = New System.Windows.Forms.Label()
        Me.StatusBar2 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar2_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.frmTipo.SuspendLayout()
        Me.frmBottoni.SuspendLayout()
        CType(Me.FlexCespiti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlexIniCespiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IvaGroup.SuspendLayout()
        CType(Me.FlexListAnnote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmDetails.SuspendLayout()
        Me.frmPulsanti.SuspendLayout()
        CType(Me.FlexAnnote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAnnullaBilancio
        '
        Me.cmdAnnullaBilancio.BackColor = System.Drawing.Color.White
        Me.cmdAnnullaBilancio.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnullaBilancio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnullaBilancio.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnnullaBilancio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnullaBilancio.Image = CType(resources.GetObject("cmdAnnullaBilancio.Image"), System.Drawing.Image)
        Me.cmdAnnullaBilancio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnullaBilancio.Location = New System.Drawing.Point(530, 16)
        Me.cmdAnnullaBilancio.Name = "cmdAnnullaBilancio"
        Me.cmdAnnullaBilancio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnullaBilancio.Size = New System.Drawing.Size(84, 41)
        Me.cmdAnnullaBilancio.TabIndex = 33
        Me.cmdAnnullaBilancio.Text = "Annulla "
        Me.cmdAnnullaBilancio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdAnnullaBilancio, "Cancella il piano dei conti")
        Me.cmdAnnullaBilancio.UseVisualStyleBackColor = False
        '
        'cmdTrashAll
        '
        Me.cmdTrashAll.BackColor = System.Drawing.Color.White
        Me.cmdTrashAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTrashAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTrashAll.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTrashAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTrashAll.Image = CType(resources.GetObject("cmdTrashAll.Image"), System.Drawing.Image)
        Me.cmdTrashAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTrashAll.Location = New System.Drawing.Point(442, 16)
        Me.cmdTrashAll.Name = "cmdTrashAll"
        Me.cmdTrashAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTrashAll.Size = New System.Drawing.Size(79, 41)
        Me.cmdTrashAll.TabIndex = 31
        Me.cmdTrashAll.Text = "Reset"
        Me.cmdTrashAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdTrashAll, "Reimposta le info originarie")
        Me.cmdTrashAll.UseVisualStyleBackColor = False
        '
        'cmdImportCespiti
        '
        Me.cmdImportCespiti.BackColor = System.Drawing.Color.White
        Me.cmdImportCespiti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportCespiti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportCespiti.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportCespiti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportCespiti.Image = CType(resources.GetObject("cmdImportCespiti.Image"), System.Drawing.Image)
        Me.cmdImportCespiti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImportCespiti.Location = New System.Drawing.Point(631, 16)
        Me.cmdImportCespiti.Name = "cmdImportCespiti"
        Me.cmdImportCespiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportCespiti.Size = New System.Drawing.Size(97, 41)
        Me.cmdImportCespiti.TabIndex = 14
        Me.cmdImportCespiti.Text = "Import Cespiti"
        Me.cmdImportCespiti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdImportCespiti, "Importa Movimenti da cespiti")
        Me.cmdImportCespiti.UseVisualStyleBackColor = False
        '
        'frmTipo
        '
        Me.frmTipo.BackColor = System.Drawing.Color.Transparent
        Me.frmTipo.Controls.Add(Me.chkNumPagina)
        Me.frmTipo.Controls.Add(Me.cmdReset)
        Me.frmTipo.Controls.Add(Me.cmbTipoAnnotazione)
        Me.frmTipo.Controls.Add(Me.txtNumPag)
        Me.frmTipo.Controls.Add(Me.txtAnno)
        Me.frmTipo.Controls.Add(Me.Label2)
        Me.frmTipo.Controls.Add(Me.Label1)
        Me.frmTipo.Controls.Add(Me.Label3)
        Me.frmTipo.Controls.Add(Me.Label7)
        Me.frmTipo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmTipo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frmTipo.Location = New System.Drawing.Point(8, -2)
        Me.frmTipo.Name = "frmTipo"
        Me.frmTipo.Padding = New System.Windows.Forms.Padding(0)
        Me.frmTipo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmTipo.Size = New System.Drawing.Size(996, 65)
        Me.frmTipo.TabIndex = 5
        Me.frmTipo.TabStop = False
        '
        'chkNumPagina
        '
        Me.chkNumPagina.BackColor = System.Drawing.Color.Transparent
        Me.chkNumPagina.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumPagina.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumPagina.Location = New System.Drawing.Point(564, 24)
        Me.chkNumPagina.Name = "chkNumPagina"
        Me.chkNumPagina.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumPagina.Size = New System.Drawing.Size(134, 33)
        Me.chkNumPagina.TabIndex = 29
        Me.chkNumPagina.Text = "Ricalcola"
        Me.chkNumPagina.UseVisualStyleBackColor = False
        '
        'cmdReset
        '
        Me.cmdReset.BackColor = System.Drawing.Color.White
        Me.cmdReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReset.Image = CType(resources.GetObject("cmdReset.Image"), System.Drawing.Image)
        Me.cmdReset.Location = New System.Drawing.Point(442, 24)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReset.Size = New System.Drawing.Size(25, 25)
        Me.cmdReset.TabIndex = 28
        Me.cmdReset.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdReset.UseVisualStyleBackColor = False
        '
        'cmbTipoAnnotazione
        '
        Me.cmbTipoAnnotazione.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTipoAnnotazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoAnnotazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoAnnotazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTipoAnnotazione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTipoAnnotazione.Location = New System.Drawing.Point(200, 27)
        Me.cmbTipoAnnotazione.Name = "cmbTipoAnnotazione"
        Me.cmbTipoAnnotazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTipoAnnotazione.Size = New System.Drawing.Size(233, 22)
        Me.cmbTipoAnnotazione.TabIndex = 0
        '
        'txtNumPag
        '
        Me.txtNumPag.AllowEmptyDateTextValue = False
        Me.txtNumPag.AllowNegative = False
        Me.txtNumPag.AutoTab = False
        Me.txtNumPag.BorderColor = System.Drawing.Color.Black
        Me.txtNumPag.BP = False
        Me.txtNumPag.CMcopy = "ÏÁÅË≥πÓØÂºÒÆ≤øÙÚıÕÖÉÊ±ÜÇÃ∂¿«ÈÀ¡„≈"
        Me.txtNumPag.CMcut = "ÎÌ≠æ"
        Me.txtNumPag.CMdel = "ÛÎÌÓÏÏÚÁÎÉÖÉÌÒ∑æÊðÙÓÚÔØÊÛÓËØÎºÉðÃéÔÛØÀÔÚð∑ÅÅÙØàÁâực}"
        Me.txtNumPag.CMpaste = "ÀÅÒªÀÁÆÆÆÆÒÈÃÆÆÆºÆÈ"
        Me.txtNumPag.CtlEnabled = True
        Me.txtNumPag.DecimalPlaces = 0
        Me.txtNumPag.DecimalSign = "D"
        Me.txtNumPag.ErrorBeep = False
        Me.txtNumPag.Flash = False
        Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.mrInteger
        Me.txtNumPag.IsTextToBeSelected = False
        Me.txtNumPag.Location = New System.Drawing.Point(704, 32)
        Me.txtNumPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumPag.MaxLength = 50
        Me.txtNumPag.MaxNumber = CType(0, Long)
        Me.txtNumPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumPag.MinNumber = CType(0, Long)
        Me.txtNumPag.mrAlignment = 0
        Me.txtNumPag.mrAppearance = 0
        Me.txtNumPag.mrBorderStyle = 2
        Me.txtNumPag.mrTextType = 0
        Me.txtNumPag.Name = "txtNumPag"
        Me.txtNumPag.NegativeAllowed = False
        Me.txtNumPag.NumericEmptyIsNotZero = False
        Me.txtNumPag.Range = False
        Me.txtNumPag.RangeMax = 0.0R
        Me.txtNumPag.RangeMin = 0.0R
        Me.txtNumPag.ShortcutsEnabled = False
        Me.txtNumPag.ShowCalendar = False
        Me.txtNumPag.Size = New System.Drawing.Size(49, 20)
        Me.txtNumPag.TabIndex = 23
        Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.mrRight
        Me.txtNumPag.ValidCharaters = ""
        Me.txtNumPag.Value = New Date(2024, 7, 12, 16, 37, 52, 135)
        Me.txtNumPag.WhatType = mrTextbox.mrTextbox._mrDataType.mrNone
        '
        'txtAnno
        '
        Me.txtAnno.AllowEmptyDateTextValue = False
        Me.txtAnno.AllowNegative = False
        Me.txtAnno.AutoTab = False
        Me.txtAnno.BorderColor = System.Drawing.Color.Black
        Me.txtAnno.BP = False
        Me.txtAnno.CMcopy = "ÏÁÅË≥πÓØÂºÒÆ≤øÙÚıÕÖÉÊ±ÜÇÃ∂¿«ÈÀ¡„≈"
        Me.txtAnno.CMcut = "ÎÌ≠æ"
        Me.txtAnno.CMdel = "ÛÎÌÓÏÏÚÁÎÉÖÉÌÒ∑æÊðÙÓÚÔØÊÛÓËØÎºÉðÃéÔÛØÀÔÚð∑ÅÅÙØàÁâực}"
        Me.txtAnno.CMpaste = "ÀÅÒªÀÁÆÆÆÆÒÈÃÆÆÆºÆÈ"
        Me.txtAnno.CtlEnabled = True
        Me.txtAnno.DecimalPlaces = 0
        Me.txtAnno.DecimalSign = "D"
        Me.txtAnno.ErrorBeep = False
        Me.txtAnno.Flash = False
        Me.txtAnno.InputType = mrTextbox.mrTextbox._IType.mrInteger
        Me.txtAnno.IsTextToBeSelected = False
        Me.txtAnno.Location = New System.Drawing.Point(776, 32)
        Me.txtAnno.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MaxLength = 50
        Me.txtAnno.MaxNumber = CType(0, Long)
        Me.txtAnno.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MinNumber = CType(0, Long)
        Me.txtAnno.mrAlignment = 0
        Me.txtAnno.mrAppearance = 0
        Me.txtAnno.mrBorderStyle = 2
        Me.txtAnno.mrTextType = 0
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.NegativeAllowed = False
        Me.txtAnno.NumericEmptyIsNotZero = False
        Me.txtAnno.Range = False
        Me.txtAnno.RangeMax = 0.0R
        Me.txtAnno.RangeMin = 0.0R
        Me.txtAnno.ShortcutsEnabled = False
        Me.txtAnno.ShowCalendar = False
        Me.txtAnno.Size = New System.Drawing.Size(49, 20)
        Me.txtAnno.TabIndex = 24
        Me.txtAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtAnno.TriPosition = mrTextbox.mrTextbox._TriPos.mrRight
        Me.txtAnno.ValidCharaters = ""
        Me.txtAnno.Value = New Date(2024, 7, 12, 16, 37, 52, 139)
        Me.txtAnno.WhatType = mrTextbox.mrTextbox._mrDataType.mrNone
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(776, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Anno"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(757, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 17)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "/"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(704, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(49, 17)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "N. Pagina"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(186, 33)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Tipo Annotazione"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmBottoni
        '
        Me.frmBottoni.BackColor = System.Drawing.Color.Transparent
        Me.frmBottoni.Controls.Add(Me.PdfButton)
        Me.frmBottoni.Controls.Add(Me.cmdAnnullaBilancio)
        Me.frmBottoni.Controls.Add(Me.chkIncludereCE)
        Me.frmBottoni.Controls.Add(Me.cmdTrashAll)
        Me.frmBottoni.Controls.Add(Me.cmdImportStatoPatrimoniale)
        Me.frmBottoni.Controls.Add(Me.cmdExit)
        Me.frmBottoni.Controls.Add(Me.cmdPrint)
        Me.frmBottoni.Controls.Add(Me.cmdDelete)
        Me.frmBottoni.Controls.Add(Me.cmdAdd)
        Me.frmBottoni.Controls.Add(Me.cmdModify)
        Me.frmBottoni.Controls.Add(Me.cmdImportCespiti)
        Me.frmBottoni.Controls.Add(Me.FlexCespiti)
        Me.frmBottoni.Controls.Add(Me.FlexIniCespiti)
        Me.frmBottoni.Controls.Add(Me.ProgressBar)
        Me.frmBottoni.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmBottoni.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frmBottoni.Location = New System.Drawing.Point(8, 56)
        Me.frmBottoni.Name = "frmBottoni"
        Me.frmBottoni.Padding = New System.Windows.Forms.Padding(0)
        Me.frmBottoni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmBottoni.Size = New System.Drawing.Size(996, 64)
        Me.frmBottoni.TabIndex = 13
        Me.frmBottoni.TabStop = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject("btnPDF.Image"), System.Drawing.Image)
        Me.PdfButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PdfButton.Location = New System.Drawing.Point(113, 16)
        Me.PdfButton.Name = "btnPDF"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(47, 41)
        Me.PdfButton.TabIndex = 34
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'chkIncludereCE
        '
        Me.chkIncludereCE.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludereCE.Checked = True
        Me.chkIncludereCE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludereCE.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludereCE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIncludereCE.Location = New System.Drawing.Point(856, 39)
        Me.chkIncludereCE.Name = "chkIncludereCE"
        Me.chkIncludereCE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludereCE.Size = New System.Drawing.Size(129, 20)
        Me.chkIncludereCE.TabIndex = 32
        Me.chkIncludereCE.Text = "Includi C.E."
        Me.chkIncludereCE.UseVisualStyleBackColor = False
        '
        'cmdImportStatoPatrimoniale
        '
        Me.cmdImportStatoPatrimoniale.BackColor = System.Drawing.Color.White
        Me.cmdImportStatoPatrimoniale.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImportStatoPatrimoniale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImportStatoPatrimoniale.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportStatoPatrimoniale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportStatoPatrimoniale.Image = CType(resources.GetObject("cmdImportStatoPatrimoniale.Image"), System.Drawing.Image)
        Me.cmdImportStatoPatrimoniale.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImportStatoPatrimoniale.Location = New System.Drawing.Point(740, 16)
        Me.cmdImportStatoPatrimoniale.Name = "cmdImportStatoPatrimoniale"
        Me.cmdImportStatoPatrimoniale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImportStatoPatrimoniale.Size = New System.Drawing.Size(108, 41)
        Me.cmdImportStatoPatrimoniale.TabIndex = 22
        Me.cmdImportStatoPatrimoniale.Text = "Import St.Pat."
        Me.cmdImportStatoPatrimoniale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImportStatoPatrimoniale.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(4, 16)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(47, 41)
        Me.cmdExit.TabIndex = 21
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(58, 16)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(47, 41)
        Me.cmdPrint.TabIndex = 20
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(341, 16)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(84, 41)
        Me.cmdDelete.TabIndex = 17
        Me.cmdDelete.Text = "Cancella"
        Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.White
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(176, 16)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(72, 41)
        Me.cmdAdd.TabIndex = 16
        Me.cmdAdd.Text = "Aggiungi"
        Me.cmdAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdModify
        '
        Me.cmdModify.BackColor = System.Drawing.Color.White
        Me.cmdModify.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdModify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModify.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdModify.Image = CType(resources.GetObject("cmdModify.Image"), System.Drawing.Image)
        Me.cmdModify.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdModify.Location = New System.Drawing.Point(251, 16)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdModify.Size = New System.Drawing.Size(84, 41)
        Me.cmdModify.TabIndex = 15
        Me.cmdModify.Text = "Modifica"
        Me.cmdModify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdModify.UseVisualStyleBackColor = False
        '
        'FlexCespiti
        '
        Me.FlexCespiti.AllowUserToAddRows = False
        Me.FlexCespiti.AllowUserToDeleteRows = False
        Me.FlexCespiti.AllowUserToResizeColumns = False
        Me.FlexCespiti.AllowUserToResizeRows = False
        Me.FlexCespiti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexCespiti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexCespiti.CausesValidation = False
        Me.FlexCespiti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexCespiti.ClipSeparators = ""
        Me.FlexCespiti.ColSel = 0
        Me.FlexCespiti.ColumCount = 0
        Me.FlexCespiti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexCespiti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexCespiti.DecimalSeparator = "D"
        Me.FlexCespiti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexCespiti.EnableHeadersVisualStyles = False
        Me.FlexCespiti.ExtendLastCol = False
        Me.FlexCespiti.FixedCols = 0
        Me.FlexCespiti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexCespiti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexCespiti.IsNewTable = False
        Me.FlexCespiti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexCespiti.LeftCol = 0
        Me.FlexCespiti.Location = New System.Drawing.Point(448, 16)
        Me.FlexCespiti.Name = "FlexCespiti"
        Me.FlexCespiti.NextCurrentCol = -1
        Me.FlexCespiti.NextCurrentRow = -1
        Me.FlexCespiti.OnEnterGoNextCol = True
        Me.FlexCespiti.Row = 0
        Me.FlexCespiti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexCespiti.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.FlexCespiti.RowHeadersVisible = False
        Me.FlexCespiti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexCespiti.RowSel = 0
        Me.FlexCespiti.ScrollTrack = True
        Me.FlexCespiti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexCespiti.SetGridStyle = 7
        Me.FlexCespiti.ShowCellToolTips = False
        Me.FlexCespiti.Size = New System.Drawing.Size(17, 33)
        Me.FlexCespiti.StandardTab = True
        Me.FlexCespiti.StopPaint = False
        Me.FlexCespiti.TabIndex = 18
        Me.FlexCespiti.Visible = False
        '
        'FlexIniCespiti
        '
        Me.FlexIniCespiti.AllowUserToAddRows = False
        Me.FlexIniCespiti.AllowUserToDeleteRows = False
        Me.FlexIniCespiti.AllowUserToResizeColumns = False
        Me.FlexIniCespiti.AllowUserToResizeRows = False
        Me.FlexIniCespiti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexIniCespiti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexIniCespiti.CausesValidation = False
        Me.FlexIniCespiti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexIniCespiti.ClipSeparators = ""
        Me.FlexIniCespiti.ColSel = 0
        Me.FlexIniCespiti.ColumCount = 0
        Me.FlexIniCespiti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexIniCespiti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexIniCespiti.DecimalSeparator = "D"
        Me.FlexIniCespiti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexIniCespiti.EnableHeadersVisualStyles = False
        Me.FlexIniCespiti.ExtendLastCol = False
        Me.FlexIniCespiti.FixedCols = 0
        Me.FlexIniCespiti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexIniCespiti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexIniCespiti.IsNewTable = False
        Me.FlexIniCespiti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexIniCespiti.LeftCol = 0
        Me.FlexIniCespiti.Location = New System.Drawing.Point(408, 16)
        Me.FlexIniCespiti.Name = "FlexIniCespiti"
        Me.FlexIniCespiti.NextCurrentCol = -1
        Me.FlexIniCespiti.NextCurrentRow = -1
        Me.FlexIniCespiti.OnEnterGoNextCol = True
        Me.FlexIniCespiti.Row = 0
        Me.FlexIniCespiti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexIniCespiti.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.FlexIniCespiti.RowHeadersVisible = False
        Me.FlexIniCespiti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexIniCespiti.RowSel = 0
        Me.FlexIniCespiti.ScrollTrack = True
        Me.FlexIniCespiti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexIniCespiti.SetGridStyle = 7
        Me.FlexIniCespiti.ShowCellToolTips = False
        Me.FlexIniCespiti.Size = New System.Drawing.Size(17, 41)
        Me.FlexIniCespiti.StandardTab = True
        Me.FlexIniCespiti.StopPaint = False
        Me.FlexIniCespiti.TabIndex = 19
        Me.FlexIniCespiti.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(856, 11)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(129, 25)
        Me.ProgressBar.TabIndex = 27
        Me.ProgressBar.Visible = False
        '
        'IvaGroup
        '
        Me.IvaGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IvaGroup.BackColor = System.Drawing.Color.Transparent
        Me.IvaGroup.Controls.Add(Me.FlexListAnnote)
        Me.IvaGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IvaGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IvaGroup.Location = New System.Drawing.Point(8, 123)
        Me.IvaGroup.Name = "frmIva"
        Me.IvaGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.IvaGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IvaGroup.Size = New System.Drawing.Size(996, 296)
        Me.IvaGroup.TabIndex = 4
        Me.IvaGroup.TabStop = False
        '
        'FlexListAnnote
        '
        Me.FlexListAnnote.AllowUserToAddRows = False
        Me.FlexListAnnote.AllowUserToDeleteRows = False
        Me.FlexListAnnote.AllowUserToResizeColumns = False
        Me.FlexListAnnote.AllowUserToResizeRows = False
        Me.FlexListAnnote.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexListAnnote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexListAnnote.CausesValidation = False
        Me.FlexListAnnote.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexListAnnote.ClipSeparators = ""
        Me.FlexListAnnote.ColSel = 0
        Me.FlexListAnnote.ColumCount = 0
        Me.FlexListAnnote.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexListAnnote.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexListAnnote.DecimalSeparator = "D"
        Me.FlexListAnnote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexListAnnote.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexListAnnote.EnableHeadersVisualStyles = False
        Me.FlexListAnnote.ExtendLastCol = False
        Me.FlexListAnnote.FixedCols = 0
        Me.FlexListAnnote.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexListAnnote.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexListAnnote.IsNewTable = False
        Me.FlexListAnnote.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexListAnnote.LeftCol = 0
        Me.FlexListAnnote.Location = New System.Drawing.Point(0, 13)
        Me.FlexListAnnote.Name = "FlexListAnnote"
        Me.FlexListAnnote.NextCurrentCol = -1
        Me.FlexListAnnote.NextCurrentRow = -1
        Me.FlexListAnnote.OnEnterGoNextCol = True
        Me.FlexListAnnote.Row = 0
        Me.FlexListAnnote.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexListAnnote.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.FlexListAnnote.RowHeadersVisible = False
        Me.FlexListAnnote.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexListAnnote.RowSel = 0
        Me.FlexListAnnote.ScrollTrack = True
        Me.FlexListAnnote.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexListAnnote.SetGridStyle = 7
        Me.FlexListAnnote.ShowCellToolTips = False
        Me.FlexListAnnote.Size = New System.Drawing.Size(996, 283)
        Me.FlexListAnnote.StandardTab = True
        Me.FlexListAnnote.StopPaint = False
        Me.FlexListAnnote.TabIndex = 1
        '
        'frmDetails
        '
        Me.frmDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmDetails.BackColor = System.Drawing.Color.Transparent
        Me.frmDetails.Controls.Add(Me.frmPulsanti)
        Me.frmDetails.Controls.Add(Me.FlexAnnote)
        Me.frmDetails.Controls.Add(Me.txtDataReg)
        Me.frmDetails.Controls.Add(Me.lblData)
        Me.frmDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmDetails.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frmDetails.Location = New System.Drawing.Point(8, 427)
        Me.frmDetails.Name = "frmDetails"
        Me.frmDetails.Padding = New System.Windows.Forms.Padding(0)
        Me.frmDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmDetails.Size = New System.Drawing.Size(996, 209)
        Me.frmDetails.TabIndex = 2
        Me.frmDetails.TabStop = False
        '
        'frmPulsanti
        '
        Me.frmPulsanti.BackColor = System.Drawing.Color.Transparent
        Me.frmPulsanti.Controls.Add(Me.cmdSave)
        Me.frmPulsanti.Controls.Add(Me.cmdCancel)
        Me.frmPulsanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmPulsanti.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmPulsanti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPulsanti.Location = New System.Drawing.Point(927, 48)
        Me.frmPulsanti.Name = "frmPulsanti"
        Me.frmPulsanti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPulsanti.Size = New System.Drawing.Size(57, 137)
        Me.frmPulsanti.TabIndex = 11
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(3, 72)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(49, 49)
        Me.cmdSave.TabIndex = 10
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.Location = New System.Drawing.Point(3, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(49, 49)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FlexAnnote
        '
        Me.FlexAnnote.AllowUserToAddRows = False
        Me.FlexAnnote.AllowUserToDeleteRows = False
        Me.FlexAnnote.AllowUserToResizeColumns = False
        Me.FlexAnnote.AllowUserToResizeRows = False
        Me.FlexAnnote.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAnnote.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FlexAnnote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexAnnote.CausesValidation = False
        Me.FlexAnnote.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexAnnote.ClipSeparators = ""
        Me.FlexAnnote.ColSel = 0
        Me.FlexAnnote.ColumCount = 0
        Me.FlexAnnote.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexAnnote.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexAnnote.DecimalSeparator = "D"
        Me.FlexAnnote.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexAnnote.EnableHeadersVisualStyles = False
        Me.FlexAnnote.ExtendLastCol = False
        Me.FlexAnnote.FixedCols = 0
        Me.FlexAnnote.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAnnote.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexAnnote.IsNewTable = False
        Me.FlexAnnote.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexAnnote.LeftCol = 0
        Me.FlexAnnote.Location = New System.Drawing.Point(8, 48)
        Me.FlexAnnote.Name = "FlexAnnote"
        Me.FlexAnnote.NextCurrentCol = -1
        Me.FlexAnnote.NextCurrentRow = -1
        Me.FlexAnnote.OnEnterGoNextCol = True
        Me.FlexAnnote.Row = 0
        Me.FlexAnnote.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexAnnote.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.FlexAnnote.RowHeadersVisible = False
        Me.FlexAnnote.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexAnnote.RowSel = 0
        Me.FlexAnnote.ScrollTrack = True
        Me.FlexAnnote.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexAnnote.SetGridStyle = 7
        Me.FlexAnnote.ShowCellToolTips = False
        Me.FlexAnnote.Size = New System.Drawing.Size(913, 153)
        Me.FlexAnnote.StandardTab = True
        Me.FlexAnnote.StopPaint = False
        Me.FlexAnnote.TabIndex = 8
        '
        'txtDataReg
        '
        Me.txtDataReg.AllowEmptyDateTextValue = False
        Me.txtDataReg.AllowNegative = False
        Me.txtDataReg.AutoTab = False
        Me.txtDataReg.BorderColor = System.Drawing.Color.Black
        Me.txtDataReg.BP = False
        Me.txtDataReg.CMcopy = "ÏÁÅË≥πÓØÂºÒÆ≤øÙÚıÕÖÉÊ±ÜÇÃ∂¿«ÈÀ¡„≈"
        Me.txtDataReg.CMcut = "ÎÌ≠æ"
        Me.txtDataReg.CMdel = "ÛÎÌÓÏÏÚÁÎÉÖÉÌÒ∑æÊðÙÓÚÔØÊÛÓËØÎºÉðÃéÔÛØÀÔÚð∑ÅÅÙØàÁâực}"
        Me.txtDataReg.CMpaste = "ÀÅÒªÀÁÆÆÆÆÒÈÃÆÆÆºÆÈ"
        Me.txtDataReg.CtlEnabled = True
        Me.txtDataReg.DecimalPlaces = 0
        Me.txtDataReg.DecimalSign = "D"
        Me.txtDataReg.ErrorBeep = False
        Me.txtDataReg.Flash = False
        Me.txtDataReg.InputType = mrTextbox.mrTextbox._IType.mrInteger
        Me.txtDataReg.IsTextToBeSelected = False
        Me.txtDataReg.Location = New System.Drawing.Point(120, 16)
        Me.txtDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataReg.MaxLength = 50
        Me.txtDataReg.MaxNumber = CType(0, Long)
        Me.txtDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataReg.MinNumber = CType(0, Long)
        Me.txtDataReg.mrAlignment = 0
        Me.txtDataReg.mrAppearance = 0
        Me.txtDataReg.mrBorderStyle = 2
        Me.txtDataReg.mrTextType = 0
        Me.txtDataReg.Name = "txtDataReg"
        Me.txtDataReg.NegativeAllowed = False
        Me.txtDataReg.NumericEmptyIsNotZero = False
        Me.txtDataReg.Range = False
        Me.txtDataReg.RangeMax = 0.0R
        Me.txtDataReg.RangeMin = 0.0R
        Me.txtDataReg.ShortcutsEnabled = False
        Me.txtDataReg.ShowCalendar = False
        Me.txtDataReg.Size = New System.Drawing.Size(73, 20)
        Me.txtDataReg.TabIndex = 6
        Me.txtDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.mrRight
        Me.txtDataReg.ValidCharaters = ""
        Me.txtDataReg.Value = New Date(2024, 7, 12, 16, 37, 52, 238)
        Me.txtDataReg.WhatType = mrTextbox.mrTextbox._mrDataType.mrNone
        '
        'lblData
        '
        Me.lblData.BackColor = System.Drawing.Color.Transparent
        Me.lblData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblData.ForeColor = System.Drawing.Color.Black
        Me.lblData.Location = New System.Drawing.Point(8, 19)
        Me.lblData.Name = "lblData"
        Me.lblData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblData.Size = New System.Drawing.Size(110, 17)
        Me.lblData.TabIndex = 7
        Me.lblData.Text = "Data di Registrazione"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar2
        '
        Me.StatusBar2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar2_Panel1})
        Me.StatusBar2.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar2.Name = "StatusBar2"
        Me.StatusBar2.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar2.TabIndex = 3
        '
        '_StatusBar2_Panel1
        '
        Me._StatusBar2_Panel1.AutoSize = False
        Me._StatusBar2_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar2_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel1.Name = "_StatusBar2_Panel1"
        Me._StatusBar2_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel1.Text = "Operatore:"
        Me._StatusBar2_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Annotazioni
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.frmBottoni)
        Me.Controls.Add(Me.frmTipo)
        Me.Controls.Add(Me.IvaGroup)
        Me.Controls.Add(Me.frmDetails)
        Me.Controls.Add(Me.StatusBar2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Annotazioni"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Annotazioni"
        Me.frmTipo.ResumeLayout(False)
        Me.frmTipo.PerformLayout()
        Me.frmBottoni.ResumeLayout(False)
        CType(Me.FlexCespiti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlexIniCespiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IvaGroup.ResumeLayout(False)
        CType(Me.FlexListAnnote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmDetails.ResumeLayout(False)
        Me.frmDetails.PerformLayout()
        Me.frmPulsanti.ResumeLayout(False)
        CType(Me.FlexAnnote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar2.ResumeLayout(False)
        Me.StatusBar2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
