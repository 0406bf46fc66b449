Namespace FiscalExport
Partial Class ExportForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdSelNumerico = New System.Windows.Forms.Button
		Me.cmdImportScontrini = New System.Windows.Forms.Button
		Me.cmdLegenda = New System.Windows.Forms.Button
		Me.cmdLoadDatiDaFV = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.ssTab = New System.Windows.Forms.TabControl
		Me._ssTab_TabPage0 = New System.Windows.Forms.TabPage
		Me.Frame1 = New System.Windows.Forms.Panel
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtCodFiscProp = New mrTextbox.mrTextbox
		Me.lblCodFiscPropCifrato = New System.Windows.Forms.Label
		Me.txtPIVAProp = New mrTextbox.mrTextbox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.txtCodFiscale_Interm = New mrTextbox.mrTextbox
		Me.txtSedeTelematica = New mrTextbox.mrTextbox
		Me.txtPinCodeIntermediario = New mrTextbox.mrTextbox
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.cmdInvio_e_Ricevuta = New System.Windows.Forms.Button
		Me.cmdCreaXML = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.txtCodiceProprietario = New mrTextbox.mrTextbox
		Me.Label8 = New System.Windows.Forms.Label
		Me.optFarmacia = New System.Windows.Forms.RadioButton
		Me.optMedico = New System.Windows.Forms.RadioButton
		Me.cmdExit = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me._ssTab_TabPage1 = New System.Windows.Forms.TabPage
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.frameTop = New System.Windows.Forms.Panel
		Me.btnHideFuoriPeriodo = New System.Windows.Forms.Button
		Me.mskData2 = New mrTextbox.mrTextbox
		Me.mskData1 = New mrTextbox.mrTextbox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.cmdPDF = New System.Windows.Forms.Button
		Me.cmdXLS = New System.Windows.Forms.Button
		Me.cmdOpposizione = New System.Windows.Forms.Button
		Me.cmbModPagNoTraccia = New System.Windows.Forms.ComboBox
		Me.cmdTracciati = New System.Windows.Forms.Button
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.cmdApplicaAliqIVA = New System.Windows.Forms.Button
		Me.cmbAliqIVA = New System.Windows.Forms.ComboBox
		Me.cmdSetPgTracciato = New System.Windows.Forms.Button
		Me.cmbPgtoTracciato = New System.Windows.Forms.ComboBox
		Me.FrameSel = New System.Windows.Forms.GroupBox
		Me.chkSelezionaTutti = New System.Windows.Forms.CheckBox
		Me.txtSelEnd = New mrTextbox.mrTextbox
		Me.txtSelStart = New mrTextbox.mrTextbox
		Me.Label6 = New System.Windows.Forms.Label
		Me.FrameScontrini = New System.Windows.Forms.GroupBox
		Me.cmdSetIntra = New System.Windows.Forms.Button
		Me.chkIntramoenia = New System.Windows.Forms.CheckBox
		Me.cmdSetTipoOperaz = New System.Windows.Forms.Button
		Me.cmbOperazione = New System.Windows.Forms.ComboBox
		Me.cmbTipoSpesa = New System.Windows.Forms.ComboBox
		Me.cmdSelezione = New System.Windows.Forms.Button
		Me.FrameImportContabilita = New System.Windows.Forms.GroupBox
		Me.cmdChiude2 = New System.Windows.Forms.Button
		Me.txtCodContoOpposizione = New mrTextbox.mrTextbox
		Me.lblDeskOpposizione = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.flexRegistro = New UC_FLEXGRID.UC_DataGridView
		Me._saveFileDialog = New System.Windows.Forms.SaveFileDialog
		Me.ssTab.SuspendLayout()
		Me._ssTab_TabPage0.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me._ssTab_TabPage1.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.frameTop.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.FrameSel.SuspendLayout()
		Me.FrameScontrini.SuspendLayout()
		Me.FrameImportContabilita.SuspendLayout()
		CType(Me.flexRegistro, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdSelNumerico
		'
		Me.cmdSelNumerico.BackColor = System.Drawing.Color.White
		Me.cmdSelNumerico.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelNumerico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSelNumerico.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelNumerico.Image = CType(resources.GetObject("cmdSelNumerico.Image"), System.Drawing.Image)
		Me.cmdSelNumerico.Location = New System.Drawing.Point(136, 34)
		Me.cmdSelNumerico.Name = "cmdSelNumerico"
		Me.cmdSelNumerico.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelNumerico.Size = New System.Drawing.Size(36, 29)
		Me.cmdSelNumerico.TabIndex = 38
		Me.cmdSelNumerico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me._toolTip.SetToolTip(Me.cmdSelNumerico, "Seleziona automaticamente i giorni prescelti")
		Me.cmdSelNumerico.UseVisualStyleBackColor = False
		'
		'cmdImportScontrini
		'
		Me.cmdImportScontrini.BackColor = System.Drawing.Color.White
		Me.cmdImportScontrini.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdImportScontrini.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdImportScontrini.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdImportScontrini.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdImportScontrini.Image = CType(resources.GetObject("cmdImportScontrini.Image"), System.Drawing.Image)
		Me.cmdImportScontrini.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdImportScontrini.Location = New System.Drawing.Point(8, 15)
		Me.cmdImportScontrini.Name = "cmdImportScontrini"
		Me.cmdImportScontrini.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdImportScontrini.Size = New System.Drawing.Size(90, 56)
		Me.cmdImportScontrini.TabIndex = 34
		Me.cmdImportScontrini.Text = "Importa Scontrini"
		Me.cmdImportScontrini.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me._toolTip.SetToolTip(Me.cmdImportScontrini, "Sostituisci i movimenti prelevati da file esterno")
		Me.cmdImportScontrini.UseVisualStyleBackColor = False
		'
		'cmdLegenda
		'
		Me.cmdLegenda.BackColor = System.Drawing.Color.White
		Me.cmdLegenda.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLegenda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdLegenda.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdLegenda.Image = CType(resources.GetObject("cmdLegenda.Image"), System.Drawing.Image)
		Me.cmdLegenda.Location = New System.Drawing.Point(65, 154)
		Me.cmdLegenda.Name = "cmdLegenda"
		Me.cmdLegenda.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLegenda.Size = New System.Drawing.Size(40, 39)
		Me.cmdLegenda.TabIndex = 22
		Me.cmdLegenda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me._toolTip.SetToolTip(Me.cmdLegenda, "Stampa registro fiscale")
		Me.cmdLegenda.UseVisualStyleBackColor = False
		'
		'cmdLoadDatiDaFV
		'
		Me.cmdLoadDatiDaFV.BackColor = System.Drawing.Color.White
		Me.cmdLoadDatiDaFV.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLoadDatiDaFV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdLoadDatiDaFV.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdLoadDatiDaFV.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdLoadDatiDaFV.Image = CType(resources.GetObject("cmdLoadDatiDaFV.Image"), System.Drawing.Image)
		Me.cmdLoadDatiDaFV.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdLoadDatiDaFV.Location = New System.Drawing.Point(6, 15)
		Me.cmdLoadDatiDaFV.Name = "cmdLoadDatiDaFV"
		Me.cmdLoadDatiDaFV.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLoadDatiDaFV.Size = New System.Drawing.Size(93, 56)
		Me.cmdLoadDatiDaFV.TabIndex = 18
		Me.cmdLoadDatiDaFV.Text = "Carica Prima Nota"
		Me.cmdLoadDatiDaFV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me._toolTip.SetToolTip(Me.cmdLoadDatiDaFV, "Prelevamento movimenti dal file eventi SOLO tipo movimenti ECR con la conta")
		Me.cmdLoadDatiDaFV.UseVisualStyleBackColor = False
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
		Me.cmdPrint.Location = New System.Drawing.Point(6, 51)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(45, 39)
		Me.cmdPrint.TabIndex = 16
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		Me._toolTip.SetToolTip(Me.cmdPrint, "Stampa registro fiscale")
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'ssTab
		'
		Me.ssTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
		Me.ssTab.Controls.Add(Me._ssTab_TabPage0)
		Me.ssTab.Controls.Add(Me._ssTab_TabPage1)
		Me.ssTab.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ssTab.ItemSize = New System.Drawing.Size(42, 33)
		Me.ssTab.Location = New System.Drawing.Point(15, 8)
		Me.ssTab.Name = "ssTab"
		Me.ssTab.Padding = New System.Drawing.Point(6, 5)
		Me.ssTab.SelectedIndex = 1
		Me.ssTab.Size = New System.Drawing.Size(1020, 697)
		Me.ssTab.TabIndex = 5
		'
		'_ssTab_TabPage0
		'
		Me._ssTab_TabPage0.Controls.Add(Me.Frame1)
		Me._ssTab_TabPage0.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._ssTab_TabPage0.Location = New System.Drawing.Point(4, 37)
		Me._ssTab_TabPage0.Name = "_ssTab_TabPage0"
		Me._ssTab_TabPage0.Size = New System.Drawing.Size(1012, 656)
		Me._ssTab_TabPage0.TabIndex = 0
		Me._ssTab_TabPage0.Text = "PARAMETRI CONTABILI"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.DarkGray
		Me.Frame1.Controls.Add(Me.GroupBox1)
		Me.Frame1.Controls.Add(Me.Frame2)
		Me.Frame1.Controls.Add(Me.cmdInvio_e_Ricevuta)
		Me.Frame1.Controls.Add(Me.cmdCreaXML)
		Me.Frame1.Controls.Add(Me.Frame3)
		Me.Frame1.Controls.Add(Me.cmdExit)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(0, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(1012, 656)
		Me.Frame1.TabIndex = 6
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.LightGray
		Me.GroupBox1.Controls.Add(Me.Label9)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.txtCodFiscProp)
		Me.GroupBox1.Controls.Add(Me.lblCodFiscPropCifrato)
		Me.GroupBox1.Controls.Add(Me.txtPIVAProp)
		Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(14, 168)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(444, 102)
		Me.GroupBox1.TabIndex = 47
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Dati del proprietario"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(10, 26)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(210, 16)
		Me.Label9.TabIndex = 13
		Me.Label9.Text = "Codice Fiscale Proprietario:"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(242, 26)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(177, 14)
		Me.Label2.TabIndex = 11
		Me.Label2.Text = "Partita IVA Proprietario:"
		'
		'txtCodFiscProp
		'
		Me.txtCodFiscProp.AllowEmptyDateTextValue = False
		Me.txtCodFiscProp.AllowNegative = False
		Me.txtCodFiscProp.AutoTab = False
		Me.txtCodFiscProp.BorderColor = System.Drawing.Color.Black
		Me.txtCodFiscProp.BP = False
		Me.txtCodFiscProp.CMcopy = "Copy"
		Me.txtCodFiscProp.CMcut = "Cut"
		Me.txtCodFiscProp.CMdel = "Delete"
		Me.txtCodFiscProp.CMpaste = "Paste"
		Me.txtCodFiscProp.CtlEnabled = True
		Me.txtCodFiscProp.DecimalPlaces = 0
		Me.txtCodFiscProp.DecimalSign = ","
		Me.txtCodFiscProp.ErrorBeep = False
		Me.txtCodFiscProp.Flash = False
		Me.txtCodFiscProp.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtCodFiscProp.IsTextToBeSelected = False
		Me.txtCodFiscProp.Location = New System.Drawing.Point(10, 43)
		Me.txtCodFiscProp.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodFiscProp.MaxLength = 50
		Me.txtCodFiscProp.MaxNumber = CType(0, Long)
		Me.txtCodFiscProp.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodFiscProp.MinNumber = CType(0, Long)
		Me.txtCodFiscProp.mrAlignment = 0
		Me.txtCodFiscProp.mrAppearance = 0
		Me.txtCodFiscProp.mrBorderStyle = 2
		Me.txtCodFiscProp.mrTextType = 0
		Me.txtCodFiscProp.Name = "txtCodFiscProp"
		Me.txtCodFiscProp.NegativeAllowed = False
		Me.txtCodFiscProp.NumericEmptyIsNotZero = False
		Me.txtCodFiscProp.Range = False
		Me.txtCodFiscProp.RangeMax = 0
		Me.txtCodFiscProp.RangeMin = 0
		Me.txtCodFiscProp.ShortcutsEnabled = False
		Me.txtCodFiscProp.ShowCalendar = False
		Me.txtCodFiscProp.Size = New System.Drawing.Size(137, 20)
		Me.txtCodFiscProp.TabIndex = 29
		Me.txtCodFiscProp.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtCodFiscProp.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtCodFiscProp.ValidCharaters = ""
		Me.txtCodFiscProp.Value = New Date(2024, 9, 17, 14, 3, 30, 936)
		Me.txtCodFiscProp.WhatType = 0
		'
		'lblCodFiscPropCifrato
		'
		Me.lblCodFiscPropCifrato.BackColor = System.Drawing.Color.Transparent
		Me.lblCodFiscPropCifrato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCodFiscPropCifrato.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCodFiscPropCifrato.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCodFiscPropCifrato.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblCodFiscPropCifrato.Location = New System.Drawing.Point(10, 70)
		Me.lblCodFiscPropCifrato.Name = "lblCodFiscPropCifrato"
		Me.lblCodFiscPropCifrato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCodFiscPropCifrato.Size = New System.Drawing.Size(409, 17)
		Me.lblCodFiscPropCifrato.TabIndex = 12
		'
		'txtPIVAProp
		'
		Me.txtPIVAProp.AllowEmptyDateTextValue = False
		Me.txtPIVAProp.AllowNegative = False
		Me.txtPIVAProp.AutoTab = False
		Me.txtPIVAProp.BorderColor = System.Drawing.Color.Black
		Me.txtPIVAProp.BP = False
		Me.txtPIVAProp.CMcopy = "Copy"
		Me.txtPIVAProp.CMcut = "Cut"
		Me.txtPIVAProp.CMdel = "Delete"
		Me.txtPIVAProp.CMpaste = "Paste"
		Me.txtPIVAProp.CtlEnabled = True
		Me.txtPIVAProp.DecimalPlaces = 0
		Me.txtPIVAProp.DecimalSign = ","
		Me.txtPIVAProp.ErrorBeep = False
		Me.txtPIVAProp.Flash = False
		Me.txtPIVAProp.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtPIVAProp.IsTextToBeSelected = False
		Me.txtPIVAProp.Location = New System.Drawing.Point(242, 43)
		Me.txtPIVAProp.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtPIVAProp.MaxLength = 50
		Me.txtPIVAProp.MaxNumber = CType(0, Long)
		Me.txtPIVAProp.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtPIVAProp.MinNumber = CType(0, Long)
		Me.txtPIVAProp.mrAlignment = 0
		Me.txtPIVAProp.mrAppearance = 0
		Me.txtPIVAProp.mrBorderStyle = 2
		Me.txtPIVAProp.mrTextType = 0
		Me.txtPIVAProp.Name = "txtPIVAProp"
		Me.txtPIVAProp.NegativeAllowed = False
		Me.txtPIVAProp.NumericEmptyIsNotZero = False
		Me.txtPIVAProp.Range = False
		Me.txtPIVAProp.RangeMax = 0
		Me.txtPIVAProp.RangeMin = 0
		Me.txtPIVAProp.ShortcutsEnabled = False
		Me.txtPIVAProp.ShowCalendar = False
		Me.txtPIVAProp.Size = New System.Drawing.Size(137, 20)
		Me.txtPIVAProp.TabIndex = 1
		Me.txtPIVAProp.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtPIVAProp.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtPIVAProp.ValidCharaters = ""
		Me.txtPIVAProp.Value = New Date(2024, 9, 17, 14, 3, 30, 943)
		Me.txtPIVAProp.WhatType = 0
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.LightGray
		Me.Frame2.Controls.Add(Me.txtCodFiscale_Interm)
		Me.Frame2.Controls.Add(Me.txtSedeTelematica)
		Me.Frame2.Controls.Add(Me.txtPinCodeIntermediario)
		Me.Frame2.Controls.Add(Me.Label13)
		Me.Frame2.Controls.Add(Me.Label11)
		Me.Frame2.Controls.Add(Me.Label12)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(14, 286)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(444, 126)
		Me.Frame2.TabIndex = 46
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Dati Intermediario Sogei"
		'
		'txtCodFiscale_Interm
		'
		Me.txtCodFiscale_Interm.AllowEmptyDateTextValue = False
		Me.txtCodFiscale_Interm.AllowNegative = False
		Me.txtCodFiscale_Interm.AutoTab = False
		Me.txtCodFiscale_Interm.BorderColor = System.Drawing.Color.Black
		Me.txtCodFiscale_Interm.BP = False
		Me.txtCodFiscale_Interm.CMcopy = "Copy"
		Me.txtCodFiscale_Interm.CMcut = "Cut"
		Me.txtCodFiscale_Interm.CMdel = "Delete"
		Me.txtCodFiscale_Interm.CMpaste = "Paste"
		Me.txtCodFiscale_Interm.CtlEnabled = True
		Me.txtCodFiscale_Interm.DecimalPlaces = 0
		Me.txtCodFiscale_Interm.DecimalSign = ","
		Me.txtCodFiscale_Interm.ErrorBeep = False
		Me.txtCodFiscale_Interm.Flash = False
		Me.txtCodFiscale_Interm.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtCodFiscale_Interm.IsTextToBeSelected = False
		Me.txtCodFiscale_Interm.Location = New System.Drawing.Point(12, 41)
		Me.txtCodFiscale_Interm.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodFiscale_Interm.MaxLength = 50
		Me.txtCodFiscale_Interm.MaxNumber = CType(0, Long)
		Me.txtCodFiscale_Interm.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodFiscale_Interm.MinNumber = CType(0, Long)
		Me.txtCodFiscale_Interm.mrAlignment = 0
		Me.txtCodFiscale_Interm.mrAppearance = 0
		Me.txtCodFiscale_Interm.mrBorderStyle = 2
		Me.txtCodFiscale_Interm.mrTextType = 0
		Me.txtCodFiscale_Interm.Name = "txtCodFiscale_Interm"
		Me.txtCodFiscale_Interm.NegativeAllowed = False
		Me.txtCodFiscale_Interm.NumericEmptyIsNotZero = False
		Me.txtCodFiscale_Interm.Range = False
		Me.txtCodFiscale_Interm.RangeMax = 0
		Me.txtCodFiscale_Interm.RangeMin = 0
		Me.txtCodFiscale_Interm.ShortcutsEnabled = False
		Me.txtCodFiscale_Interm.ShowCalendar = False
		Me.txtCodFiscale_Interm.Size = New System.Drawing.Size(153, 20)
		Me.txtCodFiscale_Interm.TabIndex = 47
		Me.txtCodFiscale_Interm.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtCodFiscale_Interm.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtCodFiscale_Interm.ValidCharaters = ""
		Me.txtCodFiscale_Interm.Value = New Date(2024, 9, 17, 14, 3, 30, 948)
		Me.txtCodFiscale_Interm.WhatType = 0
		'
		'txtSedeTelematica
		'
		Me.txtSedeTelematica.AllowEmptyDateTextValue = False
		Me.txtSedeTelematica.AllowNegative = False
		Me.txtSedeTelematica.AutoTab = False
		Me.txtSedeTelematica.BorderColor = System.Drawing.Color.Black
		Me.txtSedeTelematica.BP = False
		Me.txtSedeTelematica.CMcopy = "Copy"
		Me.txtSedeTelematica.CMcut = "Cut"
		Me.txtSedeTelematica.CMdel = "Delete"
		Me.txtSedeTelematica.CMpaste = "Paste"
		Me.txtSedeTelematica.CtlEnabled = True
		Me.txtSedeTelematica.DecimalPlaces = 0
		Me.txtSedeTelematica.DecimalSign = ","
		Me.txtSedeTelematica.ErrorBeep = False
		Me.txtSedeTelematica.Flash = False
		Me.txtSedeTelematica.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtSedeTelematica.IsTextToBeSelected = False
		Me.txtSedeTelematica.Location = New System.Drawing.Point(182, 41)
		Me.txtSedeTelematica.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtSedeTelematica.MaxLength = 50
		Me.txtSedeTelematica.MaxNumber = CType(0, Long)
		Me.txtSedeTelematica.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtSedeTelematica.MinNumber = CType(0, Long)
		Me.txtSedeTelematica.mrAlignment = 0
		Me.txtSedeTelematica.mrAppearance = 0
		Me.txtSedeTelematica.mrBorderStyle = 2
		Me.txtSedeTelematica.mrTextType = 0
		Me.txtSedeTelematica.Name = "txtSedeTelematica"
		Me.txtSedeTelematica.NegativeAllowed = False
		Me.txtSedeTelematica.NumericEmptyIsNotZero = False
		Me.txtSedeTelematica.Range = False
		Me.txtSedeTelematica.RangeMax = 0
		Me.txtSedeTelematica.RangeMin = 0
		Me.txtSedeTelematica.ShortcutsEnabled = False
		Me.txtSedeTelematica.ShowCalendar = False
		Me.txtSedeTelematica.Size = New System.Drawing.Size(49, 20)
		Me.txtSedeTelematica.TabIndex = 48
		Me.txtSedeTelematica.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtSedeTelematica.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtSedeTelematica.ValidCharaters = ""
		Me.txtSedeTelematica.Value = New Date(2024, 9, 17, 14, 3, 30, 953)
		Me.txtSedeTelematica.WhatType = 0
		'
		'txtPinCodeIntermediario
		'
		Me.txtPinCodeIntermediario.AllowEmptyDateTextValue = False
		Me.txtPinCodeIntermediario.AllowNegative = False
		Me.txtPinCodeIntermediario.AutoTab = False
		Me.txtPinCodeIntermediario.BorderColor = System.Drawing.Color.Black
		Me.txtPinCodeIntermediario.BP = False
		Me.txtPinCodeIntermediario.CMcopy = "Copy"
		Me.txtPinCodeIntermediario.CMcut = "Cut"
		Me.txtPinCodeIntermediario.CMdel = "Delete"
		Me.txtPinCodeIntermediario.CMpaste = "Paste"
		Me.txtPinCodeIntermediario.CtlEnabled = True
		Me.txtPinCodeIntermediario.DecimalPlaces = 0
		Me.txtPinCodeIntermediario.DecimalSign = ","
		Me.txtPinCodeIntermediario.ErrorBeep = False
		Me.txtPinCodeIntermediario.Flash = False
		Me.txtPinCodeIntermediario.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtPinCodeIntermediario.IsTextToBeSelected = False
		Me.txtPinCodeIntermediario.Location = New System.Drawing.Point(12, 88)
		Me.txtPinCodeIntermediario.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtPinCodeIntermediario.MaxLength = 50
		Me.txtPinCodeIntermediario.MaxNumber = CType(0, Long)
		Me.txtPinCodeIntermediario.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtPinCodeIntermediario.MinNumber = CType(0, Long)
		Me.txtPinCodeIntermediario.mrAlignment = 0
		Me.txtPinCodeIntermediario.mrAppearance = 0
		Me.txtPinCodeIntermediario.mrBorderStyle = 2
		Me.txtPinCodeIntermediario.mrTextType = 0
		Me.txtPinCodeIntermediario.Name = "txtPinCodeIntermediario"
		Me.txtPinCodeIntermediario.NegativeAllowed = False
		Me.txtPinCodeIntermediario.NumericEmptyIsNotZero = False
		Me.txtPinCodeIntermediario.Range = False
		Me.txtPinCodeIntermediario.RangeMax = 0
		Me.txtPinCodeIntermediario.RangeMin = 0
		Me.txtPinCodeIntermediario.ShortcutsEnabled = False
		Me.txtPinCodeIntermediario.ShowCalendar = False
		Me.txtPinCodeIntermediario.Size = New System.Drawing.Size(153, 20)
		Me.txtPinCodeIntermediario.TabIndex = 51
		Me.txtPinCodeIntermediario.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtPinCodeIntermediario.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtPinCodeIntermediario.ValidCharaters = ""
		Me.txtPinCodeIntermediario.Value = New Date(2024, 9, 17, 14, 3, 30, 957)
		Me.txtPinCodeIntermediario.WhatType = 0
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(12, 72)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(153, 17)
		Me.Label13.TabIndex = 52
		Me.Label13.Text = "Pin"
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(12, 26)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(153, 17)
		Me.Label11.TabIndex = 50
		Me.Label11.Text = "Codice Fiscale"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(178, 26)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(84, 17)
		Me.Label12.TabIndex = 49
		Me.Label12.Text = "Sede Telem."
		'
		'cmdInvio_e_Ricevuta
		'
		Me.cmdInvio_e_Ricevuta.BackColor = System.Drawing.Color.White
		Me.cmdInvio_e_Ricevuta.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdInvio_e_Ricevuta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdInvio_e_Ricevuta.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdInvio_e_Ricevuta.Image = CType(resources.GetObject("cmdInvio_e_Ricevuta.Image"), System.Drawing.Image)
		Me.cmdInvio_e_Ricevuta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdInvio_e_Ricevuta.Location = New System.Drawing.Point(221, 441)
		Me.cmdInvio_e_Ricevuta.Name = "cmdInvio_e_Ricevuta"
		Me.cmdInvio_e_Ricevuta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdInvio_e_Ricevuta.Size = New System.Drawing.Size(113, 61)
		Me.cmdInvio_e_Ricevuta.TabIndex = 31
		Me.cmdInvio_e_Ricevuta.Text = "Invio e Ricevuta"
		Me.cmdInvio_e_Ricevuta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdInvio_e_Ricevuta.UseVisualStyleBackColor = False
		'
		'cmdCreaXML
		'
		Me.cmdCreaXML.BackColor = System.Drawing.Color.White
		Me.cmdCreaXML.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCreaXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCreaXML.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCreaXML.Image = CType(resources.GetObject("cmdCreaXML.Image"), System.Drawing.Image)
		Me.cmdCreaXML.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdCreaXML.Location = New System.Drawing.Point(61, 441)
		Me.cmdCreaXML.Name = "cmdCreaXML"
		Me.cmdCreaXML.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCreaXML.Size = New System.Drawing.Size(113, 61)
		Me.cmdCreaXML.TabIndex = 30
		Me.cmdCreaXML.Text = "Crea file XML"
		Me.cmdCreaXML.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdCreaXML.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.LightGray
		Me.Frame3.Controls.Add(Me.txtCodiceProprietario)
		Me.Frame3.Controls.Add(Me.Label8)
		Me.Frame3.Controls.Add(Me.optFarmacia)
		Me.Frame3.Controls.Add(Me.optMedico)
		Me.Frame3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(14, 14)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(981, 140)
		Me.Frame3.TabIndex = 10
		Me.Frame3.TabStop = False
		'
		'txtCodiceProprietario
		'
		Me.txtCodiceProprietario.AllowEmptyDateTextValue = False
		Me.txtCodiceProprietario.AllowNegative = False
		Me.txtCodiceProprietario.AutoTab = False
		Me.txtCodiceProprietario.BorderColor = System.Drawing.Color.Black
		Me.txtCodiceProprietario.BP = False
		Me.txtCodiceProprietario.CMcopy = "Copy"
		Me.txtCodiceProprietario.CMcut = "Cut"
		Me.txtCodiceProprietario.CMdel = "Delete"
		Me.txtCodiceProprietario.CMpaste = "Paste"
		Me.txtCodiceProprietario.CtlEnabled = True
		Me.txtCodiceProprietario.DecimalPlaces = 0
		Me.txtCodiceProprietario.DecimalSign = ","
		Me.txtCodiceProprietario.ErrorBeep = False
		Me.txtCodiceProprietario.Flash = False
		Me.txtCodiceProprietario.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCodiceProprietario.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtCodiceProprietario.IsTextToBeSelected = False
		Me.txtCodiceProprietario.Location = New System.Drawing.Point(162, 95)
		Me.txtCodiceProprietario.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodiceProprietario.MaxLength = 50
		Me.txtCodiceProprietario.MaxNumber = CType(0, Long)
		Me.txtCodiceProprietario.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodiceProprietario.MinNumber = CType(0, Long)
		Me.txtCodiceProprietario.mrAlignment = 0
		Me.txtCodiceProprietario.mrAppearance = 0
		Me.txtCodiceProprietario.mrBorderStyle = 2
		Me.txtCodiceProprietario.mrTextType = 0
		Me.txtCodiceProprietario.Name = "txtCodiceProprietario"
		Me.txtCodiceProprietario.NegativeAllowed = False
		Me.txtCodiceProprietario.NumericEmptyIsNotZero = False
		Me.txtCodiceProprietario.Range = False
		Me.txtCodiceProprietario.RangeMax = 0
		Me.txtCodiceProprietario.RangeMin = 0
		Me.txtCodiceProprietario.ShortcutsEnabled = False
		Me.txtCodiceProprietario.ShowCalendar = False
		Me.txtCodiceProprietario.Size = New System.Drawing.Size(126, 21)
		Me.txtCodiceProprietario.TabIndex = 4
		Me.txtCodiceProprietario.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtCodiceProprietario.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtCodiceProprietario.ValidCharaters = ""
		Me.txtCodiceProprietario.Value = New Date(2024, 9, 17, 14, 3, 30, 975)
		Me.txtCodiceProprietario.WhatType = 0
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(14, 97)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(150, 17)
		Me.Label8.TabIndex = 35
		Me.Label8.Text = "Codice Proprietario"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'optFarmacia
		'
		Me.optFarmacia.BackColor = System.Drawing.Color.Transparent
		Me.optFarmacia.Cursor = System.Windows.Forms.Cursors.Default
		Me.optFarmacia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optFarmacia.ForeColor = System.Drawing.SystemColors.WindowText
		Me.optFarmacia.Location = New System.Drawing.Point(13, 63)
		Me.optFarmacia.Name = "optFarmacia"
		Me.optFarmacia.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optFarmacia.Size = New System.Drawing.Size(942, 31)
		Me.optFarmacia.TabIndex = 3
		Me.optFarmacia.TabStop = True
		Me.optFarmacia.Text = "Farmacia"
		Me.optFarmacia.UseVisualStyleBackColor = False
		'
		'optMedico
		'
		Me.optMedico.BackColor = System.Drawing.Color.Transparent
		Me.optMedico.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMedico.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optMedico.ForeColor = System.Drawing.SystemColors.WindowText
		Me.optMedico.Location = New System.Drawing.Point(13, 13)
		Me.optMedico.Name = "optMedico"
		Me.optMedico.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMedico.Size = New System.Drawing.Size(942, 44)
		Me.optMedico.TabIndex = 2
		Me.optMedico.TabStop = True
		Me.optMedico.Text = "Medico di famiglia"
		Me.optMedico.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdExit.Location = New System.Drawing.Point(366, 453)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(57, 49)
		Me.cmdExit.TabIndex = 0
		Me.cmdExit.TabStop = False
		Me.cmdExit.Text = "Esci"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label5.Location = New System.Drawing.Point(26, 568)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(713, 18)
		Me.Label5.TabIndex = 36
		Me.Label5.Text = "Premere Invio per passare da un campo all'altro."
		'
		'_ssTab_TabPage1
		'
		Me._ssTab_TabPage1.BackColor = System.Drawing.Color.DarkGray
		Me._ssTab_TabPage1.Controls.Add(Me.Frame5)
		Me._ssTab_TabPage1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._ssTab_TabPage1.Location = New System.Drawing.Point(4, 37)
		Me._ssTab_TabPage1.Name = "_ssTab_TabPage1"
		Me._ssTab_TabPage1.Size = New System.Drawing.Size(1012, 656)
		Me._ssTab_TabPage1.TabIndex = 1
		Me._ssTab_TabPage1.Text = "REGISTRI FISCALI"
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.Color.Transparent
		Me.Frame5.Controls.Add(Me.frameTop)
		Me.Frame5.Controls.Add(Me.flexRegistro)
		Me.Frame5.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(0, 0)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(1012, 656)
		Me.Frame5.TabIndex = 7
		Me.Frame5.TabStop = False
		'
		'frameTop
		'
		Me.frameTop.BackColor = System.Drawing.Color.Silver
		Me.frameTop.Controls.Add(Me.Label7)
		Me.frameTop.Controls.Add(Me.btnHideFuoriPeriodo)
		Me.frameTop.Controls.Add(Me.mskData2)
		Me.frameTop.Controls.Add(Me.mskData1)
		Me.frameTop.Controls.Add(Me.Label4)
		Me.frameTop.Controls.Add(Me.cmdPDF)
		Me.frameTop.Controls.Add(Me.cmdXLS)
		Me.frameTop.Controls.Add(Me.cmdOpposizione)
		Me.frameTop.Controls.Add(Me.cmbModPagNoTraccia)
		Me.frameTop.Controls.Add(Me.cmdTracciati)
		Me.frameTop.Controls.Add(Me.Frame4)
		Me.frameTop.Controls.Add(Me.cmdApplicaAliqIVA)
		Me.frameTop.Controls.Add(Me.cmbAliqIVA)
		Me.frameTop.Controls.Add(Me.cmdSetPgTracciato)
		Me.frameTop.Controls.Add(Me.cmbPgtoTracciato)
		Me.frameTop.Controls.Add(Me.FrameSel)
		Me.frameTop.Controls.Add(Me.FrameScontrini)
		Me.frameTop.Controls.Add(Me.cmdSetIntra)
		Me.frameTop.Controls.Add(Me.chkIntramoenia)
		Me.frameTop.Controls.Add(Me.cmdSetTipoOperaz)
		Me.frameTop.Controls.Add(Me.cmbOperazione)
		Me.frameTop.Controls.Add(Me.cmdLegenda)
		Me.frameTop.Controls.Add(Me.cmbTipoSpesa)
		Me.frameTop.Controls.Add(Me.cmdSelezione)
		Me.frameTop.Controls.Add(Me.FrameImportContabilita)
		Me.frameTop.Controls.Add(Me.cmdPrint)
		Me.frameTop.Controls.Add(Me.cmdChiude2)
		Me.frameTop.Controls.Add(Me.txtCodContoOpposizione)
		Me.frameTop.Controls.Add(Me.lblDeskOpposizione)
		Me.frameTop.Controls.Add(Me.Label18)
		Me.frameTop.Controls.Add(Me.Label17)
		Me.frameTop.Controls.Add(Me.Label14)
		Me.frameTop.Controls.Add(Me.Label10)
		Me.frameTop.Controls.Add(Me.Label3)
		Me.frameTop.Controls.Add(Me.Label1)
		Me.frameTop.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameTop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameTop.Location = New System.Drawing.Point(3, 2)
		Me.frameTop.Name = "frameTop"
		Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameTop.Size = New System.Drawing.Size(1009, 198)
		Me.frameTop.TabIndex = 14
		'
		'btnHideFuoriPeriodo
		'
		Me.btnHideFuoriPeriodo.BackColor = System.Drawing.Color.White
		Me.btnHideFuoriPeriodo.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnHideFuoriPeriodo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnHideFuoriPeriodo.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnHideFuoriPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnHideFuoriPeriodo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.btnHideFuoriPeriodo.Location = New System.Drawing.Point(364, 145)
		Me.btnHideFuoriPeriodo.Name = "btnHideFuoriPeriodo"
		Me.btnHideFuoriPeriodo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnHideFuoriPeriodo.Size = New System.Drawing.Size(70, 47)
		Me.btnHideFuoriPeriodo.TabIndex = 72
		Me.btnHideFuoriPeriodo.Text = "Nascond. Fuori Periodo"
		Me.btnHideFuoriPeriodo.UseVisualStyleBackColor = False
		'
		'mskData2
		'
		Me.mskData2.AllowEmptyDateTextValue = False
		Me.mskData2.AllowNegative = False
		Me.mskData2.AutoTab = False
		Me.mskData2.BorderColor = System.Drawing.Color.Black
		Me.mskData2.BP = True
		Me.mskData2.CMcopy = "Copy"
		Me.mskData2.CMcut = "Cut"
		Me.mskData2.CMdel = "Delete"
		Me.mskData2.CMpaste = "Paste"
		Me.mskData2.CtlEnabled = True
		Me.mskData2.DecimalPlaces = 0
		Me.mskData2.DecimalSign = ","
		Me.mskData2.ErrorBeep = True
		Me.mskData2.Flash = False
		Me.mskData2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData2.InputType = mrTextbox.mrTextbox._IType.[Date]
		Me.mskData2.IsTextToBeSelected = False
		Me.mskData2.Location = New System.Drawing.Point(268, 171)
		Me.mskData2.Margin = New System.Windows.Forms.Padding(2)
		Me.mskData2.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.mskData2.MaxLength = 10
		Me.mskData2.MaxNumber = CType(0, Long)
		Me.mskData2.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.mskData2.MinNumber = CType(0, Long)
		Me.mskData2.mrAlignment = 0
		Me.mskData2.mrAppearance = 0
		Me.mskData2.mrBorderStyle = 2
		Me.mskData2.mrTextType = 2
		Me.mskData2.Name = "mskData2"
		Me.mskData2.NegativeAllowed = False
		Me.mskData2.NumericEmptyIsNotZero = False
		Me.mskData2.Range = False
		Me.mskData2.RangeMax = 0
		Me.mskData2.RangeMin = 0
		Me.mskData2.ShortcutsEnabled = False
		Me.mskData2.ShowCalendar = True
		Me.mskData2.Size = New System.Drawing.Size(94, 21)
		Me.mskData2.TabIndex = 69
		Me.mskData2.Text = "__/__/____"
		Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.mskData2.ValidCharaters = ""
		Me.mskData2.Value = New Date(2021, 9, 28, 0, 0, 0, 0)
		Me.mskData2.WhatType = 2
		'
		'mskData1
		'
		Me.mskData1.AllowEmptyDateTextValue = False
		Me.mskData1.AllowNegative = False
		Me.mskData1.AutoTab = False
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = True
		Me.mskData1.CMcopy = "Copy"
		Me.mskData1.CMcut = "Cut"
		Me.mskData1.CMdel = "Delete"
		Me.mskData1.CMpaste = "Paste"
		Me.mskData1.CtlEnabled = True
		Me.mskData1.DecimalPlaces = 0
		Me.mskData1.DecimalSign = ","
		Me.mskData1.ErrorBeep = True
		Me.mskData1.Flash = False
		Me.mskData1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData1.InputType = mrTextbox.mrTextbox._IType.[Date]
		Me.mskData1.IsTextToBeSelected = False
		Me.mskData1.Location = New System.Drawing.Point(268, 145)
		Me.mskData1.Margin = New System.Windows.Forms.Padding(2)
		Me.mskData1.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.mskData1.MaxLength = 10
		Me.mskData1.MaxNumber = CType(0, Long)
		Me.mskData1.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.mskData1.MinNumber = CType(0, Long)
		Me.mskData1.mrAlignment = 0
		Me.mskData1.mrAppearance = 0
		Me.mskData1.mrBorderStyle = 2
		Me.mskData1.mrTextType = 2
		Me.mskData1.Name = "mskData1"
		Me.mskData1.NegativeAllowed = False
		Me.mskData1.NumericEmptyIsNotZero = False
		Me.mskData1.Range = False
		Me.mskData1.RangeMax = 0
		Me.mskData1.RangeMin = 0
		Me.mskData1.ShortcutsEnabled = False
		Me.mskData1.ShowCalendar = True
		Me.mskData1.Size = New System.Drawing.Size(94, 21)
		Me.mskData1.TabIndex = 68
		Me.mskData1.Text = "__/__/____"
		Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2021, 9, 28, 0, 0, 0, 0)
		Me.mskData1.WhatType = 2
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(191, 176)
		Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(78, 14)
		Me.Label4.TabIndex = 71
		Me.Label4.Text = "Data Inizio Filtro:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(149, 149)
		Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(118, 14)
		Me.Label7.TabIndex = 70
		Me.Label7.Text = "Data Iniz-Fine Filtro:"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdPDF
		'
		Me.cmdPDF.BackColor = System.Drawing.Color.White
		Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPDF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
		Me.cmdPDF.Location = New System.Drawing.Point(7, 142)
		Me.cmdPDF.Name = "cmdPDF"
		Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPDF.Size = New System.Drawing.Size(46, 39)
		Me.cmdPDF.TabIndex = 67
		Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdPDF.UseVisualStyleBackColor = False
		'
		'cmdXLS
		'
		Me.cmdXLS.BackColor = System.Drawing.Color.White
		Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
		Me.cmdXLS.Location = New System.Drawing.Point(6, 97)
		Me.cmdXLS.Name = "cmdXLS"
		Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS.Size = New System.Drawing.Size(47, 40)
		Me.cmdXLS.TabIndex = 66
		Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdXLS.UseVisualStyleBackColor = False
		'
		'cmdOpposizione
		'
		Me.cmdOpposizione.BackColor = System.Drawing.Color.White
		Me.cmdOpposizione.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOpposizione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOpposizione.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOpposizione.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOpposizione.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdOpposizione.Location = New System.Drawing.Point(625, 61)
		Me.cmdOpposizione.Name = "cmdOpposizione"
		Me.cmdOpposizione.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOpposizione.Size = New System.Drawing.Size(64, 34)
		Me.cmdOpposizione.TabIndex = 62
		Me.cmdOpposizione.Text = "Applica"
		Me.cmdOpposizione.UseVisualStyleBackColor = False
		'
		'cmbModPagNoTraccia
		'
		Me.cmbModPagNoTraccia.BackColor = System.Drawing.Color.White
		Me.cmbModPagNoTraccia.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbModPagNoTraccia.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbModPagNoTraccia.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbModPagNoTraccia.Location = New System.Drawing.Point(460, 25)
		Me.cmbModPagNoTraccia.Name = "cmbModPagNoTraccia"
		Me.cmbModPagNoTraccia.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbModPagNoTraccia.Size = New System.Drawing.Size(161, 20)
		Me.cmbModPagNoTraccia.Sorted = True
		Me.cmbModPagNoTraccia.TabIndex = 60
		'
		'cmdTracciati
		'
		Me.cmdTracciati.BackColor = System.Drawing.Color.White
		Me.cmdTracciati.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTracciati.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdTracciati.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdTracciati.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTracciati.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdTracciati.Location = New System.Drawing.Point(625, 11)
		Me.cmdTracciati.Name = "cmdTracciati"
		Me.cmdTracciati.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTracciati.Size = New System.Drawing.Size(64, 34)
		Me.cmdTracciati.TabIndex = 59
		Me.cmdTracciati.Text = "Applica"
		Me.cmdTracciati.UseVisualStyleBackColor = False
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.Color.Transparent
		Me.Frame4.Controls.Add(Me.Label16)
		Me.Frame4.Controls.Add(Me.Label15)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(802, 99)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(203, 51)
		Me.Frame4.TabIndex = 56
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Modalità di Pagamento"
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(8, 32)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(195, 13)
		Me.Label16.TabIndex = 58
		Me.Label16.Text = "Totali Colonne da Modalità NON Tracciata"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(8, 16)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(199, 13)
		Me.Label15.TabIndex = 57
		Me.Label15.Text = "Totali Colonne da Modalità Tracciata"
		'
		'cmdApplicaAliqIVA
		'
		Me.cmdApplicaAliqIVA.BackColor = System.Drawing.Color.White
		Me.cmdApplicaAliqIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdApplicaAliqIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdApplicaAliqIVA.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdApplicaAliqIVA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdApplicaAliqIVA.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdApplicaAliqIVA.Location = New System.Drawing.Point(625, 110)
		Me.cmdApplicaAliqIVA.Name = "cmdApplicaAliqIVA"
		Me.cmdApplicaAliqIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdApplicaAliqIVA.Size = New System.Drawing.Size(64, 34)
		Me.cmdApplicaAliqIVA.TabIndex = 55
		Me.cmdApplicaAliqIVA.Text = "Applica"
		Me.cmdApplicaAliqIVA.UseVisualStyleBackColor = False
		'
		'cmbAliqIVA
		'
		Me.cmbAliqIVA.BackColor = System.Drawing.Color.White
		Me.cmbAliqIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbAliqIVA.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbAliqIVA.Location = New System.Drawing.Point(546, 123)
		Me.cmbAliqIVA.Name = "cmbAliqIVA"
		Me.cmbAliqIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbAliqIVA.Size = New System.Drawing.Size(73, 21)
		Me.cmbAliqIVA.Sorted = True
		Me.cmbAliqIVA.TabIndex = 53
		'
		'cmdSetPgTracciato
		'
		Me.cmdSetPgTracciato.BackColor = System.Drawing.Color.White
		Me.cmdSetPgTracciato.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSetPgTracciato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSetPgTracciato.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSetPgTracciato.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSetPgTracciato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdSetPgTracciato.Location = New System.Drawing.Point(364, 98)
		Me.cmdSetPgTracciato.Name = "cmdSetPgTracciato"
		Me.cmdSetPgTracciato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSetPgTracciato.Size = New System.Drawing.Size(70, 34)
		Me.cmdSetPgTracciato.TabIndex = 45
		Me.cmdSetPgTracciato.Text = "Applica"
		Me.cmdSetPgTracciato.UseVisualStyleBackColor = False
		'
		'cmbPgtoTracciato
		'
		Me.cmbPgtoTracciato.BackColor = System.Drawing.Color.White
		Me.cmbPgtoTracciato.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPgtoTracciato.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPgtoTracciato.Location = New System.Drawing.Point(249, 111)
		Me.cmbPgtoTracciato.Name = "cmbPgtoTracciato"
		Me.cmbPgtoTracciato.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPgtoTracciato.Size = New System.Drawing.Size(113, 21)
		Me.cmbPgtoTracciato.Sorted = True
		Me.cmbPgtoTracciato.TabIndex = 43
		'
		'FrameSel
		'
		Me.FrameSel.BackColor = System.Drawing.Color.Transparent
		Me.FrameSel.Controls.Add(Me.chkSelezionaTutti)
		Me.FrameSel.Controls.Add(Me.cmdSelNumerico)
		Me.FrameSel.Controls.Add(Me.txtSelEnd)
		Me.FrameSel.Controls.Add(Me.txtSelStart)
		Me.FrameSel.Controls.Add(Me.Label6)
		Me.FrameSel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameSel.Location = New System.Drawing.Point(802, 3)
		Me.FrameSel.Name = "FrameSel"
		Me.FrameSel.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameSel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameSel.Size = New System.Drawing.Size(177, 89)
		Me.FrameSel.TabIndex = 37
		Me.FrameSel.TabStop = False
		Me.FrameSel.Text = "Selezione Numerica"
		'
		'chkSelezionaTutti
		'
		Me.chkSelezionaTutti.BackColor = System.Drawing.Color.Transparent
		Me.chkSelezionaTutti.Checked = True
		Me.chkSelezionaTutti.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSelezionaTutti.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSelezionaTutti.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSelezionaTutti.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkSelezionaTutti.Location = New System.Drawing.Point(8, 68)
		Me.chkSelezionaTutti.Name = "chkSelezionaTutti"
		Me.chkSelezionaTutti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSelezionaTutti.Size = New System.Drawing.Size(161, 16)
		Me.chkSelezionaTutti.TabIndex = 42
		Me.chkSelezionaTutti.Text = "Checked = Tutti"
		Me.chkSelezionaTutti.UseVisualStyleBackColor = False
		'
		'txtSelEnd
		'
		Me.txtSelEnd.AllowEmptyDateTextValue = False
		Me.txtSelEnd.AllowNegative = False
		Me.txtSelEnd.AutoTab = False
		Me.txtSelEnd.BorderColor = System.Drawing.Color.Black
		Me.txtSelEnd.BP = False
		Me.txtSelEnd.CMcopy = "Copy"
		Me.txtSelEnd.CMcut = "Cut"
		Me.txtSelEnd.CMdel = "Delete"
		Me.txtSelEnd.CMpaste = "Paste"
		Me.txtSelEnd.CtlEnabled = True
		Me.txtSelEnd.DecimalPlaces = 0
		Me.txtSelEnd.DecimalSign = ","
		Me.txtSelEnd.ErrorBeep = False
		Me.txtSelEnd.Flash = False
		Me.txtSelEnd.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtSelEnd.IsTextToBeSelected = False
		Me.txtSelEnd.Location = New System.Drawing.Point(72, 41)
		Me.txtSelEnd.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtSelEnd.MaxLength = 50
		Me.txtSelEnd.MaxNumber = CType(0, Long)
		Me.txtSelEnd.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtSelEnd.MinNumber = CType(0, Long)
		Me.txtSelEnd.mrAlignment = 0
		Me.txtSelEnd.mrAppearance = 0
		Me.txtSelEnd.mrBorderStyle = 2
		Me.txtSelEnd.mrTextType = 0
		Me.txtSelEnd.Name = "txtSelEnd"
		Me.txtSelEnd.NegativeAllowed = False
		Me.txtSelEnd.NumericEmptyIsNotZero = False
		Me.txtSelEnd.Range = False
		Me.txtSelEnd.RangeMax = 0
		Me.txtSelEnd.RangeMin = 0
		Me.txtSelEnd.ShortcutsEnabled = False
		Me.txtSelEnd.ShowCalendar = False
		Me.txtSelEnd.Size = New System.Drawing.Size(57, 22)
		Me.txtSelEnd.TabIndex = 39
		Me.txtSelEnd.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtSelEnd.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtSelEnd.ValidCharaters = ""
		Me.txtSelEnd.Value = New Date(2024, 9, 17, 14, 3, 31, 56)
		Me.txtSelEnd.WhatType = 0
		'
		'txtSelStart
		'
		Me.txtSelStart.AllowEmptyDateTextValue = False
		Me.txtSelStart.AllowNegative = False
		Me.txtSelStart.AutoTab = False
		Me.txtSelStart.BorderColor = System.Drawing.Color.Black
		Me.txtSelStart.BP = False
		Me.txtSelStart.CMcopy = "Copy"
		Me.txtSelStart.CMcut = "Cut"
		Me.txtSelStart.CMdel = "Delete"
		Me.txtSelStart.CMpaste = "Paste"
		Me.txtSelStart.CtlEnabled = True
		Me.txtSelStart.DecimalPlaces = 0
		Me.txtSelStart.DecimalSign = ","
		Me.txtSelStart.ErrorBeep = False
		Me.txtSelStart.Flash = False
		Me.txtSelStart.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtSelStart.IsTextToBeSelected = False
		Me.txtSelStart.Location = New System.Drawing.Point(8, 41)
		Me.txtSelStart.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtSelStart.MaxLength = 50
		Me.txtSelStart.MaxNumber = CType(0, Long)
		Me.txtSelStart.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtSelStart.MinNumber = CType(0, Long)
		Me.txtSelStart.mrAlignment = 0
		Me.txtSelStart.mrAppearance = 0
		Me.txtSelStart.mrBorderStyle = 2
		Me.txtSelStart.mrTextType = 0
		Me.txtSelStart.Name = "txtSelStart"
		Me.txtSelStart.NegativeAllowed = False
		Me.txtSelStart.NumericEmptyIsNotZero = False
		Me.txtSelStart.Range = False
		Me.txtSelStart.RangeMax = 0
		Me.txtSelStart.RangeMin = 0
		Me.txtSelStart.ShortcutsEnabled = False
		Me.txtSelStart.ShowCalendar = False
		Me.txtSelStart.Size = New System.Drawing.Size(57, 22)
		Me.txtSelStart.TabIndex = 40
		Me.txtSelStart.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtSelStart.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtSelStart.ValidCharaters = ""
		Me.txtSelStart.Value = New Date(2024, 9, 17, 14, 3, 31, 59)
		Me.txtSelStart.WhatType = 0
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(8, 13)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(161, 28)
		Me.Label6.TabIndex = 41
		Me.Label6.Text = "Inizio - Fine (o -Fine)"
		'
		'FrameScontrini
		'
		Me.FrameScontrini.BackColor = System.Drawing.Color.Transparent
		Me.FrameScontrini.Controls.Add(Me.cmdImportScontrini)
		Me.FrameScontrini.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameScontrini.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameScontrini.Location = New System.Drawing.Point(59, 0)
		Me.FrameScontrini.Name = "FrameScontrini"
		Me.FrameScontrini.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameScontrini.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameScontrini.Size = New System.Drawing.Size(105, 76)
		Me.FrameScontrini.TabIndex = 33
		Me.FrameScontrini.TabStop = False
		Me.FrameScontrini.Text = "Import Scontrini"
		'
		'cmdSetIntra
		'
		Me.cmdSetIntra.BackColor = System.Drawing.Color.White
		Me.cmdSetIntra.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSetIntra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSetIntra.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSetIntra.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSetIntra.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdSetIntra.Location = New System.Drawing.Point(694, 110)
		Me.cmdSetIntra.Name = "cmdSetIntra"
		Me.cmdSetIntra.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSetIntra.Size = New System.Drawing.Size(98, 34)
		Me.cmdSetIntra.TabIndex = 27
		Me.cmdSetIntra.Text = "Applica"
		Me.cmdSetIntra.UseVisualStyleBackColor = False
		'
		'chkIntramoenia
		'
		Me.chkIntramoenia.BackColor = System.Drawing.Color.Transparent
		Me.chkIntramoenia.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIntramoenia.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkIntramoenia.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkIntramoenia.Location = New System.Drawing.Point(694, 88)
		Me.chkIntramoenia.Name = "chkIntramoenia"
		Me.chkIntramoenia.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIntramoenia.Size = New System.Drawing.Size(98, 16)
		Me.chkIntramoenia.TabIndex = 28
		Me.chkIntramoenia.Text = "Intramoenia"
		Me.chkIntramoenia.UseVisualStyleBackColor = False
		'
		'cmdSetTipoOperaz
		'
		Me.cmdSetTipoOperaz.BackColor = System.Drawing.Color.White
		Me.cmdSetTipoOperaz.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSetTipoOperaz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSetTipoOperaz.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSetTipoOperaz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSetTipoOperaz.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdSetTipoOperaz.Location = New System.Drawing.Point(364, 56)
		Me.cmdSetTipoOperaz.Name = "cmdSetTipoOperaz"
		Me.cmdSetTipoOperaz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSetTipoOperaz.Size = New System.Drawing.Size(70, 34)
		Me.cmdSetTipoOperaz.TabIndex = 25
		Me.cmdSetTipoOperaz.Text = "Applica"
		Me.cmdSetTipoOperaz.UseVisualStyleBackColor = False
		'
		'cmbOperazione
		'
		Me.cmbOperazione.BackColor = System.Drawing.Color.White
		Me.cmbOperazione.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbOperazione.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbOperazione.Location = New System.Drawing.Point(193, 65)
		Me.cmbOperazione.Name = "cmbOperazione"
		Me.cmbOperazione.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbOperazione.Size = New System.Drawing.Size(169, 21)
		Me.cmbOperazione.Sorted = True
		Me.cmbOperazione.TabIndex = 23
		'
		'cmbTipoSpesa
		'
		Me.cmbTipoSpesa.BackColor = System.Drawing.Color.White
		Me.cmbTipoSpesa.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbTipoSpesa.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbTipoSpesa.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbTipoSpesa.Location = New System.Drawing.Point(193, 25)
		Me.cmbTipoSpesa.Name = "cmbTipoSpesa"
		Me.cmbTipoSpesa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbTipoSpesa.Size = New System.Drawing.Size(169, 20)
		Me.cmbTipoSpesa.Sorted = True
		Me.cmbTipoSpesa.TabIndex = 20
		'
		'cmdSelezione
		'
		Me.cmdSelezione.BackColor = System.Drawing.Color.White
		Me.cmdSelezione.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSelezione.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelezione.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelezione.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdSelezione.Location = New System.Drawing.Point(364, 11)
		Me.cmdSelezione.Name = "cmdSelezione"
		Me.cmdSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelezione.Size = New System.Drawing.Size(70, 34)
		Me.cmdSelezione.TabIndex = 19
		Me.cmdSelezione.Text = "Applica"
		Me.cmdSelezione.UseVisualStyleBackColor = False
		'
		'FrameImportContabilita
		'
		Me.FrameImportContabilita.BackColor = System.Drawing.Color.Transparent
		Me.FrameImportContabilita.Controls.Add(Me.cmdLoadDatiDaFV)
		Me.FrameImportContabilita.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameImportContabilita.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameImportContabilita.Location = New System.Drawing.Point(59, 77)
		Me.FrameImportContabilita.Name = "FrameImportContabilita"
		Me.FrameImportContabilita.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameImportContabilita.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameImportContabilita.Size = New System.Drawing.Size(105, 74)
		Me.FrameImportContabilita.TabIndex = 17
		Me.FrameImportContabilita.TabStop = False
		Me.FrameImportContabilita.Text = "Import Contabilita'"
		'
		'cmdChiude2
		'
		Me.cmdChiude2.BackColor = System.Drawing.Color.White
		Me.cmdChiude2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdChiude2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdChiude2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdChiude2.Image = CType(resources.GetObject("cmdChiude2.Image"), System.Drawing.Image)
		Me.cmdChiude2.Location = New System.Drawing.Point(6, 6)
		Me.cmdChiude2.Name = "cmdChiude2"
		Me.cmdChiude2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdChiude2.Size = New System.Drawing.Size(45, 39)
		Me.cmdChiude2.TabIndex = 15
		Me.cmdChiude2.TabStop = False
		Me.cmdChiude2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdChiude2.UseVisualStyleBackColor = False
		'
		'txtCodContoOpposizione
		'
		Me.txtCodContoOpposizione.AllowEmptyDateTextValue = False
		Me.txtCodContoOpposizione.AllowNegative = False
		Me.txtCodContoOpposizione.AutoTab = False
		Me.txtCodContoOpposizione.BorderColor = System.Drawing.Color.Black
		Me.txtCodContoOpposizione.BP = False
		Me.txtCodContoOpposizione.CMcopy = "Copy"
		Me.txtCodContoOpposizione.CMcut = "Cut"
		Me.txtCodContoOpposizione.CMdel = "Delete"
		Me.txtCodContoOpposizione.CMpaste = "Paste"
		Me.txtCodContoOpposizione.CtlEnabled = True
		Me.txtCodContoOpposizione.DecimalPlaces = 0
		Me.txtCodContoOpposizione.DecimalSign = ","
		Me.txtCodContoOpposizione.ErrorBeep = False
		Me.txtCodContoOpposizione.Flash = False
		Me.txtCodContoOpposizione.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtCodContoOpposizione.IsTextToBeSelected = False
		Me.txtCodContoOpposizione.Location = New System.Drawing.Point(460, 70)
		Me.txtCodContoOpposizione.MaxDate = New Date(CType(2060, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodContoOpposizione.MaxLength = 50
		Me.txtCodContoOpposizione.MaxNumber = CType(0, Long)
		Me.txtCodContoOpposizione.MinDate = New Date(CType(1900, Long), 1, 1, 0, 0, 0, 0)
		Me.txtCodContoOpposizione.MinNumber = CType(0, Long)
		Me.txtCodContoOpposizione.mrAlignment = 0
		Me.txtCodContoOpposizione.mrAppearance = 0
		Me.txtCodContoOpposizione.mrBorderStyle = 2
		Me.txtCodContoOpposizione.mrTextType = 0
		Me.txtCodContoOpposizione.Name = "txtCodContoOpposizione"
		Me.txtCodContoOpposizione.NegativeAllowed = False
		Me.txtCodContoOpposizione.NumericEmptyIsNotZero = False
		Me.txtCodContoOpposizione.Range = False
		Me.txtCodContoOpposizione.RangeMax = 0
		Me.txtCodContoOpposizione.RangeMin = 0
		Me.txtCodContoOpposizione.ShortcutsEnabled = False
		Me.txtCodContoOpposizione.ShowCalendar = False
		Me.txtCodContoOpposizione.Size = New System.Drawing.Size(50, 22)
		Me.txtCodContoOpposizione.TabIndex = 64
		Me.txtCodContoOpposizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
		Me.txtCodContoOpposizione.TriPosition = mrTextbox.mrTextbox._TriPos.Hide
		Me.txtCodContoOpposizione.ValidCharaters = ""
		Me.txtCodContoOpposizione.Value = New Date(2024, 9, 17, 14, 3, 31, 91)
		Me.txtCodContoOpposizione.WhatType = 0
		'
		'lblDeskOpposizione
		'
		Me.lblDeskOpposizione.BackColor = System.Drawing.Color.Transparent
		Me.lblDeskOpposizione.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDeskOpposizione.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDeskOpposizione.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDeskOpposizione.Location = New System.Drawing.Point(509, 70)
		Me.lblDeskOpposizione.Name = "lblDeskOpposizione"
		Me.lblDeskOpposizione.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDeskOpposizione.Size = New System.Drawing.Size(111, 25)
		Me.lblDeskOpposizione.TabIndex = 65
		Me.lblDeskOpposizione.Text = "Codice e descrizione"
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(460, 54)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(165, 17)
		Me.Label18.TabIndex = 63
		Me.Label18.Text = "Conto da sovvenzionare"
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(460, 9)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(168, 13)
		Me.Label17.TabIndex = 61
		Me.Label17.Text = "Modalita' di pagamento non tracciata"
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(494, 105)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(121, 14)
		Me.Label14.TabIndex = 54
		Me.Label14.Text = "Aliquota iva al (%):"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(249, 95)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(137, 17)
		Me.Label10.TabIndex = 44
		Me.Label10.Text = "Modalita' di pagamento"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(193, 49)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(241, 14)
		Me.Label3.TabIndex = 24
		Me.Label3.Text = "Tipo di Operazione Registro Fiscale"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(193, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(233, 13)
		Me.Label1.TabIndex = 21
		Me.Label1.Text = "Tipo Spesa (denominazione documento)"
		'
		'flexRegistro
		'
		Me.flexRegistro.AllowUserToAddRows = False
		Me.flexRegistro.AllowUserToDeleteRows = False
		Me.flexRegistro.AllowUserToResizeColumns = False
		Me.flexRegistro.AllowUserToResizeRows = False
		Me.flexRegistro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
		Me.flexRegistro.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexRegistro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexRegistro.CausesValidation = False
		Me.flexRegistro.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexRegistro.ClipSeparators = ""
		Me.flexRegistro.ColSel = 0
		Me.flexRegistro.ColumCount = 0
		Me.flexRegistro.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexRegistro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexRegistro.DecimalSeparator = ","
		Me.flexRegistro.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexRegistro.EnableHeadersVisualStyles = False
		Me.flexRegistro.ExtendLastCol = False
		Me.flexRegistro.FixedCols = 0
		Me.flexRegistro.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexRegistro.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexRegistro.IsNewTable = False
		Me.flexRegistro.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexRegistro.LeftCol = 0
		Me.flexRegistro.Location = New System.Drawing.Point(11, 206)
		Me.flexRegistro.Name = "flexRegistro"
		Me.flexRegistro.NextCurrentCol = -1
		Me.flexRegistro.NextCurrentRow = -1
		Me.flexRegistro.OnEnterGoNextCol = True
		Me.flexRegistro.Row = 0
		Me.flexRegistro.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexRegistro.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.flexRegistro.RowHeadersVisible = False
		Me.flexRegistro.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexRegistro.RowSel = 0
		Me.flexRegistro.ScrollTrack = True
		Me.flexRegistro.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexRegistro.SetGridStyle = 7
		Me.flexRegistro.ShowCellToolTips = False
		Me.flexRegistro.Size = New System.Drawing.Size(993, 444)
		Me.flexRegistro.StandardTab = True
		Me.flexRegistro.StopPaint = False
		Me.flexRegistro.TabIndex = 8
		'
		'_saveFileDialog
		'
		Me._saveFileDialog.Title = "Salva il Tracciato Planetel"
		'
		'ExportForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1051, 716)
		Me.Controls.Add(Me.ssTab)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(8, 30)
		Me.Name = "ExportForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Gestione Registri Fiscali - Medici"
		Me.ssTab.ResumeLayout(False)
		Me._ssTab_TabPage0.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me._ssTab_TabPage1.ResumeLayout(False)
		Me.Frame5.ResumeLayout(False)
		Me.frameTop.ResumeLayout(False)
		Me.frameTop.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.FrameSel.ResumeLayout(False)
		Me.FrameSel.PerformLayout()
		Me.FrameScontrini.ResumeLayout(False)
		Me.FrameImportContabilita.ResumeLayout(False)
		CType(Me.flexRegistro, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
End Namespace
