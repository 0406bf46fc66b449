Namespace OrderImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.SSTab = New System.Windows.Forms.TabControl
        Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage
        Me.Frame1 = New System.Windows.Forms.Panel
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me.chkAllClienti = New System.Windows.Forms.CheckBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.chkForzaAggProdotti = New System.Windows.Forms.CheckBox
        Me.txtCodIVADefault = New mrTextbox.mrTextbox
        Me.txtDeskDefault = New mrTextbox.mrTextbox
        Me.txtCodCostoArticoli = New mrTextbox.mrTextbox
        Me.txtDeskCodCostoArticoli = New mrTextbox.mrTextbox
        Me.txtCodRicavoDefault = New mrTextbox.mrTextbox
        Me._Label8_4 = New System.Windows.Forms.Label
        Me.lblDefault = New System.Windows.Forms.Label
        Me.lblCodIVADefault = New System.Windows.Forms.Label
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me.OptMAGENTO = New System.Windows.Forms.RadioButton
        Me.OptPRESTASHOP = New System.Windows.Forms.RadioButton
        Me.cmdRegistra = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.OptDeskSintetica = New System.Windows.Forms.RadioButton
        Me.OptDeskCompleta = New System.Windows.Forms.RadioButton
        Me.txtURLZIP = New mrTextbox.mrTextbox
        Me.ZipPasswordBox = New mrTextbox.mrTextbox
        Me.PhpUrlBox = New mrTextbox.mrTextbox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me._SSTab_TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame5 = New System.Windows.Forms.Panel
        Me.flexClienti = New UC_FLEXGRID.UC_DataGridView
        Me._SSTab_TabPage2 = New System.Windows.Forms.TabPage
        Me.Frame4 = New System.Windows.Forms.Panel
        Me.flexOrdini = New UC_FLEXGRID.UC_DataGridView
        Me._SSTab_TabPage3 = New System.Windows.Forms.TabPage
        Me.flexProdotti = New UC_FLEXGRID.UC_DataGridView
        Me.frameHead = New System.Windows.Forms.GroupBox
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me.cmdExecutePhp = New System.Windows.Forms.Button
        Me.cmdConfigurazione = New System.Windows.Forms.Button
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.chkImportaClienti = New System.Windows.Forms.CheckBox
        Me.chkImportaProdotti = New System.Windows.Forms.CheckBox
        Me.chkNoCodFisc = New System.Windows.Forms.CheckBox
        Me.cmdImporta = New System.Windows.Forms.Button
        Me.txtDataFiltro1 = New mrTextbox.mrTextbox
        Me.txtDataFiltro2 = New mrTextbox.mrTextbox
        Me.lblTitolo2 = New System.Windows.Forms.Label
        Me.lblTitolo1 = New System.Windows.Forms.Label
        Me.lblTitoloTemporale = New System.Windows.Forms.Label
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.cmdDownload = New System.Windows.Forms.Button
        Me.FrameImporta = New System.Windows.Forms.GroupBox
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.labeltop = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.flexTmp = New UC_FLEXGRID.UC_DataGridView
        Me.flexTmp2 = New UC_FLEXGRID.UC_DataGridView
        Me.txtLastOrder = New mrTextbox.mrTextbox
        Me.LabelDestination = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMastroPredefinito = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me._components)
        Me.SSTab.SuspendLayout()
        Me._SSTab_TabPage0.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab_TabPage1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.flexClienti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab_TabPage2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.flexOrdini, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab_TabPage3.SuspendLayout()
        CType(Me.flexProdotti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameHead.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.FrameImporta.SuspendLayout()
        CType(Me.flexTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexTmp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me._SSTab_TabPage0)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage1)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage2)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage3)
        Me.SSTab.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab.ItemSize = New System.Drawing.Size(42, 26)
        Me.SSTab.Location = New System.Drawing.Point(0, 219)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.Size = New System.Drawing.Size(860, 353)
        Me.SSTab.TabIndex = 1
        Me.SSTab.Visible = False
        '
        '_SSTab_TabPage0
        '
        Me._SSTab_TabPage0.Controls.Add(Me.Frame1)
        Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage0.Name = "_SSTab_TabPage0"
        Me._SSTab_TabPage0.Size = New System.Drawing.Size(852, 319)
        Me._SSTab_TabPage0.TabIndex = 0
        Me._SSTab_TabPage0.Text = "Configurazione"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 1)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(853, 321)
        Me.Frame1.TabIndex = 4
        Me.Frame1.Text = "Frame1"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Frame11)
        Me.Frame3.Controls.Add(Me.Command1)
        Me.Frame3.Controls.Add(Me.Frame6)
        Me.Frame3.Controls.Add(Me.Frame9)
        Me.Frame3.Controls.Add(Me.cmdRegistra)
        Me.Frame3.Controls.Add(Me.Frame2)
        Me.Frame3.Controls.Add(Me.txtURLZIP)
        Me.Frame3.Controls.Add(Me.ZipPasswordBox)
        Me.Frame3.Controls.Add(Me.PhpUrlBox)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(0, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(853, 321)
        Me.Frame3.TabIndex = 13
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Configurazione esterno Moduli PHP"
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me.chkAllClienti)
        Me.Frame11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(440, 120)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(241, 57)
        Me.Frame11.TabIndex = 56
        Me.Frame11.TabStop = False
        '
        'chkAllClienti
        '
        Me.chkAllClienti.BackColor = System.Drawing.SystemColors.Control
        Me.chkAllClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllClienti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAllClienti.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllClienti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAllClienti.Location = New System.Drawing.Point(8, 12)
        Me.chkAllClienti.Name = "chkAllClienti"
        Me.chkAllClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllClienti.Size = New System.Drawing.Size(216, 21)
        Me.chkAllClienti.TabIndex = 57
        Me.chkAllClienti.Text = "Carica Tutti i Clienti in console"
        Me.chkAllClienti.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(232, 288)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(25, 17)
        Me.Command1.TabIndex = 55
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.chkForzaAggProdotti)
        Me.Frame6.Controls.Add(Me.txtCodIVADefault)
        Me.Frame6.Controls.Add(Me.txtDeskDefault)
        Me.Frame6.Controls.Add(Me.txtCodCostoArticoli)
        Me.Frame6.Controls.Add(Me.txtDeskCodCostoArticoli)
        Me.Frame6.Controls.Add(Me.txtCodRicavoDefault)
        Me.Frame6.Controls.Add(Me._Label8_4)
        Me.Frame6.Controls.Add(Me.lblDefault)
        Me.Frame6.Controls.Add(Me.lblCodIVADefault)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(232, 176)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(449, 113)
        Me.Frame6.TabIndex = 23
        Me.Frame6.TabStop = False
        '
        'chkForzaAggProdotti
        '
        Me.chkForzaAggProdotti.BackColor = System.Drawing.SystemColors.Control
        Me.chkForzaAggProdotti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkForzaAggProdotti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkForzaAggProdotti.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkForzaAggProdotti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkForzaAggProdotti.Location = New System.Drawing.Point(136, 84)
        Me.chkForzaAggProdotti.Name = "chkForzaAggProdotti"
        Me.chkForzaAggProdotti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkForzaAggProdotti.Size = New System.Drawing.Size(265, 22)
        Me.chkForzaAggProdotti.TabIndex = 27
        Me.chkForzaAggProdotti.Text = "Forza aggiornamento Prodotti da Magento"
        Me.chkForzaAggProdotti.UseVisualStyleBackColor = False
        '
        'txtCodIVADefault
        '
        Me.txtCodIVADefault.AllowEmptyDateTextValue = False
        Me.txtCodIVADefault.AllowNegative = False
        Me.txtCodIVADefault.AutoTab = True
        Me.txtCodIVADefault.BorderColor = System.Drawing.Color.Black
        Me.txtCodIVADefault.BP = False
        Me.txtCodIVADefault.CMcopy = "&Copia"
        Me.txtCodIVADefault.CMcut = "Ta&glia"
        Me.txtCodIVADefault.CMdel = "&Elimina"
        Me.txtCodIVADefault.CMpaste = "&Incolla"
        Me.txtCodIVADefault.CtlEnabled = True
        Me.txtCodIVADefault.DecimalPlaces = 0
        Me.txtCodIVADefault.DecimalSign = "."
        Me.txtCodIVADefault.ErrorBeep = False
        Me.txtCodIVADefault.Flash = False
        Me.txtCodIVADefault.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtCodIVADefault.IsTextToBeSelected = False
        Me.txtCodIVADefault.Location = New System.Drawing.Point(136, 8)
        Me.txtCodIVADefault.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVADefault.MaxLength = 50
        Me.txtCodIVADefault.MaxNumber = CType(0, Long)
        Me.txtCodIVADefault.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVADefault.MinNumber = CType(0, Long)
        Me.txtCodIVADefault.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtCodIVADefault.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtCodIVADefault.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtCodIVADefault.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtCodIVADefault.Name = "txtCodIVADefault"
        Me.txtCodIVADefault.NegativeAllowed = False
        Me.txtCodIVADefault.NumericEmptyIsNotZero = False
        Me.txtCodIVADefault.Range = False
        Me.txtCodIVADefault.RangeMax = 0.0R
        Me.txtCodIVADefault.RangeMin = 0.0R
        Me.txtCodIVADefault.ShortcutsEnabled = False
        Me.txtCodIVADefault.ShowCalendar = False
        Me.txtCodIVADefault.Size = New System.Drawing.Size(57, 22)
        Me.txtCodIVADefault.TabIndex = 24
        Me.txtCodIVADefault.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtCodIVADefault.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtCodIVADefault.ValidCharaters = ""
        Me.txtCodIVADefault.Value = New Date(2024, 9, 4, 11, 2, 17, 404)
        Me.txtCodIVADefault.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'txtDeskDefault
        '
        Me.txtDeskDefault.AllowEmptyDateTextValue = False
        Me.txtDeskDefault.AllowNegative = False
        Me.txtDeskDefault.AutoTab = True
        Me.txtDeskDefault.BorderColor = System.Drawing.Color.Black
        Me.txtDeskDefault.BP = False
        Me.txtDeskDefault.CMcopy = "&Copia"
        Me.txtDeskDefault.CMcut = "Ta&glia"
        Me.txtDeskDefault.CMdel = "&Elimina"
        Me.txtDeskDefault.CMpaste = "&Incolla"
        Me.txtDeskDefault.CtlEnabled = True
        Me.txtDeskDefault.DecimalPlaces = 0
        Me.txtDeskDefault.DecimalSign = "."
        Me.txtDeskDefault.ErrorBeep = False
        Me.txtDeskDefault.Flash = False
        Me.txtDeskDefault.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtDeskDefault.IsTextToBeSelected = False
        Me.txtDeskDefault.Location = New System.Drawing.Point(192, 31)
        Me.txtDeskDefault.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskDefault.MaxLength = 50
        Me.txtDeskDefault.MaxNumber = CType(0, Long)
        Me.txtDeskDefault.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskDefault.MinNumber = CType(0, Long)
        Me.txtDeskDefault.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtDeskDefault.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtDeskDefault.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtDeskDefault.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtDeskDefault.Name = "txtDeskDefault"
        Me.txtDeskDefault.NegativeAllowed = False
        Me.txtDeskDefault.NumericEmptyIsNotZero = False
        Me.txtDeskDefault.Range = False
        Me.txtDeskDefault.RangeMax = 0.0R
        Me.txtDeskDefault.RangeMin = 0.0R
        Me.txtDeskDefault.ShortcutsEnabled = False
        Me.txtDeskDefault.ShowCalendar = False
        Me.txtDeskDefault.Size = New System.Drawing.Size(250, 22)
        Me.txtDeskDefault.TabIndex = 32
        Me.txtDeskDefault.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtDeskDefault.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtDeskDefault.ValidCharaters = ""
        Me.txtDeskDefault.Value = New Date(2024, 9, 4, 11, 2, 17, 423)
        Me.txtDeskDefault.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'txtCodCostoArticoli
        '
        Me.txtCodCostoArticoli.AllowEmptyDateTextValue = False
        Me.txtCodCostoArticoli.AllowNegative = False
        Me.txtCodCostoArticoli.AutoTab = True
        Me.txtCodCostoArticoli.BorderColor = System.Drawing.Color.Black
        Me.txtCodCostoArticoli.BP = False
        Me.txtCodCostoArticoli.CMcopy = "&Copia"
        Me.txtCodCostoArticoli.CMcut = "Ta&glia"
        Me.txtCodCostoArticoli.CMdel = "&Elimina"
        Me.txtCodCostoArticoli.CMpaste = "&Incolla"
        Me.txtCodCostoArticoli.CtlEnabled = True
        Me.txtCodCostoArticoli.DecimalPlaces = 0
        Me.txtCodCostoArticoli.DecimalSign = "."
        Me.txtCodCostoArticoli.ErrorBeep = False
        Me.txtCodCostoArticoli.Flash = False
        Me.txtCodCostoArticoli.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtCodCostoArticoli.IsTextToBeSelected = False
        Me.txtCodCostoArticoli.Location = New System.Drawing.Point(136, 58)
        Me.txtCodCostoArticoli.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCostoArticoli.MaxLength = 50
        Me.txtCodCostoArticoli.MaxNumber = CType(0, Long)
        Me.txtCodCostoArticoli.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCostoArticoli.MinNumber = CType(0, Long)
        Me.txtCodCostoArticoli.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtCodCostoArticoli.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtCodCostoArticoli.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtCodCostoArticoli.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtCodCostoArticoli.Name = "txtCodCostoArticoli"
        Me.txtCodCostoArticoli.NegativeAllowed = False
        Me.txtCodCostoArticoli.NumericEmptyIsNotZero = False
        Me.txtCodCostoArticoli.Range = False
        Me.txtCodCostoArticoli.RangeMax = 0.0R
        Me.txtCodCostoArticoli.RangeMin = 0.0R
        Me.txtCodCostoArticoli.ShortcutsEnabled = False
        Me.txtCodCostoArticoli.ShowCalendar = False
        Me.txtCodCostoArticoli.Size = New System.Drawing.Size(57, 22)
        Me.txtCodCostoArticoli.TabIndex = 26
        Me.txtCodCostoArticoli.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtCodCostoArticoli.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtCodCostoArticoli.ValidCharaters = ""
        Me.txtCodCostoArticoli.Value = New Date(2024, 9, 4, 11, 2, 17, 427)
        Me.txtCodCostoArticoli.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'txtDeskCodCostoArticoli
        '
        Me.txtDeskCodCostoArticoli.AllowEmptyDateTextValue = False
        Me.txtDeskCodCostoArticoli.AllowNegative = False
        Me.txtDeskCodCostoArticoli.AutoTab = True
        Me.txtDeskCodCostoArticoli.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCodCostoArticoli.BP = False
        Me.txtDeskCodCostoArticoli.CMcopy = "&Copia"
        Me.txtDeskCodCostoArticoli.CMcut = "Ta&glia"
        Me.txtDeskCodCostoArticoli.CMdel = "&Elimina"
        Me.txtDeskCodCostoArticoli.CMpaste = "&Incolla"
        Me.txtDeskCodCostoArticoli.CtlEnabled = True
        Me.txtDeskCodCostoArticoli.DecimalPlaces = 0
        Me.txtDeskCodCostoArticoli.DecimalSign = "."
        Me.txtDeskCodCostoArticoli.ErrorBeep = False
        Me.txtDeskCodCostoArticoli.Flash = False
        Me.txtDeskCodCostoArticoli.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtDeskCodCostoArticoli.IsTextToBeSelected = False
        Me.txtDeskCodCostoArticoli.Location = New System.Drawing.Point(192, 58)
        Me.txtDeskCodCostoArticoli.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCodCostoArticoli.MaxLength = 50
        Me.txtDeskCodCostoArticoli.MaxNumber = CType(0, Long)
        Me.txtDeskCodCostoArticoli.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCodCostoArticoli.MinNumber = CType(0, Long)
        Me.txtDeskCodCostoArticoli.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtDeskCodCostoArticoli.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtDeskCodCostoArticoli.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtDeskCodCostoArticoli.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtDeskCodCostoArticoli.Name = "txtDeskCodCostoArticoli"
        Me.txtDeskCodCostoArticoli.NegativeAllowed = False
        Me.txtDeskCodCostoArticoli.NumericEmptyIsNotZero = False
        Me.txtDeskCodCostoArticoli.Range = False
        Me.txtDeskCodCostoArticoli.RangeMax = 0.0R
        Me.txtDeskCodCostoArticoli.RangeMin = 0.0R
        Me.txtDeskCodCostoArticoli.ShortcutsEnabled = False
        Me.txtDeskCodCostoArticoli.ShowCalendar = False
        Me.txtDeskCodCostoArticoli.Size = New System.Drawing.Size(250, 22)
        Me.txtDeskCodCostoArticoli.TabIndex = 51
        Me.txtDeskCodCostoArticoli.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtDeskCodCostoArticoli.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtDeskCodCostoArticoli.ValidCharaters = ""
        Me.txtDeskCodCostoArticoli.Value = New Date(2024, 9, 4, 11, 2, 17, 433)
        Me.txtDeskCodCostoArticoli.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'txtCodRicavoDefault
        '
        Me.txtCodRicavoDefault.AllowEmptyDateTextValue = False
        Me.txtCodRicavoDefault.AllowNegative = False
        Me.txtCodRicavoDefault.AutoTab = True
        Me.txtCodRicavoDefault.BorderColor = System.Drawing.Color.Black
        Me.txtCodRicavoDefault.BP = False
        Me.txtCodRicavoDefault.CMcopy = "&Copia"
        Me.txtCodRicavoDefault.CMcut = "Ta&glia"
        Me.txtCodRicavoDefault.CMdel = "&Elimina"
        Me.txtCodRicavoDefault.CMpaste = "&Incolla"
        Me.txtCodRicavoDefault.CtlEnabled = True
        Me.txtCodRicavoDefault.DecimalPlaces = 0
        Me.txtCodRicavoDefault.DecimalSign = "."
        Me.txtCodRicavoDefault.ErrorBeep = False
        Me.txtCodRicavoDefault.Flash = False
        Me.txtCodRicavoDefault.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtCodRicavoDefault.IsTextToBeSelected = False
        Me.txtCodRicavoDefault.Location = New System.Drawing.Point(136, 31)
        Me.txtCodRicavoDefault.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodRicavoDefault.MaxLength = 50
        Me.txtCodRicavoDefault.MaxNumber = CType(0, Long)
        Me.txtCodRicavoDefault.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodRicavoDefault.MinNumber = CType(0, Long)
        Me.txtCodRicavoDefault.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtCodRicavoDefault.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtCodRicavoDefault.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtCodRicavoDefault.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtCodRicavoDefault.Name = "txtCodRicavoDefault"
        Me.txtCodRicavoDefault.NegativeAllowed = False
        Me.txtCodRicavoDefault.NumericEmptyIsNotZero = False
        Me.txtCodRicavoDefault.Range = False
        Me.txtCodRicavoDefault.RangeMax = 0.0R
        Me.txtCodRicavoDefault.RangeMin = 0.0R
        Me.txtCodRicavoDefault.ShortcutsEnabled = False
        Me.txtCodRicavoDefault.ShowCalendar = False
        Me.txtCodRicavoDefault.Size = New System.Drawing.Size(57, 22)
        Me.txtCodRicavoDefault.TabIndex = 25
        Me.txtCodRicavoDefault.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtCodRicavoDefault.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtCodRicavoDefault.ValidCharaters = ""
        Me.txtCodRicavoDefault.Value = New Date(2024, 9, 4, 11, 2, 17, 435)
        Me.txtCodRicavoDefault.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        '_Label8_4
        '
        Me._Label8_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label8_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_4.ForeColor = System.Drawing.Color.Black
        Me.Label8.SetIndex(Me._Label8_4, CType(4, Short))
        Me._Label8_4.Location = New System.Drawing.Point(5, 63)
        Me._Label8_4.Name = "_Label8_4"
        Me._Label8_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_4.Size = New System.Drawing.Size(129, 17)
        Me._Label8_4.TabIndex = 52
        Me._Label8_4.Text = "Deskt Code Costo:"
        Me._Label8_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDefault
        '
        Me.lblDefault.BackColor = System.Drawing.SystemColors.Control
        Me.lblDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDefault.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefault.Location = New System.Drawing.Point(5, 37)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDefault.Size = New System.Drawing.Size(129, 15)
        Me.lblDefault.TabIndex = 34
        Me.lblDefault.Text = "Codice Ricavo Default:"
        Me.lblDefault.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCodIVADefault
        '
        Me.lblCodIVADefault.BackColor = System.Drawing.SystemColors.Control
        Me.lblCodIVADefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCodIVADefault.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodIVADefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodIVADefault.Location = New System.Drawing.Point(8, 13)
        Me.lblCodIVADefault.Name = "lblCodIVADefault"
        Me.lblCodIVADefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCodIVADefault.Size = New System.Drawing.Size(127, 17)
        Me.lblCodIVADefault.TabIndex = 33
        Me.lblCodIVADefault.Text = "Codice IVA Default:"
        Me.lblCodIVADefault.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.OptMAGENTO)
        Me.Frame9.Controls.Add(Me.OptPRESTASHOP)
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(232, 120)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(193, 57)
        Me.Frame9.TabIndex = 17
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "Connettore:"
        '
        'OptMAGENTO
        '
        Me.OptMAGENTO.BackColor = System.Drawing.SystemColors.Control
        Me.OptMAGENTO.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptMAGENTO.Enabled = False
        Me.OptMAGENTO.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMAGENTO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptMAGENTO.Location = New System.Drawing.Point(8, 37)
        Me.OptMAGENTO.Name = "OptMAGENTO"
        Me.OptMAGENTO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptMAGENTO.Size = New System.Drawing.Size(182, 18)
        Me.OptMAGENTO.TabIndex = 19
        Me.OptMAGENTO.TabStop = True
        Me.OptMAGENTO.Text = "Magento"
        Me.OptMAGENTO.UseVisualStyleBackColor = False
        '
        'OptPRESTASHOP
        '
        Me.OptPRESTASHOP.BackColor = System.Drawing.SystemColors.Control
        Me.OptPRESTASHOP.Checked = True
        Me.OptPRESTASHOP.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptPRESTASHOP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptPRESTASHOP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptPRESTASHOP.Location = New System.Drawing.Point(8, 16)
        Me.OptPRESTASHOP.Name = "OptPRESTASHOP"
        Me.OptPRESTASHOP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptPRESTASHOP.Size = New System.Drawing.Size(182, 17)
        Me.OptPRESTASHOP.TabIndex = 18
        Me.OptPRESTASHOP.TabStop = True
        Me.OptPRESTASHOP.Text = "Prestashop"
        Me.OptPRESTASHOP.UseVisualStyleBackColor = False
        '
        'cmdRegistra
        '
        Me.cmdRegistra.BackColor = System.Drawing.Color.White
        Me.cmdRegistra.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistra.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRegistra.Image = CType(resources.GetObject("cmdRegistra.Image"), System.Drawing.Image)
        Me.cmdRegistra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistra.Location = New System.Drawing.Point(705, 232)
        Me.cmdRegistra.Name = "cmdRegistra"
        Me.cmdRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistra.Size = New System.Drawing.Size(127, 57)
        Me.cmdRegistra.TabIndex = 31
        Me.cmdRegistra.Text = "Salva Configurazione"
        Me.cmdRegistra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRegistra.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.OptDeskSintetica)
        Me.Frame2.Controls.Add(Me.OptDeskCompleta)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 176)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(217, 113)
        Me.Frame2.TabIndex = 20
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Scaricamento desktop"
        '
        'OptDeskSintetica
        '
        Me.OptDeskSintetica.BackColor = System.Drawing.SystemColors.Control
        Me.OptDeskSintetica.Checked = True
        Me.OptDeskSintetica.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptDeskSintetica.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptDeskSintetica.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptDeskSintetica.Location = New System.Drawing.Point(8, 24)
        Me.OptDeskSintetica.Name = "OptDeskSintetica"
        Me.OptDeskSintetica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptDeskSintetica.Size = New System.Drawing.Size(201, 22)
        Me.OptDeskSintetica.TabIndex = 21
        Me.OptDeskSintetica.TabStop = True
        Me.OptDeskSintetica.Text = "con singolo Articolo fittizio"
        Me.OptDeskSintetica.UseVisualStyleBackColor = False
        '
        'OptDeskCompleta
        '
        Me.OptDeskCompleta.BackColor = System.Drawing.SystemColors.Control
        Me.OptDeskCompleta.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptDeskCompleta.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptDeskCompleta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptDeskCompleta.Location = New System.Drawing.Point(8, 48)
        Me.OptDeskCompleta.Name = "OptDeskCompleta"
        Me.OptDeskCompleta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptDeskCompleta.Size = New System.Drawing.Size(201, 21)
        Me.OptDeskCompleta.TabIndex = 22
        Me.OptDeskCompleta.TabStop = True
        Me.OptDeskCompleta.Text = "completo solo articoli documento"
        Me.OptDeskCompleta.UseVisualStyleBackColor = False
        '
        'txtURLZIP
        '
        Me.txtURLZIP.AllowEmptyDateTextValue = False
        Me.txtURLZIP.AllowNegative = False
        Me.txtURLZIP.AutoTab = True
        Me.txtURLZIP.BorderColor = System.Drawing.Color.Black
        Me.txtURLZIP.BP = False
        Me.txtURLZIP.CMcopy = "&Copia"
        Me.txtURLZIP.CMcut = "Ta&glia"
        Me.txtURLZIP.CMdel = "&Elimina"
        Me.txtURLZIP.CMpaste = "&Incolla"
        Me.txtURLZIP.CtlEnabled = True
        Me.txtURLZIP.DecimalPlaces = 0
        Me.txtURLZIP.DecimalSign = "."
        Me.txtURLZIP.ErrorBeep = False
        Me.txtURLZIP.Flash = False
        Me.txtURLZIP.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtURLZIP.IsTextToBeSelected = False
        Me.txtURLZIP.Location = New System.Drawing.Point(8, 93)
        Me.txtURLZIP.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtURLZIP.MaxLength = 200
        Me.txtURLZIP.MaxNumber = CType(0, Long)
        Me.txtURLZIP.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtURLZIP.MinNumber = CType(0, Long)
        Me.txtURLZIP.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtURLZIP.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtURLZIP.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtURLZIP.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtURLZIP.Name = "txtURLZIP"
        Me.txtURLZIP.NegativeAllowed = False
        Me.txtURLZIP.NumericEmptyIsNotZero = False
        Me.txtURLZIP.Range = False
        Me.txtURLZIP.RangeMax = 0.0R
        Me.txtURLZIP.RangeMin = 0.0R
        Me.txtURLZIP.ShortcutsEnabled = False
        Me.txtURLZIP.ShowCalendar = False
        Me.txtURLZIP.Size = New System.Drawing.Size(681, 22)
        Me.txtURLZIP.TabIndex = 15
        Me.txtURLZIP.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtURLZIP.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtURLZIP.ValidCharaters = ""
        Me.txtURLZIP.Value = New Date(2024, 9, 4, 11, 2, 17, 482)
        Me.txtURLZIP.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'ZipPasswordBox
        '
        Me.ZipPasswordBox.AllowEmptyDateTextValue = False
        Me.ZipPasswordBox.AllowNegative = False
        Me.ZipPasswordBox.AutoTab = True
        Me.ZipPasswordBox.BorderColor = System.Drawing.Color.Black
        Me.ZipPasswordBox.BP = False
        Me.ZipPasswordBox.CMcopy = "&Copia"
        Me.ZipPasswordBox.CMcut = "Ta&glia"
        Me.ZipPasswordBox.CMdel = "&Elimina"
        Me.ZipPasswordBox.CMpaste = "&Incolla"
        Me.ZipPasswordBox.CtlEnabled = True
        Me.ZipPasswordBox.DecimalPlaces = 0
        Me.ZipPasswordBox.DecimalSign = "."
        Me.ZipPasswordBox.ErrorBeep = False
        Me.ZipPasswordBox.Flash = False
        Me.ZipPasswordBox.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.ZipPasswordBox.IsTextToBeSelected = False
        Me.ZipPasswordBox.Location = New System.Drawing.Point(8, 136)
        Me.ZipPasswordBox.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.ZipPasswordBox.MaxLength = 50
        Me.ZipPasswordBox.MaxNumber = CType(0, Long)
        Me.ZipPasswordBox.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.ZipPasswordBox.MinNumber = CType(0, Long)
        Me.ZipPasswordBox.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.ZipPasswordBox.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.ZipPasswordBox.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.ZipPasswordBox.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.ZipPasswordBox.Name = "txtPswZIP"
        Me.ZipPasswordBox.NegativeAllowed = False
        Me.ZipPasswordBox.NumericEmptyIsNotZero = False
        Me.ZipPasswordBox.Range = False
        Me.ZipPasswordBox.RangeMax = 0.0R
        Me.ZipPasswordBox.RangeMin = 0.0R
        Me.ZipPasswordBox.ShortcutsEnabled = False
        Me.ZipPasswordBox.ShowCalendar = False
        Me.ZipPasswordBox.Size = New System.Drawing.Size(113, 22)
        Me.ZipPasswordBox.TabIndex = 16
        Me.ZipPasswordBox.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.ZipPasswordBox.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.ZipPasswordBox.ValidCharaters = ""
        Me.ZipPasswordBox.Value = New Date(2024, 9, 4, 11, 2, 17, 484)
        Me.ZipPasswordBox.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'PhpUrlBox
        '
        Me.PhpUrlBox.AllowEmptyDateTextValue = False
        Me.PhpUrlBox.AllowNegative = False
        Me.PhpUrlBox.AutoTab = True
        Me.PhpUrlBox.BorderColor = System.Drawing.Color.Black
        Me.PhpUrlBox.BP = False
        Me.PhpUrlBox.CMcopy = "&Copia"
        Me.PhpUrlBox.CMcut = "Ta&glia"
        Me.PhpUrlBox.CMdel = "&Elimina"
        Me.PhpUrlBox.CMpaste = "&Incolla"
        Me.PhpUrlBox.CtlEnabled = True
        Me.PhpUrlBox.DecimalPlaces = 0
        Me.PhpUrlBox.DecimalSign = "."
        Me.PhpUrlBox.ErrorBeep = False
        Me.PhpUrlBox.Flash = False
        Me.PhpUrlBox.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.PhpUrlBox.IsTextToBeSelected = False
        Me.PhpUrlBox.Location = New System.Drawing.Point(8, 37)
        Me.PhpUrlBox.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.PhpUrlBox.MaxLength = 200
        Me.PhpUrlBox.MaxNumber = CType(0, Long)
        Me.PhpUrlBox.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.PhpUrlBox.MinNumber = CType(0, Long)
        Me.PhpUrlBox.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.PhpUrlBox.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.PhpUrlBox.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.PhpUrlBox.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.PhpUrlBox.Name = "txtURLPHP"
        Me.PhpUrlBox.NegativeAllowed = False
        Me.PhpUrlBox.NumericEmptyIsNotZero = False
        Me.PhpUrlBox.Range = False
        Me.PhpUrlBox.RangeMax = 0.0R
        Me.PhpUrlBox.RangeMin = 0.0R
        Me.PhpUrlBox.ShortcutsEnabled = False
        Me.PhpUrlBox.ShowCalendar = False
        Me.PhpUrlBox.Size = New System.Drawing.Size(681, 22)
        Me.PhpUrlBox.TabIndex = 14
        Me.PhpUrlBox.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.PhpUrlBox.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.PhpUrlBox.ValidCharaters = ""
        Me.PhpUrlBox.Value = New Date(2024, 9, 4, 11, 2, 17, 486)
        Me.PhpUrlBox.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(674, 17)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "URL php:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(674, 17)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "URL Caricamento ZIP e altezza:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(218, 17)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Password caricamento ZIP:"
        '
        '_SSTab_TabPage1
        '
        Me._SSTab_TabPage1.Controls.Add(Me.Frame5)
        Me._SSTab_TabPage1.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage1.Name = "_SSTab_TabPage1"
        Me._SSTab_TabPage1.Size = New System.Drawing.Size(852, 319)
        Me._SSTab_TabPage1.TabIndex = 1
        Me._SSTab_TabPage1.Text = "Clientis"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.flexClienti)
        Me.Frame5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(0, 0)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(852, 319)
        Me.Frame5.TabIndex = 2
        '
        'flexClienti
        '
        Me.flexClienti.AllowUserToAddRows = False
        Me.flexClienti.AllowUserToDeleteRows = False
        Me.flexClienti.AllowUserToResizeColumns = False
        Me.flexClienti.AllowUserToResizeRows = False
        Me.flexClienti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexClienti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexClienti.CausesValidation = False
        Me.flexClienti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexClienti.ClipSeparators = ""
        Me.flexClienti.ColSel = 0
        Me.flexClienti.ColumCount = 0
        Me.flexClienti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexClienti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexClienti.DecimalSeparator = "."
        Me.flexClienti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexClienti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexClienti.EnableHeadersVisualStyles = False
        Me.flexClienti.ExtendLastCol = False
        Me.flexClienti.FixedCols = 0
        Me.flexClienti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexClienti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexClienti.IsNewTable = False
        Me.flexClienti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexClienti.LeftCol = 0
        Me.flexClienti.Location = New System.Drawing.Point(0, 0)
        Me.flexClienti.Name = "flexClienti"
        Me.flexClienti.NextCurrentCol = -1
        Me.flexClienti.NextCurrentRow = -1
        Me.flexClienti.OnEnterGoNextCol = False
        Me.flexClienti.Row = 0
        Me.flexClienti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexClienti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexClienti.RowHeadersVisible = False
        Me.flexClienti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexClienti.RowSel = 0
        Me.flexClienti.ScrollTrack = True
        Me.flexClienti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexClienti.SetGridStyle = 7
        Me.flexClienti.ShowCellToolTips = False
        Me.flexClienti.Size = New System.Drawing.Size(852, 319)
        Me.flexClienti.StandardTab = True
        Me.flexClienti.StopPaint = False
        Me.flexClienti.TabIndex = 7
        '
        '_SSTab_TabPage2
        '
        Me._SSTab_TabPage2.Controls.Add(Me.Frame4)
        Me._SSTab_TabPage2.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage2.Name = "_SSTab_TabPage2"
        Me._SSTab_TabPage2.Size = New System.Drawing.Size(852, 319)
        Me._SSTab_TabPage2.TabIndex = 2
        Me._SSTab_TabPage2.Text = "Ordini"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.flexOrdini)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(0, 0)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(852, 319)
        Me.Frame4.TabIndex = 3
        '
        'flexOrdini
        '
        Me.flexOrdini.AllowUserToAddRows = False
        Me.flexOrdini.AllowUserToDeleteRows = False
        Me.flexOrdini.AllowUserToResizeColumns = False
        Me.flexOrdini.AllowUserToResizeRows = False
        Me.flexOrdini.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexOrdini.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexOrdini.CausesValidation = False
        Me.flexOrdini.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexOrdini.ClipSeparators = ""
        Me.flexOrdini.ColSel = 0
        Me.flexOrdini.ColumCount = 0
        Me.flexOrdini.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexOrdini.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexOrdini.DecimalSeparator = "."
        Me.flexOrdini.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexOrdini.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexOrdini.EnableHeadersVisualStyles = False
        Me.flexOrdini.ExtendLastCol = False
        Me.flexOrdini.FixedCols = 0
        Me.flexOrdini.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexOrdini.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexOrdini.IsNewTable = False
        Me.flexOrdini.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexOrdini.LeftCol = 0
        Me.flexOrdini.Location = New System.Drawing.Point(0, 0)
        Me.flexOrdini.Name = "flexOrdini"
        Me.flexOrdini.NextCurrentCol = -1
        Me.flexOrdini.NextCurrentRow = -1
        Me.flexOrdini.OnEnterGoNextCol = False
        Me.flexOrdini.Row = 0
        Me.flexOrdini.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexOrdini.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.flexOrdini.RowHeadersVisible = False
        Me.flexOrdini.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexOrdini.RowSel = 0
        Me.flexOrdini.ScrollTrack = True
        Me.flexOrdini.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexOrdini.SetGridStyle = 7
        Me.flexOrdini.ShowCellToolTips = False
        Me.flexOrdini.Size = New System.Drawing.Size(852, 319)
        Me.flexOrdini.StandardTab = True
        Me.flexOrdini.StopPaint = False
        Me.flexOrdini.TabIndex = 8
        '
        '_SSTab_TabPage3
        '
        Me._SSTab_TabPage3.Controls.Add(Me.flexProdotti)
        Me._SSTab_TabPage3.Location = New System.Drawing.Point(4, 30)
        Me._SSTab_TabPage3.Name = "_SSTab_TabPage3"
        Me._SSTab_TabPage3.Size = New System.Drawing.Size(852, 319)
        Me._SSTab_TabPage3.TabIndex = 3
        Me._SSTab_TabPage3.Text = "Prodotti"
        '
        'flexProdotti
        '
        Me.flexProdotti.AllowUserToAddRows = False
        Me.flexProdotti.AllowUserToDeleteRows = False
        Me.flexProdotti.AllowUserToResizeColumns = False
        Me.flexProdotti.AllowUserToResizeRows = False
        Me.flexProdotti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexProdotti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexProdotti.CausesValidation = False
        Me.flexProdotti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexProdotti.ClipSeparators = ""
        Me.flexProdotti.ColSel = 0
        Me.flexProdotti.ColumCount = 0
        Me.flexProdotti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexProdotti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexProdotti.DecimalSeparator = "."
        Me.flexProdotti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexProdotti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexProdotti.EnableHeadersVisualStyles = False
        Me.flexProdotti.ExtendLastCol = False
        Me.flexProdotti.FixedCols = 0
        Me.flexProdotti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexProdotti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexProdotti.IsNewTable = False
        Me.flexProdotti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexProdotti.LeftCol = 0
        Me.flexProdotti.Location = New System.Drawing.Point(0, 0)
        Me.flexProdotti.Name = "flexProdotti"
        Me.flexProdotti.NextCurrentCol = -1
        Me.flexProdotti.NextCurrentRow = -1
        Me.flexProdotti.OnEnterGoNextCol = False
        Me.flexProdotti.Row = 0
        Me.flexProdotti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexProdotti.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.flexProdotti.RowHeadersVisible = False
        Me.flexProdotti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexProdotti.RowSel = 0
        Me.flexProdotti.ScrollTrack = True
        Me.flexProdotti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexProdotti.SetGridStyle = 7
        Me.flexProdotti.ShowCellToolTips = False
        Me.flexProdotti.Size = New System.Drawing.Size(852, 319)
        Me.flexProdotti.StandardTab = True
        Me.flexProdotti.StopPaint = False
        Me.flexProdotti.TabIndex = 9
        '
        'frameHead
        '
        Me.frameHead.BackColor = System.Drawing.SystemColors.Control
        Me.frameHead.Controls.Add(Me.Frame10)
        Me.frameHead.Controls.Add(Me.cmdConfigurazione)
        Me.frameHead.Controls.Add(Me.Frame8)
        Me.frameHead.Controls.Add(Me.Frame7)
        Me.frameHead.Controls.Add(Me.FrameImporta)
        Me.frameHead.Controls.Add(Me.cmdExit)
        Me.frameHead.Controls.Add(Me.flexTmp)
        Me.frameHead.Controls.Add(Me.flexTmp2)
        Me.frameHead.Controls.Add(Me.txtLastOrder)
        Me.frameHead.Controls.Add(Me.LabelDestination)
        Me.frameHead.Controls.Add(Me.Label1)
        Me.frameHead.Controls.Add(Me.lblMastroPredefinito)
        Me.frameHead.Controls.Add(Me.Label3)
        Me.frameHead.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameHead.Location = New System.Drawing.Point(0, 0)
        Me.frameHead.Name = "frameHead"
        Me.frameHead.Padding = New System.Windows.Forms.Padding(0)
        Me.frameHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameHead.Size = New System.Drawing.Size(865, 216)
        Me.frameHead.TabIndex = 0
        Me.frameHead.TabStop = False
        Me.frameHead.Text = "Clienti installazione"
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.cmdExecutePhp)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(8, 16)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(153, 97)
        Me.Frame10.TabIndex = 49
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Gestione Moduli "
        '
        'cmdExecutePhp
        '
        Me.cmdExecutePhp.BackColor = System.Drawing.Color.White
        Me.cmdExecutePhp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExecutePhp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExecutePhp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExecutePhp.Image = CType(resources.GetObject("cmdExecutePhp.Image"), System.Drawing.Image)
        Me.cmdExecutePhp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExecutePhp.Location = New System.Drawing.Point(8, 20)
        Me.cmdExecutePhp.Name = "cmdExecutePhp"
        Me.cmdExecutePhp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExecutePhp.Size = New System.Drawing.Size(137, 67)
        Me.cmdExecutePhp.TabIndex = 50
        Me.cmdExecutePhp.Text = "Execute Php"
        Me.cmdExecutePhp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExecutePhp.UseVisualStyleBackColor = False
        '
        'cmdConfigurazione
        '
        Me.cmdConfigurazione.BackColor = System.Drawing.Color.White
        Me.cmdConfigurazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConfigurazione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfigurazione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfigurazione.Image = CType(resources.GetObject("cmdConfigurazione.Image"), System.Drawing.Image)
        Me.cmdConfigurazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConfigurazione.Location = New System.Drawing.Point(168, 128)
        Me.cmdConfigurazione.Name = "cmdConfigurazione"
        Me.cmdConfigurazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConfigurazione.Size = New System.Drawing.Size(129, 44)
        Me.cmdConfigurazione.TabIndex = 47
        Me.cmdConfigurazione.Text = "Configurazione Preliminare"
        Me.cmdConfigurazione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdConfigurazione.UseVisualStyleBackColor = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.chkImportaClienti)
        Me.Frame8.Controls.Add(Me.chkImportaProdotti)
        Me.Frame8.Controls.Add(Me.chkNoCodFisc)
        Me.Frame8.Controls.Add(Me.cmdImporta)
        Me.Frame8.Controls.Add(Me.txtDataFiltro1)
        Me.Frame8.Controls.Add(Me.txtDataFiltro2)
        Me.Frame8.Controls.Add(Me.lblTitolo2)
        Me.Frame8.Controls.Add(Me.lblTitolo1)
        Me.Frame8.Controls.Add(Me.lblTitoloTemporale)
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(312, 16)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(249, 169)
        Me.Frame8.TabIndex = 40
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Import Automatico"
        '
        'chkImportaClienti
        '
        Me.chkImportaClienti.BackColor = System.Drawing.SystemColors.Control
        Me.chkImportaClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkImportaClienti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportaClienti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportaClienti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkImportaClienti.Location = New System.Drawing.Point(8, 123)
        Me.chkImportaClienti.Name = "chkImportaClienti"
        Me.chkImportaClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkImportaClienti.Size = New System.Drawing.Size(233, 17)
        Me.chkImportaClienti.TabIndex = 61
        Me.chkImportaClienti.Text = "Ricerca e Aggiunta nuovi Clienti"
        Me.chkImportaClienti.UseVisualStyleBackColor = False
        '
        'chkImportaProdotti
        '
        Me.chkImportaProdotti.BackColor = System.Drawing.SystemColors.Control
        Me.chkImportaProdotti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkImportaProdotti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportaProdotti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportaProdotti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkImportaProdotti.Location = New System.Drawing.Point(8, 146)
        Me.chkImportaProdotti.Name = "chkImportaProdotti"
        Me.chkImportaProdotti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkImportaProdotti.Size = New System.Drawing.Size(233, 19)
        Me.chkImportaProdotti.TabIndex = 60
        Me.chkImportaProdotti.Text = "Ricerca e Aggiunta  nuovi Prodotti"
        Me.chkImportaProdotti.UseVisualStyleBackColor = False
        Me.chkImportaProdotti.Visible = False
        '
        'chkNoCodFisc
        '
        Me.chkNoCodFisc.BackColor = System.Drawing.SystemColors.Control
        Me.chkNoCodFisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoCodFisc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkNoCodFisc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoCodFisc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNoCodFisc.Location = New System.Drawing.Point(8, 85)
        Me.chkNoCodFisc.Name = "chkNoCodFisc"
        Me.chkNoCodFisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoCodFisc.Size = New System.Drawing.Size(233, 34)
        Me.chkNoCodFisc.TabIndex = 58
        Me.chkNoCodFisc.Text = "Importa Clienti senza separazione per Codice Fiscale"
        Me.chkNoCodFisc.UseVisualStyleBackColor = False
        '
        'cmdImporta
        '
        Me.cmdImporta.BackColor = System.Drawing.Color.White
        Me.cmdImporta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImporta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImporta.Image = CType(resources.GetObject("cmdImporta.Image"), System.Drawing.Image)
        Me.cmdImporta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImporta.Location = New System.Drawing.Point(112, 24)
        Me.cmdImporta.Name = "cmdImporta"
        Me.cmdImporta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImporta.Size = New System.Drawing.Size(129, 57)
        Me.cmdImporta.TabIndex = 41
        Me.cmdImporta.Text = "Import Nuovi Ordini da Web"
        Me.cmdImporta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImporta.UseVisualStyleBackColor = False
        '
        'txtDataFiltro1
        '
        Me.txtDataFiltro1.AllowEmptyDateTextValue = False
        Me.txtDataFiltro1.AllowNegative = False
        Me.txtDataFiltro1.AutoTab = True
        Me.txtDataFiltro1.BorderColor = System.Drawing.Color.Black
        Me.txtDataFiltro1.BP = False
        Me.txtDataFiltro1.CMcopy = "&Copia"
        Me.txtDataFiltro1.CMcut = "Ta&glia"
        Me.txtDataFiltro1.CMdel = "&Elimina"
        Me.txtDataFiltro1.CMpaste = "&Incolla"
        Me.txtDataFiltro1.CtlEnabled = True
        Me.txtDataFiltro1.DecimalPlaces = 0
        Me.txtDataFiltro1.DecimalSign = "."
        Me.txtDataFiltro1.ErrorBeep = False
        Me.txtDataFiltro1.Flash = False
        Me.txtDataFiltro1.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtDataFiltro1.IsTextToBeSelected = False
        Me.txtDataFiltro1.Location = New System.Drawing.Point(32, 32)
        Me.txtDataFiltro1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro1.MaxLength = 50
        Me.txtDataFiltro1.MaxNumber = CType(0, Long)
        Me.txtDataFiltro1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro1.MinNumber = CType(0, Long)
        Me.txtDataFiltro1.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtDataFiltro1.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtDataFiltro1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtDataFiltro1.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtDataFiltro1.Name = "txtDataFiltro1"
        Me.txtDataFiltro1.NegativeAllowed = False
        Me.txtDataFiltro1.NumericEmptyIsNotZero = False
        Me.txtDataFiltro1.Range = False
        Me.txtDataFiltro1.RangeMax = 0.0R
        Me.txtDataFiltro1.RangeMin = 0.0R
        Me.txtDataFiltro1.ShortcutsEnabled = False
        Me.txtDataFiltro1.ShowCalendar = False
        Me.txtDataFiltro1.Size = New System.Drawing.Size(65, 20)
        Me.txtDataFiltro1.TabIndex = 42
        Me.txtDataFiltro1.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtDataFiltro1.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtDataFiltro1.ValidCharaters = ""
        Me.txtDataFiltro1.Value = New Date(2024, 9, 4, 11, 2, 17, 598)
        Me.txtDataFiltro1.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'txtDataFiltro2
        '
        Me.txtDataFiltro2.AllowEmptyDateTextValue = False
        Me.txtDataFiltro2.AllowNegative = False
        Me.txtDataFiltro2.AutoTab = True
        Me.txtDataFiltro2.BorderColor = System.Drawing.Color.Black
        Me.txtDataFiltro2.BP = False
        Me.txtDataFiltro2.CMcopy = "&Copia"
        Me.txtDataFiltro2.CMcut = "Ta&glia"
        Me.txtDataFiltro2.CMdel = "&Elimina"
        Me.txtDataFiltro2.CMpaste = "&Incolla"
        Me.txtDataFiltro2.CtlEnabled = True
        Me.txtDataFiltro2.DecimalPlaces = 0
        Me.txtDataFiltro2.DecimalSign = "."
        Me.txtDataFiltro2.ErrorBeep = False
        Me.txtDataFiltro2.Flash = False
        Me.txtDataFiltro2.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtDataFiltro2.IsTextToBeSelected = False
        Me.txtDataFiltro2.Location = New System.Drawing.Point(32, 56)
        Me.txtDataFiltro2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro2.MaxLength = 50
        Me.txtDataFiltro2.MaxNumber = CType(0, Long)
        Me.txtDataFiltro2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataFiltro2.MinNumber = CType(0, Long)
        Me.txtDataFiltro2.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtDataFiltro2.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtDataFiltro2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtDataFiltro2.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtDataFiltro2.Name = "txtDataFiltro2"
        Me.txtDataFiltro2.NegativeAllowed = False
        Me.txtDataFiltro2.NumericEmptyIsNotZero = False
        Me.txtDataFiltro2.Range = False
        Me.txtDataFiltro2.RangeMax = 0.0R
        Me.txtDataFiltro2.RangeMin = 0.0R
        Me.txtDataFiltro2.ShortcutsEnabled = False
        Me.txtDataFiltro2.ShowCalendar = False
        Me.txtDataFiltro2.Size = New System.Drawing.Size(65, 20)
        Me.txtDataFiltro2.TabIndex = 43
        Me.txtDataFiltro2.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtDataFiltro2.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtDataFiltro2.ValidCharaters = ""
        Me.txtDataFiltro2.Value = New Date(2024, 9, 4, 11, 2, 17, 604)
        Me.txtDataFiltro2.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'lblTitolo2
        '
        Me.lblTitolo2.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitolo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitolo2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo2.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo2.Location = New System.Drawing.Point(11, 59)
        Me.lblTitolo2.Name = "lblTitolo2"
        Me.lblTitolo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolo2.Size = New System.Drawing.Size(17, 17)
        Me.lblTitolo2.TabIndex = 46
        Me.lblTitolo2.Text = "al"
        Me.lblTitolo2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitolo1
        '
        Me.lblTitolo1.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitolo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitolo1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo1.ForeColor = System.Drawing.Color.Black
        Me.lblTitolo1.Location = New System.Drawing.Point(4, 37)
        Me.lblTitolo1.Name = "lblTitolo1"
        Me.lblTitolo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolo1.Size = New System.Drawing.Size(24, 15)
        Me.lblTitolo1.TabIndex = 45
        Me.lblTitolo1.Text = "dal"
        Me.lblTitolo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitoloTemporale
        '
        Me.lblTitoloTemporale.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitoloTemporale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitoloTemporale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitoloTemporale.ForeColor = System.Drawing.Color.Black
        Me.lblTitoloTemporale.Location = New System.Drawing.Point(8, 16)
        Me.lblTitoloTemporale.Name = "lblTitoloTemporale"
        Me.lblTitoloTemporale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitoloTemporale.Size = New System.Drawing.Size(97, 17)
        Me.lblTitoloTemporale.TabIndex = 44
        Me.lblTitoloTemporale.Text = "Filtro Temporale"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.cmdDownload)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(168, 16)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(137, 97)
        Me.Frame7.TabIndex = 38
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Clienti Web"
        '
        'cmdDownload
        '
        Me.cmdDownload.BackColor = System.Drawing.Color.White
        Me.cmdDownload.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDownload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDownload.Image = CType(resources.GetObject("cmdDownload.Image"), System.Drawing.Image)
        Me.cmdDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDownload.Location = New System.Drawing.Point(8, 20)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDownload.Size = New System.Drawing.Size(121, 67)
        Me.cmdDownload.TabIndex = 39
        Me.cmdDownload.Text = "Download Clienti dal WEB"
        Me.cmdDownload.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDownload.UseVisualStyleBackColor = False
        '
        'FrameImporta
        '
        Me.FrameImporta.BackColor = System.Drawing.SystemColors.Control
        Me.FrameImporta.Controls.Add(Me.ProgressBar)
        Me.FrameImporta.Controls.Add(Me.labeltop)
        Me.FrameImporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameImporta.Location = New System.Drawing.Point(568, 16)
        Me.FrameImporta.Name = "FrameImporta"
        Me.FrameImporta.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameImporta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameImporta.Size = New System.Drawing.Size(289, 57)
        Me.FrameImporta.TabIndex = 35
        Me.FrameImporta.TabStop = False
        Me.FrameImporta.Visible = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 24)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(273, 25)
        Me.ProgressBar.TabIndex = 36
        '
        'labeltop
        '
        Me.labeltop.BackColor = System.Drawing.SystemColors.Control
        Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
        Me.labeltop.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labeltop.Location = New System.Drawing.Point(16, 8)
        Me.labeltop.Name = "labeltop"
        Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labeltop.Size = New System.Drawing.Size(241, 17)
        Me.labeltop.TabIndex = 37
        Me.labeltop.Text = "labeltop"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(16, 128)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(87, 44)
        Me.cmdExit.TabIndex = 11
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'flexTmp
        '
        Me.flexTmp.AllowUserToAddRows = False
        Me.flexTmp.AllowUserToDeleteRows = False
        Me.flexTmp.AllowUserToResizeColumns = False
        Me.flexTmp.AllowUserToResizeRows = False
        Me.flexTmp.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexTmp.CausesValidation = False
        Me.flexTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexTmp.ClipSeparators = ""
        Me.flexTmp.ColSel = 0
        Me.flexTmp.ColumCount = 0
        Me.flexTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexTmp.DecimalSeparator = "."
        Me.flexTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexTmp.EnableHeadersVisualStyles = False
        Me.flexTmp.ExtendLastCol = False
        Me.flexTmp.FixedCols = 0
        Me.flexTmp.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexTmp.IsNewTable = False
        Me.flexTmp.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexTmp.LeftCol = 0
        Me.flexTmp.Location = New System.Drawing.Point(712, 128)
        Me.flexTmp.Name = "flexTmp"
        Me.flexTmp.NextCurrentCol = -1
        Me.flexTmp.NextCurrentRow = -1
        Me.flexTmp.OnEnterGoNextCol = False
        Me.flexTmp.Row = 0
        Me.flexTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.flexTmp.RowHeadersVisible = False
        Me.flexTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexTmp.RowSel = 0
        Me.flexTmp.ScrollTrack = True
        Me.flexTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexTmp.SetGridStyle = 7
        Me.flexTmp.ShowCellToolTips = False
        Me.flexTmp.Size = New System.Drawing.Size(41, 33)
        Me.flexTmp.StandardTab = True
        Me.flexTmp.StopPaint = False
        Me.flexTmp.TabIndex = 6
        Me.flexTmp.Visible = False
        '
        'flexTmp2
        '
        Me.flexTmp2.AllowUserToAddRows = False
        Me.flexTmp2.AllowUserToDeleteRows = False
        Me.flexTmp2.AllowUserToResizeColumns = False
        Me.flexTmp2.AllowUserToResizeRows = False
        Me.flexTmp2.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexTmp2.CausesValidation = False
        Me.flexTmp2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexTmp2.ClipSeparators = ""
        Me.flexTmp2.ColSel = 0
        Me.flexTmp2.ColumCount = 0
        Me.flexTmp2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexTmp2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexTmp2.DecimalSeparator = "."
        Me.flexTmp2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexTmp2.EnableHeadersVisualStyles = False
        Me.flexTmp2.ExtendLastCol = False
        Me.flexTmp2.FixedCols = 0
        Me.flexTmp2.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexTmp2.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexTmp2.IsNewTable = False
        Me.flexTmp2.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexTmp2.LeftCol = 0
        Me.flexTmp2.Location = New System.Drawing.Point(712, 168)
        Me.flexTmp2.Name = "flexTmp2"
        Me.flexTmp2.NextCurrentCol = -1
        Me.flexTmp2.NextCurrentRow = -1
        Me.flexTmp2.OnEnterGoNextCol = False
        Me.flexTmp2.Row = 0
        Me.flexTmp2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexTmp2.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexTmp2.RowHeadersVisible = False
        Me.flexTmp2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexTmp2.RowSel = 0
        Me.flexTmp2.ScrollTrack = True
        Me.flexTmp2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexTmp2.SetGridStyle = 7
        Me.flexTmp2.ShowCellToolTips = False
        Me.flexTmp2.Size = New System.Drawing.Size(41, 33)
        Me.flexTmp2.StandardTab = True
        Me.flexTmp2.StopPaint = False
        Me.flexTmp2.TabIndex = 10
        Me.flexTmp2.Visible = False
        '
        'txtLastOrder
        '
        Me.txtLastOrder.AllowEmptyDateTextValue = False
        Me.txtLastOrder.AllowNegative = False
        Me.txtLastOrder.AutoTab = True
        Me.txtLastOrder.BorderColor = System.Drawing.Color.Black
        Me.txtLastOrder.BP = False
        Me.txtLastOrder.CMcopy = "&Copia"
        Me.txtLastOrder.CMcut = "Ta&glia"
        Me.txtLastOrder.CMdel = "&Elimina"
        Me.txtLastOrder.CMpaste = "&Incolla"
        Me.txtLastOrder.CtlEnabled = True
        Me.txtLastOrder.DecimalPlaces = 0
        Me.txtLastOrder.DecimalSign = "."
        Me.txtLastOrder.ErrorBeep = False
        Me.txtLastOrder.Flash = False
        Me.txtLastOrder.InputType = mrTextbox.mrTextbox._IType.NumberTXT
        Me.txtLastOrder.IsTextToBeSelected = False
        Me.txtLastOrder.Location = New System.Drawing.Point(568, 152)
        Me.txtLastOrder.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtLastOrder.MaxLength = 50
        Me.txtLastOrder.MaxNumber = CType(0, Long)
        Me.txtLastOrder.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtLastOrder.MinNumber = CType(0, Long)
        Me.txtLastOrder.mrAlignment = mrTextbox.mrTextbox._Allineamento.txtSX
        Me.txtLastOrder.mrAppearance = mrTextbox.mrTextbox._Aspetto.Stile_Office
        Me.txtLastOrder.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.mr3D
        Me.txtLastOrder.mrTextType = mrTextbox.mrTextbox._mrTextType.Type_Normal
        Me.txtLastOrder.Name = "txtLastOrder"
        Me.txtLastOrder.NegativeAllowed = False
        Me.txtLastOrder.NumericEmptyIsNotZero = False
        Me.txtLastOrder.Range = False
        Me.txtLastOrder.RangeMax = 0.0R
        Me.txtLastOrder.RangeMin = 0.0R
        Me.txtLastOrder.ShortcutsEnabled = False
        Me.txtLastOrder.ShowCalendar = False
        Me.txtLastOrder.Size = New System.Drawing.Size(105, 20)
        Me.txtLastOrder.TabIndex = 53
        Me.txtLastOrder.TriangleColor = mrTextbox.mrTextbox._TriColor.clrRed
        Me.txtLastOrder.TriPosition = mrTextbox.mrTextbox._TriPos.TriDx
        Me.txtLastOrder.ValidCharaters = ""
        Me.txtLastOrder.Value = New Date(2024, 9, 4, 11, 2, 17, 643)
        Me.txtLastOrder.WhatType = mrTextbox.mrTextbox._whatType.Notype
        '
        'LabelDestination
        '
        Me.LabelDestination.BackColor = System.Drawing.SystemColors.Control
        Me.LabelDestination.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDestination.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelDestination.Location = New System.Drawing.Point(77, 192)
        Me.LabelDestination.Name = "LabelDestination"
        Me.LabelDestination.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDestination.Size = New System.Drawing.Size(593, 17)
        Me.LabelDestination.TabIndex = 59
        Me.LabelDestination.Text = "\"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(568, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 17)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Ultimo ordine WEB"
        '
        'lblMastroPredefinito
        '
        Me.lblMastroPredefinito.BackColor = System.Drawing.SystemColors.Control
        Me.lblMastroPredefinito.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMastroPredefinito.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMastroPredefinito.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMastroPredefinito.Location = New System.Drawing.Point(568, 80)
        Me.lblMastroPredefinito.Name = "lblMastroPredefinito"
        Me.lblMastroPredefinito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMastroPredefinito.Size = New System.Drawing.Size(113, 17)
        Me.lblMastroPredefinito.TabIndex = 30
        Me.lblMastroPredefinito.Text = "Database Mastro:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(568, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(290, 33)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Indicare l'azienda da popolare da Mastro"
        '
        'ImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(868, 576)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.frameHead)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Name = "ImportForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestione Moduli PHP - QuickMastro"
        Me.SSTab.ResumeLayout(False)
        Me._SSTab_TabPage0.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame11.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame9.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me._SSTab_TabPage1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        CType(Me.flexClienti, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab_TabPage2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        CType(Me.flexOrdini, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab_TabPage3.ResumeLayout(False)
        CType(Me.flexProdotti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameHead.ResumeLayout(False)
        Me.frameHead.PerformLayout()
        Me.Frame10.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.FrameImporta.ResumeLayout(False)
        CType(Me.flexTmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexTmp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
End Namespace
