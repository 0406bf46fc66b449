Namespace QuickMastro
Partial Class frm_ETS_Sponsor
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ETS_Sponsor))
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbMaschio = New System.Windows.Forms.RadioButton()
        Me.RBFemmina = New System.Windows.Forms.RadioButton()
        Me.txtPOB = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSOB = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCOB = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDOB = New mrTextbox.mrTextbox()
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
        Me.TabPageAbbona = New System.Windows.Forms.TabPage()
        Me.GB_NewAbb = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtSingolaRataNewAbb = New mrTextbox.mrTextbox()
        Me.btnSalvaAbbonamento = New CButtonLib.CButton()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtNoteNewAbb = New mrTextbox.mrTextbox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmbListaAbbonamenti = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtTotaleNewAbb = New mrTextbox.mrTextbox()
        Me.DTP_END_NEWABB = New mrTextbox.mrTextbox()
        Me.DTP_INI_NEWABB = New mrTextbox.mrTextbox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbModPagamento = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.gridAbbonamenti = New UC_FLEXGRID.UC_DataGridView()
        Me.chkRecesso = New System.Windows.Forms.CheckBox()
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
        Me.cmdCercaCF = New CButtonLib.CButton()
        Me.TabControlMenu.SuspendLayout()
        Me.TabPageMenuSoci.SuspendLayout()
        CType(Me.gridLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageMenuAnagrafica.SuspendLayout()
        Me.TabControlAdditional.SuspendLayout()
        Me.TabPageIndi.SuspendLayout()
        Me.TabPageAna.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageDocu.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPageNote.SuspendLayout()
        Me.TabPageAbbona.SuspendLayout()
        Me.GB_NewAbb.SuspendLayout()
        CType(Me.gridAbbonamenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlMenu
        '
        Me.TabControlMenu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlMenu.Controls.Add(Me.TabPageMenuSoci)
        Me.TabControlMenu.Controls.Add(Me.TabPageMenuAnagrafica)
        Me.TabControlMenu.ItemSize = New System.Drawing.Size(62, 28)
        Me.TabControlMenu.Location = New System.Drawing.Point(2, 3)
        Me.TabControlMenu.Name = "TabControlMenu"
        Me.TabControlMenu.SelectedIndex = 0
        Me.TabControlMenu.Size = New System.Drawing.Size(1020, 546)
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
        Me.TabPageMenuSoci.Size = New System.Drawing.Size(1012, 510)
        Me.TabPageMenuSoci.TabIndex = 0
        Me.TabPageMenuSoci.Text = "Lista Sponsor"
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
        Me.btnExit.Location = New System.Drawing.Point(5, 11)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(68, 28)
        Me.btnExit.TabIndex = 282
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
        Me.btnStampa.Location = New System.Drawing.Point(930, 11)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.Size = New System.Drawing.Size(68, 28)
        Me.btnStampa.TabIndex = 25
        Me.btnStampa.Text = "Stampa"
        Me.btnStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnStampa.TextShadow = System.Drawing.Color.Black
        Me.btnStampa.TextShadowShow = False
        '
        'chkIncludiDimessi
        '
        Me.chkIncludiDimessi.AutoSize = True
        Me.chkIncludiDimessi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkIncludiDimessi.Location = New System.Drawing.Point(325, 20)
        Me.chkIncludiDimessi.Name = "chkIncludiDimessi"
        Me.chkIncludiDimessi.Size = New System.Drawing.Size(62, 17)
        Me.chkIncludiDimessi.TabIndex = 20
        Me.chkIncludiDimessi.Text = "Dimessi"
        Me.chkIncludiDimessi.UseVisualStyleBackColor = True
        '
        'cmbTipologiaFiltro
        '
        Me.cmbTipologiaFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipologiaFiltro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipologiaFiltro.FormattingEnabled = True
        Me.cmbTipologiaFiltro.Location = New System.Drawing.Point(99, 19)
        Me.cmbTipologiaFiltro.Name = "cmbTipologiaFiltro"
        Me.cmbTipologiaFiltro.Size = New System.Drawing.Size(191, 20)
        Me.cmbTipologiaFiltro.TabIndex = 18
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(96, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(50, 13)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Tipologia"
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
        Me.btnFiltra.Location = New System.Drawing.Point(601, 11)
        Me.btnFiltra.Name = "btnFiltra"
        Me.btnFiltra.Size = New System.Drawing.Size(60, 28)
        Me.btnFiltra.TabIndex = 11
        Me.btnFiltra.Text = "Filtra"
        Me.btnFiltra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFiltra.TextShadow = System.Drawing.Color.Black
        Me.btnFiltra.TextShadowShow = False
        '
        'txtFiltroTesto
        '
        Me.txtFiltroTesto.AllowNegative = False
        Me.txtFiltroTesto.AutoTab = False
        Me.txtFiltroTesto.BorderColor = System.Drawing.Color.Silver
        Me.txtFiltroTesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFiltroTesto.BP = False
        Me.txtFiltroTesto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFiltroTesto.CMcopy = "&Copia"
        Me.txtFiltroTesto.CMcut = "&Taglia"
        Me.txtFiltroTesto.CMdel = "Cancella"
        Me.txtFiltroTesto.CMpaste = "Incolla"
        Me.txtFiltroTesto.CtlEnabled = True
        Me.txtFiltroTesto.DecimalPlaces = 0
        Me.txtFiltroTesto.DecimalSign = "."
        Me.txtFiltroTesto.ErrorBeep = False
        Me.txtFiltroTesto.Flash = False
        Me.txtFiltroTesto.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtFiltroTesto.IsTextToBeSelected = False
        Me.txtFiltroTesto.Location = New System.Drawing.Point(459, 19)
        Me.txtFiltroTesto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MaxLength = 50
        Me.txtFiltroTesto.MaxNumber = 0L
        Me.txtFiltroTesto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltroTesto.MinNumber = 0L
        Me.txtFiltroTesto.mrAlignment = 0
        Me.txtFiltroTesto.mrAppearance = 0
        Me.txtFiltroTesto.mrBorderStyle = 1
        Me.txtFiltroTesto.mrTextType = 0
        Me.txtFiltroTesto.Name = "txtFiltroTesto"
        Me.txtFiltroTesto.NegativeAllowed = False
        Me.txtFiltroTesto.NumericEmptyIsNotZero = False
        Me.txtFiltroTesto.Range = False
        Me.txtFiltroTesto.RangeMax = 0R
        Me.txtFiltroTesto.RangeMin = 0R
        Me.txtFiltroTesto.ShortcutsEnabled = False
        Me.txtFiltroTesto.ShowCalendar = False
        Me.txtFiltroTesto.Size = New System.Drawing.Size(135, 20)
        Me.txtFiltroTesto.TabIndex = 10
        Me.txtFiltroTesto.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtFiltroTesto.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtFiltroTesto.ValidCharaters = ""
        Me.txtFiltroTesto.Value = New Date(2024, 7, 9, 17, 14, 56, 58)
        Me.txtFiltroTesto.WhatType = 0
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
        Me.gridLista.DecimalSeparator = "."
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(208, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridLista.DefaultCellStyle = DataGridViewCellStyle1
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridLista.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.gridLista.RowHeadersVisible = False
        Me.gridLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridLista.RowSel = 0
        Me.gridLista.ScrollTrack = True
        Me.gridLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridLista.SetGridStyle = 7
        Me.gridLista.ShowCellToolTips = False
        Me.gridLista.Size = New System.Drawing.Size(1006, 455)
        Me.gridLista.StandardTab = True
        Me.gridLista.StopPaint = False
        Me.gridLista.TabIndex = 9
        '
        'TabPageMenuAnagrafica
        '
        Me.TabPageMenuAnagrafica.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageMenuAnagrafica.Controls.Add(Me.TabControlAdditional)
        Me.TabPageMenuAnagrafica.Controls.Add(Me.chkRecesso)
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
        Me.TabPageMenuAnagrafica.Controls.Add(Me.cmdCercaCF)
        Me.TabPageMenuAnagrafica.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPageMenuAnagrafica.Location = New System.Drawing.Point(4, 32)
        Me.TabPageMenuAnagrafica.Name = "TabPageMenuAnagrafica"
        Me.TabPageMenuAnagrafica.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMenuAnagrafica.Size = New System.Drawing.Size(1012, 510)
        Me.TabPageMenuAnagrafica.TabIndex = 1
        Me.TabPageMenuAnagrafica.Text = "Dettaglio Sponsor"
        '
        'TabControlAdditional
        '
        Me.TabControlAdditional.Controls.Add(Me.TabPageIndi)
        Me.TabControlAdditional.Controls.Add(Me.TabPageAna)
        Me.TabControlAdditional.Controls.Add(Me.TabPageDocu)
        Me.TabControlAdditional.Controls.Add(Me.TabPageNote)
        Me.TabControlAdditional.Controls.Add(Me.TabPageAbbona)
        Me.TabControlAdditional.ItemSize = New System.Drawing.Size(100, 24)
        Me.TabControlAdditional.Location = New System.Drawing.Point(18, 189)
        Me.TabControlAdditional.Name = "TabControlAdditional"
        Me.TabControlAdditional.SelectedIndex = 0
        Me.TabControlAdditional.Size = New System.Drawing.Size(976, 282)
        Me.TabControlAdditional.TabIndex = 134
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
        Me.TabPageIndi.Size = New System.Drawing.Size(968, 250)
        Me.TabPageIndi.TabIndex = 0
        Me.TabPageIndi.Text = "Indirizzo"
        '
        'txtCAP
        '
        Me.txtCAP.AllowNegative = False
        Me.txtCAP.AutoTab = False
        Me.txtCAP.BorderColor = System.Drawing.Color.Silver
        Me.txtCAP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCAP.BP = False
        Me.txtCAP.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCAP.CMcopy = "&Copia"
        Me.txtCAP.CMcut = "&Taglia"
        Me.txtCAP.CMdel = "Cancella"
        Me.txtCAP.CMpaste = "Incolla"
        Me.txtCAP.CtlEnabled = True
        Me.txtCAP.DecimalPlaces = 0
        Me.txtCAP.DecimalSign = "."
        Me.txtCAP.ErrorBeep = False
        Me.txtCAP.Flash = False
        Me.txtCAP.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCAP.IsTextToBeSelected = False
        Me.txtCAP.Location = New System.Drawing.Point(77, 105)
        Me.txtCAP.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCAP.MaxLength = 5
        Me.txtCAP.MaxNumber = 0L
        Me.txtCAP.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCAP.MinNumber = 0L
        Me.txtCAP.mrAlignment = 0
        Me.txtCAP.mrAppearance = 0
        Me.txtCAP.mrBorderStyle = 1
        Me.txtCAP.mrTextType = 0
        Me.txtCAP.Name = "txtCAP"
        Me.txtCAP.NegativeAllowed = False
        Me.txtCAP.NumericEmptyIsNotZero = False
        Me.txtCAP.Range = False
        Me.txtCAP.RangeMax = 0R
        Me.txtCAP.RangeMin = 0R
        Me.txtCAP.ShortcutsEnabled = False
        Me.txtCAP.ShowCalendar = False
        Me.txtCAP.Size = New System.Drawing.Size(59, 22)
        Me.txtCAP.TabIndex = 33
        Me.txtCAP.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtCAP.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtCAP.ValidCharaters = ""
        Me.txtCAP.Value = New Date(2024, 7, 9, 17, 14, 56, 83)
        Me.txtCAP.WhatType = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(11, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "CAP"
        '
        'txtStato
        '
        Me.txtStato.AllowNegative = False
        Me.txtStato.AutoTab = False
        Me.txtStato.BorderColor = System.Drawing.Color.Silver
        Me.txtStato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStato.BP = False
        Me.txtStato.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStato.CMcopy = "&Copia"
        Me.txtStato.CMcut = "&Taglia"
        Me.txtStato.CMdel = "Cancella"
        Me.txtStato.CMpaste = "Incolla"
        Me.txtStato.CtlEnabled = True
        Me.txtStato.DecimalPlaces = 0
        Me.txtStato.DecimalSign = "."
        Me.txtStato.ErrorBeep = False
        Me.txtStato.Flash = False
        Me.txtStato.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtStato.IsTextToBeSelected = False
        Me.txtStato.Location = New System.Drawing.Point(77, 136)
        Me.txtStato.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtStato.MaxLength = 2
        Me.txtStato.MaxNumber = 0L
        Me.txtStato.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtStato.MinNumber = 0L
        Me.txtStato.mrAlignment = 0
        Me.txtStato.mrAppearance = 0
        Me.txtStato.mrBorderStyle = 1
        Me.txtStato.mrTextType = 0
        Me.txtStato.Name = "txtStato"
        Me.txtStato.NegativeAllowed = False
        Me.txtStato.NumericEmptyIsNotZero = False
        Me.txtStato.Range = False
        Me.txtStato.RangeMax = 0R
        Me.txtStato.RangeMin = 0R
        Me.txtStato.ShortcutsEnabled = False
        Me.txtStato.ShowCalendar = False
        Me.txtStato.Size = New System.Drawing.Size(34, 22)
        Me.txtStato.TabIndex = 34
        Me.txtStato.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtStato.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtStato.ValidCharaters = ""
        Me.txtStato.Value = New Date(2024, 7, 9, 17, 14, 56, 88)
        Me.txtStato.WhatType = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(11, 140)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Stato"
        '
        'txtProvincia
        '
        Me.txtProvincia.AllowNegative = False
        Me.txtProvincia.AutoTab = False
        Me.txtProvincia.BorderColor = System.Drawing.Color.Silver
        Me.txtProvincia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProvincia.BP = False
        Me.txtProvincia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProvincia.CMcopy = "&Copia"
        Me.txtProvincia.CMcut = "&Taglia"
        Me.txtProvincia.CMdel = "Cancella"
        Me.txtProvincia.CMpaste = "Incolla"
        Me.txtProvincia.CtlEnabled = True
        Me.txtProvincia.DecimalPlaces = 0
        Me.txtProvincia.DecimalSign = "."
        Me.txtProvincia.ErrorBeep = False
        Me.txtProvincia.Flash = False
        Me.txtProvincia.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtProvincia.IsTextToBeSelected = False
        Me.txtProvincia.Location = New System.Drawing.Point(77, 74)
        Me.txtProvincia.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtProvincia.MaxLength = 2
        Me.txtProvincia.MaxNumber = 0L
        Me.txtProvincia.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtProvincia.MinNumber = 0L
        Me.txtProvincia.mrAlignment = 0
        Me.txtProvincia.mrAppearance = 0
        Me.txtProvincia.mrBorderStyle = 1
        Me.txtProvincia.mrTextType = 0
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.NegativeAllowed = False
        Me.txtProvincia.NumericEmptyIsNotZero = False
        Me.txtProvincia.Range = False
        Me.txtProvincia.RangeMax = 0R
        Me.txtProvincia.RangeMin = 0R
        Me.txtProvincia.ShortcutsEnabled = False
        Me.txtProvincia.ShowCalendar = False
        Me.txtProvincia.Size = New System.Drawing.Size(34, 22)
        Me.txtProvincia.TabIndex = 32
        Me.txtProvincia.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtProvincia.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtProvincia.ValidCharaters = ""
        Me.txtProvincia.Value = New Date(2024, 7, 9, 17, 14, 56, 93)
        Me.txtProvincia.WhatType = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(11, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Provincia"
        '
        'txtCitta
        '
        Me.txtCitta.AllowNegative = False
        Me.txtCitta.AutoTab = False
        Me.txtCitta.BorderColor = System.Drawing.Color.Silver
        Me.txtCitta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCitta.BP = False
        Me.txtCitta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCitta.CMcopy = "&Copia"
        Me.txtCitta.CMcut = "&Taglia"
        Me.txtCitta.CMdel = "Cancella"
        Me.txtCitta.CMpaste = "Incolla"
        Me.txtCitta.CtlEnabled = True
        Me.txtCitta.DecimalPlaces = 0
        Me.txtCitta.DecimalSign = "."
        Me.txtCitta.ErrorBeep = False
        Me.txtCitta.Flash = False
        Me.txtCitta.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCitta.IsTextToBeSelected = False
        Me.txtCitta.Location = New System.Drawing.Point(77, 44)
        Me.txtCitta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCitta.MaxLength = 30
        Me.txtCitta.MaxNumber = 0L
        Me.txtCitta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCitta.MinNumber = 0L
        Me.txtCitta.mrAlignment = 0
        Me.txtCitta.mrAppearance = 0
        Me.txtCitta.mrBorderStyle = 1
        Me.txtCitta.mrTextType = 0
        Me.txtCitta.Name = "txtCitta"
        Me.txtCitta.NegativeAllowed = False
        Me.txtCitta.NumericEmptyIsNotZero = False
        Me.txtCitta.Range = False
        Me.txtCitta.RangeMax = 0R
        Me.txtCitta.RangeMin = 0R
        Me.txtCitta.ShortcutsEnabled = False
        Me.txtCitta.ShowCalendar = False
        Me.txtCitta.Size = New System.Drawing.Size(288, 22)
        Me.txtCitta.TabIndex = 31
        Me.txtCitta.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtCitta.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtCitta.ValidCharaters = ""
        Me.txtCitta.Value = New Date(2024, 7, 9, 17, 14, 56, 98)
        Me.txtCitta.WhatType = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(11, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Città"
        '
        'txtIndirizzo
        '
        Me.txtIndirizzo.AllowNegative = False
        Me.txtIndirizzo.AutoTab = False
        Me.txtIndirizzo.BorderColor = System.Drawing.Color.Silver
        Me.txtIndirizzo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIndirizzo.BP = False
        Me.txtIndirizzo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtIndirizzo.CMcopy = "&Copia"
        Me.txtIndirizzo.CMcut = "&Taglia"
        Me.txtIndirizzo.CMdel = "Cancella"
        Me.txtIndirizzo.CMpaste = "Incolla"
        Me.txtIndirizzo.CtlEnabled = True
        Me.txtIndirizzo.DecimalPlaces = 0
        Me.txtIndirizzo.DecimalSign = "."
        Me.txtIndirizzo.ErrorBeep = False
        Me.txtIndirizzo.Flash = False
        Me.txtIndirizzo.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtIndirizzo.IsTextToBeSelected = False
        Me.txtIndirizzo.Location = New System.Drawing.Point(77, 14)
        Me.txtIndirizzo.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIndirizzo.MaxLength = 50
        Me.txtIndirizzo.MaxNumber = 0L
        Me.txtIndirizzo.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIndirizzo.MinNumber = 0L
        Me.txtIndirizzo.mrAlignment = 0
        Me.txtIndirizzo.mrAppearance = 0
        Me.txtIndirizzo.mrBorderStyle = 1
        Me.txtIndirizzo.mrTextType = 0
        Me.txtIndirizzo.Name = "txtIndirizzo"
        Me.txtIndirizzo.NegativeAllowed = False
        Me.txtIndirizzo.NumericEmptyIsNotZero = False
        Me.txtIndirizzo.Range = False
        Me.txtIndirizzo.RangeMax = 0R
        Me.txtIndirizzo.RangeMin = 0R
        Me.txtIndirizzo.ShortcutsEnabled = False
        Me.txtIndirizzo.ShowCalendar = False
        Me.txtIndirizzo.Size = New System.Drawing.Size(310, 22)
        Me.txtIndirizzo.TabIndex = 30
        Me.txtIndirizzo.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtIndirizzo.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtIndirizzo.ValidCharaters = ""
        Me.txtIndirizzo.Value = New Date(2024, 7, 9, 17, 14, 56, 104)
        Me.txtIndirizzo.WhatType = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.TabPageAna.Controls.Add(Me.GroupBox1)
        Me.TabPageAna.Controls.Add(Me.txtPOB)
        Me.TabPageAna.Controls.Add(Me.Label7)
        Me.TabPageAna.Controls.Add(Me.txtSOB)
        Me.TabPageAna.Controls.Add(Me.Label6)
        Me.TabPageAna.Controls.Add(Me.txtCOB)
        Me.TabPageAna.Controls.Add(Me.Label5)
        Me.TabPageAna.Controls.Add(Me.txtDOB)
        Me.TabPageAna.Controls.Add(Me.Label4)
        Me.TabPageAna.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPageAna.Location = New System.Drawing.Point(4, 28)
        Me.TabPageAna.Name = "TabPageAna"
        Me.TabPageAna.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAna.Size = New System.Drawing.Size(968, 250)
        Me.TabPageAna.TabIndex = 1
        Me.TabPageAna.Text = "Anagrafica"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbMaschio)
        Me.GroupBox1.Controls.Add(Me.RBFemmina)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.rbMaschio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.RBFemmina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.txtPOB.AllowNegative = False
        Me.txtPOB.AutoTab = False
        Me.txtPOB.BorderColor = System.Drawing.Color.Silver
        Me.txtPOB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPOB.BP = False
        Me.txtPOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPOB.CMcopy = "&Copia"
        Me.txtPOB.CMcut = "&Taglia"
        Me.txtPOB.CMdel = "Cancella"
        Me.txtPOB.CMpaste = "Incolla"
        Me.txtPOB.CtlEnabled = True
        Me.txtPOB.DecimalPlaces = 0
        Me.txtPOB.DecimalSign = "."
        Me.txtPOB.ErrorBeep = False
        Me.txtPOB.Flash = False
        Me.txtPOB.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtPOB.IsTextToBeSelected = False
        Me.txtPOB.Location = New System.Drawing.Point(125, 116)
        Me.txtPOB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPOB.MaxLength = 2
        Me.txtPOB.MaxNumber = 0L
        Me.txtPOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPOB.MinNumber = 0L
        Me.txtPOB.mrAlignment = 0
        Me.txtPOB.mrAppearance = 0
        Me.txtPOB.mrBorderStyle = 1
        Me.txtPOB.mrTextType = 0
        Me.txtPOB.Name = "txtPOB"
        Me.txtPOB.NegativeAllowed = False
        Me.txtPOB.NumericEmptyIsNotZero = False
        Me.txtPOB.Range = False
        Me.txtPOB.RangeMax = 0R
        Me.txtPOB.RangeMin = 0R
        Me.txtPOB.ShortcutsEnabled = False
        Me.txtPOB.ShowCalendar = False
        Me.txtPOB.Size = New System.Drawing.Size(30, 22)
        Me.txtPOB.TabIndex = 23
        Me.txtPOB.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtPOB.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtPOB.ValidCharaters = ""
        Me.txtPOB.Value = New Date(2024, 7, 9, 17, 14, 56, 130)
        Me.txtPOB.WhatType = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(11, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Provincia di nascita"
        '
        'txtSOB
        '
        Me.txtSOB.AllowNegative = False
        Me.txtSOB.AutoTab = False
        Me.txtSOB.BorderColor = System.Drawing.Color.Silver
        Me.txtSOB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSOB.BP = False
        Me.txtSOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSOB.CMcopy = "&Copia"
        Me.txtSOB.CMcut = "&Taglia"
        Me.txtSOB.CMdel = "Cancella"
        Me.txtSOB.CMpaste = "Incolla"
        Me.txtSOB.CtlEnabled = True
        Me.txtSOB.DecimalPlaces = 0
        Me.txtSOB.DecimalSign = "."
        Me.txtSOB.ErrorBeep = False
        Me.txtSOB.Flash = False
        Me.txtSOB.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtSOB.IsTextToBeSelected = False
        Me.txtSOB.Location = New System.Drawing.Point(125, 45)
        Me.txtSOB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSOB.MaxLength = 2
        Me.txtSOB.MaxNumber = 0L
        Me.txtSOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSOB.MinNumber = 0L
        Me.txtSOB.mrAlignment = 0
        Me.txtSOB.mrAppearance = 0
        Me.txtSOB.mrBorderStyle = 1
        Me.txtSOB.mrTextType = 0
        Me.txtSOB.Name = "txtSOB"
        Me.txtSOB.NegativeAllowed = False
        Me.txtSOB.NumericEmptyIsNotZero = False
        Me.txtSOB.Range = False
        Me.txtSOB.RangeMax = 0R
        Me.txtSOB.RangeMin = 0R
        Me.txtSOB.ShortcutsEnabled = False
        Me.txtSOB.ShowCalendar = False
        Me.txtSOB.Size = New System.Drawing.Size(33, 22)
        Me.txtSOB.TabIndex = 21
        Me.txtSOB.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtSOB.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtSOB.ValidCharaters = ""
        Me.txtSOB.Value = New Date(2024, 7, 9, 17, 14, 56, 135)
        Me.txtSOB.WhatType = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(11, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Stato di nascita"
        '
        'txtCOB
        '
        Me.txtCOB.AllowNegative = False
        Me.txtCOB.AutoTab = False
        Me.txtCOB.BorderColor = System.Drawing.Color.Silver
        Me.txtCOB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCOB.BP = False
        Me.txtCOB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCOB.CMcopy = "&Copia"
        Me.txtCOB.CMcut = "&Taglia"
        Me.txtCOB.CMdel = "Cancella"
        Me.txtCOB.CMpaste = "Incolla"
        Me.txtCOB.CtlEnabled = True
        Me.txtCOB.DecimalPlaces = 0
        Me.txtCOB.DecimalSign = "."
        Me.txtCOB.ErrorBeep = False
        Me.txtCOB.Flash = False
        Me.txtCOB.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCOB.IsTextToBeSelected = False
        Me.txtCOB.Location = New System.Drawing.Point(125, 79)
        Me.txtCOB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCOB.MaxLength = 40
        Me.txtCOB.MaxNumber = 0L
        Me.txtCOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCOB.MinNumber = 0L
        Me.txtCOB.mrAlignment = 0
        Me.txtCOB.mrAppearance = 0
        Me.txtCOB.mrBorderStyle = 1
        Me.txtCOB.mrTextType = 0
        Me.txtCOB.Name = "txtCOB"
        Me.txtCOB.NegativeAllowed = False
        Me.txtCOB.NumericEmptyIsNotZero = False
        Me.txtCOB.Range = False
        Me.txtCOB.RangeMax = 0R
        Me.txtCOB.RangeMin = 0R
        Me.txtCOB.ShortcutsEnabled = False
        Me.txtCOB.ShowCalendar = False
        Me.txtCOB.Size = New System.Drawing.Size(340, 22)
        Me.txtCOB.TabIndex = 22
        Me.txtCOB.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtCOB.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtCOB.ValidCharaters = ""
        Me.txtCOB.Value = New Date(2024, 7, 9, 17, 14, 56, 140)
        Me.txtCOB.WhatType = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(11, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Città di nascita"
        '
        'txtDOB
        '
        Me.txtDOB.AllowNegative = False
        Me.txtDOB.AutoTab = False
        Me.txtDOB.BorderColor = System.Drawing.Color.Silver
        Me.txtDOB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDOB.BP = True
        Me.txtDOB.CMcopy = "&Copia"
        Me.txtDOB.CMcut = "&Taglia"
        Me.txtDOB.CMdel = "Cancella"
        Me.txtDOB.CMpaste = "Incolla"
        Me.txtDOB.CtlEnabled = True
        Me.txtDOB.DecimalPlaces = 0
        Me.txtDOB.DecimalSign = "."
        Me.txtDOB.ErrorBeep = True
        Me.txtDOB.Flash = False
        Me.txtDOB.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.txtDOB.IsTextToBeSelected = False
        Me.txtDOB.Location = New System.Drawing.Point(125, 12)
        Me.txtDOB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDOB.MaxLength = 10
        Me.txtDOB.MaxNumber = 0L
        Me.txtDOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDOB.MinNumber = 0L
        Me.txtDOB.mrAlignment = 0
        Me.txtDOB.mrAppearance = 0
        Me.txtDOB.mrBorderStyle = 1
        Me.txtDOB.mrTextType = 2
        Me.txtDOB.Name = "txtDOB"
        Me.txtDOB.NegativeAllowed = False
        Me.txtDOB.NumericEmptyIsNotZero = False
        Me.txtDOB.Range = False
        Me.txtDOB.RangeMax = 0R
        Me.txtDOB.RangeMin = 0R
        Me.txtDOB.ShortcutsEnabled = False
        Me.txtDOB.ShowCalendar = True
        Me.txtDOB.Size = New System.Drawing.Size(94, 22)
        Me.txtDOB.TabIndex = 20
        Me.txtDOB.Text = "01/01/1900"
        Me.txtDOB.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtDOB.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtDOB.ValidCharaters = ""
        Me.txtDOB.Value = New Date(2021, 10, 2, 0, 0, 0, 0)
        Me.txtDOB.WhatType = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(11, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Data di nascita"
        '
        'TabPageDocu
        '
        Me.TabPageDocu.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageDocu.Controls.Add(Me.GroupBox3)
        Me.TabPageDocu.Location = New System.Drawing.Point(4, 28)
        Me.TabPageDocu.Name = "TabPageDocu"
        Me.TabPageDocu.Size = New System.Drawing.Size(968, 250)
        Me.TabPageDocu.TabIndex = 3
        Me.TabPageDocu.Text = "Documenti"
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
        Me.GroupBox3.Text = "Allegato"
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
        Me.btnCertificato1.Text = "Alleg. 1"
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
        Me.btnCertificato2.Text = "Alleg. 2"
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
        Me.DTPAllegato1.AllowNegative = False
        Me.DTPAllegato1.AutoTab = False
        Me.DTPAllegato1.BorderColor = System.Drawing.Color.Black
        Me.DTPAllegato1.BP = True
        Me.DTPAllegato1.CMcopy = "&Copia"
        Me.DTPAllegato1.CMcut = "&Taglia"
        Me.DTPAllegato1.CMdel = "Cancella"
        Me.DTPAllegato1.CMpaste = "Incolla"
        Me.DTPAllegato1.CtlEnabled = True
        Me.DTPAllegato1.DecimalPlaces = 0
        Me.DTPAllegato1.DecimalSign = "."
        Me.DTPAllegato1.ErrorBeep = True
        Me.DTPAllegato1.Flash = False
        Me.DTPAllegato1.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.DTPAllegato1.IsTextToBeSelected = False
        Me.DTPAllegato1.Location = New System.Drawing.Point(34, 95)
        Me.DTPAllegato1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato1.MaxLength = 10
        Me.DTPAllegato1.MaxNumber = 0L
        Me.DTPAllegato1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato1.MinNumber = 0L
        Me.DTPAllegato1.mrAlignment = 0
        Me.DTPAllegato1.mrAppearance = 0
        Me.DTPAllegato1.mrBorderStyle = 2
        Me.DTPAllegato1.mrTextType = 2
        Me.DTPAllegato1.Name = "DTPAllegato1"
        Me.DTPAllegato1.NegativeAllowed = False
        Me.DTPAllegato1.NumericEmptyIsNotZero = False
        Me.DTPAllegato1.Range = False
        Me.DTPAllegato1.RangeMax = 0R
        Me.DTPAllegato1.RangeMin = 0R
        Me.DTPAllegato1.ShortcutsEnabled = False
        Me.DTPAllegato1.ShowCalendar = True
        Me.DTPAllegato1.Size = New System.Drawing.Size(93, 20)
        Me.DTPAllegato1.TabIndex = 118
        Me.DTPAllegato1.Text = "         /  /    "
        Me.DTPAllegato1.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTPAllegato1.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.DTPAllegato1.ValidCharaters = ""
        Me.DTPAllegato1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato1.Visible = False
        Me.DTPAllegato1.WhatType = 2
        '
        'DTPAllegato2
        '
        Me.DTPAllegato2.AllowNegative = False
        Me.DTPAllegato2.AutoTab = False
        Me.DTPAllegato2.BorderColor = System.Drawing.Color.Black
        Me.DTPAllegato2.BP = True
        Me.DTPAllegato2.CMcopy = "&Copia"
        Me.DTPAllegato2.CMcut = "&Taglia"
        Me.DTPAllegato2.CMdel = "Cancella"
        Me.DTPAllegato2.CMpaste = "Incolla"
        Me.DTPAllegato2.CtlEnabled = True
        Me.DTPAllegato2.DecimalPlaces = 0
        Me.DTPAllegato2.DecimalSign = "."
        Me.DTPAllegato2.ErrorBeep = True
        Me.DTPAllegato2.Flash = False
        Me.DTPAllegato2.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.DTPAllegato2.IsTextToBeSelected = False
        Me.DTPAllegato2.Location = New System.Drawing.Point(246, 95)
        Me.DTPAllegato2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato2.MaxLength = 10
        Me.DTPAllegato2.MaxNumber = 0L
        Me.DTPAllegato2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato2.MinNumber = 0L
        Me.DTPAllegato2.mrAlignment = 0
        Me.DTPAllegato2.mrAppearance = 0
        Me.DTPAllegato2.mrBorderStyle = 2
        Me.DTPAllegato2.mrTextType = 2
        Me.DTPAllegato2.Name = "DTPAllegato2"
        Me.DTPAllegato2.NegativeAllowed = False
        Me.DTPAllegato2.NumericEmptyIsNotZero = False
        Me.DTPAllegato2.Range = False
        Me.DTPAllegato2.RangeMax = 0R
        Me.DTPAllegato2.RangeMin = 0R
        Me.DTPAllegato2.ShortcutsEnabled = False
        Me.DTPAllegato2.ShowCalendar = True
        Me.DTPAllegato2.Size = New System.Drawing.Size(93, 20)
        Me.DTPAllegato2.TabIndex = 122
        Me.DTPAllegato2.Text = "         /  /    "
        Me.DTPAllegato2.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTPAllegato2.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.DTPAllegato2.ValidCharaters = ""
        Me.DTPAllegato2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTPAllegato2.Visible = False
        Me.DTPAllegato2.WhatType = 2
        '
        'chkPromemoria1
        '
        Me.chkPromemoria1.AutoSize = True
        Me.chkPromemoria1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromemoria1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkPromemoria1.Location = New System.Drawing.Point(16, 72)
        Me.chkPromemoria1.Name = "chkPromemoria1"
        Me.chkPromemoria1.Size = New System.Drawing.Size(175, 17)
        Me.chkPromemoria1.TabIndex = 117
        Me.chkPromemoria1.Text = "in scadenza 1_______________"
        Me.chkPromemoria1.UseVisualStyleBackColor = True
        '
        'chkPromemoria2
        '
        Me.chkPromemoria2.AutoSize = True
        Me.chkPromemoria2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromemoria2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkPromemoria2.Location = New System.Drawing.Point(229, 72)
        Me.chkPromemoria2.Name = "chkPromemoria2"
        Me.chkPromemoria2.Size = New System.Drawing.Size(178, 17)
        Me.chkPromemoria2.TabIndex = 121
        Me.chkPromemoria2.Text = "in scadenza 2______________"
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
        Me.TabPageNote.Controls.Add(Me.txtNote)
        Me.TabPageNote.Controls.Add(Me.Label19)
        Me.TabPageNote.Location = New System.Drawing.Point(4, 28)
        Me.TabPageNote.Name = "TabPageNote"
        Me.TabPageNote.Size = New System.Drawing.Size(968, 250)
        Me.TabPageNote.TabIndex = 2
        Me.TabPageNote.Text = "Note"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(4, 24)
        Me.txtNote.MaxLength = 300
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNote.Size = New System.Drawing.Size(957, 208)
        Me.txtNote.TabIndex = 13
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(8, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Note"
        '
        'TabPageAbbona
        '
        Me.TabPageAbbona.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageAbbona.Controls.Add(Me.GB_NewAbb)
        Me.TabPageAbbona.Controls.Add(Me.gridAbbonamenti)
        Me.TabPageAbbona.Location = New System.Drawing.Point(4, 28)
        Me.TabPageAbbona.Name = "TabPageAbbona"
        Me.TabPageAbbona.Size = New System.Drawing.Size(968, 250)
        Me.TabPageAbbona.TabIndex = 4
        Me.TabPageAbbona.Text = "Abbonamenti"
        '
        'GB_NewAbb
        '
        Me.GB_NewAbb.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_NewAbb.Controls.Add(Me.Label39)
        Me.GB_NewAbb.Controls.Add(Me.txtSingolaRataNewAbb)
        Me.GB_NewAbb.Controls.Add(Me.btnSalvaAbbonamento)
        Me.GB_NewAbb.Controls.Add(Me.Label21)
        Me.GB_NewAbb.Controls.Add(Me.Label24)
        Me.GB_NewAbb.Controls.Add(Me.txtNoteNewAbb)
        Me.GB_NewAbb.Controls.Add(Me.Label26)
        Me.GB_NewAbb.Controls.Add(Me.cmbListaAbbonamenti)
        Me.GB_NewAbb.Controls.Add(Me.Label30)
        Me.GB_NewAbb.Controls.Add(Me.txtTotaleNewAbb)
        Me.GB_NewAbb.Controls.Add(Me.DTP_END_NEWABB)
        Me.GB_NewAbb.Controls.Add(Me.DTP_INI_NEWABB)
        Me.GB_NewAbb.Controls.Add(Me.Label29)
        Me.GB_NewAbb.Controls.Add(Me.cmbModPagamento)
        Me.GB_NewAbb.Controls.Add(Me.Label27)
        Me.GB_NewAbb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_NewAbb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GB_NewAbb.Location = New System.Drawing.Point(627, 2)
        Me.GB_NewAbb.Name = "GB_NewAbb"
        Me.GB_NewAbb.Size = New System.Drawing.Size(334, 243)
        Me.GB_NewAbb.TabIndex = 223
        Me.GB_NewAbb.TabStop = False
        Me.GB_NewAbb.Text = "Nuovo Abbonamento"
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(12, 155)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(74, 13)
        Me.Label39.TabIndex = 215
        Me.Label39.Text = "Quote/Rate :"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSingolaRataNewAbb
        '
        Me.txtSingolaRataNewAbb.AllowNegative = True
        Me.txtSingolaRataNewAbb.AutoTab = False
        Me.txtSingolaRataNewAbb.BorderColor = System.Drawing.Color.Silver
        Me.txtSingolaRataNewAbb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSingolaRataNewAbb.BP = False
        Me.txtSingolaRataNewAbb.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSingolaRataNewAbb.CMcopy = "&Copia"
        Me.txtSingolaRataNewAbb.CMcut = "&Taglia"
        Me.txtSingolaRataNewAbb.CMdel = "Cancella"
        Me.txtSingolaRataNewAbb.CMpaste = "Incolla"
        Me.txtSingolaRataNewAbb.CtlEnabled = True
        Me.txtSingolaRataNewAbb.DecimalPlaces = 2
        Me.txtSingolaRataNewAbb.DecimalSign = "."
        Me.txtSingolaRataNewAbb.ErrorBeep = False
        Me.txtSingolaRataNewAbb.Flash = False
        Me.txtSingolaRataNewAbb.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSingolaRataNewAbb.InputType = mrTextbox.mrTextbox._IType.Euro
        Me.txtSingolaRataNewAbb.IsTextToBeSelected = False
        Me.txtSingolaRataNewAbb.Location = New System.Drawing.Point(88, 149)
        Me.txtSingolaRataNewAbb.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSingolaRataNewAbb.MaxLength = 10
        Me.txtSingolaRataNewAbb.MaxNumber = 0L
        Me.txtSingolaRataNewAbb.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSingolaRataNewAbb.MinNumber = 0L
        Me.txtSingolaRataNewAbb.mrAlignment = 0
        Me.txtSingolaRataNewAbb.mrAppearance = 0
        Me.txtSingolaRataNewAbb.mrBorderStyle = 1
        Me.txtSingolaRataNewAbb.mrTextType = 1
        Me.txtSingolaRataNewAbb.Name = "txtSingolaRataNewAbb"
        Me.txtSingolaRataNewAbb.NegativeAllowed = True
        Me.txtSingolaRataNewAbb.NumericEmptyIsNotZero = False
        Me.txtSingolaRataNewAbb.Range = False
        Me.txtSingolaRataNewAbb.RangeMax = 0R
        Me.txtSingolaRataNewAbb.RangeMin = 0R
        Me.txtSingolaRataNewAbb.ShortcutsEnabled = False
        Me.txtSingolaRataNewAbb.ShowCalendar = False
        Me.txtSingolaRataNewAbb.Size = New System.Drawing.Size(106, 22)
        Me.txtSingolaRataNewAbb.TabIndex = 206
        Me.txtSingolaRataNewAbb.TabStop = False
        Me.txtSingolaRataNewAbb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSingolaRataNewAbb.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtSingolaRataNewAbb.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtSingolaRataNewAbb.ValidCharaters = ""
        Me.txtSingolaRataNewAbb.Value = New Date(2024, 7, 9, 17, 14, 56, 232)
        Me.txtSingolaRataNewAbb.WhatType = 1
        '
        'btnSalvaAbbonamento
        '
        Me.btnSalvaAbbonamento.BorderColor = System.Drawing.Color.DimGray
        Me.btnSalvaAbbonamento.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnSalvaAbbonamento.Corners.All = CType(3, Short)
        Me.btnSalvaAbbonamento.Corners.LowerLeft = CType(3, Short)
        Me.btnSalvaAbbonamento.Corners.LowerRight = CType(3, Short)
        Me.btnSalvaAbbonamento.Corners.UpperLeft = CType(3, Short)
        Me.btnSalvaAbbonamento.Corners.UpperRight = CType(3, Short)
        Me.btnSalvaAbbonamento.DesignerSelected = False
        Me.btnSalvaAbbonamento.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnSalvaAbbonamento.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvaAbbonamento.ImageIndex = 0
        Me.btnSalvaAbbonamento.Location = New System.Drawing.Point(255, 210)
        Me.btnSalvaAbbonamento.Name = "btnSalvaAbbonamento"
        Me.btnSalvaAbbonamento.Size = New System.Drawing.Size(66, 25)
        Me.btnSalvaAbbonamento.TabIndex = 214
        Me.btnSalvaAbbonamento.Text = "Salva"
        Me.btnSalvaAbbonamento.TextShadow = System.Drawing.Color.Black
        Me.btnSalvaAbbonamento.TextShadowShow = False
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(7, 59)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(74, 13)
        Me.Label21.TabIndex = 213
        Me.Label21.Text = "Scadenza :"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(7, 187)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(79, 13)
        Me.Label24.TabIndex = 210
        Me.Label24.Text = "Note :"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNoteNewAbb
        '
        Me.txtNoteNewAbb.AllowNegative = False
        Me.txtNoteNewAbb.AutoTab = False
        Me.txtNoteNewAbb.BorderColor = System.Drawing.Color.Silver
        Me.txtNoteNewAbb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNoteNewAbb.BP = False
        Me.txtNoteNewAbb.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoteNewAbb.CMcopy = "&Copia"
        Me.txtNoteNewAbb.CMcut = "&Taglia"
        Me.txtNoteNewAbb.CMdel = "Cancella"
        Me.txtNoteNewAbb.CMpaste = "Incolla"
        Me.txtNoteNewAbb.CtlEnabled = True
        Me.txtNoteNewAbb.DecimalPlaces = 0
        Me.txtNoteNewAbb.DecimalSign = "."
        Me.txtNoteNewAbb.ErrorBeep = False
        Me.txtNoteNewAbb.Flash = False
        Me.txtNoteNewAbb.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtNoteNewAbb.IsTextToBeSelected = False
        Me.txtNoteNewAbb.Location = New System.Drawing.Point(88, 183)
        Me.txtNoteNewAbb.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNoteNewAbb.MaxLength = 30
        Me.txtNoteNewAbb.MaxNumber = 0L
        Me.txtNoteNewAbb.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNoteNewAbb.MinNumber = 0L
        Me.txtNoteNewAbb.mrAlignment = 0
        Me.txtNoteNewAbb.mrAppearance = 0
        Me.txtNoteNewAbb.mrBorderStyle = 1
        Me.txtNoteNewAbb.mrTextType = 0
        Me.txtNoteNewAbb.Name = "txtNoteNewAbb"
        Me.txtNoteNewAbb.NegativeAllowed = False
        Me.txtNoteNewAbb.NumericEmptyIsNotZero = False
        Me.txtNoteNewAbb.Range = False
        Me.txtNoteNewAbb.RangeMax = 0R
        Me.txtNoteNewAbb.RangeMin = 0R
        Me.txtNoteNewAbb.ShortcutsEnabled = False
        Me.txtNoteNewAbb.ShowCalendar = False
        Me.txtNoteNewAbb.Size = New System.Drawing.Size(233, 20)
        Me.txtNoteNewAbb.TabIndex = 211
        Me.txtNoteNewAbb.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtNoteNewAbb.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtNoteNewAbb.ValidCharaters = ""
        Me.txtNoteNewAbb.Value = New Date(2024, 7, 9, 17, 14, 56, 248)
        Me.txtNoteNewAbb.WhatType = 0
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(3, 25)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(83, 13)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "Abbonamento :"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbListaAbbonamenti
        '
        Me.cmbListaAbbonamenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbListaAbbonamenti.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbListaAbbonamenti.FormattingEnabled = True
        Me.cmbListaAbbonamenti.Location = New System.Drawing.Point(88, 20)
        Me.cmbListaAbbonamenti.Name = "cmbListaAbbonamenti"
        Me.cmbListaAbbonamenti.Size = New System.Drawing.Size(233, 21)
        Me.cmbListaAbbonamenti.TabIndex = 200
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(12, 127)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(74, 13)
        Me.Label30.TabIndex = 18
        Me.Label30.Text = "Totale :"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotaleNewAbb
        '
        Me.txtTotaleNewAbb.AllowNegative = True
        Me.txtTotaleNewAbb.AutoTab = False
        Me.txtTotaleNewAbb.BorderColor = System.Drawing.Color.Silver
        Me.txtTotaleNewAbb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotaleNewAbb.BP = False
        Me.txtTotaleNewAbb.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTotaleNewAbb.CMcopy = "&Copia"
        Me.txtTotaleNewAbb.CMcut = "&Taglia"
        Me.txtTotaleNewAbb.CMdel = "Cancella"
        Me.txtTotaleNewAbb.CMpaste = "Incolla"
        Me.txtTotaleNewAbb.CtlEnabled = True
        Me.txtTotaleNewAbb.DecimalPlaces = 2
        Me.txtTotaleNewAbb.DecimalSign = "."
        Me.txtTotaleNewAbb.ErrorBeep = False
        Me.txtTotaleNewAbb.Flash = False
        Me.txtTotaleNewAbb.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotaleNewAbb.InputType = mrTextbox.mrTextbox._IType.Euro
        Me.txtTotaleNewAbb.IsTextToBeSelected = False
        Me.txtTotaleNewAbb.Location = New System.Drawing.Point(88, 121)
        Me.txtTotaleNewAbb.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotaleNewAbb.MaxLength = 10
        Me.txtTotaleNewAbb.MaxNumber = 0L
        Me.txtTotaleNewAbb.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotaleNewAbb.MinNumber = 0L
        Me.txtTotaleNewAbb.mrAlignment = 0
        Me.txtTotaleNewAbb.mrAppearance = 0
        Me.txtTotaleNewAbb.mrBorderStyle = 1
        Me.txtTotaleNewAbb.mrTextType = 1
        Me.txtTotaleNewAbb.Name = "txtTotaleNewAbb"
        Me.txtTotaleNewAbb.NegativeAllowed = True
        Me.txtTotaleNewAbb.NumericEmptyIsNotZero = False
        Me.txtTotaleNewAbb.Range = False
        Me.txtTotaleNewAbb.RangeMax = 0R
        Me.txtTotaleNewAbb.RangeMin = 0R
        Me.txtTotaleNewAbb.ShortcutsEnabled = False
        Me.txtTotaleNewAbb.ShowCalendar = False
        Me.txtTotaleNewAbb.Size = New System.Drawing.Size(106, 22)
        Me.txtTotaleNewAbb.TabIndex = 205
        Me.txtTotaleNewAbb.TabStop = False
        Me.txtTotaleNewAbb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotaleNewAbb.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtTotaleNewAbb.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtTotaleNewAbb.ValidCharaters = ""
        Me.txtTotaleNewAbb.Value = New Date(2024, 7, 9, 17, 14, 56, 260)
        Me.txtTotaleNewAbb.WhatType = 1
        '
        'DTP_END_NEWABB
        '
        Me.DTP_END_NEWABB.AllowNegative = False
        Me.DTP_END_NEWABB.AutoTab = False
        Me.DTP_END_NEWABB.BorderColor = System.Drawing.Color.Black
        Me.DTP_END_NEWABB.BP = True
        Me.DTP_END_NEWABB.CMcopy = "&Copia"
        Me.DTP_END_NEWABB.CMcut = "&Taglia"
        Me.DTP_END_NEWABB.CMdel = "Cancella"
        Me.DTP_END_NEWABB.CMpaste = "Incolla"
        Me.DTP_END_NEWABB.CtlEnabled = True
        Me.DTP_END_NEWABB.DecimalPlaces = 0
        Me.DTP_END_NEWABB.DecimalSign = "."
        Me.DTP_END_NEWABB.ErrorBeep = True
        Me.DTP_END_NEWABB.Flash = False
        Me.DTP_END_NEWABB.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.DTP_END_NEWABB.IsTextToBeSelected = False
        Me.DTP_END_NEWABB.Location = New System.Drawing.Point(226, 53)
        Me.DTP_END_NEWABB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTP_END_NEWABB.MaxLength = 10
        Me.DTP_END_NEWABB.MaxNumber = 0L
        Me.DTP_END_NEWABB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_END_NEWABB.MinNumber = 0L
        Me.DTP_END_NEWABB.mrAlignment = 0
        Me.DTP_END_NEWABB.mrAppearance = 0
        Me.DTP_END_NEWABB.mrBorderStyle = 2
        Me.DTP_END_NEWABB.mrTextType = 2
        Me.DTP_END_NEWABB.Name = "DTP_END_NEWABB"
        Me.DTP_END_NEWABB.NegativeAllowed = False
        Me.DTP_END_NEWABB.NumericEmptyIsNotZero = False
        Me.DTP_END_NEWABB.Range = False
        Me.DTP_END_NEWABB.RangeMax = 0R
        Me.DTP_END_NEWABB.RangeMin = 0R
        Me.DTP_END_NEWABB.ShortcutsEnabled = False
        Me.DTP_END_NEWABB.ShowCalendar = True
        Me.DTP_END_NEWABB.Size = New System.Drawing.Size(95, 20)
        Me.DTP_END_NEWABB.TabIndex = 204
        Me.DTP_END_NEWABB.Text = "         /  /    "
        Me.DTP_END_NEWABB.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTP_END_NEWABB.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.DTP_END_NEWABB.ValidCharaters = ""
        Me.DTP_END_NEWABB.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_END_NEWABB.WhatType = 2
        '
        'DTP_INI_NEWABB
        '
        Me.DTP_INI_NEWABB.AllowNegative = False
        Me.DTP_INI_NEWABB.AutoTab = False
        Me.DTP_INI_NEWABB.BorderColor = System.Drawing.Color.Black
        Me.DTP_INI_NEWABB.BP = True
        Me.DTP_INI_NEWABB.CMcopy = "&Copia"
        Me.DTP_INI_NEWABB.CMcut = "&Taglia"
        Me.DTP_INI_NEWABB.CMdel = "Cancella"
        Me.DTP_INI_NEWABB.CMpaste = "Incolla"
        Me.DTP_INI_NEWABB.CtlEnabled = True
        Me.DTP_INI_NEWABB.DecimalPlaces = 0
        Me.DTP_INI_NEWABB.DecimalSign = "."
        Me.DTP_INI_NEWABB.ErrorBeep = True
        Me.DTP_INI_NEWABB.Flash = False
        Me.DTP_INI_NEWABB.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.DTP_INI_NEWABB.IsTextToBeSelected = False
        Me.DTP_INI_NEWABB.Location = New System.Drawing.Point(88, 53)
        Me.DTP_INI_NEWABB.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTP_INI_NEWABB.MaxLength = 10
        Me.DTP_INI_NEWABB.MaxNumber = 0L
        Me.DTP_INI_NEWABB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_INI_NEWABB.MinNumber = 0L
        Me.DTP_INI_NEWABB.mrAlignment = 0
        Me.DTP_INI_NEWABB.mrAppearance = 0
        Me.DTP_INI_NEWABB.mrBorderStyle = 2
        Me.DTP_INI_NEWABB.mrTextType = 2
        Me.DTP_INI_NEWABB.Name = "DTP_INI_NEWABB"
        Me.DTP_INI_NEWABB.NegativeAllowed = False
        Me.DTP_INI_NEWABB.NumericEmptyIsNotZero = False
        Me.DTP_INI_NEWABB.Range = False
        Me.DTP_INI_NEWABB.RangeMax = 0R
        Me.DTP_INI_NEWABB.RangeMin = 0R
        Me.DTP_INI_NEWABB.ShortcutsEnabled = False
        Me.DTP_INI_NEWABB.ShowCalendar = True
        Me.DTP_INI_NEWABB.Size = New System.Drawing.Size(95, 20)
        Me.DTP_INI_NEWABB.TabIndex = 203
        Me.DTP_INI_NEWABB.Text = "         /  /    "
        Me.DTP_INI_NEWABB.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTP_INI_NEWABB.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.DTP_INI_NEWABB.ValidCharaters = ""
        Me.DTP_INI_NEWABB.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_INI_NEWABB.WhatType = 2
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(189, 59)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(32, 13)
        Me.Label29.TabIndex = 14
        Me.Label29.Text = "a :"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbModPagamento
        '
        Me.cmbModPagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModPagamento.FormattingEnabled = True
        Me.cmbModPagamento.Location = New System.Drawing.Point(88, 86)
        Me.cmbModPagamento.MaxLength = 15
        Me.cmbModPagamento.Name = "cmbModPagamento"
        Me.cmbModPagamento.Size = New System.Drawing.Size(233, 21)
        Me.cmbModPagamento.TabIndex = 208
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(7, 91)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(79, 13)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Pagamento :"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gridAbbonamenti
        '
        Me.gridAbbonamenti.AllowUserToAddRows = False
        Me.gridAbbonamenti.AllowUserToDeleteRows = False
        Me.gridAbbonamenti.AllowUserToResizeColumns = False
        Me.gridAbbonamenti.AllowUserToResizeRows = False
        Me.gridAbbonamenti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridAbbonamenti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridAbbonamenti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridAbbonamenti.CausesValidation = False
        Me.gridAbbonamenti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridAbbonamenti.ClipSeparators = ""
        Me.gridAbbonamenti.ColSel = 0
        Me.gridAbbonamenti.ColumCount = 0
        Me.gridAbbonamenti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridAbbonamenti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridAbbonamenti.DecimalSeparator = "."
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(208, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridAbbonamenti.DefaultCellStyle = DataGridViewCellStyle3
        Me.gridAbbonamenti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridAbbonamenti.EnableHeadersVisualStyles = False
        Me.gridAbbonamenti.ExtendLastCol = False
        Me.gridAbbonamenti.FixedCols = 0
        Me.gridAbbonamenti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridAbbonamenti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridAbbonamenti.IsNewTable = False
        Me.gridAbbonamenti.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridAbbonamenti.LeftCol = 0
        Me.gridAbbonamenti.Location = New System.Drawing.Point(7, 8)
        Me.gridAbbonamenti.Name = "gridAbbonamenti"
        Me.gridAbbonamenti.NextCurrentCol = -1
        Me.gridAbbonamenti.NextCurrentRow = -1
        Me.gridAbbonamenti.OnEnterGoNextCol = True
        Me.gridAbbonamenti.Row = 0
        Me.gridAbbonamenti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAbbonamenti.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.gridAbbonamenti.RowHeadersVisible = False
        Me.gridAbbonamenti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridAbbonamenti.RowSel = 0
        Me.gridAbbonamenti.ScrollTrack = True
        Me.gridAbbonamenti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridAbbonamenti.SetGridStyle = 7
        Me.gridAbbonamenti.ShowCellToolTips = False
        Me.gridAbbonamenti.Size = New System.Drawing.Size(610, 237)
        Me.gridAbbonamenti.StandardTab = True
        Me.gridAbbonamenti.StopPaint = False
        Me.gridAbbonamenti.TabIndex = 222
        '
        'chkRecesso
        '
        Me.chkRecesso.AutoSize = True
        Me.chkRecesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecesso.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkRecesso.Location = New System.Drawing.Point(829, 66)
        Me.chkRecesso.Name = "chkRecesso"
        Me.chkRecesso.Size = New System.Drawing.Size(175, 17)
        Me.chkRecesso.TabIndex = 131
        Me.chkRecesso.Text = "Tessera con recesso non sarà invitata"
        Me.chkRecesso.UseVisualStyleBackColor = True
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
        Me.btnEliminaRecord.Location = New System.Drawing.Point(155, 473)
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
        Me.cmbTipologia.Location = New System.Drawing.Point(18, 141)
        Me.cmbTipologia.Name = "cmbTipologia"
        Me.cmbTipologia.Size = New System.Drawing.Size(232, 24)
        Me.cmbTipologia.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(15, 121)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(58, 13)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Tipologia"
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
        Me.btnAnnulla.Location = New System.Drawing.Point(20, 473)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(100, 25)
        Me.btnAnnulla.TabIndex = 108
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.TextShadow = System.Drawing.Color.Black
        Me.btnAnnulla.TextShadowShow = False
        '
        'DTP_FineIscrizione
        '
        Me.DTP_FineIscrizione.AllowNegative = False
        Me.DTP_FineIscrizione.AutoTab = False
        Me.DTP_FineIscrizione.BorderColor = System.Drawing.Color.Black
        Me.DTP_FineIscrizione.BP = True
        Me.DTP_FineIscrizione.CMcopy = "&Copia"
        Me.DTP_FineIscrizione.CMcut = "&Taglia"
        Me.DTP_FineIscrizione.CMdel = "Cancella"
        Me.DTP_FineIscrizione.CMpaste = "Incolla"
        Me.DTP_FineIscrizione.CtlEnabled = True
        Me.DTP_FineIscrizione.DecimalPlaces = 0
        Me.DTP_FineIscrizione.DecimalSign = "."
        Me.DTP_FineIscrizione.ErrorBeep = True
        Me.DTP_FineIscrizione.Flash = False
        Me.DTP_FineIscrizione.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.DTP_FineIscrizione.IsTextToBeSelected = False
        Me.DTP_FineIscrizione.Location = New System.Drawing.Point(850, 86)
        Me.DTP_FineIscrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTP_FineIscrizione.MaxLength = 10
        Me.DTP_FineIscrizione.MaxNumber = 0L
        Me.DTP_FineIscrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_FineIscrizione.MinNumber = 0L
        Me.DTP_FineIscrizione.mrAlignment = 0
        Me.DTP_FineIscrizione.mrAppearance = 0
        Me.DTP_FineIscrizione.mrBorderStyle = 2
        Me.DTP_FineIscrizione.mrTextType = 2
        Me.DTP_FineIscrizione.Name = "DTP_FineIscrizione"
        Me.DTP_FineIscrizione.NegativeAllowed = False
        Me.DTP_FineIscrizione.NumericEmptyIsNotZero = False
        Me.DTP_FineIscrizione.Range = False
        Me.DTP_FineIscrizione.RangeMax = 0R
        Me.DTP_FineIscrizione.RangeMin = 0R
        Me.DTP_FineIscrizione.ShortcutsEnabled = False
        Me.DTP_FineIscrizione.ShowCalendar = True
        Me.DTP_FineIscrizione.Size = New System.Drawing.Size(106, 22)
        Me.DTP_FineIscrizione.TabIndex = 16
        Me.DTP_FineIscrizione.Text = "         /  /    "
        Me.DTP_FineIscrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTP_FineIscrizione.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.DTP_FineIscrizione.ValidCharaters = ""
        Me.DTP_FineIscrizione.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_FineIscrizione.Visible = False
        Me.DTP_FineIscrizione.WhatType = 2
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
        Me.btnSalva.Location = New System.Drawing.Point(264, 473)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(90, 25)
        Me.btnSalva.TabIndex = 109
        Me.btnSalva.Text = "Aggiungi"
        Me.btnSalva.TextShadow = System.Drawing.Color.Black
        Me.btnSalva.TextShadowShow = False
        '
        'DTP_InizioIscrizione
        '
        Me.DTP_InizioIscrizione.AllowNegative = False
        Me.DTP_InizioIscrizione.AutoTab = False
        Me.DTP_InizioIscrizione.BorderColor = System.Drawing.Color.Black
        Me.DTP_InizioIscrizione.BP = True
        Me.DTP_InizioIscrizione.CMcopy = "&Copia"
        Me.DTP_InizioIscrizione.CMcut = "&Taglia"
        Me.DTP_InizioIscrizione.CMdel = "Cancella"
        Me.DTP_InizioIscrizione.CMpaste = "Incolla"
        Me.DTP_InizioIscrizione.CtlEnabled = True
        Me.DTP_InizioIscrizione.DecimalPlaces = 0
        Me.DTP_InizioIscrizione.DecimalSign = "."
        Me.DTP_InizioIscrizione.ErrorBeep = True
        Me.DTP_InizioIscrizione.Flash = False
        Me.DTP_InizioIscrizione.InputType = mrTextbox.mrTextbox._IType.DateType
        Me.DTP_InizioIscrizione.IsTextToBeSelected = False
        Me.DTP_InizioIscrizione.Location = New System.Drawing.Point(694, 86)
        Me.DTP_InizioIscrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.DTP_InizioIscrizione.MaxLength = 10
        Me.DTP_InizioIscrizione.MaxNumber = 0L
        Me.DTP_InizioIscrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_InizioIscrizione.MinNumber = 0L
        Me.DTP_InizioIscrizione.mrAlignment = 0
        Me.DTP_InizioIscrizione.mrAppearance = 0
        Me.DTP_InizioIscrizione.mrBorderStyle = 2
        Me.DTP_InizioIscrizione.mrTextType = 2
        Me.DTP_InizioIscrizione.Name = "DTP_InizioIscrizione"
        Me.DTP_InizioIscrizione.NegativeAllowed = False
        Me.DTP_InizioIscrizione.NumericEmptyIsNotZero = False
        Me.DTP_InizioIscrizione.Range = False
        Me.DTP_InizioIscrizione.RangeMax = 0R
        Me.DTP_InizioIscrizione.RangeMin = 0R
        Me.DTP_InizioIscrizione.ShortcutsEnabled = False
        Me.DTP_InizioIscrizione.ShowCalendar = True
        Me.DTP_InizioIscrizione.Size = New System.Drawing.Size(104, 22)
        Me.DTP_InizioIscrizione.TabIndex = 13
        Me.DTP_InizioIscrizione.Text = "         /  /    "
        Me.DTP_InizioIscrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.DTP_InizioIscrizione.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.DTP_InizioIscrizione.ValidCharaters = ""
        Me.DTP_InizioIscrizione.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DTP_InizioIscrizione.WhatType = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(691, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 13)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "CAP/Città"
        '
        'txtEmail
        '
        Me.txtEmail.AllowNegative = False
        Me.txtEmail.AutoTab = False
        Me.txtEmail.BorderColor = System.Drawing.Color.Silver
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.BP = False
        Me.txtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEmail.CMcopy = "&Copia"
        Me.txtEmail.CMcut = "&Taglia"
        Me.txtEmail.CMdel = "Cancella"
        Me.txtEmail.CMpaste = "Incolla"
        Me.txtEmail.CtlEnabled = True
        Me.txtEmail.DecimalPlaces = 0
        Me.txtEmail.DecimalSign = "."
        Me.txtEmail.ErrorBeep = False
        Me.txtEmail.Flash = False
        Me.txtEmail.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtEmail.IsTextToBeSelected = False
        Me.txtEmail.Location = New System.Drawing.Point(356, 85)
        Me.txtEmail.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.MaxNumber = 0L
        Me.txtEmail.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtEmail.MinNumber = 0L
        Me.txtEmail.mrAlignment = 0
        Me.txtEmail.mrAppearance = 0
        Me.txtEmail.mrBorderStyle = 1
        Me.txtEmail.mrTextType = 0
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.NegativeAllowed = False
        Me.txtEmail.NumericEmptyIsNotZero = False
        Me.txtEmail.Range = False
        Me.txtEmail.RangeMax = 0R
        Me.txtEmail.RangeMin = 0R
        Me.txtEmail.ShortcutsEnabled = False
        Me.txtEmail.ShowCalendar = False
        Me.txtEmail.Size = New System.Drawing.Size(310, 22)
        Me.txtEmail.TabIndex = 8
        Me.txtEmail.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtEmail.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtEmail.ValidCharaters = ""
        Me.txtEmail.Value = New Date(2024, 7, 9, 17, 14, 56, 345)
        Me.txtEmail.WhatType = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(353, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Email"
        '
        'txtTelefono
        '
        Me.txtTelefono.AllowNegative = False
        Me.txtTelefono.AutoTab = False
        Me.txtTelefono.BorderColor = System.Drawing.Color.Silver
        Me.txtTelefono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTelefono.BP = False
        Me.txtTelefono.CMcopy = "&Copia"
        Me.txtTelefono.CMcut = "&Taglia"
        Me.txtTelefono.CMdel = "Cancella"
        Me.txtTelefono.CMpaste = "Incolla"
        Me.txtTelefono.CtlEnabled = True
        Me.txtTelefono.DecimalPlaces = 0
        Me.txtTelefono.DecimalSign = "."
        Me.txtTelefono.ErrorBeep = False
        Me.txtTelefono.Flash = False
        Me.txtTelefono.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtTelefono.IsTextToBeSelected = False
        Me.txtTelefono.Location = New System.Drawing.Point(18, 85)
        Me.txtTelefono.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTelefono.MaxLength = 15
        Me.txtTelefono.MaxNumber = 0L
        Me.txtTelefono.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTelefono.MinNumber = 0L
        Me.txtTelefono.mrAlignment = 0
        Me.txtTelefono.mrAppearance = 0
        Me.txtTelefono.mrBorderStyle = 1
        Me.txtTelefono.mrTextType = 0
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.NegativeAllowed = False
        Me.txtTelefono.NumericEmptyIsNotZero = False
        Me.txtTelefono.Range = False
        Me.txtTelefono.RangeMax = 0R
        Me.txtTelefono.RangeMin = 0R
        Me.txtTelefono.ShortcutsEnabled = False
        Me.txtTelefono.ShowCalendar = False
        Me.txtTelefono.Size = New System.Drawing.Size(198, 22)
        Me.txtTelefono.TabIndex = 7
        Me.txtTelefono.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtTelefono.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtTelefono.ValidCharaters = ""
        Me.txtTelefono.Value = New Date(2024, 7, 9, 17, 14, 56, 354)
        Me.txtTelefono.WhatType = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(15, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Telefono"
        '
        'txtCodiceFiscale
        '
        Me.txtCodiceFiscale.AllowNegative = False
        Me.txtCodiceFiscale.AutoTab = False
        Me.txtCodiceFiscale.BorderColor = System.Drawing.Color.Silver
        Me.txtCodiceFiscale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodiceFiscale.BP = False
        Me.txtCodiceFiscale.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodiceFiscale.CMcopy = "&Copia"
        Me.txtCodiceFiscale.CMcut = "&Taglia"
        Me.txtCodiceFiscale.CMdel = "Cancella"
        Me.txtCodiceFiscale.CMpaste = "Incolla"
        Me.txtCodiceFiscale.CtlEnabled = True
        Me.txtCodiceFiscale.DecimalPlaces = 0
        Me.txtCodiceFiscale.DecimalSign = "."
        Me.txtCodiceFiscale.ErrorBeep = False
        Me.txtCodiceFiscale.Flash = False
        Me.txtCodiceFiscale.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCodiceFiscale.IsTextToBeSelected = False
        Me.txtCodiceFiscale.Location = New System.Drawing.Point(694, 31)
        Me.txtCodiceFiscale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceFiscale.MaxLength = 16
        Me.txtCodiceFiscale.MaxNumber = 0L
        Me.txtCodiceFiscale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodiceFiscale.MinNumber = 0L
        Me.txtCodiceFiscale.mrAlignment = 0
        Me.txtCodiceFiscale.mrAppearance = 0
        Me.txtCodiceFiscale.mrBorderStyle = 1
        Me.txtCodiceFiscale.mrTextType = 0
        Me.txtCodiceFiscale.Name = "txtCodiceFiscale"
        Me.txtCodiceFiscale.NegativeAllowed = False
        Me.txtCodiceFiscale.NumericEmptyIsNotZero = False
        Me.txtCodiceFiscale.Range = False
        Me.txtCodiceFiscale.RangeMax = 0R
        Me.txtCodiceFiscale.RangeMin = 0R
        Me.txtCodiceFiscale.ShortcutsEnabled = False
        Me.txtCodiceFiscale.ShowCalendar = False
        Me.txtCodiceFiscale.Size = New System.Drawing.Size(198, 22)
        Me.txtCodiceFiscale.TabIndex = 4
        Me.txtCodiceFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtCodiceFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtCodiceFiscale.ValidCharaters = ""
        Me.txtCodiceFiscale.Value = New Date(2024, 7, 9, 17, 14, 56, 362)
        Me.txtCodiceFiscale.WhatType = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(353, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Nome"
        '
        'txtNome
        '
        Me.txtNome.AllowNegative = False
        Me.txtNome.AutoTab = False
        Me.txtNome.BorderColor = System.Drawing.Color.Silver
        Me.txtNome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNome.BP = False
        Me.txtNome.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNome.CMcopy = "&Copia"
        Me.txtNome.CMcut = "&Taglia"
        Me.txtNome.CMdel = "Cancella"
        Me.txtNome.CMpaste = "Incolla"
        Me.txtNome.CtlEnabled = True
        Me.txtNome.DecimalPlaces = 0
        Me.txtNome.DecimalSign = "."
        Me.txtNome.ErrorBeep = False
        Me.txtNome.Flash = False
        Me.txtNome.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtNome.IsTextToBeSelected = False
        Me.txtNome.Location = New System.Drawing.Point(356, 31)
        Me.txtNome.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNome.MaxLength = 50
        Me.txtNome.MaxNumber = 0L
        Me.txtNome.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNome.MinNumber = 0L
        Me.txtNome.mrAlignment = 0
        Me.txtNome.mrAppearance = 0
        Me.txtNome.mrBorderStyle = 1
        Me.txtNome.mrTextType = 0
        Me.txtNome.Name = "txtNome"
        Me.txtNome.NegativeAllowed = False
        Me.txtNome.NumericEmptyIsNotZero = False
        Me.txtNome.Range = False
        Me.txtNome.RangeMax = 0R
        Me.txtNome.RangeMin = 0R
        Me.txtNome.ShortcutsEnabled = False
        Me.txtNome.ShowCalendar = False
        Me.txtNome.Size = New System.Drawing.Size(310, 22)
        Me.txtNome.TabIndex = 3
        Me.txtNome.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtNome.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtNome.ValidCharaters = ""
        Me.txtNome.Value = New Date(2024, 7, 9, 17, 14, 56, 374)
        Me.txtNome.WhatType = 0
        '
        'txtCognome
        '
        Me.txtCognome.AllowNegative = False
        Me.txtCognome.AutoTab = False
        Me.txtCognome.BorderColor = System.Drawing.Color.Silver
        Me.txtCognome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCognome.BP = False
        Me.txtCognome.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCognome.CMcopy = "&Copia"
        Me.txtCognome.CMcut = "&Taglia"
        Me.txtCognome.CMdel = "Cancella"
        Me.txtCognome.CMpaste = "Incolla"
        Me.txtCognome.CtlEnabled = True
        Me.txtCognome.DecimalPlaces = 0
        Me.txtCognome.DecimalSign = "."
        Me.txtCognome.ErrorBeep = False
        Me.txtCognome.Flash = False
        Me.txtCognome.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCognome.IsTextToBeSelected = False
        Me.txtCognome.Location = New System.Drawing.Point(18, 31)
        Me.txtCognome.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCognome.MaxLength = 50
        Me.txtCognome.MaxNumber = 0L
        Me.txtCognome.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCognome.MinNumber = 0L
        Me.txtCognome.mrAlignment = 0
        Me.txtCognome.mrAppearance = 0
        Me.txtCognome.mrBorderStyle = 1
        Me.txtCognome.mrTextType = 0
        Me.txtCognome.Name = "txtCognome"
        Me.txtCognome.NegativeAllowed = False
        Me.txtCognome.NumericEmptyIsNotZero = False
        Me.txtCognome.Range = False
        Me.txtCognome.RangeMax = 0R
        Me.txtCognome.RangeMin = 0R
        Me.txtCognome.ShortcutsEnabled = False
        Me.txtCognome.ShowCalendar = False
        Me.txtCognome.Size = New System.Drawing.Size(310, 22)
        Me.txtCognome.TabIndex = 2
        Me.txtCognome.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtCognome.TriPosition = mrTextbox.mrTextbox._TriPos.RightTop
        Me.txtCognome.ValidCharaters = ""
        Me.txtCognome.Value = New Date(2024, 7, 9, 17, 14, 56, 380)
        Me.txtCognome.WhatType = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(15, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Cognome"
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
        Me.cmdCercaCF.Location = New System.Drawing.Point(899, 31)
        Me.cmdCercaCF.Name = "cmdCercaCF"
        Me.cmdCercaCF.Size = New System.Drawing.Size(27, 22)
        Me.cmdCercaCF.TabIndex = 5
        Me.cmdCercaCF.TabStop = False
        Me.cmdCercaCF.Text = ""
        Me.cmdCercaCF.TextShadow = System.Drawing.Color.Black
        Me.cmdCercaCF.TextShadowShow = False
        Me.cmdCercaCF.Visible = False
        '
        'frm_ETS_Sponsor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(1025, 554)
        Me.Controls.Add(Me.TabControlMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_ETS_Sponsor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Soci"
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
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageDocu.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPageNote.ResumeLayout(False)
        Me.TabPageNote.PerformLayout()
        Me.TabPageAbbona.ResumeLayout(False)
        Me.GB_NewAbb.ResumeLayout(False)
        Me.GB_NewAbb.PerformLayout()
        CType(Me.gridAbbonamenti, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbMaschio As System.Windows.Forms.RadioButton
    Friend WithEvents RBFemmina As System.Windows.Forms.RadioButton
    Friend WithEvents txtPOB As mrTextbox.mrTextbox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSOB As mrTextbox.mrTextbox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCOB As mrTextbox.mrTextbox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDOB As mrTextbox.mrTextbox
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
    Friend WithEvents TabPageAbbona As System.Windows.Forms.TabPage
    Friend WithEvents GB_NewAbb As System.Windows.Forms.GroupBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtSingolaRataNewAbb As mrTextbox.mrTextbox
    Friend WithEvents btnSalvaAbbonamento As CButtonLib.CButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtNoteNewAbb As mrTextbox.mrTextbox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmbListaAbbonamenti As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtTotaleNewAbb As mrTextbox.mrTextbox
    Friend WithEvents DTP_END_NEWABB As mrTextbox.mrTextbox
    Friend WithEvents DTP_INI_NEWABB As mrTextbox.mrTextbox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmbModPagamento As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents chkRecesso As System.Windows.Forms.CheckBox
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
    Friend WithEvents cmdCercaCF As CButtonLib.CButton
End Class
End Namespace
