Namespace PriceListMaintenance
    Friend Partial Class PriceListForm
    	Inherits System.Windows.Forms.Form
    #Region "Codice generato da Progettazione Windows Form "
    	<System.Diagnostics.DebuggerStepThrough()>
    	Private Sub InitializeComponent()
    		Me._components = New System.ComponentModel.Container()
    		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceListForm))
    		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    		Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
    		Me.cmdAzzera = New System.Windows.Forms.Button()
    		Me.cmdImporta = New System.Windows.Forms.Button()
    		Me.cmdCambiaPrezzi = New System.Windows.Forms.Button()
    		Me.chkRigaSingola = New System.Windows.Forms.CheckBox()
    		Me.FrameImport = New System.Windows.Forms.GroupBox()
    		Me.Frame2 = New System.Windows.Forms.GroupBox()
    		Me.cmbListino = New System.Windows.Forms.ComboBox()
    		Me.txtaliquota = New mrTextbox.mrTextbox()
    		Me.LabelDimensione = New System.Windows.Forms.Label()
    		Me.Label3 = New System.Windows.Forms.Label()
    		Me.Label9 = New System.Windows.Forms.Label()
    		Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
    		Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
    		Me.FrameSingolo = New System.Windows.Forms.GroupBox()
    		Me.cmdNewSel = New System.Windows.Forms.Button()
    		Me.Frame1 = New System.Windows.Forms.GroupBox()
    		Me.ExportXlsButton = New System.Windows.Forms.Button()
    		Me.cmdStampa = New System.Windows.Forms.Button()
    		Me.cmdExit = New System.Windows.Forms.Button()
    		Me.frameTop = New System.Windows.Forms.GroupBox()
    		Me.txtFiltroMastroClienti = New mrTextbox.mrTextbox()
    		Me._opt_MASTROCLIENTE = New System.Windows.Forms.RadioButton()
    		Me.chkCustomPrice = New System.Windows.Forms.CheckBox()
    		Me.chkImporto = New System.Windows.Forms.CheckBox()
    		Me.chkListino9 = New System.Windows.Forms.CheckBox()
    		Me.chkListino8 = New System.Windows.Forms.CheckBox()
    		Me.chkListino7 = New System.Windows.Forms.CheckBox()
    		Me.chkListino6 = New System.Windows.Forms.CheckBox()
    		Me.chkListino5 = New System.Windows.Forms.CheckBox()
    		Me.chkListino4 = New System.Windows.Forms.CheckBox()
    		Me.chkListino3 = New System.Windows.Forms.CheckBox()
    		Me.chkListino2 = New System.Windows.Forms.CheckBox()
    		Me.chkListino1 = New System.Windows.Forms.CheckBox()
    		Me.chkListino0 = New System.Windows.Forms.CheckBox()
    		Me.OptListini = New System.Windows.Forms.RadioButton()
    		Me.cmbGruppiArti = New System.Windows.Forms.ComboBox()
    		Me.cmbGruppo = New System.Windows.Forms.ComboBox()
    		Me.OptClientiPrezzi = New System.Windows.Forms.RadioButton()
    		Me.cmdSel = New System.Windows.Forms.Button()
    		Me.OptGruppoClienti = New System.Windows.Forms.RadioButton()
    		Me.OptCliente_ = New System.Windows.Forms.RadioButton()
    		Me.mskDeskConto = New mrTextbox.mrTextbox()
    		Me.txtCliente = New mrTextbox.mrTextbox()
    		Me.Label2 = New System.Windows.Forms.Label()
    		Me.Frame = New System.Windows.Forms.GroupBox()
    		Me.Label1 = New System.Windows.Forms.Label()
    		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
    		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
    		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
    		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
    		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
    		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
    		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
    		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
    		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
    		Me.ProgressBar = New System.Windows.Forms.ProgressBar()
    		Me.FlexImport = New UC_FLEXGRID.UC_DataGridView()
    		Me.labelfondo = New System.Windows.Forms.Label()
    		Me.labeltop = New System.Windows.Forms.Label()
    		Me.cmdPDF = New System.Windows.Forms.Button()
    		Me.FrameImport.SuspendLayout()
    		Me.Frame2.SuspendLayout()
    		Me.FrameSingolo.SuspendLayout()
    		Me.Frame1.SuspendLayout()
    		Me.frameTop.SuspendLayout()
    		Me.Frame.SuspendLayout()
    		Me.StatusBar1.SuspendLayout()
    		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
    		CType(Me.FlexImport, System.ComponentModel.ISupportInitialize).BeginInit()
    		Me.SuspendLayout()
    		'
    		'cmdAzzera
    		'
    		Me.cmdAzzera.BackColor = System.Drawing.Color.White
    		Me.cmdAzzera.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdAzzera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmdAzzera.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.cmdAzzera.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdAzzera.Image = CType(resources.GetObject("cmdAzzera.Image"), System.Drawing.Image)
    		Me.cmdAzzera.Location = New System.Drawing.Point(972, 22)
    		Me.cmdAzzera.Name = "cmdAzzera"
    		Me.cmdAzzera.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdAzzera.Size = New System.Drawing.Size(30, 30)
    		Me.cmdAzzera.TabIndex = 32
    		Me.cmdAzzera.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    		Me.cmdAzzera.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    		Me.HelpToolTip.SetToolTip(Me.cmdAzzera, "Azzera Dati")
    		Me.cmdAzzera.UseVisualStyleBackColor = False
    		'
    		'cmdImporta
    		'
    		Me.cmdImporta.BackColor = System.Drawing.Color.White
    		Me.cmdImporta.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdImporta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmdImporta.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.cmdImporta.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdImporta.Location = New System.Drawing.Point(6, 12)
    		Me.cmdImporta.Name = "cmdImporta"
    		Me.cmdImporta.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdImporta.Size = New System.Drawing.Size(83, 40)
    		Me.cmdImporta.TabIndex = 30
    		Me.cmdImporta.Text = "Importa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    		Me.cmdImporta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    		Me.HelpToolTip.SetToolTip(Me.cmdImporta, "Importa nuovi prezzi")
    		Me.cmdImporta.UseVisualStyleBackColor = False
    		'
    		'cmdCambiaPrezzi
    		'
    		Me.cmdCambiaPrezzi.BackColor = System.Drawing.Color.White
    		Me.cmdCambiaPrezzi.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdCambiaPrezzi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmdCambiaPrezzi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.cmdCambiaPrezzi.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdCambiaPrezzi.Location = New System.Drawing.Point(216, 49)
    		Me.cmdCambiaPrezzi.Name = "cmdCambiaPrezzi"
    		Me.cmdCambiaPrezzi.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdCambiaPrezzi.Size = New System.Drawing.Size(54, 28)
    		Me.cmdCambiaPrezzi.TabIndex = 25
    		Me.cmdCambiaPrezzi.Text = "Applica"
    		Me.cmdCambiaPrezzi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    		Me.HelpToolTip.SetToolTip(Me.cmdCambiaPrezzi, "Cambia IVA")
    		Me.cmdCambiaPrezzi.UseVisualStyleBackColor = False
    		'
    		'chkRigaSingola
    		'
    		Me.chkRigaSingola.BackColor = System.Drawing.Color.Transparent
    		Me.chkRigaSingola.Checked = True
    		Me.chkRigaSingola.CheckState = System.Windows.Forms.CheckState.Checked
    		Me.chkRigaSingola.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkRigaSingola.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkRigaSingola.Location = New System.Drawing.Point(408, 64)
    		Me.chkRigaSingola.Name = "chkRigaSingola"
    		Me.chkRigaSingola.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkRigaSingola.Size = New System.Drawing.Size(169, 18)
    		Me.chkRigaSingola.TabIndex = 46
    		Me.chkRigaSingola.Text = "Stampa Riga Singola"
    		Me.HelpToolTip.SetToolTip(Me.chkRigaSingola, "Stampa di una sola riga in caso di iva agricola")
    		Me.chkRigaSingola.UseVisualStyleBackColor = False
    		'
    		'FrameImport
    		'
    		Me.FrameImport.BackColor = System.Drawing.Color.Transparent
    		Me.FrameImport.Controls.Add(Me.cmdImporta)
    		Me.FrameImport.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.FrameImport.Location = New System.Drawing.Point(866, 0)
    		Me.FrameImport.Name = "FrameImport"
    		Me.FrameImport.Padding = New System.Windows.Forms.Padding(0)
    		Me.FrameImport.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.FrameImport.Size = New System.Drawing.Size(97, 57)
    		Me.FrameImport.TabIndex = 29
    		Me.FrameImport.TabStop = False
    		'
    		'Frame2
    		'
    		Me.Frame2.BackColor = System.Drawing.Color.Transparent
    		Me.Frame2.Controls.Add(Me.cmbListino)
    		Me.Frame2.Controls.Add(Me.cmdCambiaPrezzi)
    		Me.Frame2.Controls.Add(Me.txtaliquota)
    		Me.Frame2.Controls.Add(Me.LabelDimensione)
    		Me.Frame2.Controls.Add(Me.Label3)
    		Me.Frame2.Controls.Add(Me.Label9)
    		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Frame2.Location = New System.Drawing.Point(721, 97)
    		Me.Frame2.Name = "Frame2"
    		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
    		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.Frame2.Size = New System.Drawing.Size(280, 81)
    		Me.Frame2.TabIndex = 22
    		Me.Frame2.TabStop = False
    		Me.Frame2.Visible = False
    		'
    		'cmbListino
    		'
    		Me.cmbListino.BackColor = System.Drawing.Color.White
    		Me.cmbListino.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmbListino.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.cmbListino.Location = New System.Drawing.Point(56, 56)
    		Me.cmbListino.Name = "cmbListino"
    		Me.cmbListino.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmbListino.Size = New System.Drawing.Size(153, 21)
    		Me.cmbListino.Sorted = True
    		Me.cmbListino.TabIndex = 33
    		Me.cmbListino.Text = "cmbListino"
    		'
    		'txtaliquota
    		'
    		Me.txtaliquota.AllowEmptyDateTextValue = False
    		Me.txtaliquota.AllowNegative = False
    		Me.txtaliquota.AutoTab = False
    		Me.txtaliquota.BorderColor = System.Drawing.Color.Black
    		Me.txtaliquota.BP = False
    		Me.txtaliquota.CMcopy = "&Copia"
    		Me.txtaliquota.CMcut = "&Taglia"
    		Me.txtaliquota.CMdel = "&Elimina"
    		Me.txtaliquota.CMpaste = "&Incolla"
    		Me.txtaliquota.CtlEnabled = True
    		Me.txtaliquota.DecimalPlaces = 0
    		Me.txtaliquota.DecimalSign = "."
    		Me.txtaliquota.ErrorBeep = False
    		Me.txtaliquota.Flash = False
    		Me.txtaliquota.InputType = CType(0, mrTextbox.mrTextbox._IType)
    		Me.txtaliquota.IsTextToBeSelected = False
    		Me.txtaliquota.Location = New System.Drawing.Point(216, 23)
    		Me.txtaliquota.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    		Me.txtaliquota.MaxLength = 50
    		Me.txtaliquota.MaxNumber = CType(0, Long)
    		Me.txtaliquota.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    		Me.txtaliquota.MinNumber = CType(0, Long)
    		Me.txtaliquota.mrAlignment = 0
    		Me.txtaliquota.mrAppearance = 0
    		Me.txtaliquota.mrBorderStyle = 2
    		Me.txtaliquota.mrTextType = 0
    		Me.txtaliquota.Name = "txtaliquota"
    		Me.txtaliquota.NegativeAllowed = False
    		Me.txtaliquota.NumericEmptyIsNotZero = False
    		Me.txtaliquota.Range = False
    		Me.txtaliquota.RangeMax = 0.0R
    		Me.txtaliquota.RangeMin = 0.0R
    		Me.txtaliquota.ShortcutsEnabled = False
    		Me.txtaliquota.ShowCalendar = False
    		Me.txtaliquota.Size = New System.Drawing.Size(49, 20)
    		Me.txtaliquota.TabIndex = 23
    		Me.txtaliquota.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
    		Me.txtaliquota.TriPosition = mrTextbox.mrTextbox._TriPos.mrTopLeft
    		Me.txtaliquota.ValidCharaters = ""
    		Me.txtaliquota.Value = New Date(2024, 11, 4, 14, 58, 45, 667)
    		Me.txtaliquota.WhatType = 0
    		'
    		'LabelDimensione
    		'
    		Me.LabelDimensione.BackColor = System.Drawing.Color.Transparent
    		Me.LabelDimensione.Cursor = System.Windows.Forms.Cursors.Default
    		Me.LabelDimensione.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.LabelDimensione.Location = New System.Drawing.Point(7, 8)
    		Me.LabelDimensione.Name = "LabelDimensione"
    		Me.LabelDimensione.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.LabelDimensione.Size = New System.Drawing.Size(201, 17)
    		Me.LabelDimensione.TabIndex = 47
    		Me.LabelDimensione.Text = "Applica Nuovo Prezzo a Listino:"
    		'
    		'Label3
    		'
    		Me.Label3.BackColor = System.Drawing.Color.Transparent
    		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Label3.Location = New System.Drawing.Point(8, 60)
    		Me.Label3.Name = "Label3"
    		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.Label3.Size = New System.Drawing.Size(41, 17)
    		Me.Label3.TabIndex = 34
    		Me.Label3.Text = "Listino"
    		'
    		'Label9
    		'
    		Me.Label9.BackColor = System.Drawing.Color.Transparent
    		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
    		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Label9.Location = New System.Drawing.Point(64, 24)
    		Me.Label9.Name = "Label9"
    		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.Label9.Size = New System.Drawing.Size(145, 17)
    		Me.Label9.TabIndex = 24
    		Me.Label9.Text = "Iva"
    		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    		'
    		'FrameSingolo
    		'
    		Me.FrameSingolo.BackColor = System.Drawing.Color.Transparent
    		Me.FrameSingolo.Controls.Add(Me.cmdNewSel)
    		Me.FrameSingolo.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.FrameSingolo.Location = New System.Drawing.Point(721, 0)
    		Me.FrameSingolo.Name = "FrameSingolo"
    		Me.FrameSingolo.Padding = New System.Windows.Forms.Padding(0)
    		Me.FrameSingolo.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.FrameSingolo.Size = New System.Drawing.Size(133, 57)
    		Me.FrameSingolo.TabIndex = 20
    		Me.FrameSingolo.TabStop = False
    		'
    		'cmdNewSel
    		'
    		Me.cmdNewSel.BackColor = System.Drawing.Color.White
    		Me.cmdNewSel.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdNewSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmdNewSel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.cmdNewSel.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdNewSel.Image = CType(resources.GetObject("cmdNewSel.Image"), System.Drawing.Image)
    		Me.cmdNewSel.Location = New System.Drawing.Point(8, 12)
    		Me.cmdNewSel.Name = "cmdNewSel"
    		Me.cmdNewSel.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdNewSel.Size = New System.Drawing.Size(114, 33)
    		Me.cmdNewSel.TabIndex = 9
    		Me.cmdNewSel.Text = "Annulla     "
    		Me.cmdNewSel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    		Me.cmdNewSel.UseVisualStyleBackColor = False
    		'
    		'Frame1
    		'
    		Me.Frame1.BackColor = System.Drawing.Color.Transparent
    		Me.Frame1.Controls.Add(Me.cmdPDF)
    		Me.Frame1.Controls.Add(Me.ExportXlsButton)
    		Me.Frame1.Controls.Add(Me.cmdStampa)
    		Me.Frame1.Controls.Add(Me.cmdExit)
    		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Frame1.Location = New System.Drawing.Point(3, 0)
    		Me.Frame1.Name = "Frame1"
    		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
    		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.Frame1.Size = New System.Drawing.Size(119, 131)
    		Me.Frame1.TabIndex = 8
    		Me.Frame1.TabStop = False
    		'
    		'ExportXlsButton
    		'
    		Me.ExportXlsButton.BackColor = System.Drawing.Color.White
    		Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
    		Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.ExportXlsButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.ExportXlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
    		Me.ExportXlsButton.Location = New System.Drawing.Point(63, 74)
    		Me.ExportXlsButton.Name = "cmdXLS"
    		Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.ExportXlsButton.Size = New System.Drawing.Size(49, 49)
    		Me.ExportXlsButton.TabIndex = 21
    		Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    		Me.ExportXlsButton.UseVisualStyleBackColor = False
    		'
    		'cmdStampa
    		'
    		Me.cmdStampa.BackColor = System.Drawing.Color.White
    		Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmdStampa.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
    		Me.cmdStampa.Location = New System.Drawing.Point(8, 74)
    		Me.cmdStampa.Name = "cmdStampa"
    		Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdStampa.Size = New System.Drawing.Size(49, 49)
    		Me.cmdStampa.TabIndex = 18
    		Me.cmdStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    		Me.cmdStampa.UseVisualStyleBackColor = False
    		'
    		'cmdExit
    		'
    		Me.cmdExit.BackColor = System.Drawing.Color.White
    		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
    		Me.cmdExit.Location = New System.Drawing.Point(9, 12)
    		Me.cmdExit.Name = "cmdExit"
    		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdExit.Size = New System.Drawing.Size(49, 49)
    		Me.cmdExit.TabIndex = 10
    		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    		Me.cmdExit.UseVisualStyleBackColor = False
    		'
    		'frameTop
    		'
    		Me.frameTop.BackColor = System.Drawing.Color.Transparent
    		Me.frameTop.Controls.Add(Me.txtFiltroMastroClienti)
    		Me.frameTop.Controls.Add(Me._opt_MASTROCLIENTE)
    		Me.frameTop.Controls.Add(Me.chkCustomPrice)
    		Me.frameTop.Controls.Add(Me.chkRigaSingola)
    		Me.frameTop.Controls.Add(Me.chkImporto)
    		Me.frameTop.Controls.Add(Me.chkListino9)
    		Me.frameTop.Controls.Add(Me.chkListino8)
    		Me.frameTop.Controls.Add(Me.chkListino7)
    		Me.frameTop.Controls.Add(Me.chkListino6)
    		Me.frameTop.Controls.Add(Me.chkListino5)
    		Me.frameTop.Controls.Add(Me.chkListino4)
    		Me.frameTop.Controls.Add(Me.chkListino3)
    		Me.frameTop.Controls.Add(Me.chkListino2)
    		Me.frameTop.Controls.Add(Me.chkListino1)
    		Me.frameTop.Controls.Add(Me.chkListino0)
    		Me.frameTop.Controls.Add(Me.OptListini)
    		Me.frameTop.Controls.Add(Me.cmbGruppiArti)
    		Me.frameTop.Controls.Add(Me.cmbGruppo)
    		Me.frameTop.Controls.Add(Me.OptClientiPrezzi)
    		Me.frameTop.Controls.Add(Me.cmdSel)
    		Me.frameTop.Controls.Add(Me.OptGruppoClienti)
    		Me.frameTop.Controls.Add(Me.OptCliente_)
    		Me.frameTop.Controls.Add(Me.mskDeskConto)
    		Me.frameTop.Controls.Add(Me.txtCliente)
    		Me.frameTop.Controls.Add(Me.Label2)
    		Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.frameTop.Location = New System.Drawing.Point(128, 0)
    		Me.frameTop.Name = "frameTop"
    		Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
    		Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.frameTop.Size = New System.Drawing.Size(585, 178)
    		Me.frameTop.TabIndex = 14
    		Me.frameTop.TabStop = False
    		'
    		'txtFiltroMastroClienti
    		'
    		Me.txtFiltroMastroClienti.AllowEmptyDateTextValue = False
    		Me.txtFiltroMastroClienti.AllowNegative = True
    		Me.txtFiltroMastroClienti.AutoTab = False
    		Me.txtFiltroMastroClienti.BorderColor = System.Drawing.Color.Black
    		Me.txtFiltroMastroClienti.BP = False
    		Me.txtFiltroMastroClienti.CMcopy = "&Copia"
    		Me.txtFiltroMastroClienti.CMcut = "&Taglia"
    		Me.txtFiltroMastroClienti.CMdel = "&Elimina"
    		Me.txtFiltroMastroClienti.CMpaste = "&Incolla"
    		Me.txtFiltroMastroClienti.CtlEnabled = True
    		Me.txtFiltroMastroClienti.DecimalPlaces = 0
    		Me.txtFiltroMastroClienti.DecimalSign = "."
    		Me.txtFiltroMastroClienti.ErrorBeep = False
    		Me.txtFiltroMastroClienti.Flash = False
    		Me.txtFiltroMastroClienti.HideSelection = False
    		Me.txtFiltroMastroClienti.InputType = CType(1, mrTextbox.mrTextbox._IType)
    		Me.txtFiltroMastroClienti.IsTextToBeSelected = True
    		Me.txtFiltroMastroClienti.Location = New System.Drawing.Point(120, 76)
    		Me.txtFiltroMastroClienti.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    		Me.txtFiltroMastroClienti.MaxLength = 3
    		Me.txtFiltroMastroClienti.MaxNumber = CType(101, Long)
    		Me.txtFiltroMastroClienti.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    		Me.txtFiltroMastroClienti.MinNumber = CType(199, Long)
    		Me.txtFiltroMastroClienti.mrAlignment = 0
    		Me.txtFiltroMastroClienti.mrAppearance = 0
    		Me.txtFiltroMastroClienti.mrBorderStyle = 2
    		Me.txtFiltroMastroClienti.mrTextType = 1
    		Me.txtFiltroMastroClienti.Name = "txtFiltroMastroClienti"
    		Me.txtFiltroMastroClienti.NegativeAllowed = True
    		Me.txtFiltroMastroClienti.NumericEmptyIsNotZero = False
    		Me.txtFiltroMastroClienti.Range = False
    		Me.txtFiltroMastroClienti.RangeMax = 101.0R
    		Me.txtFiltroMastroClienti.RangeMin = 199.0R
    		Me.txtFiltroMastroClienti.ShortcutsEnabled = False
    		Me.txtFiltroMastroClienti.ShowCalendar = False
    		Me.txtFiltroMastroClienti.Size = New System.Drawing.Size(33, 20)
    		Me.txtFiltroMastroClienti.TabIndex = 50
    		Me.txtFiltroMastroClienti.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
    		Me.txtFiltroMastroClienti.TriPosition = mrTextbox.mrTextbox._TriPos.mrTopLeft
    		Me.txtFiltroMastroClienti.ValidCharaters = ""
    		Me.txtFiltroMastroClienti.Value = New Date(2024, 11, 4, 14, 58, 45, 744)
    		Me.txtFiltroMastroClienti.WhatType = 1
    		'
    		'_opt_MASTROCLIENTE
    		'
    		Me._opt_MASTROCLIENTE.BackColor = System.Drawing.Color.Transparent
    		Me._opt_MASTROCLIENTE.Cursor = System.Windows.Forms.Cursors.Default
    		Me._opt_MASTROCLIENTE.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me._opt_MASTROCLIENTE.ForeColor = System.Drawing.SystemColors.WindowText
    		Me._opt_MASTROCLIENTE.Location = New System.Drawing.Point(8, 77)
    		Me._opt_MASTROCLIENTE.Name = "_opt_MASTROCLIENTE"
    		Me._opt_MASTROCLIENTE.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me._opt_MASTROCLIENTE.Size = New System.Drawing.Size(110, 17)
    		Me._opt_MASTROCLIENTE.TabIndex = 49
    		Me._opt_MASTROCLIENTE.TabStop = True
    		Me._opt_MASTROCLIENTE.Text = "Prezzi Clienti:"
    		Me._opt_MASTROCLIENTE.UseVisualStyleBackColor = False
    		'
    		'chkCustomPrice
    		'
    		Me.chkCustomPrice.BackColor = System.Drawing.Color.Transparent
    		Me.chkCustomPrice.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkCustomPrice.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkCustomPrice.Location = New System.Drawing.Point(88, 31)
    		Me.chkCustomPrice.Name = "chkCustomPrice"
    		Me.chkCustomPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkCustomPrice.Size = New System.Drawing.Size(305, 17)
    		Me.chkCustomPrice.TabIndex = 48
    		Me.chkCustomPrice.Text = "Ricerca per Prezzo Diverso a seconda del Cliente"
    		Me.chkCustomPrice.UseVisualStyleBackColor = False
    		Me.chkCustomPrice.Visible = False
    		'
    		'chkImporto
    		'
    		Me.chkImporto.BackColor = System.Drawing.Color.Transparent
    		Me.chkImporto.Checked = True
    		Me.chkImporto.CheckState = System.Windows.Forms.CheckState.Checked
    		Me.chkImporto.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkImporto.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkImporto.Location = New System.Drawing.Point(408, 48)
    		Me.chkImporto.Name = "chkImporto"
    		Me.chkImporto.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkImporto.Size = New System.Drawing.Size(65, 17)
    		Me.chkImporto.TabIndex = 45
    		Me.chkImporto.Text = "Importo "
    		Me.chkImporto.UseVisualStyleBackColor = False
    		'
    		'chkListino9
    		'
    		Me.chkListino9.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino9.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino9.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino9.Location = New System.Drawing.Point(328, 123)
    		Me.chkListino9.Name = "chkListino9"
    		Me.chkListino9.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino9.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino9.TabIndex = 44
    		Me.chkListino9.Text = "Listino 9"
    		Me.chkListino9.UseVisualStyleBackColor = False
    		'
    		'chkListino8
    		'
    		Me.chkListino8.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino8.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino8.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino8.Location = New System.Drawing.Point(256, 155)
    		Me.chkListino8.Name = "chkListino8"
    		Me.chkListino8.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino8.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino8.TabIndex = 43
    		Me.chkListino8.Text = "Listino 8"
    		Me.chkListino8.UseVisualStyleBackColor = False
    		'
    		'chkListino7
    		'
    		Me.chkListino7.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino7.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino7.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino7.Location = New System.Drawing.Point(256, 139)
    		Me.chkListino7.Name = "chkListino7"
    		Me.chkListino7.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino7.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino7.TabIndex = 42
    		Me.chkListino7.Text = "Listino 7"
    		Me.chkListino7.UseVisualStyleBackColor = False
    		'
    		'chkListino6
    		'
    		Me.chkListino6.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino6.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino6.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino6.Location = New System.Drawing.Point(256, 123)
    		Me.chkListino6.Name = "chkListino6"
    		Me.chkListino6.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino6.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino6.TabIndex = 41
    		Me.chkListino6.Text = "Listino 6"
    		Me.chkListino6.UseVisualStyleBackColor = False
    		'
    		'chkListino5
    		'
    		Me.chkListino5.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino5.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino5.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino5.Location = New System.Drawing.Point(176, 155)
    		Me.chkListino5.Name = "chkListino5"
    		Me.chkListino5.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino5.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino5.TabIndex = 40
    		Me.chkListino5.Text = "Listino 5"
    		Me.chkListino5.UseVisualStyleBackColor = False
    		'
    		'chkListino4
    		'
    		Me.chkListino4.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino4.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino4.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino4.Location = New System.Drawing.Point(176, 139)
    		Me.chkListino4.Name = "chkListino4"
    		Me.chkListino4.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino4.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino4.TabIndex = 39
    		Me.chkListino4.Text = "Listino 4"
    		Me.chkListino4.UseVisualStyleBackColor = False
    		'
    		'chkListino3
    		'
    		Me.chkListino3.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino3.Checked = True
    		Me.chkListino3.CheckState = System.Windows.Forms.CheckState.Checked
    		Me.chkListino3.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino3.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino3.Location = New System.Drawing.Point(176, 123)
    		Me.chkListino3.Name = "chkListino3"
    		Me.chkListino3.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino3.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino3.TabIndex = 38
    		Me.chkListino3.Text = "Listino 3"
    		Me.chkListino3.UseVisualStyleBackColor = False
    		'
    		'chkListino2
    		'
    		Me.chkListino2.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino2.Checked = True
    		Me.chkListino2.CheckState = System.Windows.Forms.CheckState.Checked
    		Me.chkListino2.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino2.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino2.Location = New System.Drawing.Point(104, 155)
    		Me.chkListino2.Name = "chkListino2"
    		Me.chkListino2.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino2.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino2.TabIndex = 37
    		Me.chkListino2.Text = "Listino 2"
    		Me.chkListino2.UseVisualStyleBackColor = False
    		'
    		'chkListino1
    		'
    		Me.chkListino1.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino1.Checked = True
    		Me.chkListino1.CheckState = System.Windows.Forms.CheckState.Checked
    		Me.chkListino1.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino1.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino1.Location = New System.Drawing.Point(104, 139)
    		Me.chkListino1.Name = "chkListino1"
    		Me.chkListino1.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino1.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino1.TabIndex = 36
    		Me.chkListino1.Text = "Listino 1"
    		Me.chkListino1.UseVisualStyleBackColor = False
    		'
    		'chkListino0
    		'
    		Me.chkListino0.BackColor = System.Drawing.Color.Transparent
    		Me.chkListino0.Checked = True
    		Me.chkListino0.CheckState = System.Windows.Forms.CheckState.Checked
    		Me.chkListino0.Cursor = System.Windows.Forms.Cursors.Default
    		Me.chkListino0.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.chkListino0.Location = New System.Drawing.Point(104, 123)
    		Me.chkListino0.Name = "chkListino0"
    		Me.chkListino0.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.chkListino0.Size = New System.Drawing.Size(65, 17)
    		Me.chkListino0.TabIndex = 35
    		Me.chkListino0.Text = "Listino 0"
    		Me.chkListino0.UseVisualStyleBackColor = False
    		'
    		'OptListini
    		'
    		Me.OptListini.BackColor = System.Drawing.Color.Transparent
    		Me.OptListini.Cursor = System.Windows.Forms.Cursors.Default
    		Me.OptListini.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.OptListini.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.OptListini.Location = New System.Drawing.Point(8, 123)
    		Me.OptListini.Name = "OptListini"
    		Me.OptListini.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.OptListini.Size = New System.Drawing.Size(97, 17)
    		Me.OptListini.TabIndex = 5
    		Me.OptListini.TabStop = True
    		Me.OptListini.Text = "Listini Selez."
    		Me.OptListini.UseVisualStyleBackColor = False
    		'
    		'cmbGruppiArti
    		'
    		Me.cmbGruppiArti.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
    		Me.cmbGruppiArti.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    		Me.cmbGruppiArti.BackColor = System.Drawing.Color.White
    		Me.cmbGruppiArti.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmbGruppiArti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmbGruppiArti.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.cmbGruppiArti.Location = New System.Drawing.Point(408, 24)
    		Me.cmbGruppiArti.Name = "cmbGruppiArti"
    		Me.cmbGruppiArti.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmbGruppiArti.Size = New System.Drawing.Size(169, 21)
    		Me.cmbGruppiArti.Sorted = True
    		Me.cmbGruppiArti.TabIndex = 7
    		'
    		'cmbGruppo
    		'
    		Me.cmbGruppo.BackColor = System.Drawing.Color.White
    		Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    		Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.cmbGruppo.Location = New System.Drawing.Point(120, 50)
    		Me.cmbGruppo.Name = "cmbGruppo"
    		Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmbGruppo.Size = New System.Drawing.Size(177, 21)
    		Me.cmbGruppo.Sorted = True
    		Me.cmbGruppo.TabIndex = 4
    		'
    		'OptClientiPrezzi
    		'
    		Me.OptClientiPrezzi.BackColor = System.Drawing.Color.Transparent
    		Me.OptClientiPrezzi.Cursor = System.Windows.Forms.Cursors.Default
    		Me.OptClientiPrezzi.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.OptClientiPrezzi.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.OptClientiPrezzi.Location = New System.Drawing.Point(8, 100)
    		Me.OptClientiPrezzi.Name = "OptClientiPrezzi"
    		Me.OptClientiPrezzi.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.OptClientiPrezzi.Size = New System.Drawing.Size(257, 19)
    		Me.OptClientiPrezzi.TabIndex = 6
    		Me.OptClientiPrezzi.TabStop = True
    		Me.OptClientiPrezzi.Text = "Prezzi Servizi dei Clienti dell'Azienda Selezionata"
    		Me.OptClientiPrezzi.UseVisualStyleBackColor = False
    		'
    		'cmdSel
    		'
    		Me.cmdSel.BackColor = System.Drawing.Color.White
    		Me.cmdSel.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    		Me.cmdSel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.cmdSel.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdSel.Image = CType(resources.GetObject("cmdSel.Image"), System.Drawing.Image)
    		Me.cmdSel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    		Me.cmdSel.Location = New System.Drawing.Point(495, 130)
    		Me.cmdSel.Name = "cmdSel"
    		Me.cmdSel.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdSel.Size = New System.Drawing.Size(82, 31)
    		Me.cmdSel.TabIndex = 0
    		Me.cmdSel.Text = "Applica"
    		Me.cmdSel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    		Me.cmdSel.UseVisualStyleBackColor = False
    		'
    		'OptGruppoClienti
    		'
    		Me.OptGruppoClienti.BackColor = System.Drawing.Color.Transparent
    		Me.OptGruppoClienti.Cursor = System.Windows.Forms.Cursors.Default
    		Me.OptGruppoClienti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.OptGruppoClienti.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.OptGruppoClienti.Location = New System.Drawing.Point(8, 51)
    		Me.OptGruppoClienti.Name = "OptGruppoClienti"
    		Me.OptGruppoClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.OptGruppoClienti.Size = New System.Drawing.Size(110, 19)
    		Me.OptGruppoClienti.TabIndex = 3
    		Me.OptGruppoClienti.TabStop = True
    		Me.OptGruppoClienti.Text = "Gruppo Clienti:"
    		Me.OptGruppoClienti.UseVisualStyleBackColor = False
    		'
    		'OptCliente_
    		'
    		Me.OptCliente_.BackColor = System.Drawing.Color.Transparent
    		Me.OptCliente_.Cursor = System.Windows.Forms.Cursors.Default
    		Me.OptCliente_.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.OptCliente_.ForeColor = System.Drawing.SystemColors.WindowText
    		Me.OptCliente_.Location = New System.Drawing.Point(8, 10)
    		Me.OptCliente_.Name = "OptCliente_"
    		Me.OptCliente_.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.OptCliente_.Size = New System.Drawing.Size(73, 20)
    		Me.OptCliente_.TabIndex = 2
    		Me.OptCliente_.TabStop = True
    		Me.OptCliente_.Text = "Cliente:"
    		Me.OptCliente_.UseVisualStyleBackColor = False
    		'
    		'mskDeskConto
    		'
    		Me.mskDeskConto.AllowEmptyDateTextValue = False
    		Me.mskDeskConto.AllowNegative = False
    		Me.mskDeskConto.AutoTab = False
    		Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
    		Me.mskDeskConto.BP = False
    		Me.mskDeskConto.CMcopy = "&Copia"
    		Me.mskDeskConto.CMcut = "&Taglia"
    		Me.mskDeskConto.CMdel = "&Elimina"
    		Me.mskDeskConto.CMpaste = "&Incolla"
    		Me.mskDeskConto.CtlEnabled = True
    		Me.mskDeskConto.DecimalPlaces = 0
    		Me.mskDeskConto.DecimalSign = "."
    		Me.mskDeskConto.ErrorBeep = False
    		Me.mskDeskConto.Flash = False
    		Me.mskDeskConto.InputType = CType(0, mrTextbox.mrTextbox._IType)
    		Me.mskDeskConto.IsTextToBeSelected = False
    		Me.mskDeskConto.Location = New System.Drawing.Point(156, 9)
    		Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    		Me.mskDeskConto.MaxLength = 50
    		Me.mskDeskConto.MaxNumber = CType(0, Long)
    		Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    		Me.mskDeskConto.MinNumber = CType(0, Long)
    		Me.mskDeskConto.mrAlignment = 0
    		Me.mskDeskConto.mrAppearance = 0
    		Me.mskDeskConto.mrBorderStyle = 2
    		Me.mskDeskConto.mrTextType = 0
    		Me.mskDeskConto.Name = "mskDeskConto"
    		Me.mskDeskConto.NegativeAllowed = False
    		Me.mskDeskConto.NumericEmptyIsNotZero = False
    		Me.mskDeskConto.Range = False
    		Me.mskDeskConto.RangeMax = 0.0R
    		Me.mskDeskConto.RangeMin = 0.0R
    		Me.mskDeskConto.ShortcutsEnabled = False
    		Me.mskDeskConto.ShowCalendar = False
    		Me.mskDeskConto.Size = New System.Drawing.Size(198, 20)
    		Me.mskDeskConto.TabIndex = 15
    		Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
    		Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.mrTopLeft
    		Me.mskDeskConto.ValidCharaters = ""
    		Me.mskDeskConto.Value = New Date(2024, 11, 4, 14, 58, 45, 741)
    		Me.mskDeskConto.WhatType = 0
    		'
    		'txtCliente
    		'
    		Me.txtCliente.AllowEmptyDateTextValue = False
    		Me.txtCliente.AllowNegative = False
    		Me.txtCliente.AutoTab = False
    		Me.txtCliente.BorderColor = System.Drawing.Color.Black
    		Me.txtCliente.BP = False
    		Me.txtCliente.CMcopy = "&Copia"
    		Me.txtCliente.CMcut = "&Taglia"
    		Me.txtCliente.CMdel = "&Elimina"
    		Me.txtCliente.CMpaste = "&Incolla"
    		Me.txtCliente.CtlEnabled = True
    		Me.txtCliente.DecimalPlaces = 0
    		Me.txtCliente.DecimalSign = "."
    		Me.txtCliente.ErrorBeep = False
    		Me.txtCliente.Flash = False
    		Me.txtCliente.InputType = CType(0, mrTextbox.mrTextbox._IType)
    		Me.txtCliente.IsTextToBeSelected = False
    		Me.txtCliente.Location = New System.Drawing.Point(88, 9)
    		Me.txtCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
    		Me.txtCliente.MaxLength = 7
    		Me.txtCliente.MaxNumber = CType(0, Long)
    		Me.txtCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    		Me.txtCliente.MinNumber = CType(0, Long)
    		Me.txtCliente.mrAlignment = 0
    		Me.txtCliente.mrAppearance = 0
    		Me.txtCliente.mrBorderStyle = 2
    		Me.txtCliente.mrTextType = 0
    		Me.txtCliente.Name = "txtCliente"
    		Me.txtCliente.NegativeAllowed = False
    		Me.txtCliente.NumericEmptyIsNotZero = False
    		Me.txtCliente.Range = False
    		Me.txtCliente.RangeMax = 0.0R
    		Me.txtCliente.RangeMin = 0.0R
    		Me.txtCliente.ShortcutsEnabled = False
    		Me.txtCliente.ShowCalendar = False
    		Me.txtCliente.Size = New System.Drawing.Size(65, 20)
    		Me.txtCliente.TabIndex = 1
    		Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
    		Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.mrTopLeft
    		Me.txtCliente.ValidCharaters = ""
    		Me.txtCliente.Value = New Date(2024, 11, 4, 14, 58, 45, 744)
    		Me.txtCliente.WhatType = 0
    		'
    		'Label2
    		'
    		Me.Label2.BackColor = System.Drawing.Color.Transparent
    		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Label2.Location = New System.Drawing.Point(408, 8)
    		Me.Label2.Name = "Label2"
    		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.Label2.Size = New System.Drawing.Size(169, 17)
    		Me.Label2.TabIndex = 17
    		Me.Label2.Text = "Gruppo"
    		'
    		'Frame
    		'
    		Me.Frame.BackColor = System.Drawing.Color.Transparent
    		Me.Frame.Controls.Add(Me.Label1)
    		Me.Frame.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Frame.Location = New System.Drawing.Point(0, 173)
    		Me.Frame.Name = "Frame"
    		Me.Frame.Padding = New System.Windows.Forms.Padding(0)
    		Me.Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.Frame.Size = New System.Drawing.Size(1001, 42)
    		Me.Frame.TabIndex = 13
    		Me.Frame.TabStop = False
    		'
    		'Label1
    		'
    		Me.Label1.BackColor = System.Drawing.Color.Transparent
    		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Label1.Location = New System.Drawing.Point(8, 10)
    		Me.Label1.Name = "Label1"
    		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.Label1.Size = New System.Drawing.Size(985, 27)
    		Me.Label1.TabIndex = 16
    		Me.Label1.Text = resources.GetString("Label1.Text")
    		'
    		'StatusBar1
    		'
    		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
    		Me.StatusBar1.Location = New System.Drawing.Point(0, 554)
    		Me.StatusBar1.Name = "StatusBar1"
    		Me.StatusBar1.Size = New System.Drawing.Size(1007, 22)
    		Me.StatusBar1.TabIndex = 12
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
    		Me._StatusBar1_Panel1.Text = "Pannello 1"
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
    		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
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
    		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
    		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    		'
    		'_StatusBar1_Panel4
    		'
    		Me._StatusBar1_Panel4.AutoSize = False
    		Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
    		Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    		Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
    		Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
    		Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
    		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
    		Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    		'
    		'_StatusBar1_Panel5
    		'
    		Me._StatusBar1_Panel5.AutoSize = False
    		Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
    		Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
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
    		Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
    		Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
    		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
    		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
    		Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
    		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
    		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    		'
    		'FlexConti
    		'
    		Me.FlexConti.AllowUserToAddRows = False
    		Me.FlexConti.AllowUserToDeleteRows = False
    		Me.FlexConti.AllowUserToResizeColumns = False
    		Me.FlexConti.AllowUserToResizeRows = False
    		Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    		Me.FlexConti.BackColorFixed = System.Drawing.Color.LightGray
    		Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    		Me.FlexConti.CausesValidation = False
    		Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    		Me.FlexConti.ClipSeparators = ""
    		Me.FlexConti.ColSel = 0
    		Me.FlexConti.ColumCount = 0
    		Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    		Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    		Me.FlexConti.DateFormat = "dd/MM/yyyy"
    		Me.FlexConti.DecimalSeparator = "."
    		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    		DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
    		DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
    		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
    		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    		Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle1
    		Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
    		Me.FlexConti.EnableHeadersVisualStyles = False
    		Me.FlexConti.ExtendLastCol = False
    		Me.FlexConti.FixedCols = 0
    		Me.FlexConti.ForeColorFixed = System.Drawing.Color.LightGray
    		Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
    		Me.FlexConti.IsNewTable = False
    		Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
    		Me.FlexConti.LeftCol = 0
    		Me.FlexConti.Location = New System.Drawing.Point(8, 221)
    		Me.FlexConti.Name = "FlexConti"
    		Me.FlexConti.NextCurrentCol = -1
    		Me.FlexConti.NextCurrentRow = -1
    		Me.FlexConti.OnEnterGoNextCol = True
    		Me.FlexConti.Row = 0
    		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    		DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightGray
    		DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
    		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
    		Me.FlexConti.RowHeadersVisible = False
    		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    		Me.FlexConti.RowSel = 0
    		Me.FlexConti.ScrollTrack = True
    		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    		Me.FlexConti.SetGridStyle = 7
    		Me.FlexConti.ShowCellToolTips = False
    		Me.FlexConti.Size = New System.Drawing.Size(993, 49)
    		Me.FlexConti.StandardTab = True
    		Me.FlexConti.StopPaint = False
    		Me.FlexConti.TabIndex = 11
    		'
    		'ProgressBar
    		'
    		Me.ProgressBar.Location = New System.Drawing.Point(8, 289)
    		Me.ProgressBar.Name = "ProgressBar"
    		Me.ProgressBar.Size = New System.Drawing.Size(953, 25)
    		Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
    		Me.ProgressBar.TabIndex = 26
    		Me.ProgressBar.Value = 100
    		Me.ProgressBar.Visible = False
    		'
    		'FlexImport
    		'
    		Me.FlexImport.AllowUserToAddRows = False
    		Me.FlexImport.AllowUserToDeleteRows = False
    		Me.FlexImport.AllowUserToResizeColumns = False
    		Me.FlexImport.AllowUserToResizeRows = False
    		Me.FlexImport.BackColorFixed = System.Drawing.SystemColors.Control
    		Me.FlexImport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    		Me.FlexImport.CausesValidation = False
    		Me.FlexImport.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    		Me.FlexImport.ClipSeparators = ""
    		Me.FlexImport.ColSel = 0
    		Me.FlexImport.ColumCount = 0
    		Me.FlexImport.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    		Me.FlexImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    		Me.FlexImport.DateFormat = "dd/MM/yyyy"
    		Me.FlexImport.DecimalSeparator = "."
    		Me.FlexImport.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
    		Me.FlexImport.EnableHeadersVisualStyles = False
    		Me.FlexImport.ExtendLastCol = False
    		Me.FlexImport.FixedCols = 0
    		Me.FlexImport.ForeColorFixed = System.Drawing.SystemColors.Control
    		Me.FlexImport.GrigliaColor = System.Drawing.Color.WhiteSmoke
    		Me.FlexImport.IsNewTable = False
    		Me.FlexImport.IsOnHeaderClick_AvvisoRiordina = False
    		Me.FlexImport.LeftCol = 0
    		Me.FlexImport.Location = New System.Drawing.Point(8, 345)
    		Me.FlexImport.Name = "FlexImport"
    		Me.FlexImport.NextCurrentCol = -1
    		Me.FlexImport.NextCurrentRow = -1
    		Me.FlexImport.OnEnterGoNextCol = True
    		Me.FlexImport.Row = 0
    		Me.FlexImport.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    		DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
    		DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
    		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    		Me.FlexImport.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
    		Me.FlexImport.RowHeadersVisible = False
    		Me.FlexImport.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    		Me.FlexImport.RowSel = 0
    		Me.FlexImport.ScrollTrack = True
    		Me.FlexImport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    		Me.FlexImport.SetGridStyle = 7
    		Me.FlexImport.ShowCellToolTips = False
    		Me.FlexImport.Size = New System.Drawing.Size(345, 49)
    		Me.FlexImport.StandardTab = True
    		Me.FlexImport.StopPaint = False
    		Me.FlexImport.TabIndex = 31
    		Me.FlexImport.Visible = False
    		'
    		'labelfondo
    		'
    		Me.labelfondo.BackColor = System.Drawing.Color.Transparent
    		Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
    		Me.labelfondo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.labelfondo.Location = New System.Drawing.Point(8, 321)
    		Me.labelfondo.Name = "labelfondo"
    		Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.labelfondo.Size = New System.Drawing.Size(353, 17)
    		Me.labelfondo.TabIndex = 28
    		Me.labelfondo.Text = "labelfondo"
    		Me.labelfondo.Visible = False
    		'
    		'labeltop
    		'
    		Me.labeltop.BackColor = System.Drawing.Color.Transparent
    		Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
    		Me.labeltop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.labeltop.Location = New System.Drawing.Point(8, 272)
    		Me.labeltop.Name = "labeltop"
    		Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.labeltop.Size = New System.Drawing.Size(353, 17)
    		Me.labeltop.TabIndex = 27
    		Me.labeltop.Text = "labeltop"
    		Me.labeltop.Visible = False
    		'
    		'cmdPDF
    		'
    		Me.cmdPDF.BackColor = System.Drawing.Color.White
    		Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
    		Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    		Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    		Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
    		Me.cmdPDF.Location = New System.Drawing.Point(63, 12)
    		Me.cmdPDF.Name = "cmdPDF"
    		Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.cmdPDF.Size = New System.Drawing.Size(49, 49)
    		Me.cmdPDF.TabIndex = 60
    		Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    		Me.cmdPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    		Me.cmdPDF.UseVisualStyleBackColor = False
    		'
    		'PriceListForm
    		'
    		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    		Me.BackColor = System.Drawing.Color.Silver
    		Me.ClientSize = New System.Drawing.Size(1007, 576)
    		Me.Controls.Add(Me.cmdAzzera)
    		Me.Controls.Add(Me.FrameImport)
    		Me.Controls.Add(Me.Frame2)
    		Me.Controls.Add(Me.FrameSingolo)
    		Me.Controls.Add(Me.Frame1)
    		Me.Controls.Add(Me.frameTop)
    		Me.Controls.Add(Me.Frame)
    		Me.Controls.Add(Me.StatusBar1)
    		Me.Controls.Add(Me.FlexConti)
    		Me.Controls.Add(Me.ProgressBar)
    		Me.Controls.Add(Me.FlexImport)
    		Me.Controls.Add(Me.labelfondo)
    		Me.Controls.Add(Me.labeltop)
    		Me.Cursor = System.Windows.Forms.Cursors.Default
    		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    		Me.KeyPreview = True
    		Me.Location = New System.Drawing.Point(3, 30)
    		Me.MaximizeBox = False
    		Me.MinimizeBox = False
    		Me.Name = "PriceListForm"
    		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    		Me.Text = "Modifica Prezzi di Vendita Articoli relativo ad una Selezione / Azienda"
    		Me.FrameImport.ResumeLayout(False)
    		Me.Frame2.ResumeLayout(False)
    		Me.Frame2.PerformLayout()
    		Me.FrameSingolo.ResumeLayout(False)
    		Me.Frame1.ResumeLayout(False)
    		Me.frameTop.ResumeLayout(False)
    		Me.frameTop.PerformLayout()
    		Me.Frame.ResumeLayout(False)
    		Me.StatusBar1.ResumeLayout(False)
    		Me.StatusBar1.PerformLayout()
    		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
    		CType(Me.FlexImport, System.ComponentModel.ISupportInitialize).EndInit()
    		Me.ResumeLayout(False)
    		Me.PerformLayout()

    	End Sub
    #End Region
    End Class
End Namespace
