Namespace QuickMastro
Partial Class frm_ETS_Soci
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ETS_Soci))
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControlMenu = New System.Windows.Forms.TabControl()
        Me.TabPageMenuSoci = New System.Windows.Forms.TabPage()
        Me.btnExit = New CButtonLib.CButton()
        Me.btnStampa = New CButtonLib.CButton()
        Me.chkIncludiDimessi = New System.Windows.Forms.CheckBox()
        Me.cmbTipologiaFiltro = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnFiltra = New CButtonLib.CButton()
        Me.txtFiltroTesto = New mrTextbox.mrTextbox()
        Me.gridLista = New UC_FLEXGRID.UC_DataGridView()
        Me.TabPageMenuAnagrafica = New System.Windows.Forms.TabPage()
        Me.txtDeskFatturante = New mrTextbox.mrTextbox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtCodFatturante = New mrTextbox.mrTextbox()
        Me.LabelTessera = New System.Windows.Forms.Label()
        Me.txtTessera = New mrTextbox.mrTextbox()
        Me.chkAggScadQuota = New System.Windows.Forms.CheckBox()
        Me.txtCodiceFCI = New mrTextbox.mrTextbox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtCodUCI = New mrTextbox.mrTextbox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.DTP_ScadQuota = New mrTextbox.mrTextbox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtQuota = New mrTextbox.mrTextbox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TabControlAdditional = New System.Windows.Forms.TabControl()
        Me.TabPageIndi = New System.Windows.Forms.TabPage()
        Me.txtCAP = New mrTextbox.mrTextbox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtStato = New mrTextbox.mrTextbox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtProvincia = New mrTextbox.mrTextbox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCitta = New mrTextbox.mrTextbox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtIndirizzo = New mrTextbox.mrTextbox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabPageAna = New System.Windows.Forms.TabPage()
        Me.GB_FIGLI = New System.Windows.Forms.GroupBox()
        Me.gridFigli = New UC_FLEXGRID.UC_DataGridView()
        Me.GB_GENITORI = New System.Windows.Forms.GroupBox()
        Me.gridGenitori = New UC_FLEXGRID.UC_DataGridView()
        Me.btnCreaCodFiscale = New CButtonLib.CButton()
        Me.DTP_DOB = New mrTextbox.mrTextbox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbMaschio = New System.Windows.Forms.RadioButton()
        Me.RBFemmina = New System.Windows.Forms.RadioButton()
        Me.txtPOB = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSOB = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCOB = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPageDocu = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnCertificato1 = New CButtonLib.CButton()
        Me.btnCertificato2 = New CButtonLib.CButton()
        Me.btnShowAlleg2 = New CButtonLib.CButton()
        Me.DTPAllegato1 = New mrTextbox.mrTextbox()
        Me.DTPAllegato2 = New mrTextbox.mrTextbox()
        Me.chkPromemoria1 = New System.Windows.Forms.CheckBox()
        Me.chkPromemoria2 = New System.Windows.Forms.CheckBox()
        Me.btnShowAlleg1 = New CButtonLib.CButton()
        Me.TabPageNote = New System.Windows.Forms.TabPage()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmdCercaCF = New CButtonLib.CButton()
        Me.btnEliminaRecord = New CButtonLib.CButton()
        Me.cmbTipologia = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnAnnulla = New CButtonLib.CButton()
        Me.DTP_FineIscrizione = New mrTextbox.mrTextbox()
        Me.btnSalva = New CButtonLib.CButton()
        Me.DTP_InizioIscrizione = New mrTextbox.mrTextbox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtEmail = New mrTextbox.mrTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTelefono = New mrTextbox.mrTextbox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCodiceFiscale = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNome = New mrTextbox.mrTextbox()
        Me.txtCognome = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPageDelete = New System.Windows.Forms.TabPage()
        Me.btnDeleteRecords = New CButtonLib.CButton()
        Me.txtEndID = New mrTextbox.mrTextbox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtStartID = New mrTextbox.mrTextbox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblCAMPO2 = New System.Windows.Forms.Label()
        Me.txtCAMPO2 = New mrTextbox.mrTextbox()
        Me.lblCAMPO1 = New System.Windows.Forms.Label()
        Me.txtCAMPO1 = New mrTextbox.mrTextbox()
        Me.chkFigli = New System.Windows.Forms.CheckBox()
        Me.TabControlMenu.SuspendLayout()
        Me.TabPageMenuSoci.SuspendLayout()
        CType(Me.gridLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageMenuAnagrafica.SuspendLayout()
        Me.TabControlAdditional.SuspendLayout()
        Me.TabPageIndi.SuspendLayout()
        Me.TabPageAna.SuspendLayout()
        Me.GB_FIGLI.SuspendLayout()
        CType(Me.gridFigli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_GENITORI.SuspendLayout()
        CType(Me.gridGenitori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageDocu.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPageNote.SuspendLayout()
        Me.TabPageDelete.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlMenu
        '
        Me.TabControlMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControlMenu.Controls.Add(Me.TabPageMenuSoci)
        Me.TabControlMenu.Controls.Add(Me.TabPageMenuAnagrafica)
        Me.TabControlMenu.Controls.Add(Me.TabPageDelete)
        Me.TabControlMenu.ItemSize = New System.Drawing.Size(62, 28)
        Me.TabControlMenu.Location = New System.Drawing.Point(2, 3)
        Me.TabControlMenu.Name = "TabControlMenu"
        Me.TabControlMenu.SelectedIndex = 0
        Me.TabControlMenu.Size = New System.Drawing.Size(1013, 637)
        Me.TabControlMenu.TabIndex = 0
        '
        'TabPageMenuSoci
        '
        Me.TabPageMenuSoci.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageMenuSoci.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPageMenuSoci.Controls.Add(Me.btnExit)
        Me.TabPageMenuSoci.Controls.Add(Me.btnStampa)
        Me.TabPageMenuSoci.Controls.Add(Me.chkIncludiDimessi)
        Me.TabPageMenuSoci.Controls.Add(Me.cmbTipologiaFiltro)
        Me.TabPageMenuSoci.Controls.Add(Me.Label20)
        Me.TabPageMenuSoci.Controls.Add(Me.btnFiltra)
        Me.TabPageMenuSoci.Controls.Add(Me.txtFiltroTesto)
        Me.TabPageMenuSoci.Controls.Add(Me.gridLista)
        Me.TabPageMenuSoci.Location = New System.Drawing.Point(4, 32)
        Me.TabPageMenuSoci.Name = "TabPageMenuSoci"
        Me.TabPageMenuSoci.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMenuSoci.Size = New System.Drawing.Size(1005, 601)
        Me.TabPageMenuSoci.TabIndex = 0
        Me.TabPageMenuSoci.Text = "Elenco Soci"
        '
        'btnExit
        '
        Me.btnExit.BorderColor = System.Drawing.Color.Silver
        Me.btnExit.ColorFillSolid = System.Drawing.Color.White
        Me.btnExit.Corners.All = CType(3, Short)
        Me.btnExit.Corners.LowerLeft = CType(3, Short)
        Me.btnExit.Corners.LowerRight = CType(3, Short)
        Me.btnExit.Corners.UpperLeft = CType(3, Short)
        Me.btnExit.Corners.UpperRight = CType(3, Short)
        Me.btnExit.DesignerSelected = False
        Me.btnExit.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.ImageIndex = 0
        Me.btnExit.Location = New System.Drawing.Point(6, 13)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(72, 28)
        Me.btnExit.TabIndex = 281
        Me.btnExit.Text = "Esci"
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExit.TextShadow = System.Drawing.Color.Black
        Me.btnExit.TextShadowShow = False
        '
        'btnStampa
        '
        Me.btnStampa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStampa.BorderColor = System.Drawing.Color.Silver
        Me.btnStampa.ColorFillSolid = System.Drawing.Color.White
        Me.btnStampa.Corners.All = CType(3, Short)
        Me.btnStampa.Corners.LowerLeft = CType(3, Short)
        Me.btnStampa.Corners.LowerRight = CType(3, Short)
        Me.btnStampa.Corners.UpperLeft = CType(3, Short)
        Me.btnStampa.Corners.UpperRight = CType(3, Short)
        Me.btnStampa.DesignerSelected = False
        Me.btnStampa.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnStampa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStampa.ForeColor = System.Drawing.Color.Black
        Me.btnStampa.Image = CType(resources.GetObject("btnStampa.Image"), System.Drawing.Image)
        Me.btnStampa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStampa.ImageIndex = 0
        Me.btnStampa.Location = New System.Drawing.Point(925, 13)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.Size = New System.Drawing.Size(68, 28)
        Me.btnStampa.TabIndex = 24
        Me.btnStampa.Text = "Stampa"
        Me.btnStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnStampa.TextShadow = System.Drawing.Color.Black
        Me.btnStampa.TextShadowShow = False
        '
        'chkIncludiDimessi
        '
        Me.chkIncludiDimessi.AutoSize = True
        Me.chkIncludiDimessi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkIncludiDimessi.Location = New System.Drawing.Point(338, 20)
        Me.chkIncludiDimessi.Name = "chkIncludiDimessi"
        Me.chkIncludiDimessi.Size = New System.Drawing.Size(60, 17)
        Me.chkIncludiDimessi.TabIndex = 20
        Me.chkIncludiDimessi.Text = "Dimessi"
        Me.chkIncludiDimessi.UseVisualStyleBackColor = True
        '
        'cmbTipologiaFiltro
        '
        Me.cmbTipologiaFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipologiaFiltro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipologiaFiltro.FormattingEnabled = True
        Me.cmbTipologiaFiltro.Location = New System.Drawing.Point(97, 19)
        Me.cmbTipologiaFiltro.Name = "cmbTipologiaFiltro"
        Me.cmbTipologiaFiltro.Size = New System.Drawing.Size(191, 20)
        Me.cmbTipologiaFiltro.TabIndex = 18
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(94, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 13)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Tipo d'Iscrizione"
        '
        'btnFiltra
        '
        Me.btnFiltra.BorderColor = System.Drawing.Color.Silver
        Me.btnFiltra.ColorFillSolid = System.Drawing.Color.White
        Me.btnFiltra.Corners.All = CType(3, Short)
        Me.btnFiltra.Corners.LowerLeft = CType(3, Short)
        Me.btnFiltra.Corners.LowerRight = CType(3, Short)
        Me.btnFiltra.Corners.UpperLeft = CType(3, Short)
        Me.btnFiltra.Corners.UpperRight = CType(3, Short)
        Me.btnFiltra.DesignerSelected = False
        Me.btnFiltra.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnFiltra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFiltra.ForeColor = System.Drawing.Color.Black
        Me.btnFiltra.Image = CType(resources.GetObject("btnFiltra.Image"), System.Drawing.Image)
        Me.btnFiltra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFiltra.ImageIndex = 0
        Me.btnFiltra.Location = New System.Drawing.Point(568, 13)
        Me.btnFiltra.Name = "btnFiltra"
        Me.btnFiltra.Size = New System.Drawing.Size(60, 27)
        Me.btnFiltra.TabIndex = 11
        Me.btnFiltra.Text = "Filtra"
        Me.btnFiltra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFiltra.TextShadow = System.Drawing.Color.Black
        Me.btnFiltra.TextShadowShow = False
        '
        'txtFiltroTesto
        '
        Me.txtFiltroTesto.AllowEmptyDateTextValue = False
        Me.txtFiltroTesto.AllowNegative = False
        Me.txtFiltroTesto.AutoTab = False
        Me.txtFiltroTesto.BorderColor = System.Drawing.Color.Silver
        Me.txtFiltroTesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltroTesto.BP = False
        Me.txtFiltroTesto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFiltroTesto.CMcopy = "Copia"
        Me.txtFiltroTesto.CMcut = "Taglia"
        Me.txtFiltroTesto.CMdel = "Cancella"
        Me.txtFiltroTesto.CMpaste = "Incolla"
        Me.txtFiltroTesto.CtlEnabled = True
        Me.txtFiltroTesto.DecimalPlaces = 0
        Me.txtFiltroTesto.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtFiltroTesto.ErrorBeep = False
        Me.txtFiltroTesto.Flash = False
        Me.txtFiltroTesto.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtFiltroTesto.IsTextToBeSelected = False
        Me.txtFiltroTesto.Location = New System.Drawing.Point(426, 19)
        Me.txtFiltroTesto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MaxLength = 50
        Me.txtFiltroTesto.MaxNumber = CType(0, Long)
        Me.txtFiltroTesto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MinNumber = CType(0, Long)
        Me.txtFiltroTesto.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtFiltroTesto.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtFiltroTesto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtFiltroTesto.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtFiltroTesto.Name = "txtFiltroTesto"
        Me.txtFiltroTesto.NegativeAllowed = False
        Me.txtFiltroTesto.NumericEmptyIsNotZero = False
        Me.txtFiltroTesto.Range = False
        Me.txtFiltroTesto.RangeMax = 0.0R
        Me.txtFiltroTesto.RangeMin = 0.0R
        Me.txtFiltroTesto.ShortcutsEnabled = False
        Me.txtFiltroTesto.ShowCalendar = False
        Me.txtFiltroTesto.Size = New System.Drawing.Size(135, 20)
        Me.txtFiltroTesto.TabIndex = 10
        Me.txtFiltroTesto.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtFiltroTesto.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtFiltroTesto.ValidCharaters = ""
        Me.txtFiltroTesto.Value = New Date(2024, 7, 31, 9, 41, 17, 891)
        Me.txtFiltroTesto.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'gridLista
        '
        Me.gridLista.AllowUserToAddRows = False
        Me.gridLista.AllowUserToDeleteRows = False
        Me.gridLista.AllowUserToResizeColumns = False
        Me.gridLista.AllowUserToResizeRows = False
        Me.gridLista.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridLista.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridLista.CausesValidation = False
        Me.gridLista.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridLista.ClipSeparators = ""
        Me.gridLista.ColSel = 0
        Me.gridLista.ColumCount = 0
        Me.gridLista.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridLista.DateFormat = "dateSeparator"
        Me.gridLista.DecimalSeparator = Global.Microsoft.VisualBasic.ChrW(46)
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(208, Byte), Integer))
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridLista.DefaultCellStyle = DataGridViewCellStyle17
        Me.gridLista.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridLista.EnableHeadersVisualStyles = False
        Me.gridLista.ExtendLastCol = False
        Me.gridLista.FixedCols = 0
        Me.gridLista.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridLista.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridLista.IsNewTable = False
        Me.gridLista.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridLista.LeftCol = 0
        Me.gridLista.Location = New System.Drawing.Point(2, 51)
        Me.gridLista.Name = "gridLista"
        Me.gridLista.NextCurrentCol = -1
        Me.gridLista.NextCurrentRow = -1
        Me.gridLista.OnEnterGoNextCol = True
        Me.gridLista.Row = 0
        Me.gridLista.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridLista.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.gridLista.RowHeadersVisible = False
        Me.gridLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridLista.RowSel = 0
        Me.gridLista.ScrollTrack = True
        Me.gridLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridLista.SetGridStyle = 7
        Me.gridLista.ShowCellToolTips = False
        Me.gridLista.Size = New System.Drawing.Size(1008, 531)
        Me.gridLista.StandardTab = True
        Me.gridLista.StopPaint = False
        Me.gridLista.TabIndex = 9
        '
        'TabPageMenuAnagrafica
        '
        Me.TabPageMenuAnagrafica.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtDeskFatturante)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label43)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtCodFatturante)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.LabelTessera)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtTessera)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.chkAggScadQuota)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtCodiceFCI)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label41)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtCodUCI)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label40)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.DTP_ScadQuota)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label35)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtQuota)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label34)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label21)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label16)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.TabControlAdditional)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.cmdCercaCF)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.btnEliminaRecord)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.cmbTipologia)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label18)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.btnAnnulla)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.DTP_FineIscrizione)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.btnSalva)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.DTP_InizioIscrizione)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label15)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtEmail)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label10)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtTelefono)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label9)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtCodiceFiscale)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label3)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label2)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtNome)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.txtCognome)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.Label1)
        Me.TabPageMenuAnagrafica.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPageMenuAnagrafica.Location = New System.Drawing.Point(4, 32)
        Me.TabPageMenuAnagrafica.Name = "TabPageMenuAnagrafica"
        Me.TabPageMenuAnagrafica.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMenuAnagrafica.Size = New System.Drawing.Size(1005, 601)
        Me.TabPageMenuAnagrafica.TabIndex = 1
        Me.TabPageMenuAnagrafica.Text = "Anagrafica"
        '
        'txtDeskFatturante
        '
        Me.txtDeskFatturante.AllowEmptyDateTextValue = False
        Me.txtDeskFatturante.AllowNegative = False
        Me.txtDeskFatturante.AutoTab = False
        Me.txtDeskFatturante.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.txtDeskFatturante.BorderColor = System.Drawing.Color.Silver
        Me.txtDeskFatturante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskFatturante.BP = False
        Me.txtDeskFatturante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDeskFatturante.CMcopy = "Copia"
        Me.txtDeskFatturante.CMcut = "Taglia"
        Me.txtDeskFatturante.CMdel = "Cancella"
        Me.txtDeskFatturante.CMpaste = "Incolla"
        Me.txtDeskFatturante.CtlEnabled = True
        Me.txtDeskFatturante.DecimalPlaces = 0
        Me.txtDeskFatturante.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtDeskFatturante.ErrorBeep = False
        Me.txtDeskFatturante.Flash = False
        Me.txtDeskFatturante.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtDeskFatturante.IsTextToBeSelected = False
        Me.txtDeskFatturante.Location = New System.Drawing.Point(111, 209)
        Me.txtDeskFatturante.MaxDate = New Date(CType(0, Long))
        Me.txtDeskFatturante.MaxLength = 50
        Me.txtDeskFatturante.MaxNumber = CType(0, Long)
        Me.txtDeskFatturante.MinDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFatturante.MinNumber = CType(0, Long)
        Me.txtDeskFatturante.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtDeskFatturante.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtDeskFatturante.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtDeskFatturante.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtDeskFatturante.Name = "txtDeskFatturante"
        Me.txtDeskFatturante.NegativeAllowed = False
        Me.txtDeskFatturante.NumericEmptyIsNotZero = False
        Me.txtDeskFatturante.Range = False
        Me.txtDeskFatturante.RangeMax = 0.0R
        Me.txtDeskFatturante.RangeMin = 0.0R
        Me.txtDeskFatturante.ReadOnly = True
        Me.txtDeskFatturante.ShortcutsEnabled = False
        Me.txtDeskFatturante.ShowCalendar = False
        Me.txtDeskFatturante.Size = New System.Drawing.Size(540, 22)
        Me.txtDeskFatturante.TabIndex = 226
        Me.txtDeskFatturante.TabStop = False
        Me.txtDeskFatturante.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtDeskFatturante.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtDeskFatturante.ValidCharaters = ""
        Me.txtDeskFatturante.Value = New Date(2024, 7, 9, 9, 59, 29, 717)
        Me.txtDeskFatturante.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label43.Location = New System.Drawing.Point(19, 193)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(118, 13)
        Me.Label43.TabIndex = 224
        Me.Label43.Text = "Desk Fatturante Soci"
        '
        'txtCodFatturante
        '
        Me.txtCodFatturante.AllowEmptyDateTextValue = False
        Me.txtCodFatturante.AllowNegative = False
        Me.txtCodFatturante.AutoTab = False
        Me.txtCodFatturante.BorderColor = System.Drawing.Color.Silver
        Me.txtCodFatturante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodFatturante.BP = False
        Me.txtCodFatturante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodFatturante.CMcopy = "Copia"
        Me.txtCodFatturante.CMcut = "Taglia"
        Me.txtCodFatturante.CMdel = "Cancella"
        Me.txtCodFatturante.CMpaste = "Incolla"
        Me.txtCodFatturante.CtlEnabled = True
        Me.txtCodFatturante.DecimalPlaces = 0
        Me.txtCodFatturante.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCodFatturante.ErrorBeep = False
        Me.txtCodFatturante.Flash = False
        Me.txtCodFatturante.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCodFatturante.IsTextToBeSelected = False
        Me.txtCodFatturante.Location = New System.Drawing.Point(22, 209)
        Me.txtCodFatturante.MaxDate = New Date(CType(0, Long))
        Me.txtCodFatturante.MaxLength = 9
        Me.txtCodFatturante.MaxNumber = CType(0, Long)
        Me.txtCodFatturante.MinDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodFatturante.MinNumber = CType(0, Long)
        Me.txtCodFatturante.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCodFatturante.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCodFatturante.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCodFatturante.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCodFatturante.Name = "txtCodFatturante"
        Me.txtCodFatturante.NegativeAllowed = False
        Me.txtCodFatturante.NumericEmptyIsNotZero = False
        Me.txtCodFatturante.Range = False
        Me.txtCodFatturante.RangeMax = 0.0R
        Me.txtCodFatturante.RangeMin = 0.0R
        Me.txtCodFatturante.ShortcutsEnabled = False
        Me.txtCodFatturante.ShowCalendar = False
        Me.txtCodFatturante.Size = New System.Drawing.Size(83, 22)
        Me.txtCodFatturante.TabIndex = 225
        Me.txtCodFatturante.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCodFatturante.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCodFatturante.ValidCharaters = ""
        Me.txtCodFatturante.Value = New Date(2024, 7, 9, 9, 59, 29, 717)
        Me.txtCodFatturante.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'LabelTessera
        '
        Me.LabelTessera.AutoSize = True
        Me.LabelTessera.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTessera.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelTessera.Location = New System.Drawing.Point(589, 130)
        Me.LabelTessera.Name = "LabelTessera"
        Me.LabelTessera.Size = New System.Drawing.Size(97, 13)
        Me.LabelTessera.TabIndex = 15
        Me.LabelTessera.Text = "Codice Tessera"
        '
        'txtTessera
        '
        Me.txtTessera.AllowEmptyDateTextValue = False
        Me.txtTessera.AllowNegative = False
        Me.txtTessera.AutoTab = False
        Me.txtTessera.BorderColor = System.Drawing.Color.Silver
        Me.txtTessera.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTessera.BP = False
        Me.txtTessera.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTessera.CMcopy = "Copia"
        Me.txtTessera.CMcut = "Taglia"
        Me.txtTessera.CMdel = "Cancella"
        Me.txtTessera.CMpaste = "Incolla"
        Me.txtTessera.CtlEnabled = True
        Me.txtTessera.DecimalPlaces = 0
        Me.txtTessera.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtTessera.ErrorBeep = False
        Me.txtTessera.Flash = False
        Me.txtTessera.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtTessera.IsTextToBeSelected = False
        Me.txtTessera.Location = New System.Drawing.Point(592, 145)
        Me.txtTessera.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTessera.MaxLength = 13
        Me.txtTessera.MaxNumber = CType(0, Long)
        Me.txtTessera.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTessera.MinNumber = CType(0, Long)
        Me.txtTessera.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtTessera.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtTessera.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtTessera.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtTessera.Name = "txtTessera"
        Me.txtTessera.NegativeAllowed = False
        Me.txtTessera.NumericEmptyIsNotZero = False
        Me.txtTessera.Range = False
        Me.txtTessera.RangeMax = 0.0R
        Me.txtTessera.RangeMin = 0.0R
        Me.txtTessera.ShortcutsEnabled = False
        Me.txtTessera.ShowCalendar = False
        Me.txtTessera.Size = New System.Drawing.Size(110, 22)
        Me.txtTessera.TabIndex = 20
        Me.txtTessera.TabStop = False
        Me.txtTessera.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtTessera.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtTessera.ValidCharaters = ""
        Me.txtTessera.Value = New Date(2024, 7, 31, 9, 41, 18, 184)
        Me.txtTessera.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'chkAggScadQuota
        '
        Me.chkAggScadQuota.AutoSize = True
        Me.chkAggScadQuota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAggScadQuota.Location = New System.Drawing.Point(470, 174)
        Me.chkAggScadQuota.Name = "chkAggScadQuota"
        Me.chkAggScadQuota.Size = New System.Drawing.Size(116, 17)
        Me.chkAggScadQuota.TabIndex = 216
        Me.chkAggScadQuota.Text = "Aggiorna Scadenza"
        Me.chkAggScadQuota.UseVisualStyleBackColor = True
        '
        'txtCodiceFCI
        '
        Me.txtCodiceFCI.AllowEmptyDateTextValue = False
        Me.txtCodiceFCI.AllowNegative = False
        Me.txtCodiceFCI.AutoTab = False
        Me.txtCodiceFCI.BorderColor = System.Drawing.Color.Silver
        Me.txtCodiceFCI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodiceFCI.BP = False
        Me.txtCodiceFCI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodiceFCI.CMcopy = "Copia"
        Me.txtCodiceFCI.CMcut = "Taglia"
        Me.txtCodiceFCI.CMdel = "Cancella"
        Me.txtCodiceFCI.CMpaste = "Incolla"
        Me.txtCodiceFCI.CtlEnabled = True
        Me.txtCodiceFCI.DecimalPlaces = 0
        Me.txtCodiceFCI.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCodiceFCI.ErrorBeep = False
        Me.txtCodiceFCI.Flash = False
        Me.txtCodiceFCI.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCodiceFCI.IsTextToBeSelected = False
        Me.txtCodiceFCI.Location = New System.Drawing.Point(871, 145)
        Me.txtCodiceFCI.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceFCI.MaxLength = 11
        Me.txtCodiceFCI.MaxNumber = CType(0, Long)
        Me.txtCodiceFCI.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceFCI.MinNumber = CType(0, Long)
        Me.txtCodiceFCI.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCodiceFCI.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCodiceFCI.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCodiceFCI.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCodiceFCI.Name = "txtCodiceFCI"
        Me.txtCodiceFCI.NegativeAllowed = False
        Me.txtCodiceFCI.NumericEmptyIsNotZero = False
        Me.txtCodiceFCI.Range = False
        Me.txtCodiceFCI.RangeMax = 0.0R
        Me.txtCodiceFCI.RangeMin = 0.0R
        Me.txtCodiceFCI.ShortcutsEnabled = False
        Me.txtCodiceFCI.ShowCalendar = False
        Me.txtCodiceFCI.Size = New System.Drawing.Size(118, 22)
        Me.txtCodiceFCI.TabIndex = 22
        Me.txtCodiceFCI.TabStop = False
        Me.txtCodiceFCI.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCodiceFCI.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCodiceFCI.ValidCharaters = ""
        Me.txtCodiceFCI.Value = New Date(2024, 7, 31, 9, 41, 17, 987)
        Me.txtCodiceFCI.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(868, 130)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(132, 13)
        Me.Label41.TabIndex = 215
        Me.Label41.Text = "Codice Tessera FCI"
        '
        'txtCodUCI
        '
        Me.txtCodUCI.AllowEmptyDateTextValue = False
        Me.txtCodUCI.AllowNegative = False
        Me.txtCodUCI.AutoTab = False
        Me.txtCodUCI.BorderColor = System.Drawing.Color.Silver
        Me.txtCodUCI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodUCI.BP = False
        Me.txtCodUCI.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodUCI.CMcopy = "Copia"
        Me.txtCodUCI.CMcut = "Taglia"
        Me.txtCodUCI.CMdel = "Cancella"
        Me.txtCodUCI.CMpaste = "Incolla"
        Me.txtCodUCI.CtlEnabled = True
        Me.txtCodUCI.DecimalPlaces = 0
        Me.txtCodUCI.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCodUCI.ErrorBeep = False
        Me.txtCodUCI.Flash = False
        Me.txtCodUCI.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCodUCI.IsTextToBeSelected = False
        Me.txtCodUCI.Location = New System.Drawing.Point(724, 145)
        Me.txtCodUCI.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodUCI.MaxLength = 11
        Me.txtCodUCI.MaxNumber = CType(0, Long)
        Me.txtCodUCI.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodUCI.MinNumber = CType(0, Long)
        Me.txtCodUCI.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCodUCI.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCodUCI.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCodUCI.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCodUCI.Name = "txtCodUCI"
        Me.txtCodUCI.NegativeAllowed = False
        Me.txtCodUCI.NumericEmptyIsNotZero = False
        Me.txtCodUCI.Range = False
        Me.txtCodUCI.RangeMax = 0.0R
        Me.txtCodUCI.RangeMin = 0.0R
        Me.txtCodUCI.ShortcutsEnabled = False
        Me.txtCodUCI.ShowCalendar = False
        Me.txtCodUCI.Size = New System.Drawing.Size(118, 22)
        Me.txtCodUCI.TabIndex = 21
        Me.txtCodUCI.TabStop = False
        Me.txtCodUCI.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCodUCI.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCodUCI.ValidCharaters = ""
        Me.txtCodUCI.Value = New Date(2024, 7, 31, 9, 41, 18, 0)
        Me.txtCodUCI.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(717, 130)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(133, 13)
        Me.Label40.TabIndex = 213
        Me.Label40.Text = "Codice Tessera UCI"
        '
        'DTP_ScadQuota
        '
        Me.DTP_ScadQuota.AllowEmptyDateTextValue = False
        Me.DTP_ScadQuota.AllowNegative = False
        Me.DTP_ScadQuota.AutoTab = False
        Me.DTP_ScadQuota.BorderColor = System.Drawing.Color.Black
        Me.DTP_ScadQuota.BP = True
        Me.DTP_ScadQuota.CMcopy = "Copia"
        Me.DTP_ScadQuota.CMcut = "Taglia"
        Me.DTP_ScadQuota.CMdel = "Cancella"
        Me.DTP_ScadQuota.CMpaste = "Incolla"
        Me.DTP_ScadQuota.CtlEnabled = True
        Me.DTP_ScadQuota.DecimalPlaces = 0
        Me.DTP_ScadQuota.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.DTP_ScadQuota.ErrorBeep = True
        Me.DTP_ScadQuota.Flash = False
        Me.DTP_ScadQuota.InputType = mrTextbox.mrTextbox._IType.IT_MANUAL_DATE
        Me.DTP_ScadQuota.IsTextToBeSelected = False
        Me.DTP_ScadQuota.Location = New System.Drawing.Point(470, 145)
        Me.DTP_ScadQuota.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTP_ScadQuota.MaxLength = 10
        Me.DTP_ScadQuota.MaxNumber = CType(0, Long)
        Me.DTP_ScadQuota.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_ScadQuota.MinNumber = CType(0, Long)
        Me.DTP_ScadQuota.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.DTP_ScadQuota.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.DTP_ScadQuota.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedDouble
        Me.DTP_ScadQuota.mrTextType = mrTextbox.mrTextbox._Text.mrDate
        Me.DTP_ScadQuota.Name = "DTP_ScadQuota"
        Me.DTP_ScadQuota.NegativeAllowed = False
        Me.DTP_ScadQuota.NumericEmptyIsNotZero = False
        Me.DTP_ScadQuota.Range = False
        Me.DTP_ScadQuota.RangeMax = 0.0R
        Me.DTP_ScadQuota.RangeMin = 0.0R
        Me.DTP_ScadQuota.ShortcutsEnabled = False
        Me.DTP_ScadQuota.ShowCalendar = True
        Me.DTP_ScadQuota.Size = New System.Drawing.Size(104, 22)
        Me.DTP_ScadQuota.TabIndex = 19
        Me.DTP_ScadQuota.Text = "__/__/____"
        Me.DTP_ScadQuota.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.DTP_ScadQuota.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.DTP_ScadQuota.ValidCharaters = ""
        Me.DTP_ScadQuota.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_ScadQuota.WhatType = mrTextbox.mrTextbox._Text.mrDate
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(467, 129)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(97, 13)
        Me.Label35.TabIndex = 211
        Me.Label35.Text = "Data Scadenza"
        '
        'txtQuota
        '
        Me.txtQuota.AllowEmptyDateTextValue = False
        Me.txtQuota.AllowNegative = True
        Me.txtQuota.AutoTab = False
        Me.txtQuota.BorderColor = System.Drawing.Color.Silver
        Me.txtQuota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtQuota.BP = False
        Me.txtQuota.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtQuota.CMcopy = "Copia"
        Me.txtQuota.CMcut = "Taglia"
        Me.txtQuota.CMdel = "Cancella"
        Me.txtQuota.CMpaste = "Incolla"
        Me.txtQuota.CtlEnabled = True
        Me.txtQuota.DecimalPlaces = 2
        Me.txtQuota.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtQuota.Enabled = False
        Me.txtQuota.ErrorBeep = False
        Me.txtQuota.Flash = False
        Me.txtQuota.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuota.InputType = mrTextbox.mrTextbox._IType.IT_DECIMAL
        Me.txtQuota.IsTextToBeSelected = False
        Me.txtQuota.Location = New System.Drawing.Point(354, 145)
        Me.txtQuota.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtQuota.MaxLength = 10
        Me.txtQuota.MaxNumber = CType(0, Long)
        Me.txtQuota.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtQuota.MinNumber = CType(0, Long)
        Me.txtQuota.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtQuota.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtQuota.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtQuota.mrTextType = mrTextbox.mrTextbox._Text.mrCurrency
        Me.txtQuota.Name = "txtQuota"
        Me.txtQuota.NegativeAllowed = True
        Me.txtQuota.NumericEmptyIsNotZero = False
        Me.txtQuota.Range = False
        Me.txtQuota.RangeMax = 0.0R
        Me.txtQuota.RangeMin = 0.0R
        Me.txtQuota.ReadOnly = True
        Me.txtQuota.ShortcutsEnabled = False
        Me.txtQuota.ShowCalendar = False
        Me.txtQuota.Size = New System.Drawing.Size(98, 22)
        Me.txtQuota.TabIndex = 18
        Me.txtQuota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtQuota.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtQuota.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtQuota.ValidCharaters = ""
        Me.txtQuota.Value = New Date(2024, 7, 31, 9, 41, 18, 10)
        Me.txtQuota.WhatType = mrTextbox.mrTextbox._Text.mrCurrency
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(351, 130)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(41, 13)
        Me.Label34.TabIndex = 209
        Me.Label34.Text = "Quota"
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(914, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(86, 50)
        Me.Label21.TabIndex = 135
        Me.Label21.Text = "Slot For" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Photo"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(840, 70)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(161, 15)
        Me.Label16.TabIndex = 134
        Me.Label16.Text = "Contatti e Ulteriori Info"
        '
        'TabControlAdditional
        '
        Me.TabControlAdditional.Controls.Add(Me.TabPageIndi)
        Me.TabControlAdditional.Controls.Add(Me.TabPageAna)
        Me.TabControlAdditional.Controls.Add(Me.TabPageDocu)
        Me.TabControlAdditional.Controls.Add(Me.TabPageNote)
        Me.TabControlAdditional.ItemSize = New System.Drawing.Size(100, 24)
        Me.TabControlAdditional.Location = New System.Drawing.Point(18, 243)
        Me.TabControlAdditional.Name = "TabControlAdditional"
        Me.TabControlAdditional.SelectedIndex = 0
        Me.TabControlAdditional.Size = New System.Drawing.Size(980, 288)
        Me.TabControlAdditional.TabIndex = 133
        '
        'TabPageIndi
        '
        Me.TabPageIndi.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageIndi.Controls.Add(Me.txtCAP)
        Me.TabPageIndi.Controls.Add(Me.Label8)
        Me.TabPageIndi.Controls.Add(Me.txtStato)
        Me.TabPageIndi.Controls.Add(Me.Label14)
        Me.TabPageIndi.Controls.Add(Me.txtProvincia)
        Me.TabPageIndi.Controls.Add(Me.Label13)
        Me.TabPageIndi.Controls.Add(Me.txtCitta)
        Me.TabPageIndi.Controls.Add(Me.Label12)
        Me.TabPageIndi.Controls.Add(Me.txtIndirizzo)
        Me.TabPageIndi.Controls.Add(Me.Label11)
        Me.TabPageIndi.Location = New System.Drawing.Point(4, 28)
        Me.TabPageIndi.Name = "TabPageIndi"
        Me.TabPageIndi.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageIndi.Size = New System.Drawing.Size(972, 256)
        Me.TabPageIndi.TabIndex = 0
        Me.TabPageIndi.Text = "Indirizzo"
        '
        'txtCAP
        '
        Me.txtCAP.AllowEmptyDateTextValue = False
        Me.txtCAP.AllowNegative = False
        Me.txtCAP.AutoTab = False
        Me.txtCAP.BorderColor = System.Drawing.Color.Silver
        Me.txtCAP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCAP.BP = False
        Me.txtCAP.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCAP.CMcopy = "Copia"
        Me.txtCAP.CMcut = "Taglia"
        Me.txtCAP.CMdel = "Cancella"
        Me.txtCAP.CMpaste = "Incolla"
        Me.txtCAP.CtlEnabled = True
        Me.txtCAP.DecimalPlaces = 0
        Me.txtCAP.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCAP.ErrorBeep = False
        Me.txtCAP.Flash = False
        Me.txtCAP.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCAP.IsTextToBeSelected = False
        Me.txtCAP.Location = New System.Drawing.Point(77, 105)
        Me.txtCAP.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCAP.MaxLength = 5
        Me.txtCAP.MaxNumber = CType(0, Long)
        Me.txtCAP.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCAP.MinNumber = CType(0, Long)
        Me.txtCAP.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCAP.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCAP.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCAP.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCAP.Name = "txtCAP"
        Me.txtCAP.NegativeAllowed = False
        Me.txtCAP.NumericEmptyIsNotZero = False
        Me.txtCAP.Range = False
        Me.txtCAP.RangeMax = 0.0R
        Me.txtCAP.RangeMin = 0.0R
        Me.txtCAP.ShortcutsEnabled = False
        Me.txtCAP.ShowCalendar = False
        Me.txtCAP.Size = New System.Drawing.Size(59, 22)
        Me.txtCAP.TabIndex = 33
        Me.txtCAP.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCAP.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCAP.ValidCharaters = ""
        Me.txtCAP.Value = New Date(2024, 7, 31, 9, 41, 18, 21)
        Me.txtCAP.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(11, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "C.A.P"
        '
        'txtStato
        '
        Me.txtStato.AllowEmptyDateTextValue = False
        Me.txtStato.AllowNegative = False
        Me.txtStato.AutoTab = False
        Me.txtStato.BorderColor = System.Drawing.Color.Silver
        Me.txtStato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStato.BP = False
        Me.txtStato.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStato.CMcopy = "Copia"
        Me.txtStato.CMcut = "Taglia"
        Me.txtStato.CMdel = "Cancella"
        Me.txtStato.CMpaste = "Incolla"
        Me.txtStato.CtlEnabled = True
        Me.txtStato.DecimalPlaces = 0
        Me.txtStato.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtStato.ErrorBeep = False
        Me.txtStato.Flash = False
        Me.txtStato.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtStato.IsTextToBeSelected = False
        Me.txtStato.Location = New System.Drawing.Point(77, 136)
        Me.txtStato.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtStato.MaxLength = 2
        Me.txtStato.MaxNumber = CType(0, Long)
        Me.txtStato.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtStato.MinNumber = CType(0, Long)
        Me.txtStato.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtStato.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtStato.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtStato.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtStato.Name = "txtStato"
        Me.txtStato.NegativeAllowed = False
        Me.txtStato.NumericEmptyIsNotZero = False
        Me.txtStato.Range = False
        Me.txtStato.RangeMax = 0.0R
        Me.txtStato.RangeMin = 0.0R
        Me.txtStato.ShortcutsEnabled = False
        Me.txtStato.ShowCalendar = False
        Me.txtStato.Size = New System.Drawing.Size(34, 22)
        Me.txtStato.TabIndex = 34
        Me.txtStato.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtStato.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtStato.ValidCharaters = ""
        Me.txtStato.Value = New Date(2024, 7, 31, 9, 41, 18, 30)
        Me.txtStato.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(11, 140)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Stato"
        '
        'txtProvincia
        '
        Me.txtProvincia.AllowEmptyDateTextValue = False
        Me.txtProvincia.AllowNegative = False
        Me.txtProvincia.AutoTab = False
        Me.txtProvincia.BorderColor = System.Drawing.Color.Silver
        Me.txtProvincia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProvincia.BP = False
        Me.txtProvincia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProvincia.CMcopy = "Copia"
        Me.txtProvincia.CMcut = "Taglia"
        Me.txtProvincia.CMdel = "Cancella"
        Me.txtProvincia.CMpaste = "Incolla"
        Me.txtProvincia.CtlEnabled = True
        Me.txtProvincia.DecimalPlaces = 0
        Me.txtProvincia.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtProvincia.ErrorBeep = False
        Me.txtProvincia.Flash = False
        Me.txtProvincia.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtProvincia.IsTextToBeSelected = False
        Me.txtProvincia.Location = New System.Drawing.Point(77, 74)
        Me.txtProvincia.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtProvincia.MaxLength = 2
        Me.txtProvincia.MaxNumber = CType(0, Long)
        Me.txtProvincia.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtProvincia.MinNumber = CType(0, Long)
        Me.txtProvincia.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtProvincia.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtProvincia.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtProvincia.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.NegativeAllowed = False
        Me.txtProvincia.NumericEmptyIsNotZero = False
        Me.txtProvincia.Range = False
        Me.txtProvincia.RangeMax = 0.0R
        Me.txtProvincia.RangeMin = 0.0R
        Me.txtProvincia.ShortcutsEnabled = False
        Me.txtProvincia.ShowCalendar = False
        Me.txtProvincia.Size = New System.Drawing.Size(34, 22)
        Me.txtProvincia.TabIndex = 32
        Me.txtProvincia.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtProvincia.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtProvincia.ValidCharaters = ""
        Me.txtProvincia.Value = New Date(2024, 7, 31, 9, 41, 18, 37)
        Me.txtProvincia.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(11, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Provincia"
        '
        'txtCitta
        '
        Me.txtCitta.AllowEmptyDateTextValue = False
        Me.txtCitta.AllowNegative = False
        Me.txtCitta.AutoTab = False
        Me.txtCitta.BorderColor = System.Drawing.Color.Silver
        Me.txtCitta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCitta.BP = False
        Me.txtCitta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCitta.CMcopy = "Copia"
        Me.txtCitta.CMcut = "Taglia"
        Me.txtCitta.CMdel = "Cancella"
        Me.txtCitta.CMpaste = "Incolla"
        Me.txtCitta.CtlEnabled = True
        Me.txtCitta.DecimalPlaces = 0
        Me.txtCitta.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCitta.ErrorBeep = False
        Me.txtCitta.Flash = False
        Me.txtCitta.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCitta.IsTextToBeSelected = False
        Me.txtCitta.Location = New System.Drawing.Point(77, 44)
        Me.txtCitta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCitta.MaxLength = 30
        Me.txtCitta.MaxNumber = CType(0, Long)
        Me.txtCitta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCitta.MinNumber = CType(0, Long)
        Me.txtCitta.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCitta.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCitta.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCitta.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCitta.Name = "txtCitta"
        Me.txtCitta.NegativeAllowed = False
        Me.txtCitta.NumericEmptyIsNotZero = False
        Me.txtCitta.Range = False
        Me.txtCitta.RangeMax = 0.0R
        Me.txtCitta.RangeMin = 0.0R
        Me.txtCitta.ShortcutsEnabled = False
        Me.txtCitta.ShowCalendar = False
        Me.txtCitta.Size = New System.Drawing.Size(288, 22)
        Me.txtCitta.TabIndex = 31
        Me.txtCitta.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCitta.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCitta.ValidCharaters = ""
        Me.txtCitta.Value = New Date(2024, 7, 31, 9, 41, 18, 42)
        Me.txtCitta.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(11, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Città"
        '
        'txtIndirizzo
        '
        Me.txtIndirizzo.AllowEmptyDateTextValue = False
        Me.txtIndirizzo.AllowNegative = False
        Me.txtIndirizzo.AutoTab = False
        Me.txtIndirizzo.BorderColor = System.Drawing.Color.Silver
        Me.txtIndirizzo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIndirizzo.BP = False
        Me.txtIndirizzo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtIndirizzo.CMcopy = "Copia"
        Me.txtIndirizzo.CMcut = "Taglia"
        Me.txtIndirizzo.CMdel = "Cancella"
        Me.txtIndirizzo.CMpaste = "Incolla"
        Me.txtIndirizzo.CtlEnabled = True
        Me.txtIndirizzo.DecimalPlaces = 0
        Me.txtIndirizzo.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtIndirizzo.ErrorBeep = False
        Me.txtIndirizzo.Flash = False
        Me.txtIndirizzo.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtIndirizzo.IsTextToBeSelected = False
        Me.txtIndirizzo.Location = New System.Drawing.Point(77, 14)
        Me.txtIndirizzo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIndirizzo.MaxLength = 50
        Me.txtIndirizzo.MaxNumber = CType(0, Long)
        Me.txtIndirizzo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIndirizzo.MinNumber = CType(0, Long)
        Me.txtIndirizzo.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtIndirizzo.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtIndirizzo.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtIndirizzo.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtIndirizzo.Name = "txtIndirizzo"
        Me.txtIndirizzo.NegativeAllowed = False
        Me.txtIndirizzo.NumericEmptyIsNotZero = False
        Me.txtIndirizzo.Range = False
        Me.txtIndirizzo.RangeMax = 0.0R
        Me.txtIndirizzo.RangeMin = 0.0R
        Me.txtIndirizzo.ShortcutsEnabled = False
        Me.txtIndirizzo.ShowCalendar = False
        Me.txtIndirizzo.Size = New System.Drawing.Size(310, 22)
        Me.txtIndirizzo.TabIndex = 30
        Me.txtIndirizzo.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtIndirizzo.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtIndirizzo.ValidCharaters = ""
        Me.txtIndirizzo.Value = New Date(2024, 7, 31, 9, 41, 18, 46)
        Me.txtIndirizzo.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(11, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Indirizzo"
        '
        'TabPageAna
        '
        Me.TabPageAna.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageAna.Controls.Add(Me.chkFigli)
        Me.TabPageAna.Controls.Add(Me.GB_FIGLI)
        Me.TabPageAna.Controls.Add(Me.GB_GENITORI)
        Me.TabPageAna.Controls.Add(Me.btnCreaCodFiscale)
        Me.TabPageAna.Controls.Add(Me.DTP_DOB)
        Me.TabPageAna.Controls.Add(Me.GroupBox1)
        Me.TabPageAna.Controls.Add(Me.txtPOB)
        Me.TabPageAna.Controls.Add(Me.Label7)
        Me.TabPageAna.Controls.Add(Me.txtSOB)
        Me.TabPageAna.Controls.Add(Me.Label6)
        Me.TabPageAna.Controls.Add(Me.txtCOB)
        Me.TabPageAna.Controls.Add(Me.Label5)
        Me.TabPageAna.Controls.Add(Me.Label4)
        Me.TabPageAna.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPageAna.Location = New System.Drawing.Point(4, 28)
        Me.TabPageAna.Name = "TabPageAna"
        Me.TabPageAna.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAna.Size = New System.Drawing.Size(972, 256)
        Me.TabPageAna.TabIndex = 1
        Me.TabPageAna.Text = "Anagrafici"
        '
        'GB_FIGLI
        '
        Me.GB_FIGLI.Controls.Add(Me.gridFigli)
        Me.GB_FIGLI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_FIGLI.Location = New System.Drawing.Point(441, 112)
        Me.GB_FIGLI.Name = "GB_FIGLI"
        Me.GB_FIGLI.Size = New System.Drawing.Size(522, 139)
        Me.GB_FIGLI.TabIndex = 42
        Me.GB_FIGLI.TabStop = False
        Me.GB_FIGLI.Text = "I figli"
        '
        'gridFigli
        '
        Me.gridFigli.AllowUserToAddRows = False
        Me.gridFigli.AllowUserToDeleteRows = False
        Me.gridFigli.AllowUserToResizeColumns = False
        Me.gridFigli.AllowUserToResizeRows = False
        Me.gridFigli.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridFigli.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridFigli.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridFigli.CausesValidation = False
        Me.gridFigli.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridFigli.ClipSeparators = ""
        Me.gridFigli.ColSel = 0
        Me.gridFigli.ColumCount = 0
        Me.gridFigli.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridFigli.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridFigli.DateFormat = "dateSeparator"
        Me.gridFigli.DecimalSeparator = Global.Microsoft.VisualBasic.ChrW(46)
        Me.gridFigli.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridFigli.EnableHeadersVisualStyles = False
        Me.gridFigli.ExtendLastCol = False
        Me.gridFigli.FixedCols = 0
        Me.gridFigli.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridFigli.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridFigli.IsNewTable = False
        Me.gridFigli.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridFigli.LeftCol = 0
        Me.gridFigli.Location = New System.Drawing.Point(6, 15)
        Me.gridFigli.Name = "gridFigli"
        Me.gridFigli.NextCurrentCol = -1
        Me.gridFigli.NextCurrentRow = -1
        Me.gridFigli.OnEnterGoNextCol = True
        Me.gridFigli.Row = 0
        Me.gridFigli.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridFigli.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.gridFigli.RowHeadersVisible = False
        Me.gridFigli.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridFigli.RowSel = 0
        Me.gridFigli.ScrollTrack = True
        Me.gridFigli.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridFigli.SetGridStyle = 7
        Me.gridFigli.ShowCellToolTips = False
        Me.gridFigli.Size = New System.Drawing.Size(510, 119)
        Me.gridFigli.StandardTab = True
        Me.gridFigli.StopPaint = False
        Me.gridFigli.TabIndex = 221
        '
        'GB_GENITORI
        '
        Me.GB_GENITORI.Controls.Add(Me.gridGenitori)
        Me.GB_GENITORI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_GENITORI.Location = New System.Drawing.Point(441, 3)
        Me.GB_GENITORI.Name = "GB_GENITORI"
        Me.GB_GENITORI.Size = New System.Drawing.Size(522, 109)
        Me.GB_GENITORI.TabIndex = 41
        Me.GB_GENITORI.TabStop = False
        Me.GB_GENITORI.Text = "Genitori"
        '
        'gridGenitori
        '
        Me.gridGenitori.AllowUserToAddRows = False
        Me.gridGenitori.AllowUserToDeleteRows = False
        Me.gridGenitori.AllowUserToResizeColumns = False
        Me.gridGenitori.AllowUserToResizeRows = False
        Me.gridGenitori.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridGenitori.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridGenitori.CausesValidation = False
        Me.gridGenitori.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridGenitori.ClipSeparators = ""
        Me.gridGenitori.ColSel = 0
        Me.gridGenitori.ColumCount = 0
        Me.gridGenitori.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridGenitori.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridGenitori.DateFormat = "dateSeparator"
        Me.gridGenitori.DecimalSeparator = Global.Microsoft.VisualBasic.ChrW(46)
        Me.gridGenitori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridGenitori.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridGenitori.EnableHeadersVisualStyles = False
        Me.gridGenitori.ExtendLastCol = False
        Me.gridGenitori.FixedCols = 0
        Me.gridGenitori.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridGenitori.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridGenitori.IsNewTable = False
        Me.gridGenitori.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridGenitori.LeftCol = 0
        Me.gridGenitori.Location = New System.Drawing.Point(3, 17)
        Me.gridGenitori.Name = "gridGenitori"
        Me.gridGenitori.NextCurrentCol = -1
        Me.gridGenitori.NextCurrentRow = -1
        Me.gridGenitori.OnEnterGoNextCol = True
        Me.gridGenitori.Row = 0
        Me.gridGenitori.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridGenitori.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.gridGenitori.RowHeadersVisible = False
        Me.gridGenitori.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridGenitori.RowSel = 0
        Me.gridGenitori.ScrollTrack = True
        Me.gridGenitori.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridGenitori.SetGridStyle = 7
        Me.gridGenitori.ShowCellToolTips = False
        Me.gridGenitori.Size = New System.Drawing.Size(516, 89)
        Me.gridGenitori.StandardTab = True
        Me.gridGenitori.StopPaint = False
        Me.gridGenitori.TabIndex = 222
        '
        'btnCreaCodFiscale
        '
        Me.btnCreaCodFiscale.BorderColor = System.Drawing.Color.Silver
        Me.btnCreaCodFiscale.ColorFillSolid = System.Drawing.Color.White
        Me.btnCreaCodFiscale.Corners.All = CType(3, Short)
        Me.btnCreaCodFiscale.Corners.LowerLeft = CType(3, Short)
        Me.btnCreaCodFiscale.Corners.LowerRight = CType(3, Short)
        Me.btnCreaCodFiscale.Corners.UpperLeft = CType(3, Short)
        Me.btnCreaCodFiscale.Corners.UpperRight = CType(3, Short)
        Me.btnCreaCodFiscale.DesignerSelected = False
        Me.btnCreaCodFiscale.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnCreaCodFiscale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreaCodFiscale.ForeColor = System.Drawing.Color.Black
        Me.btnCreaCodFiscale.ImageIndex = 0
        Me.btnCreaCodFiscale.Location = New System.Drawing.Point(125, 185)
        Me.btnCreaCodFiscale.Name = "btnCreaCodFiscale"
        Me.btnCreaCodFiscale.Size = New System.Drawing.Size(87, 36)
        Me.btnCreaCodFiscale.TabIndex = 37
        Me.btnCreaCodFiscale.TabStop = False
        Me.btnCreaCodFiscale.Text = "Codice Fiscale"
        Me.btnCreaCodFiscale.TextShadow = System.Drawing.Color.Black
        Me.btnCreaCodFiscale.TextShadowShow = False
        Me.btnCreaCodFiscale.Visible = False
        '
        'DTP_DOB
        '
        Me.DTP_DOB.AllowEmptyDateTextValue = False
        Me.DTP_DOB.AllowNegative = False
        Me.DTP_DOB.AutoTab = False
        Me.DTP_DOB.BorderColor = System.Drawing.Color.Black
        Me.DTP_DOB.BP = True
        Me.DTP_DOB.CMcopy = "Copia"
        Me.DTP_DOB.CMcut = "Taglia"
        Me.DTP_DOB.CMdel = "Cancella"
        Me.DTP_DOB.CMpaste = "Incolla"
        Me.DTP_DOB.CtlEnabled = True
        Me.DTP_DOB.DecimalPlaces = 0
        Me.DTP_DOB.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.DTP_DOB.ErrorBeep = True
        Me.DTP_DOB.Flash = False
        Me.DTP_DOB.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTP_DOB.InputType = mrTextbox.mrTextbox._IType.IT_MANUAL_DATE
        Me.DTP_DOB.IsTextToBeSelected = False
        Me.DTP_DOB.Location = New System.Drawing.Point(125, 12)
        Me.DTP_DOB.MaxDate = New Date(2040, 12, 31, 0, 0, 0, 0)
        Me.DTP_DOB.MaxLength = 10
        Me.DTP_DOB.MaxNumber = CType(0, Long)
        Me.DTP_DOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_DOB.MinNumber = CType(0, Long)
        Me.DTP_DOB.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.DTP_DOB.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.DTP_DOB.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedDouble
        Me.DTP_DOB.mrTextType = mrTextbox.mrTextbox._Text.mrDate
        Me.DTP_DOB.Name = "DTP_DOB"
        Me.DTP_DOB.NegativeAllowed = False
        Me.DTP_DOB.NumericEmptyIsNotZero = False
        Me.DTP_DOB.Range = False
        Me.DTP_DOB.RangeMax = 0.0R
        Me.DTP_DOB.RangeMin = 0.0R
        Me.DTP_DOB.ShortcutsEnabled = False
        Me.DTP_DOB.ShowCalendar = True
        Me.DTP_DOB.Size = New System.Drawing.Size(101, 22)
        Me.DTP_DOB.TabIndex = 20
        Me.DTP_DOB.Text = "__/__/____"
        Me.DTP_DOB.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.DTP_DOB.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.DTP_DOB.ValidCharaters = ""
        Me.DTP_DOB.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_DOB.WhatType = mrTextbox.mrTextbox._Text.mrDate
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbMaschio)
        Me.GroupBox1.Controls.Add(Me.RBFemmina)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(14, 149)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(98, 72)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sesso"
        '
        'rbMaschio
        '
        Me.rbMaschio.AutoSize = True
        Me.rbMaschio.Checked = True
        Me.rbMaschio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMaschio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rbMaschio.Location = New System.Drawing.Point(6, 19)
        Me.rbMaschio.Name = "rbMaschio"
        Me.rbMaschio.Size = New System.Drawing.Size(63, 17)
        Me.rbMaschio.TabIndex = 25
        Me.rbMaschio.TabStop = True
        Me.rbMaschio.Text = "Maschio"
        Me.rbMaschio.UseVisualStyleBackColor = True
        '
        'RBFemmina
        '
        Me.RBFemmina.AutoSize = True
        Me.RBFemmina.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBFemmina.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RBFemmina.Location = New System.Drawing.Point(6, 42)
        Me.RBFemmina.Name = "RBFemmina"
        Me.RBFemmina.Size = New System.Drawing.Size(67, 17)
        Me.RBFemmina.TabIndex = 26
        Me.RBFemmina.TabStop = True
        Me.RBFemmina.Text = "Femmina"
        Me.RBFemmina.UseVisualStyleBackColor = True
        '
        'txtPOB
        '
        Me.txtPOB.AllowEmptyDateTextValue = False
        Me.txtPOB.AllowNegative = False
        Me.txtPOB.AutoTab = False
        Me.txtPOB.BorderColor = System.Drawing.Color.Silver
        Me.txtPOB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPOB.BP = False
        Me.txtPOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPOB.CMcopy = "Copia"
        Me.txtPOB.CMcut = "Taglia"
        Me.txtPOB.CMdel = "Cancella"
        Me.txtPOB.CMpaste = "Incolla"
        Me.txtPOB.CtlEnabled = True
        Me.txtPOB.DecimalPlaces = 0
        Me.txtPOB.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtPOB.ErrorBeep = False
        Me.txtPOB.Flash = False
        Me.txtPOB.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtPOB.IsTextToBeSelected = False
        Me.txtPOB.Location = New System.Drawing.Point(125, 116)
        Me.txtPOB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPOB.MaxLength = 2
        Me.txtPOB.MaxNumber = CType(0, Long)
        Me.txtPOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPOB.MinNumber = CType(0, Long)
        Me.txtPOB.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtPOB.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtPOB.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtPOB.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtPOB.Name = "txtPOB"
        Me.txtPOB.NegativeAllowed = False
        Me.txtPOB.NumericEmptyIsNotZero = False
        Me.txtPOB.Range = False
        Me.txtPOB.RangeMax = 0.0R
        Me.txtPOB.RangeMin = 0.0R
        Me.txtPOB.ShortcutsEnabled = False
        Me.txtPOB.ShowCalendar = False
        Me.txtPOB.Size = New System.Drawing.Size(30, 22)
        Me.txtPOB.TabIndex = 23
        Me.txtPOB.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtPOB.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtPOB.ValidCharaters = ""
        Me.txtPOB.Value = New Date(2024, 7, 31, 9, 41, 18, 95)
        Me.txtPOB.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(11, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Provincia di Nascita"
        '
        'txtSOB
        '
        Me.txtSOB.AllowEmptyDateTextValue = False
        Me.txtSOB.AllowNegative = False
        Me.txtSOB.AutoTab = False
        Me.txtSOB.BorderColor = System.Drawing.Color.Silver
        Me.txtSOB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSOB.BP = False
        Me.txtSOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSOB.CMcopy = "Copia"
        Me.txtSOB.CMcut = "Taglia"
        Me.txtSOB.CMdel = "Cancella"
        Me.txtSOB.CMpaste = "Incolla"
        Me.txtSOB.CtlEnabled = True
        Me.txtSOB.DecimalPlaces = 0
        Me.txtSOB.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtSOB.ErrorBeep = False
        Me.txtSOB.Flash = False
        Me.txtSOB.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtSOB.IsTextToBeSelected = False
        Me.txtSOB.Location = New System.Drawing.Point(125, 45)
        Me.txtSOB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSOB.MaxLength = 2
        Me.txtSOB.MaxNumber = CType(0, Long)
        Me.txtSOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSOB.MinNumber = CType(0, Long)
        Me.txtSOB.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtSOB.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtSOB.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtSOB.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtSOB.Name = "txtSOB"
        Me.txtSOB.NegativeAllowed = False
        Me.txtSOB.NumericEmptyIsNotZero = False
        Me.txtSOB.Range = False
        Me.txtSOB.RangeMax = 0.0R
        Me.txtSOB.RangeMin = 0.0R
        Me.txtSOB.ShortcutsEnabled = False
        Me.txtSOB.ShowCalendar = False
        Me.txtSOB.Size = New System.Drawing.Size(33, 22)
        Me.txtSOB.TabIndex = 21
        Me.txtSOB.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtSOB.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtSOB.ValidCharaters = ""
        Me.txtSOB.Value = New Date(2024, 7, 31, 9, 41, 18, 100)
        Me.txtSOB.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(11, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Stato di Nascita"
        '
        'txtCOB
        '
        Me.txtCOB.AllowEmptyDateTextValue = False
        Me.txtCOB.AllowNegative = False
        Me.txtCOB.AutoTab = False
        Me.txtCOB.BorderColor = System.Drawing.Color.Silver
        Me.txtCOB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCOB.BP = False
        Me.txtCOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCOB.CMcopy = "Copia"
        Me.txtCOB.CMcut = "Taglia"
        Me.txtCOB.CMdel = "Cancella"
        Me.txtCOB.CMpaste = "Incolla"
        Me.txtCOB.CtlEnabled = True
        Me.txtCOB.DecimalPlaces = 0
        Me.txtCOB.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCOB.ErrorBeep = False
        Me.txtCOB.Flash = False
        Me.txtCOB.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCOB.IsTextToBeSelected = False
        Me.txtCOB.Location = New System.Drawing.Point(125, 79)
        Me.txtCOB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCOB.MaxLength = 40
        Me.txtCOB.MaxNumber = CType(0, Long)
        Me.txtCOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCOB.MinNumber = CType(0, Long)
        Me.txtCOB.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCOB.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCOB.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCOB.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCOB.Name = "txtCOB"
        Me.txtCOB.NegativeAllowed = False
        Me.txtCOB.NumericEmptyIsNotZero = False
        Me.txtCOB.Range = False
        Me.txtCOB.RangeMax = 0.0R
        Me.txtCOB.RangeMin = 0.0R
        Me.txtCOB.ShortcutsEnabled = False
        Me.txtCOB.ShowCalendar = False
        Me.txtCOB.Size = New System.Drawing.Size(305, 22)
        Me.txtCOB.TabIndex = 22
        Me.txtCOB.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCOB.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCOB.ValidCharaters = ""
        Me.txtCOB.Value = New Date(2024, 7, 31, 9, 41, 18, 104)
        Me.txtCOB.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(11, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Luogo Nascita"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(11, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Data Nascita"
        '
        'TabPageDocu
        '
        Me.TabPageDocu.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageDocu.Controls.Add(Me.GroupBox3)
        Me.TabPageDocu.Location = New System.Drawing.Point(4, 28)
        Me.TabPageDocu.Name = "TabPageDocu"
        Me.TabPageDocu.Size = New System.Drawing.Size(972, 256)
        Me.TabPageDocu.TabIndex = 3
        Me.TabPageDocu.Text = "Certificati"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnCertificato1)
        Me.GroupBox3.Controls.Add(Me.btnCertificato2)
        Me.GroupBox3.Controls.Add(Me.btnShowAlleg2)
        Me.GroupBox3.Controls.Add(Me.DTPAllegato1)
        Me.GroupBox3.Controls.Add(Me.DTPAllegato2)
        Me.GroupBox3.Controls.Add(Me.chkPromemoria1)
        Me.GroupBox3.Controls.Add(Me.chkPromemoria2)
        Me.GroupBox3.Controls.Add(Me.btnShowAlleg1)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 11)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(420, 151)
        Me.GroupBox3.TabIndex = 131
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Certificati Medici"
        '
        'btnCertificato1
        '
        Me.btnCertificato1.BorderColor = System.Drawing.Color.Silver
        Me.btnCertificato1.ColorFillSolid = System.Drawing.Color.White
        Me.btnCertificato1.Corners.All = CType(3, Short)
        Me.btnCertificato1.Corners.LowerLeft = CType(3, Short)
        Me.btnCertificato1.Corners.LowerRight = CType(3, Short)
        Me.btnCertificato1.Corners.UpperLeft = CType(3, Short)
        Me.btnCertificato1.Corners.UpperRight = CType(3, Short)
        Me.btnCertificato1.DesignerSelected = False
        Me.btnCertificato1.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnCertificato1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCertificato1.ForeColor = System.Drawing.Color.Black
        Me.btnCertificato1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCertificato1.ImageIndex = 0
        Me.btnCertificato1.Location = New System.Drawing.Point(16, 41)
        Me.btnCertificato1.Name = "btnCertificato1"
        Me.btnCertificato1.SideImage = CType(resources.GetObject("btnCertificato1.SideImage"), System.Drawing.Image)
        Me.btnCertificato1.SideImageSize = New System.Drawing.Size(24, 24)
        Me.btnCertificato1.Size = New System.Drawing.Size(92, 25)
        Me.btnCertificato1.TabIndex = 113
        Me.btnCertificato1.Text = "Certificato 1"
        Me.btnCertificato1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCertificato1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCertificato1.TextShadow = System.Drawing.Color.Black
        Me.btnCertificato1.TextShadowShow = False
        '
        'btnCertificato2
        '
        Me.btnCertificato2.BorderColor = System.Drawing.Color.Silver
        Me.btnCertificato2.ColorFillSolid = System.Drawing.Color.White
        Me.btnCertificato2.Corners.All = CType(3, Short)
        Me.btnCertificato2.Corners.LowerLeft = CType(3, Short)
        Me.btnCertificato2.Corners.LowerRight = CType(3, Short)
        Me.btnCertificato2.Corners.UpperLeft = CType(3, Short)
        Me.btnCertificato2.Corners.UpperRight = CType(3, Short)
        Me.btnCertificato2.DesignerSelected = False
        Me.btnCertificato2.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnCertificato2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCertificato2.ForeColor = System.Drawing.Color.Black
        Me.btnCertificato2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCertificato2.ImageIndex = 0
        Me.btnCertificato2.Location = New System.Drawing.Point(229, 38)
        Me.btnCertificato2.Name = "btnCertificato2"
        Me.btnCertificato2.SideImage = CType(resources.GetObject("btnCertificato2.SideImage"), System.Drawing.Image)
        Me.btnCertificato2.SideImageSize = New System.Drawing.Size(24, 24)
        Me.btnCertificato2.Size = New System.Drawing.Size(92, 28)
        Me.btnCertificato2.TabIndex = 120
        Me.btnCertificato2.Text = "Certificato 2"
        Me.btnCertificato2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCertificato2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCertificato2.TextShadow = System.Drawing.Color.Black
        Me.btnCertificato2.TextShadowShow = False
        '
        'btnShowAlleg2
        '
        Me.btnShowAlleg2.BorderColor = System.Drawing.Color.Silver
        Me.btnShowAlleg2.ColorFillSolid = System.Drawing.Color.White
        Me.btnShowAlleg2.Corners.All = CType(3, Short)
        Me.btnShowAlleg2.Corners.LowerLeft = CType(3, Short)
        Me.btnShowAlleg2.Corners.LowerRight = CType(3, Short)
        Me.btnShowAlleg2.Corners.UpperLeft = CType(3, Short)
        Me.btnShowAlleg2.Corners.UpperRight = CType(3, Short)
        Me.btnShowAlleg2.DesignerSelected = False
        Me.btnShowAlleg2.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnShowAlleg2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAlleg2.ForeColor = System.Drawing.Color.Black
        Me.btnShowAlleg2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowAlleg2.ImageIndex = 0
        Me.btnShowAlleg2.Location = New System.Drawing.Point(327, 38)
        Me.btnShowAlleg2.Name = "btnShowAlleg2"
        Me.btnShowAlleg2.SideImage = CType(resources.GetObject("btnShowAlleg2.SideImage"), System.Drawing.Image)
        Me.btnShowAlleg2.SideImageSize = New System.Drawing.Size(24, 24)
        Me.btnShowAlleg2.Size = New System.Drawing.Size(29, 28)
        Me.btnShowAlleg2.TabIndex = 123
        Me.btnShowAlleg2.Text = ""
        Me.btnShowAlleg2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnShowAlleg2.TextShadow = System.Drawing.Color.Black
        Me.btnShowAlleg2.TextShadowShow = False
        Me.btnShowAlleg2.Visible = False
        '
        'DTPAllegato1
        '
        Me.DTPAllegato1.AllowEmptyDateTextValue = False
        Me.DTPAllegato1.AllowNegative = False
        Me.DTPAllegato1.AutoTab = False
        Me.DTPAllegato1.BorderColor = System.Drawing.Color.Black
        Me.DTPAllegato1.BP = True
        Me.DTPAllegato1.CMcopy = "Copia"
        Me.DTPAllegato1.CMcut = "Taglia"
        Me.DTPAllegato1.CMdel = "Cancella"
        Me.DTPAllegato1.CMpaste = "Incolla"
        Me.DTPAllegato1.CtlEnabled = True
        Me.DTPAllegato1.DecimalPlaces = 0
        Me.DTPAllegato1.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.DTPAllegato1.ErrorBeep = True
        Me.DTPAllegato1.Flash = False
        Me.DTPAllegato1.InputType = mrTextbox.mrTextbox._IType.IT_MANUAL_DATE
        Me.DTPAllegato1.IsTextToBeSelected = False
        Me.DTPAllegato1.Location = New System.Drawing.Point(34, 95)
        Me.DTPAllegato1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato1.MaxLength = 10
        Me.DTPAllegato1.MaxNumber = CType(0, Long)
        Me.DTPAllegato1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato1.MinNumber = CType(0, Long)
        Me.DTPAllegato1.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.DTPAllegato1.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.DTPAllegato1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedDouble
        Me.DTPAllegato1.mrTextType = mrTextbox.mrTextbox._Text.mrDate
        Me.DTPAllegato1.Name = "DTPAllegato1"
        Me.DTPAllegato1.NegativeAllowed = False
        Me.DTPAllegato1.NumericEmptyIsNotZero = False
        Me.DTPAllegato1.Range = False
        Me.DTPAllegato1.RangeMax = 0.0R
        Me.DTPAllegato1.RangeMin = 0.0R
        Me.DTPAllegato1.ShortcutsEnabled = False
        Me.DTPAllegato1.ShowCalendar = True
        Me.DTPAllegato1.Size = New System.Drawing.Size(93, 20)
        Me.DTPAllegato1.TabIndex = 118
        Me.DTPAllegato1.Text = "__/__/____"
        Me.DTPAllegato1.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.DTPAllegato1.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.DTPAllegato1.ValidCharaters = ""
        Me.DTPAllegato1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato1.Visible = False
        Me.DTPAllegato1.WhatType = mrTextbox.mrTextbox._Text.mrDate
        '
        'DTPAllegato2
        '
        Me.DTPAllegato2.AllowEmptyDateTextValue = False
        Me.DTPAllegato2.AllowNegative = False
        Me.DTPAllegato2.AutoTab = False
        Me.DTPAllegato2.BorderColor = System.Drawing.Color.Black
        Me.DTPAllegato2.BP = True
        Me.DTPAllegato2.CMcopy = "Copia"
        Me.DTPAllegato2.CMcut = "Taglia"
        Me.DTPAllegato2.CMdel = "Cancella"
        Me.DTPAllegato2.CMpaste = "Incolla"
        Me.DTPAllegato2.CtlEnabled = True
        Me.DTPAllegato2.DecimalPlaces = 0
        Me.DTPAllegato2.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.DTPAllegato2.ErrorBeep = True
        Me.DTPAllegato2.Flash = False
        Me.DTPAllegato2.InputType = mrTextbox.mrTextbox._IType.IT_MANUAL_DATE
        Me.DTPAllegato2.IsTextToBeSelected = False
        Me.DTPAllegato2.Location = New System.Drawing.Point(246, 95)
        Me.DTPAllegato2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato2.MaxLength = 10
        Me.DTPAllegato2.MaxNumber = CType(0, Long)
        Me.DTPAllegato2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato2.MinNumber = CType(0, Long)
        Me.DTPAllegato2.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.DTPAllegato2.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.DTPAllegato2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedDouble
        Me.DTPAllegato2.mrTextType = mrTextbox.mrTextbox._Text.mrDate
        Me.DTPAllegato2.Name = "DTPAllegato2"
        Me.DTPAllegato2.NegativeAllowed = False
        Me.DTPAllegato2.NumericEmptyIsNotZero = False
        Me.DTPAllegato2.Range = False
        Me.DTPAllegato2.RangeMax = 0.0R
        Me.DTPAllegato2.RangeMin = 0.0R
        Me.DTPAllegato2.ShortcutsEnabled = False
        Me.DTPAllegato2.ShowCalendar = True
        Me.DTPAllegato2.Size = New System.Drawing.Size(93, 20)
        Me.DTPAllegato2.TabIndex = 122
        Me.DTPAllegato2.Text = "__/__/____"
        Me.DTPAllegato2.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.DTPAllegato2.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.DTPAllegato2.ValidCharaters = ""
        Me.DTPAllegato2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato2.Visible = False
        Me.DTPAllegato2.WhatType = mrTextbox.mrTextbox._Text.mrDate
        '
        'chkPromemoria1
        '
        Me.chkPromemoria1.AutoSize = True
        Me.chkPromemoria1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromemoria1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkPromemoria1.Location = New System.Drawing.Point(16, 72)
        Me.chkPromemoria1.Name = "chkPromemoria1"
        Me.chkPromemoria1.Size = New System.Drawing.Size(175, 17)
        Me.chkPromemoria1.TabIndex = 117
        Me.chkPromemoria1.Text = "Attiva Promemoria Scadenza"
        Me.chkPromemoria1.UseVisualStyleBackColor = True
        '
        'chkPromemoria2
        '
        Me.chkPromemoria2.AutoSize = True
        Me.chkPromemoria2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromemoria2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkPromemoria2.Location = New System.Drawing.Point(229, 72)
        Me.chkPromemoria2.Name = "chkPromemoria2"
        Me.chkPromemoria2.Size = New System.Drawing.Size(178, 17)
        Me.chkPromemoria2.TabIndex = 121
        Me.chkPromemoria2.Text = "Attiva Promemoria Scadenza"
        Me.chkPromemoria2.UseVisualStyleBackColor = True
        '
        'btnShowAlleg1
        '
        Me.btnShowAlleg1.BorderColor = System.Drawing.Color.Silver
        Me.btnShowAlleg1.ColorFillSolid = System.Drawing.Color.White
        Me.btnShowAlleg1.Corners.All = CType(3, Short)
        Me.btnShowAlleg1.Corners.LowerLeft = CType(3, Short)
        Me.btnShowAlleg1.Corners.LowerRight = CType(3, Short)
        Me.btnShowAlleg1.Corners.UpperLeft = CType(3, Short)
        Me.btnShowAlleg1.Corners.UpperRight = CType(3, Short)
        Me.btnShowAlleg1.DesignerSelected = False
        Me.btnShowAlleg1.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnShowAlleg1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowAlleg1.ForeColor = System.Drawing.Color.Black
        Me.btnShowAlleg1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowAlleg1.ImageIndex = 0
        Me.btnShowAlleg1.Location = New System.Drawing.Point(114, 41)
        Me.btnShowAlleg1.Name = "btnShowAlleg1"
        Me.btnShowAlleg1.SideImage = CType(resources.GetObject("btnShowAlleg1.SideImage"), System.Drawing.Image)
        Me.btnShowAlleg1.SideImageSize = New System.Drawing.Size(24, 24)
        Me.btnShowAlleg1.Size = New System.Drawing.Size(29, 25)
        Me.btnShowAlleg1.TabIndex = 119
        Me.btnShowAlleg1.Text = ""
        Me.btnShowAlleg1.TextShadow = System.Drawing.Color.Black
        Me.btnShowAlleg1.TextShadowShow = False
        Me.btnShowAlleg1.Visible = False
        '
        'TabPageNote
        '
        Me.TabPageNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageNote.Controls.Add(Me.lblCAMPO2)
        Me.TabPageNote.Controls.Add(Me.txtCAMPO2)
        Me.TabPageNote.Controls.Add(Me.lblCAMPO1)
        Me.TabPageNote.Controls.Add(Me.txtCAMPO1)
        Me.TabPageNote.Controls.Add(Me.txtNote)
        Me.TabPageNote.Controls.Add(Me.Label19)
        Me.TabPageNote.Location = New System.Drawing.Point(4, 28)
        Me.TabPageNote.Name = "TabPageNote"
        Me.TabPageNote.Size = New System.Drawing.Size(972, 256)
        Me.TabPageNote.TabIndex = 2
        Me.TabPageNote.Text = "Note"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(10, 71)
        Me.txtNote.MaxLength = 300
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNote.Size = New System.Drawing.Size(957, 180)
        Me.txtNote.TabIndex = 13
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(10, 55)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Note"
        '
        'cmdCercaCF
        '
        Me.cmdCercaCF.BorderColor = System.Drawing.Color.Silver
        Me.cmdCercaCF.ColorFillSolid = System.Drawing.Color.White
        Me.cmdCercaCF.Corners.All = CType(3, Short)
        Me.cmdCercaCF.Corners.LowerLeft = CType(3, Short)
        Me.cmdCercaCF.Corners.LowerRight = CType(3, Short)
        Me.cmdCercaCF.Corners.UpperLeft = CType(3, Short)
        Me.cmdCercaCF.Corners.UpperRight = CType(3, Short)
        Me.cmdCercaCF.DesignerSelected = False
        Me.cmdCercaCF.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdCercaCF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCercaCF.ForeColor = System.Drawing.Color.Black
        Me.cmdCercaCF.Image = CType(resources.GetObject("cmdCercaCF.Image"), System.Drawing.Image)
        Me.cmdCercaCF.ImageIndex = 0
        Me.cmdCercaCF.Location = New System.Drawing.Point(882, 28)
        Me.cmdCercaCF.Name = "cmdCercaCF"
        Me.cmdCercaCF.Size = New System.Drawing.Size(27, 22)
        Me.cmdCercaCF.TabIndex = 5
        Me.cmdCercaCF.TabStop = False
        Me.cmdCercaCF.Text = ""
        Me.cmdCercaCF.TextShadow = System.Drawing.Color.Black
        Me.cmdCercaCF.TextShadowShow = False
        Me.cmdCercaCF.Visible = False
        '
        'btnEliminaRecord
        '
        Me.btnEliminaRecord.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnEliminaRecord.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEliminaRecord.Corners.All = CType(3, Short)
        Me.btnEliminaRecord.Corners.LowerLeft = CType(3, Short)
        Me.btnEliminaRecord.Corners.LowerRight = CType(3, Short)
        Me.btnEliminaRecord.Corners.UpperLeft = CType(3, Short)
        Me.btnEliminaRecord.Corners.UpperRight = CType(3, Short)
        Me.btnEliminaRecord.DesignerSelected = False
        Me.btnEliminaRecord.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnEliminaRecord.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminaRecord.ImageIndex = 0
        Me.btnEliminaRecord.Location = New System.Drawing.Point(141, 542)
        Me.btnEliminaRecord.Name = "btnEliminaRecord"
        Me.btnEliminaRecord.Size = New System.Drawing.Size(75, 25)
        Me.btnEliminaRecord.TabIndex = 110
        Me.btnEliminaRecord.Text = "Elimina"
        Me.btnEliminaRecord.TextShadow = System.Drawing.Color.Black
        Me.btnEliminaRecord.TextShadowShow = False
        '
        'cmbTipologia
        '
        Me.cmbTipologia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipologia.FormattingEnabled = True
        Me.cmbTipologia.Location = New System.Drawing.Point(18, 143)
        Me.cmbTipologia.Name = "cmbTipologia"
        Me.cmbTipologia.Size = New System.Drawing.Size(310, 24)
        Me.cmbTipologia.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(15, 126)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 13)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Tipo d'Iscrizione"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAnnulla.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.btnAnnulla.Corners.All = CType(3, Short)
        Me.btnAnnulla.Corners.LowerLeft = CType(3, Short)
        Me.btnAnnulla.Corners.LowerRight = CType(3, Short)
        Me.btnAnnulla.Corners.UpperLeft = CType(3, Short)
        Me.btnAnnulla.Corners.UpperRight = CType(3, Short)
        Me.btnAnnulla.DesignerSelected = False
        Me.btnAnnulla.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnAnnulla.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.ForeColor = System.Drawing.Color.Black
        Me.btnAnnulla.ImageIndex = 0
        Me.btnAnnulla.Location = New System.Drawing.Point(20, 542)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(96, 25)
        Me.btnAnnulla.TabIndex = 108
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.TextShadow = System.Drawing.Color.Black
        Me.btnAnnulla.TextShadowShow = False
        '
        'DTP_FineIscrizione
        '
        Me.DTP_FineIscrizione.AllowEmptyDateTextValue = False
        Me.DTP_FineIscrizione.AllowNegative = False
        Me.DTP_FineIscrizione.AutoTab = False
        Me.DTP_FineIscrizione.BorderColor = System.Drawing.Color.Black
        Me.DTP_FineIscrizione.BP = True
        Me.DTP_FineIscrizione.CMcopy = "Copia"
        Me.DTP_FineIscrizione.CMcut = "Taglia"
        Me.DTP_FineIscrizione.CMdel = "Cancella"
        Me.DTP_FineIscrizione.CMpaste = "Incolla"
        Me.DTP_FineIscrizione.CtlEnabled = True
        Me.DTP_FineIscrizione.DecimalPlaces = 0
        Me.DTP_FineIscrizione.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.DTP_FineIscrizione.ErrorBeep = True
        Me.DTP_FineIscrizione.Flash = False
        Me.DTP_FineIscrizione.InputType = mrTextbox.mrTextbox._IType.IT_MANUAL_DATE
        Me.DTP_FineIscrizione.IsTextToBeSelected = False
        Me.DTP_FineIscrizione.Location = New System.Drawing.Point(843, 86)
        Me.DTP_FineIscrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTP_FineIscrizione.MaxLength = 10
        Me.DTP_FineIscrizione.MaxNumber = CType(0, Long)
        Me.DTP_FineIscrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_FineIscrizione.MinNumber = CType(0, Long)
        Me.DTP_FineIscrizione.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.DTP_FineIscrizione.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.DTP_FineIscrizione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedDouble
        Me.DTP_FineIscrizione.mrTextType = mrTextbox.mrTextbox._Text.mrDate
        Me.DTP_FineIscrizione.Name = "DTP_FineIscrizione"
        Me.DTP_FineIscrizione.NegativeAllowed = False
        Me.DTP_FineIscrizione.NumericEmptyIsNotZero = False
        Me.DTP_FineIscrizione.Range = False
        Me.DTP_FineIscrizione.RangeMax = 0.0R
        Me.DTP_FineIscrizione.RangeMin = 0.0R
        Me.DTP_FineIscrizione.ShortcutsEnabled = False
        Me.DTP_FineIscrizione.ShowCalendar = True
        Me.DTP_FineIscrizione.Size = New System.Drawing.Size(111, 22)
        Me.DTP_FineIscrizione.TabIndex = 16
        Me.DTP_FineIscrizione.Text = "__/__/____"
        Me.DTP_FineIscrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.DTP_FineIscrizione.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.DTP_FineIscrizione.ValidCharaters = ""
        Me.DTP_FineIscrizione.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_FineIscrizione.WhatType = mrTextbox.mrTextbox._Text.mrDate
        '
        'btnSalva
        '
        Me.btnSalva.BorderColor = System.Drawing.Color.DimGray
        Me.btnSalva.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnSalva.Corners.All = CType(3, Short)
        Me.btnSalva.Corners.LowerLeft = CType(3, Short)
        Me.btnSalva.Corners.LowerRight = CType(3, Short)
        Me.btnSalva.Corners.UpperLeft = CType(3, Short)
        Me.btnSalva.Corners.UpperRight = CType(3, Short)
        Me.btnSalva.DesignerSelected = False
        Me.btnSalva.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnSalva.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalva.ImageIndex = 0
        Me.btnSalva.Location = New System.Drawing.Point(231, 542)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(90, 25)
        Me.btnSalva.TabIndex = 109
        Me.btnSalva.Text = "Salva"
        Me.btnSalva.TextShadow = System.Drawing.Color.Black
        Me.btnSalva.TextShadowShow = False
        '
        'DTP_InizioIscrizione
        '
        Me.DTP_InizioIscrizione.AllowEmptyDateTextValue = False
        Me.DTP_InizioIscrizione.AllowNegative = False
        Me.DTP_InizioIscrizione.AutoTab = False
        Me.DTP_InizioIscrizione.BorderColor = System.Drawing.Color.Black
        Me.DTP_InizioIscrizione.BP = True
        Me.DTP_InizioIscrizione.CMcopy = "Copia"
        Me.DTP_InizioIscrizione.CMcut = "Taglia"
        Me.DTP_InizioIscrizione.CMdel = "Cancella"
        Me.DTP_InizioIscrizione.CMpaste = "Incolla"
        Me.DTP_InizioIscrizione.CtlEnabled = True
        Me.DTP_InizioIscrizione.DecimalPlaces = 0
        Me.DTP_InizioIscrizione.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.DTP_InizioIscrizione.ErrorBeep = True
        Me.DTP_InizioIscrizione.Flash = False
        Me.DTP_InizioIscrizione.InputType = mrTextbox.mrTextbox._IType.IT_MANUAL_DATE
        Me.DTP_InizioIscrizione.IsTextToBeSelected = False
        Me.DTP_InizioIscrizione.Location = New System.Drawing.Point(694, 86)
        Me.DTP_InizioIscrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTP_InizioIscrizione.MaxLength = 10
        Me.DTP_InizioIscrizione.MaxNumber = CType(0, Long)
        Me.DTP_InizioIscrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_InizioIscrizione.MinNumber = CType(0, Long)
        Me.DTP_InizioIscrizione.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.DTP_InizioIscrizione.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.DTP_InizioIscrizione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedDouble
        Me.DTP_InizioIscrizione.mrTextType = mrTextbox.mrTextbox._Text.mrDate
        Me.DTP_InizioIscrizione.Name = "DTP_InizioIscrizione"
        Me.DTP_InizioIscrizione.NegativeAllowed = False
        Me.DTP_InizioIscrizione.NumericEmptyIsNotZero = False
        Me.DTP_InizioIscrizione.Range = False
        Me.DTP_InizioIscrizione.RangeMax = 0.0R
        Me.DTP_InizioIscrizione.RangeMin = 0.0R
        Me.DTP_InizioIscrizione.ShortcutsEnabled = False
        Me.DTP_InizioIscrizione.ShowCalendar = True
        Me.DTP_InizioIscrizione.Size = New System.Drawing.Size(109, 22)
        Me.DTP_InizioIscrizione.TabIndex = 13
        Me.DTP_InizioIscrizione.Text = "__/__/____"
        Me.DTP_InizioIscrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.DTP_InizioIscrizione.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.DTP_InizioIscrizione.ValidCharaters = ""
        Me.DTP_InizioIscrizione.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_InizioIscrizione.WhatType = mrTextbox.mrTextbox._Text.mrDate
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(691, 69)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 13)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "Validità Iscrizione"
        '
        'txtEmail
        '
        Me.txtEmail.AllowEmptyDateTextValue = False
        Me.txtEmail.AllowNegative = False
        Me.txtEmail.AutoTab = False
        Me.txtEmail.BorderColor = System.Drawing.Color.Silver
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.BP = False
        Me.txtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEmail.CMcopy = "Copia"
        Me.txtEmail.CMcut = "Taglia"
        Me.txtEmail.CMdel = "Cancella"
        Me.txtEmail.CMpaste = "Incolla"
        Me.txtEmail.CtlEnabled = True
        Me.txtEmail.DecimalPlaces = 0
        Me.txtEmail.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtEmail.ErrorBeep = False
        Me.txtEmail.Flash = False
        Me.txtEmail.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtEmail.IsTextToBeSelected = False
        Me.txtEmail.Location = New System.Drawing.Point(354, 86)
        Me.txtEmail.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.MaxNumber = CType(0, Long)
        Me.txtEmail.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtEmail.MinNumber = CType(0, Long)
        Me.txtEmail.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtEmail.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtEmail.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtEmail.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.NegativeAllowed = False
        Me.txtEmail.NumericEmptyIsNotZero = False
        Me.txtEmail.Range = False
        Me.txtEmail.RangeMax = 0.0R
        Me.txtEmail.RangeMin = 0.0R
        Me.txtEmail.ShortcutsEnabled = False
        Me.txtEmail.ShowCalendar = False
        Me.txtEmail.Size = New System.Drawing.Size(310, 22)
        Me.txtEmail.TabIndex = 8
        Me.txtEmail.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtEmail.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtEmail.ValidCharaters = ""
        Me.txtEmail.Value = New Date(2024, 7, 31, 9, 41, 18, 205)
        Me.txtEmail.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(351, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Email"
        '
        'txtTelefono
        '
        Me.txtTelefono.AllowEmptyDateTextValue = False
        Me.txtTelefono.AllowNegative = False
        Me.txtTelefono.AutoTab = False
        Me.txtTelefono.BorderColor = System.Drawing.Color.Silver
        Me.txtTelefono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTelefono.BP = False
        Me.txtTelefono.CMcopy = "Copia"
        Me.txtTelefono.CMcut = "Taglia"
        Me.txtTelefono.CMdel = "Cancella"
        Me.txtTelefono.CMpaste = "Incolla"
        Me.txtTelefono.CtlEnabled = True
        Me.txtTelefono.DecimalPlaces = 0
        Me.txtTelefono.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtTelefono.ErrorBeep = False
        Me.txtTelefono.Flash = False
        Me.txtTelefono.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtTelefono.IsTextToBeSelected = False
        Me.txtTelefono.Location = New System.Drawing.Point(18, 86)
        Me.txtTelefono.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTelefono.MaxLength = 15
        Me.txtTelefono.MaxNumber = CType(0, Long)
        Me.txtTelefono.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTelefono.MinNumber = CType(0, Long)
        Me.txtTelefono.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtTelefono.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtTelefono.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtTelefono.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.NegativeAllowed = False
        Me.txtTelefono.NumericEmptyIsNotZero = False
        Me.txtTelefono.Range = False
        Me.txtTelefono.RangeMax = 0.0R
        Me.txtTelefono.RangeMin = 0.0R
        Me.txtTelefono.ShortcutsEnabled = False
        Me.txtTelefono.ShowCalendar = False
        Me.txtTelefono.Size = New System.Drawing.Size(198, 22)
        Me.txtTelefono.TabIndex = 7
        Me.txtTelefono.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtTelefono.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtTelefono.ValidCharaters = ""
        Me.txtTelefono.Value = New Date(2024, 7, 31, 9, 41, 18, 211)
        Me.txtTelefono.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(15, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Telefono"
        '
        'txtCodiceFiscale
        '
        Me.txtCodiceFiscale.AllowEmptyDateTextValue = False
        Me.txtCodiceFiscale.AllowNegative = False
        Me.txtCodiceFiscale.AutoTab = False
        Me.txtCodiceFiscale.BorderColor = System.Drawing.Color.Silver
        Me.txtCodiceFiscale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodiceFiscale.BP = False
        Me.txtCodiceFiscale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodiceFiscale.CMcopy = "Copia"
        Me.txtCodiceFiscale.CMcut = "Taglia"
        Me.txtCodiceFiscale.CMdel = "Cancella"
        Me.txtCodiceFiscale.CMpaste = "Incolla"
        Me.txtCodiceFiscale.CtlEnabled = True
        Me.txtCodiceFiscale.DecimalPlaces = 0
        Me.txtCodiceFiscale.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCodiceFiscale.ErrorBeep = False
        Me.txtCodiceFiscale.Flash = False
        Me.txtCodiceFiscale.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCodiceFiscale.IsTextToBeSelected = False
        Me.txtCodiceFiscale.Location = New System.Drawing.Point(694, 28)
        Me.txtCodiceFiscale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceFiscale.MaxLength = 16
        Me.txtCodiceFiscale.MaxNumber = CType(0, Long)
        Me.txtCodiceFiscale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceFiscale.MinNumber = CType(0, Long)
        Me.txtCodiceFiscale.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCodiceFiscale.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCodiceFiscale.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCodiceFiscale.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCodiceFiscale.Name = "txtCodiceFiscale"
        Me.txtCodiceFiscale.NegativeAllowed = False
        Me.txtCodiceFiscale.NumericEmptyIsNotZero = False
        Me.txtCodiceFiscale.Range = False
        Me.txtCodiceFiscale.RangeMax = 0.0R
        Me.txtCodiceFiscale.RangeMin = 0.0R
        Me.txtCodiceFiscale.ShortcutsEnabled = False
        Me.txtCodiceFiscale.ShowCalendar = False
        Me.txtCodiceFiscale.Size = New System.Drawing.Size(182, 22)
        Me.txtCodiceFiscale.TabIndex = 4
        Me.txtCodiceFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCodiceFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCodiceFiscale.ValidCharaters = ""
        Me.txtCodiceFiscale.Value = New Date(2024, 7, 31, 9, 41, 18, 218)
        Me.txtCodiceFiscale.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(691, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Codice Fiscale"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(351, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Nome"
        '
        'txtNome
        '
        Me.txtNome.AllowEmptyDateTextValue = False
        Me.txtNome.AllowNegative = False
        Me.txtNome.AutoTab = False
        Me.txtNome.BorderColor = System.Drawing.Color.Silver
        Me.txtNome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNome.BP = False
        Me.txtNome.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNome.CMcopy = "Copia"
        Me.txtNome.CMcut = "Taglia"
        Me.txtNome.CMdel = "Cancella"
        Me.txtNome.CMpaste = "Incolla"
        Me.txtNome.CtlEnabled = True
        Me.txtNome.DecimalPlaces = 0
        Me.txtNome.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtNome.ErrorBeep = False
        Me.txtNome.Flash = False
        Me.txtNome.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtNome.IsTextToBeSelected = False
        Me.txtNome.Location = New System.Drawing.Point(354, 28)
        Me.txtNome.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNome.MaxLength = 50
        Me.txtNome.MaxNumber = CType(0, Long)
        Me.txtNome.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNome.MinNumber = CType(0, Long)
        Me.txtNome.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtNome.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtNome.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtNome.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtNome.Name = "txtNome"
        Me.txtNome.NegativeAllowed = False
        Me.txtNome.NumericEmptyIsNotZero = False
        Me.txtNome.Range = False
        Me.txtNome.RangeMax = 0.0R
        Me.txtNome.RangeMin = 0.0R
        Me.txtNome.ShortcutsEnabled = False
        Me.txtNome.ShowCalendar = False
        Me.txtNome.Size = New System.Drawing.Size(310, 22)
        Me.txtNome.TabIndex = 3
        Me.txtNome.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtNome.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtNome.ValidCharaters = ""
        Me.txtNome.Value = New Date(2024, 7, 31, 9, 41, 18, 235)
        Me.txtNome.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'txtCognome
        '
        Me.txtCognome.AllowEmptyDateTextValue = False
        Me.txtCognome.AllowNegative = False
        Me.txtCognome.AutoTab = False
        Me.txtCognome.BorderColor = System.Drawing.Color.Silver
        Me.txtCognome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCognome.BP = False
        Me.txtCognome.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCognome.CMcopy = "Copia"
        Me.txtCognome.CMcut = "Taglia"
        Me.txtCognome.CMdel = "Cancella"
        Me.txtCognome.CMpaste = "Incolla"
        Me.txtCognome.CtlEnabled = True
        Me.txtCognome.DecimalPlaces = 0
        Me.txtCognome.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCognome.ErrorBeep = False
        Me.txtCognome.Flash = False
        Me.txtCognome.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCognome.IsTextToBeSelected = False
        Me.txtCognome.Location = New System.Drawing.Point(18, 28)
        Me.txtCognome.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCognome.MaxLength = 50
        Me.txtCognome.MaxNumber = CType(0, Long)
        Me.txtCognome.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCognome.MinNumber = CType(0, Long)
        Me.txtCognome.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCognome.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCognome.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCognome.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCognome.Name = "txtCognome"
        Me.txtCognome.NegativeAllowed = False
        Me.txtCognome.NumericEmptyIsNotZero = False
        Me.txtCognome.Range = False
        Me.txtCognome.RangeMax = 0.0R
        Me.txtCognome.RangeMin = 0.0R
        Me.txtCognome.ShortcutsEnabled = False
        Me.txtCognome.ShowCalendar = False
        Me.txtCognome.Size = New System.Drawing.Size(310, 22)
        Me.txtCognome.TabIndex = 2
        Me.txtCognome.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCognome.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCognome.ValidCharaters = ""
        Me.txtCognome.Value = New Date(2024, 7, 31, 9, 41, 18, 240)
        Me.txtCognome.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(15, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Cognome"
        '
        'TabPageDelete
        '
        Me.TabPageDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageDelete.Controls.Add(Me.btnDeleteRecords)
        Me.TabPageDelete.Controls.Add(Me.txtEndID)
        Me.TabPageDelete.Controls.Add(Me.Label23)
        Me.TabPageDelete.Controls.Add(Me.txtStartID)
        Me.TabPageDelete.Controls.Add(Me.Label22)
        Me.TabPageDelete.Location = New System.Drawing.Point(4, 32)
        Me.TabPageDelete.Name = "TabPageDelete"
        Me.TabPageDelete.Size = New System.Drawing.Size(1005, 601)
        Me.TabPageDelete.TabIndex = 2
        Me.TabPageDelete.Text = "Elimina"
        '
        'btnDeleteRecords
        '
        Me.btnDeleteRecords.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDeleteRecords.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDeleteRecords.Corners.All = CType(3, Short)
        Me.btnDeleteRecords.Corners.LowerLeft = CType(3, Short)
        Me.btnDeleteRecords.Corners.LowerRight = CType(3, Short)
        Me.btnDeleteRecords.Corners.UpperLeft = CType(3, Short)
        Me.btnDeleteRecords.Corners.UpperRight = CType(3, Short)
        Me.btnDeleteRecords.DesignerSelected = False
        Me.btnDeleteRecords.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnDeleteRecords.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteRecords.ImageIndex = 0
        Me.btnDeleteRecords.Location = New System.Drawing.Point(233, 89)
        Me.btnDeleteRecords.Name = "btnDeleteRecords"
        Me.btnDeleteRecords.Size = New System.Drawing.Size(110, 25)
        Me.btnDeleteRecords.TabIndex = 111
        Me.btnDeleteRecords.Text = "Elimina Record"
        Me.btnDeleteRecords.TextShadow = System.Drawing.Color.Black
        Me.btnDeleteRecords.TextShadowShow = False
        '
        'txtEndID
        '
        Me.txtEndID.AllowEmptyDateTextValue = False
        Me.txtEndID.AllowNegative = True
        Me.txtEndID.AutoTab = False
        Me.txtEndID.BorderColor = System.Drawing.Color.Silver
        Me.txtEndID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEndID.BP = False
        Me.txtEndID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEndID.CMcopy = "Copia"
        Me.txtEndID.CMcut = "Taglia"
        Me.txtEndID.CMdel = "Cancella"
        Me.txtEndID.CMpaste = "Incolla"
        Me.txtEndID.CtlEnabled = True
        Me.txtEndID.DecimalPlaces = 0
        Me.txtEndID.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtEndID.ErrorBeep = False
        Me.txtEndID.Flash = False
        Me.txtEndID.InputType = mrTextbox.mrTextbox._IType.IT_NUMERIC
        Me.txtEndID.IsTextToBeSelected = False
        Me.txtEndID.Location = New System.Drawing.Point(233, 45)
        Me.txtEndID.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtEndID.MaxLength = 13
        Me.txtEndID.MaxNumber = CType(0, Long)
        Me.txtEndID.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtEndID.MinNumber = CType(0, Long)
        Me.txtEndID.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtEndID.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtEndID.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtEndID.mrTextType = mrTextbox.mrTextbox._Text.mrCurrency
        Me.txtEndID.Name = "txtEndID"
        Me.txtEndID.NegativeAllowed = True
        Me.txtEndID.NumericEmptyIsNotZero = False
        Me.txtEndID.Range = False
        Me.txtEndID.RangeMax = 0.0R
        Me.txtEndID.RangeMin = 0.0R
        Me.txtEndID.ShortcutsEnabled = False
        Me.txtEndID.ShowCalendar = False
        Me.txtEndID.Size = New System.Drawing.Size(91, 20)
        Me.txtEndID.TabIndex = 22
        Me.txtEndID.TabStop = False
        Me.txtEndID.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtEndID.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtEndID.ValidCharaters = ""
        Me.txtEndID.Value = New Date(2024, 7, 31, 9, 41, 18, 296)
        Me.txtEndID.WhatType = mrTextbox.mrTextbox._Text.mrCurrency
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(162, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(67, 13)
        Me.Label23.TabIndex = 21
        Me.Label23.Text = "Fino ID"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStartID
        '
        Me.txtStartID.AllowEmptyDateTextValue = False
        Me.txtStartID.AllowNegative = True
        Me.txtStartID.AutoTab = False
        Me.txtStartID.BorderColor = System.Drawing.Color.Silver
        Me.txtStartID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStartID.BP = False
        Me.txtStartID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStartID.CMcopy = "Copia"
        Me.txtStartID.CMcut = "Taglia"
        Me.txtStartID.CMdel = "Cancella"
        Me.txtStartID.CMpaste = "Incolla"
        Me.txtStartID.CtlEnabled = True
        Me.txtStartID.DecimalPlaces = 0
        Me.txtStartID.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtStartID.ErrorBeep = False
        Me.txtStartID.Flash = False
        Me.txtStartID.InputType = mrTextbox.mrTextbox._IType.IT_NUMERIC
        Me.txtStartID.IsTextToBeSelected = False
        Me.txtStartID.Location = New System.Drawing.Point(233, 16)
        Me.txtStartID.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtStartID.MaxLength = 13
        Me.txtStartID.MaxNumber = CType(0, Long)
        Me.txtStartID.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtStartID.MinNumber = CType(0, Long)
        Me.txtStartID.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtStartID.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtStartID.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtStartID.mrTextType = mrTextbox.mrTextbox._Text.mrCurrency
        Me.txtStartID.Name = "txtStartID"
        Me.txtStartID.NegativeAllowed = True
        Me.txtStartID.NumericEmptyIsNotZero = False
        Me.txtStartID.Range = False
        Me.txtStartID.RangeMax = 0.0R
        Me.txtStartID.RangeMin = 0.0R
        Me.txtStartID.ShortcutsEnabled = False
        Me.txtStartID.ShowCalendar = False
        Me.txtStartID.Size = New System.Drawing.Size(91, 20)
        Me.txtStartID.TabIndex = 20
        Me.txtStartID.TabStop = False
        Me.txtStartID.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtStartID.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtStartID.ValidCharaters = ""
        Me.txtStartID.Value = New Date(2024, 7, 31, 9, 41, 18, 303)
        Me.txtStartID.WhatType = mrTextbox.mrTextbox._Text.mrCurrency
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(15, 21)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(214, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Rimuovi i record con ID da"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCAMPO2
        '
        Me.lblCAMPO2.AutoSize = True
        Me.lblCAMPO2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCAMPO2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCAMPO2.Location = New System.Drawing.Point(162, 7)
        Me.lblCAMPO2.Name = "lblCAMPO2"
        Me.lblCAMPO2.Size = New System.Drawing.Size(56, 13)
        Me.lblCAMPO2.TabIndex = 217
        Me.lblCAMPO2.Text = "Matricola"
        '
        'txtCAMPO2
        '
        Me.txtCAMPO2.AllowEmptyDateTextValue = False
        Me.txtCAMPO2.AllowNegative = False
        Me.txtCAMPO2.AutoTab = False
        Me.txtCAMPO2.BorderColor = System.Drawing.Color.Silver
        Me.txtCAMPO2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCAMPO2.BP = False
        Me.txtCAMPO2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCAMPO2.CMcopy = "Copia"
        Me.txtCAMPO2.CMcut = "Taglia"
        Me.txtCAMPO2.CMdel = "Cancella"
        Me.txtCAMPO2.CMpaste = "Incolla"
        Me.txtCAMPO2.CtlEnabled = True
        Me.txtCAMPO2.DecimalPlaces = 0
        Me.txtCAMPO2.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCAMPO2.ErrorBeep = False
        Me.txtCAMPO2.Flash = False
        Me.txtCAMPO2.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCAMPO2.IsTextToBeSelected = False
        Me.txtCAMPO2.Location = New System.Drawing.Point(165, 23)
        Me.txtCAMPO2.MaxDate = New Date(CType(0, Long))
        Me.txtCAMPO2.MaxLength = 15
        Me.txtCAMPO2.MaxNumber = CType(0, Long)
        Me.txtCAMPO2.MinDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCAMPO2.MinNumber = CType(0, Long)
        Me.txtCAMPO2.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCAMPO2.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCAMPO2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCAMPO2.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCAMPO2.Name = "txtCAMPO2"
        Me.txtCAMPO2.NegativeAllowed = False
        Me.txtCAMPO2.NumericEmptyIsNotZero = False
        Me.txtCAMPO2.Range = False
        Me.txtCAMPO2.RangeMax = 0.0R
        Me.txtCAMPO2.RangeMin = 0.0R
        Me.txtCAMPO2.ShortcutsEnabled = False
        Me.txtCAMPO2.ShowCalendar = False
        Me.txtCAMPO2.Size = New System.Drawing.Size(118, 22)
        Me.txtCAMPO2.TabIndex = 216
        Me.txtCAMPO2.TabStop = False
        Me.txtCAMPO2.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCAMPO2.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCAMPO2.ValidCharaters = ""
        Me.txtCAMPO2.Value = New Date(2024, 7, 9, 9, 59, 29, 643)
        Me.txtCAMPO2.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'lblCAMPO1
        '
        Me.lblCAMPO1.AutoSize = True
        Me.lblCAMPO1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCAMPO1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCAMPO1.Location = New System.Drawing.Point(10, 7)
        Me.lblCAMPO1.Name = "lblCAMPO1"
        Me.lblCAMPO1.Size = New System.Drawing.Size(56, 13)
        Me.lblCAMPO1.TabIndex = 215
        Me.lblCAMPO1.Text = "Categoria"
        '
        'txtCAMPO1
        '
        Me.txtCAMPO1.AllowEmptyDateTextValue = False
        Me.txtCAMPO1.AllowNegative = False
        Me.txtCAMPO1.AutoTab = False
        Me.txtCAMPO1.BorderColor = System.Drawing.Color.Silver
        Me.txtCAMPO1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCAMPO1.BP = False
        Me.txtCAMPO1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCAMPO1.CMcopy = "Copia"
        Me.txtCAMPO1.CMcut = "Taglia"
        Me.txtCAMPO1.CMdel = "Cancella"
        Me.txtCAMPO1.CMpaste = "Incolla"
        Me.txtCAMPO1.CtlEnabled = True
        Me.txtCAMPO1.DecimalPlaces = 0
        Me.txtCAMPO1.DecimalSign = Global.Microsoft.VisualBasic.ChrW(46)
        Me.txtCAMPO1.ErrorBeep = False
        Me.txtCAMPO1.Flash = False
        Me.txtCAMPO1.InputType = mrTextbox.mrTextbox._IType.IT_TEXT
        Me.txtCAMPO1.IsTextToBeSelected = False
        Me.txtCAMPO1.Location = New System.Drawing.Point(11, 23)
        Me.txtCAMPO1.MaxDate = New Date(CType(0, Long))
        Me.txtCAMPO1.MaxLength = 15
        Me.txtCAMPO1.MaxNumber = CType(0, Long)
        Me.txtCAMPO1.MinDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCAMPO1.MinNumber = CType(0, Long)
        Me.txtCAMPO1.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeftAlign
        Me.txtCAMPO1.mrAppearance = mrTextbox.mrTextbox._Appearance.mrFlat
        Me.txtCAMPO1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr_FixedSingle
        Me.txtCAMPO1.mrTextType = mrTextbox.mrTextbox._Text.mrString
        Me.txtCAMPO1.Name = "txtCAMPO1"
        Me.txtCAMPO1.NegativeAllowed = False
        Me.txtCAMPO1.NumericEmptyIsNotZero = False
        Me.txtCAMPO1.Range = False
        Me.txtCAMPO1.RangeMax = 0.0R
        Me.txtCAMPO1.RangeMin = 0.0R
        Me.txtCAMPO1.ShortcutsEnabled = False
        Me.txtCAMPO1.ShowCalendar = False
        Me.txtCAMPO1.Size = New System.Drawing.Size(118, 22)
        Me.txtCAMPO1.TabIndex = 214
        Me.txtCAMPO1.TabStop = False
        Me.txtCAMPO1.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtCAMPO1.TriPosition = mrTextbox.mrTextbox._TriPos.mr_LLeft
        Me.txtCAMPO1.ValidCharaters = ""
        Me.txtCAMPO1.Value = New Date(2024, 7, 9, 9, 59, 29, 643)
        Me.txtCAMPO1.WhatType = mrTextbox.mrTextbox._Text.mrString
        '
        'chkFigli
        '
        Me.chkFigli.AutoSize = True
        Me.chkFigli.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFigli.Location = New System.Drawing.Point(369, 120)
        Me.chkFigli.Name = "chkFigli"
        Me.chkFigli.Size = New System.Drawing.Size(49, 19)
        Me.chkFigli.TabIndex = 43
        Me.chkFigli.Text = "Figli"
        Me.chkFigli.UseVisualStyleBackColor = True
        '
        'frm_ETS_Soci
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(1025, 650)
        Me.Controls.Add(Me.TabControlMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_ETS_Soci"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Gestione Soci ETS"
        Me.TabControlMenu.ResumeLayout(False)
        Me.TabPageMenuSoci.ResumeLayout(False)
        Me.TabPageMenuSoci.PerformLayout()
        CType(Me.gridLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageMenuAnagrafica.ResumeLayout(False)
        Me.TabPageMenuAnagrafica.PerformLayout()
        Me.TabControlAdditional.ResumeLayout(False)
        Me.TabPageIndi.ResumeLayout(False)
        Me.TabPageIndi.PerformLayout()
        Me.TabPageAna.ResumeLayout(False)
        Me.TabPageAna.PerformLayout()
        Me.GB_FIGLI.ResumeLayout(False)
        CType(Me.gridFigli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_GENITORI.ResumeLayout(False)
        CType(Me.gridGenitori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageDocu.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPageNote.ResumeLayout(False)
        Me.TabPageNote.PerformLayout()
        Me.TabPageDelete.ResumeLayout(False)
        Me.TabPageDelete.PerformLayout()
        Me.ResumeLayout(False)

    End Sub


    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabControlMenu As System.Windows.Forms.TabControl
    Friend WithEvents TabPageMenuSoci As System.Windows.Forms.TabPage
    Friend WithEvents btnExit As CButtonLib.CButton
    Friend WithEvents btnStampa As CButtonLib.CButton
    Friend WithEvents chkIncludiDimessi As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTipologiaFiltro As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnFiltra As CButtonLib.CButton
    Friend WithEvents txtFiltroTesto As mrTextbox.mrTextbox
    Friend WithEvents TabPageMenuAnagrafica As System.Windows.Forms.TabPage
    Friend WithEvents LabelTessera As System.Windows.Forms.Label
    Friend WithEvents txtTessera As mrTextbox.mrTextbox
    Friend WithEvents chkAggScadQuota As System.Windows.Forms.CheckBox
    Friend WithEvents txtCodiceFCI As mrTextbox.mrTextbox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtCodUCI As mrTextbox.mrTextbox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtQuota As mrTextbox.mrTextbox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TabControlAdditional As System.Windows.Forms.TabControl
    Friend WithEvents TabPageIndi As System.Windows.Forms.TabPage
    Friend WithEvents txtCAP As mrTextbox.mrTextbox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtStato As mrTextbox.mrTextbox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtProvincia As mrTextbox.mrTextbox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCitta As mrTextbox.mrTextbox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtIndirizzo As mrTextbox.mrTextbox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TabPageAna As System.Windows.Forms.TabPage
    Friend WithEvents GB_FIGLI As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreaCodFiscale As CButtonLib.CButton
    Friend WithEvents DTP_DOB As mrTextbox.mrTextbox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbMaschio As System.Windows.Forms.RadioButton
    Friend WithEvents RBFemmina As System.Windows.Forms.RadioButton
    Friend WithEvents txtPOB As mrTextbox.mrTextbox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSOB As mrTextbox.mrTextbox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCOB As mrTextbox.mrTextbox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPageDocu As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCertificato1 As CButtonLib.CButton
    Friend WithEvents btnCertificato2 As CButtonLib.CButton
    Friend WithEvents btnShowAlleg2 As CButtonLib.CButton
    Friend WithEvents DTPAllegato1 As mrTextbox.mrTextbox
    Friend WithEvents DTPAllegato2 As mrTextbox.mrTextbox
    Friend WithEvents chkPromemoria1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPromemoria2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowAlleg1 As CButtonLib.CButton
    Friend WithEvents TabPageNote As System.Windows.Forms.TabPage
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmdCercaCF As CButtonLib.CButton
    Friend WithEvents btnEliminaRecord As CButtonLib.CButton
    Friend WithEvents cmbTipologia As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As CButtonLib.CButton
    Friend WithEvents btnSalva As CButtonLib.CButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As mrTextbox.mrTextbox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As mrTextbox.mrTextbox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCodiceFiscale As mrTextbox.mrTextbox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNome As mrTextbox.mrTextbox
    Friend WithEvents txtCognome As mrTextbox.mrTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPageDelete As System.Windows.Forms.TabPage
    Friend WithEvents btnDeleteRecords As CButtonLib.CButton
    Friend WithEvents txtEndID As mrTextbox.mrTextbox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtStartID As mrTextbox.mrTextbox
    Friend WithEvents Label22 As System.Windows.Forms.Label
End Class
End Namespace
