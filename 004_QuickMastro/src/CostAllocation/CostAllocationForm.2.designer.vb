Namespace CostAllocation
Partial Class CostAllocationForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CostAllocationForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdElaboraProspetto = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.frameTotali = New System.Windows.Forms.GroupBox()
        Me.btnGuida = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblRisultato = New System.Windows.Forms.Label()
        Me.lblCosti = New System.Windows.Forms.Label()
        Me.lblRicavi = New System.Windows.Forms.Label()
        Me.lblPassivo = New System.Windows.Forms.Label()
        Me.lblAttivo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._exportDialog = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me.TabPageBilancio = New System.Windows.Forms.TabPage()
        Me.flexBilancio = New UC_FLEXGRID.UC_DataGridView()
        Me.TabPageBilCentri = New System.Windows.Forms.TabPage()
        Me.flexBilancioCentri = New UC_FLEXGRID.UC_DataGridView()
        Me.TabPageConfigCentri = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelHelpTop2 = New System.Windows.Forms.Label()
        Me.LabelHelpTop1 = New System.Windows.Forms.Label()
        Me.btnRegistraCentri = New System.Windows.Forms.Button()
        Me.flexCentriRicavo = New UC_FLEXGRID.UC_DataGridView()
        Me.flexCentriCosto = New UC_FLEXGRID.UC_DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage1Abbinamenti = New System.Windows.Forms.TabPage()
        Me.chkSelTuttoCosti = New System.Windows.Forms.CheckBox()
        Me.flexAbbinamentiCosti = New UC_FLEXGRID.UC_DataGridView()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnCalcolaSuRicavi = New System.Windows.Forms.Button()
        Me.btnCalcolaSuCosti = New System.Windows.Forms.Button()
        Me.LabelHelpAbbinaTop = New System.Windows.Forms.Label()
        Me.cmdRegistraAbbinaIndiretti = New System.Windows.Forms.Button()
        Me.TabPageRicavi = New System.Windows.Forms.TabPage()
        Me.chkSelTuttoRicavi = New System.Windows.Forms.CheckBox()
        Me.flexAbbinamentiRicavi = New UC_FLEXGRID.UC_DataGridView()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnCalcolaSuCosti_Ric = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmdRegistraAbbinaRicavi = New System.Windows.Forms.Button()
        Me.flexBilancioTmp = New UC_FLEXGRID.UC_DataGridView()
        Me.chkDataStampa = New System.Windows.Forms.CheckBox()
        Me.chkSoloEconomico = New System.Windows.Forms.CheckBox()
        Me.chkCodContiOff = New System.Windows.Forms.CheckBox()
        Me.chkSoloCC_CP = New System.Windows.Forms.CheckBox()
        Me.chkAbbinaCCDeskAgg = New System.Windows.Forms.CheckBox()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdPDF = New System.Windows.Forms.Button()
        Me.frameTotali.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me.TabPageBilancio.SuspendLayout()
        CType(Me.flexBilancio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageBilCentri.SuspendLayout()
        CType(Me.flexBilancioCentri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageConfigCentri.SuspendLayout()
        CType(Me.flexCentriRicavo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexCentriCosto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1Abbinamenti.SuspendLayout()
        CType(Me.flexAbbinamentiCosti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRicavi.SuspendLayout()
        CType(Me.flexAbbinamentiRicavi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexBilancioTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(173, 9)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(47, 37)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._toolTip.SetToolTip(Me.cmdPrint, "Visualizzazione anteprima di stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdElaboraProspetto
        '
        Me.cmdElaboraProspetto.BackColor = System.Drawing.Color.White
        Me.cmdElaboraProspetto.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdElaboraProspetto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdElaboraProspetto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdElaboraProspetto.Image = CType(resources.GetObject("cmdElaboraProspetto.Image"), System.Drawing.Image)
        Me.cmdElaboraProspetto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdElaboraProspetto.Location = New System.Drawing.Point(258, 9)
        Me.cmdElaboraProspetto.Name = "cmdElaboraProspetto"
        Me.cmdElaboraProspetto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdElaboraProspetto.Size = New System.Drawing.Size(120, 37)
        Me.cmdElaboraProspetto.TabIndex = 59
        Me.cmdElaboraProspetto.Text = "Elabora"
        Me.cmdElaboraProspetto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdElaboraProspetto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdElaboraProspetto, "Stampa in Pdf di tutte le voci presenti in archivio")
        Me.cmdElaboraProspetto.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(5, 9)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(56, 37)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.UseMnemonic = False
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'frameTotali
        '
        Me.frameTotali.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTotali.BackColor = System.Drawing.Color.Transparent
        Me.frameTotali.Controls.Add(Me.btnGuida)
        Me.frameTotali.Controls.Add(Me.Label5)
        Me.frameTotali.Controls.Add(Me.lblRisultato)
        Me.frameTotali.Controls.Add(Me.lblCosti)
        Me.frameTotali.Controls.Add(Me.lblRicavi)
        Me.frameTotali.Controls.Add(Me.lblPassivo)
        Me.frameTotali.Controls.Add(Me.lblAttivo)
        Me.frameTotali.Controls.Add(Me.Label4)
        Me.frameTotali.Controls.Add(Me.Label3)
        Me.frameTotali.Controls.Add(Me.Label2)
        Me.frameTotali.Controls.Add(Me.Label1)
        Me.frameTotali.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameTotali.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frameTotali.Location = New System.Drawing.Point(8, 488)
        Me.frameTotali.Name = "frameTotali"
        Me.frameTotali.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTotali.Size = New System.Drawing.Size(938, 65)
        Me.frameTotali.TabIndex = 8
        Me.frameTotali.TabStop = False
        '
        'btnGuida
        '
        Me.btnGuida.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnGuida.BackColor = System.Drawing.Color.PaleGreen
        Me.btnGuida.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnGuida.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnGuida.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuida.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGuida.Image = CType(resources.GetObject("btnGuida.Image"), System.Drawing.Image)
        Me.btnGuida.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGuida.Location = New System.Drawing.Point(852, 16)
        Me.btnGuida.Name = "btnGuida"
        Me.btnGuida.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnGuida.Size = New System.Drawing.Size(75, 37)
        Me.btnGuida.TabIndex = 19
        Me.btnGuida.Text = "GUIDA"
        Me.btnGuida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGuida.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(551, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(139, 17)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "RISULTATO D'ESERCIZIO:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRisultato
        '
        Me.lblRisultato.BackColor = System.Drawing.SystemColors.Window
        Me.lblRisultato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRisultato.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRisultato.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRisultato.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRisultato.Location = New System.Drawing.Point(691, 37)
        Me.lblRisultato.Name = "lblRisultato"
        Me.lblRisultato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRisultato.Size = New System.Drawing.Size(134, 22)
        Me.lblRisultato.TabIndex = 17
        Me.lblRisultato.Text = "0"
        Me.lblRisultato.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCosti
        '
        Me.lblCosti.BackColor = System.Drawing.SystemColors.Window
        Me.lblCosti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCosti.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCosti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCosti.Location = New System.Drawing.Point(424, 39)
        Me.lblCosti.Name = "lblCosti"
        Me.lblCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCosti.Size = New System.Drawing.Size(113, 20)
        Me.lblCosti.TabIndex = 16
        Me.lblCosti.Text = "0"
        Me.lblCosti.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRicavi
        '
        Me.lblRicavi.BackColor = System.Drawing.SystemColors.Window
        Me.lblRicavi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRicavi.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRicavi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRicavi.Location = New System.Drawing.Point(424, 13)
        Me.lblRicavi.Name = "lblRicavi"
        Me.lblRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRicavi.Size = New System.Drawing.Size(113, 20)
        Me.lblRicavi.TabIndex = 15
        Me.lblRicavi.Text = "0"
        Me.lblRicavi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPassivo
        '
        Me.lblPassivo.BackColor = System.Drawing.SystemColors.Window
        Me.lblPassivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPassivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPassivo.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassivo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPassivo.Location = New System.Drawing.Point(136, 39)
        Me.lblPassivo.Name = "lblPassivo"
        Me.lblPassivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPassivo.Size = New System.Drawing.Size(129, 20)
        Me.lblPassivo.TabIndex = 14
        Me.lblPassivo.Text = "0"
        Me.lblPassivo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAttivo
        '
        Me.lblAttivo.BackColor = System.Drawing.SystemColors.Window
        Me.lblAttivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAttivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAttivo.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttivo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblAttivo.Location = New System.Drawing.Point(136, 13)
        Me.lblAttivo.Name = "lblAttivo"
        Me.lblAttivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAttivo.Size = New System.Drawing.Size(129, 20)
        Me.lblAttivo.TabIndex = 13
        Me.lblAttivo.Text = "0"
        Me.lblAttivo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(321, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(97, 17)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "TOTALE RICAVI:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(321, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(97, 17)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "TOTALE COSTI:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(9, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(121, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "TOTALE PASSIVO:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(121, 17)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "TOTALE ATTIVO:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 556)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 5
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Elaborazione..."
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SSTab
        '
        Me.SSTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTab.Controls.Add(Me.TabPageBilancio)
        Me.SSTab.Controls.Add(Me.TabPageBilCentri)
        Me.SSTab.Controls.Add(Me.TabPageConfigCentri)
        Me.SSTab.Controls.Add(Me.TabPage1Abbinamenti)
        Me.SSTab.Controls.Add(Me.TabPageRicavi)
        Me.SSTab.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab.ItemSize = New System.Drawing.Size(42, 26)
        Me.SSTab.Location = New System.Drawing.Point(1, 64)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.Size = New System.Drawing.Size(1005, 418)
        Me.SSTab.TabIndex = 4
        '
        'TabPageBilancio
        '
        Me.TabPageBilancio.Controls.Add(Me.flexBilancio)
        Me.TabPageBilancio.Location = New System.Drawing.Point(4, 30)
        Me.TabPageBilancio.Name = "TabPageBilancio"
        Me.TabPageBilancio.Size = New System.Drawing.Size(997, 384)
        Me.TabPageBilancio.TabIndex = 6
        Me.TabPageBilancio.Text = "Stampe Bilancio"
        Me.TabPageBilancio.UseVisualStyleBackColor = True
        '
        'flexBilancio
        '
        Me.flexBilancio.AllowUserToAddRows = False
        Me.flexBilancio.AllowUserToDeleteRows = False
        Me.flexBilancio.AllowUserToResizeColumns = False
        Me.flexBilancio.AllowUserToResizeRows = False
        Me.flexBilancio.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexBilancio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexBilancio.CausesValidation = False
        Me.flexBilancio.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexBilancio.ClipSeparators = ""
        Me.flexBilancio.ColSel = 0
        Me.flexBilancio.ColumCount = 0
        Me.flexBilancio.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexBilancio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexBilancio.DecimalSeparator = ""
        Me.flexBilancio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexBilancio.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.flexBilancio.EnableHeadersVisualStyles = False
        Me.flexBilancio.ExtendLastCol = False
        Me.flexBilancio.FixedCols = 0
        Me.flexBilancio.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexBilancio.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexBilancio.IsNewTable = False
        Me.flexBilancio.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexBilancio.LeftCol = 0
        Me.flexBilancio.Location = New System.Drawing.Point(0, 0)
        Me.flexBilancio.Name = "flexBilancio"
        Me.flexBilancio.NextCurrentCol = -1
        Me.flexBilancio.NextCurrentRow = -1
        Me.flexBilancio.OnEnterGoNextCol = True
        Me.flexBilancio.Row = 0
        Me.flexBilancio.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexBilancio.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexBilancio.RowHeadersVisible = False
        Me.flexBilancio.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexBilancio.RowSel = 0
        Me.flexBilancio.ScrollTrack = True
        Me.flexBilancio.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexBilancio.SetGridStyle = 7
        Me.flexBilancio.ShowCellToolTips = False
        Me.flexBilancio.Size = New System.Drawing.Size(997, 384)
        Me.flexBilancio.StandardTab = True
        Me.flexBilancio.StopPaint = False
        Me.flexBilancio.TabIndex = 1
        '
        'TabPageBilCentri
        '
        Me.TabPageBilCentri.Controls.Add(Me.flexBilancioCentri)
        Me.TabPageBilCentri.Location = New System.Drawing.Point(4, 30)
        Me.TabPageBilCentri.Name = "TabPageBilCentri"
        Me.TabPageBilCentri.Size = New System.Drawing.Size(997, 384)
        Me.TabPageBilCentri.TabIndex = 5
        Me.TabPageBilCentri.Text = "Stampe Bilancio x Centri"
        Me.TabPageBilCentri.UseVisualStyleBackColor = True
        '
        'flexBilancioCentri
        '
        Me.flexBilancioCentri.AllowUserToAddRows = False
        Me.flexBilancioCentri.AllowUserToDeleteRows = False
        Me.flexBilancioCentri.AllowUserToResizeColumns = False
        Me.flexBilancioCentri.AllowUserToResizeRows = False
        Me.flexBilancioCentri.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexBilancioCentri.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexBilancioCentri.CausesValidation = False
        Me.flexBilancioCentri.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexBilancioCentri.ClipSeparators = ""
        Me.flexBilancioCentri.ColSel = 0
        Me.flexBilancioCentri.ColumCount = 0
        Me.flexBilancioCentri.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexBilancioCentri.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexBilancioCentri.DecimalSeparator = ""
        Me.flexBilancioCentri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexBilancioCentri.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexBilancioCentri.EnableHeadersVisualStyles = False
        Me.flexBilancioCentri.ExtendLastCol = False
        Me.flexBilancioCentri.FixedCols = 0
        Me.flexBilancioCentri.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexBilancioCentri.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexBilancioCentri.IsNewTable = False
        Me.flexBilancioCentri.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexBilancioCentri.LeftCol = 0
        Me.flexBilancioCentri.Location = New System.Drawing.Point(0, 0)
        Me.flexBilancioCentri.Name = "flexBilancioCentri"
        Me.flexBilancioCentri.NextCurrentCol = -1
        Me.flexBilancioCentri.NextCurrentRow = -1
        Me.flexBilancioCentri.OnEnterGoNextCol = True
        Me.flexBilancioCentri.Row = 0
        Me.flexBilancioCentri.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexBilancioCentri.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexBilancioCentri.RowHeadersVisible = False
        Me.flexBilancioCentri.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexBilancioCentri.RowSel = 0
        Me.flexBilancioCentri.ScrollTrack = True
        Me.flexBilancioCentri.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexBilancioCentri.SetGridStyle = 7
        Me.flexBilancioCentri.ShowCellToolTips = False
        Me.flexBilancioCentri.Size = New System.Drawing.Size(997, 384)
        Me.flexBilancioCentri.StandardTab = True
        Me.flexBilancioCentri.StopPaint = False
        Me.flexBilancioCentri.TabIndex = 28
        '
        'TabPageConfigCentri
        '
        Me.TabPageConfigCentri.Controls.Add(Me.Label9)
        Me.TabPageConfigCentri.Controls.Add(Me.Label6)
        Me.TabPageConfigCentri.Controls.Add(Me.LabelHelpTop2)
        Me.TabPageConfigCentri.Controls.Add(Me.LabelHelpTop1)
        Me.TabPageConfigCentri.Controls.Add(Me.btnRegistraCentri)
        Me.TabPageConfigCentri.Controls.Add(Me.flexCentriRicavo)
        Me.TabPageConfigCentri.Controls.Add(Me.flexCentriCosto)
        Me.TabPageConfigCentri.Controls.Add(Me.Label8)
        Me.TabPageConfigCentri.Controls.Add(Me.Label7)
        Me.TabPageConfigCentri.Location = New System.Drawing.Point(4, 30)
        Me.TabPageConfigCentri.Name = "TabPageConfigCentri"
        Me.TabPageConfigCentri.Size = New System.Drawing.Size(997, 384)
        Me.TabPageConfigCentri.TabIndex = 4
        Me.TabPageConfigCentri.Text = "Configurazione Standard dei Centri"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Honeydew
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(396, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(4, 2, 4, 0)
        Me.Label9.Size = New System.Drawing.Size(115, 48)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "CLICK SULLA RIGA PER FISSARE IL CENTRO DI RICAVO"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Honeydew
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(683, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(4, 2, 4, 0)
        Me.Label6.Size = New System.Drawing.Size(145, 48)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "CLICK DESTRO PER INVERTIRE DA S <-> D e B <-> A LE COLONNE CHE INFLUIAMO SUL BILA" & _
            "NCIO"
        '
        'LabelHelpTop2
        '
        Me.LabelHelpTop2.BackColor = System.Drawing.Color.Honeydew
        Me.LabelHelpTop2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelHelpTop2.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelpTop2.Location = New System.Drawing.Point(522, 6)
        Me.LabelHelpTop2.Name = "LabelHelpTop2"
        Me.LabelHelpTop2.Padding = New System.Windows.Forms.Padding(4, 2, 4, 0)
        Me.LabelHelpTop2.Size = New System.Drawing.Size(150, 48)
        Me.LabelHelpTop2.TabIndex = 35
        Me.LabelHelpTop2.Text = "LE COLONNE IMPOSTATE DA NOI SONO SCRITTE IN NERO E NON MODIFICABILI"
        '
        'LabelHelpTop1
        '
        Me.LabelHelpTop1.BackColor = System.Drawing.Color.Honeydew
        Me.LabelHelpTop1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelHelpTop1.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelpTop1.Location = New System.Drawing.Point(7, 6)
        Me.LabelHelpTop1.Name = "LabelHelpTop1"
        Me.LabelHelpTop1.Padding = New System.Windows.Forms.Padding(4, 2, 4, 0)
        Me.LabelHelpTop1.Size = New System.Drawing.Size(378, 48)
        Me.LabelHelpTop1.TabIndex = 34
        Me.LabelHelpTop1.Text = resources.GetString("LabelHelpTop1.Text")
        '
        'btnRegistraCentri
        '
        Me.btnRegistraCentri.BackColor = System.Drawing.Color.Firebrick
        Me.btnRegistraCentri.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRegistraCentri.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRegistraCentri.FlatAppearance.BorderSize = 2
        Me.btnRegistraCentri.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRegistraCentri.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegistraCentri.ForeColor = System.Drawing.Color.White
        Me.btnRegistraCentri.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegistraCentri.Location = New System.Drawing.Point(861, 16)
        Me.btnRegistraCentri.Name = "btnRegistraCentri"
        Me.btnRegistraCentri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRegistraCentri.Size = New System.Drawing.Size(80, 30)
        Me.btnRegistraCentri.TabIndex = 33
        Me.btnRegistraCentri.Text = "Registra"
        Me.btnRegistraCentri.UseVisualStyleBackColor = False
        '
        'flexCentriRicavo
        '
        Me.flexCentriRicavo.AllowUserToAddRows = False
        Me.flexCentriRicavo.AllowUserToDeleteRows = False
        Me.flexCentriRicavo.AllowUserToResizeColumns = False
        Me.flexCentriRicavo.AllowUserToResizeRows = False
        Me.flexCentriRicavo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.flexCentriRicavo.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexCentriRicavo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexCentriRicavo.CausesValidation = False
        Me.flexCentriRicavo.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexCentriRicavo.ClipSeparators = ""
        Me.flexCentriRicavo.ColSel = 0
        Me.flexCentriRicavo.ColumCount = 0
        Me.flexCentriRicavo.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexCentriRicavo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexCentriRicavo.DecimalSeparator = ""
        Me.flexCentriRicavo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexCentriRicavo.EnableHeadersVisualStyles = False
        Me.flexCentriRicavo.ExtendLastCol = False
        Me.flexCentriRicavo.FixedCols = 0
        Me.flexCentriRicavo.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexCentriRicavo.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexCentriRicavo.IsNewTable = False
        Me.flexCentriRicavo.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexCentriRicavo.LeftCol = 0
        Me.flexCentriRicavo.Location = New System.Drawing.Point(668, 79)
        Me.flexCentriRicavo.Name = "flexCentriRicavo"
        Me.flexCentriRicavo.NextCurrentCol = -1
        Me.flexCentriRicavo.NextCurrentRow = -1
        Me.flexCentriRicavo.OnEnterGoNextCol = True
        Me.flexCentriRicavo.Row = 0
        Me.flexCentriRicavo.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexCentriRicavo.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.flexCentriRicavo.RowHeadersVisible = False
        Me.flexCentriRicavo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexCentriRicavo.RowSel = 0
        Me.flexCentriRicavo.ScrollTrack = True
        Me.flexCentriRicavo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexCentriRicavo.SetGridStyle = 7
        Me.flexCentriRicavo.ShowCellToolTips = False
        Me.flexCentriRicavo.Size = New System.Drawing.Size(328, 302)
        Me.flexCentriRicavo.StandardTab = True
        Me.flexCentriRicavo.StopPaint = False
        Me.flexCentriRicavo.TabIndex = 32
        '
        'flexCentriCosto
        '
        Me.flexCentriCosto.AllowUserToAddRows = False
        Me.flexCentriCosto.AllowUserToDeleteRows = False
        Me.flexCentriCosto.AllowUserToResizeColumns = False
        Me.flexCentriCosto.AllowUserToResizeRows = False
        Me.flexCentriCosto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.flexCentriCosto.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexCentriCosto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexCentriCosto.CausesValidation = False
        Me.flexCentriCosto.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexCentriCosto.ClipSeparators = ""
        Me.flexCentriCosto.ColSel = 0
        Me.flexCentriCosto.ColumCount = 0
        Me.flexCentriCosto.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexCentriCosto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexCentriCosto.DecimalSeparator = ""
        Me.flexCentriCosto.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexCentriCosto.EnableHeadersVisualStyles = False
        Me.flexCentriCosto.ExtendLastCol = False
        Me.flexCentriCosto.FixedCols = 0
        Me.flexCentriCosto.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexCentriCosto.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexCentriCosto.IsNewTable = False
        Me.flexCentriCosto.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexCentriCosto.LeftCol = 0
        Me.flexCentriCosto.Location = New System.Drawing.Point(0, 79)
        Me.flexCentriCosto.Name = "flexCentriCosto"
        Me.flexCentriCosto.NextCurrentCol = -1
        Me.flexCentriCosto.NextCurrentRow = -1
        Me.flexCentriCosto.OnEnterGoNextCol = True
        Me.flexCentriCosto.Row = 0
        Me.flexCentriCosto.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexCentriCosto.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.flexCentriCosto.RowHeadersVisible = False
        Me.flexCentriCosto.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexCentriCosto.RowSel = 0
        Me.flexCentriCosto.ScrollTrack = True
        Me.flexCentriCosto.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexCentriCosto.SetGridStyle = 7
        Me.flexCentriCosto.ShowCellToolTips = False
        Me.flexCentriCosto.Size = New System.Drawing.Size(662, 302)
        Me.flexCentriCosto.StandardTab = True
        Me.flexCentriCosto.StopPaint = False
        Me.flexCentriCosto.TabIndex = 31
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(785, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 16)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Centri di Ricavo"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(235, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Centri di Costo"
        '
        'TabPage1Abbinamenti
        '
        Me.TabPage1Abbinamenti.Controls.Add(Me.chkSelTuttoCosti)
        Me.TabPage1Abbinamenti.Controls.Add(Me.flexAbbinamentiCosti)
        Me.TabPage1Abbinamenti.Controls.Add(Me.ProgressBar1)
        Me.TabPage1Abbinamenti.Controls.Add(Me.Label10)
        Me.TabPage1Abbinamenti.Controls.Add(Me.btnCalcolaSuRicavi)
        Me.TabPage1Abbinamenti.Controls.Add(Me.btnCalcolaSuCosti)
        Me.TabPage1Abbinamenti.Controls.Add(Me.LabelHelpAbbinaTop)
        Me.TabPage1Abbinamenti.Controls.Add(Me.cmdRegistraAbbinaIndiretti)
        Me.TabPage1Abbinamenti.Location = New System.Drawing.Point(4, 30)
        Me.TabPage1Abbinamenti.Name = "TabPage1Abbinamenti"
        Me.TabPage1Abbinamenti.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1Abbinamenti.Size = New System.Drawing.Size(997, 384)
        Me.TabPage1Abbinamenti.TabIndex = 7
        Me.TabPage1Abbinamenti.Text = "SOLA LETTURA - Costi e Ricavi Abbinabili"
        Me.TabPage1Abbinamenti.UseVisualStyleBackColor = True
        '
        'chkSelTuttoCosti
        '
        Me.chkSelTuttoCosti.BackColor = System.Drawing.Color.Transparent
        Me.chkSelTuttoCosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelTuttoCosti.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTuttoCosti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.chkSelTuttoCosti.Location = New System.Drawing.Point(409, 51)
        Me.chkSelTuttoCosti.Name = "chkSelTuttoCosti"
        Me.chkSelTuttoCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelTuttoCosti.Size = New System.Drawing.Size(182, 18)
        Me.chkSelTuttoCosti.TabIndex = 40
        Me.chkSelTuttoCosti.Text = "Seleziona tutto"
        Me.chkSelTuttoCosti.UseVisualStyleBackColor = False
        '
        'flexAbbinamentiCosti
        '
        Me.flexAbbinamentiCosti.AllowUserToAddRows = False
        Me.flexAbbinamentiCosti.AllowUserToDeleteRows = False
        Me.flexAbbinamentiCosti.AllowUserToResizeColumns = False
        Me.flexAbbinamentiCosti.AllowUserToResizeRows = False
        Me.flexAbbinamentiCosti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexAbbinamentiCosti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexAbbinamentiCosti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexAbbinamentiCosti.CausesValidation = False
        Me.flexAbbinamentiCosti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexAbbinamentiCosti.ClipSeparators = ""
        Me.flexAbbinamentiCosti.ColSel = 0
        Me.flexAbbinamentiCosti.ColumCount = 0
        Me.flexAbbinamentiCosti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexAbbinamentiCosti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexAbbinamentiCosti.DecimalSeparator = ""
        Me.flexAbbinamentiCosti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexAbbinamentiCosti.EnableHeadersVisualStyles = False
        Me.flexAbbinamentiCosti.ExtendLastCol = False
        Me.flexAbbinamentiCosti.FixedCols = 0
        Me.flexAbbinamentiCosti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexAbbinamentiCosti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexAbbinamentiCosti.IsNewTable = False
        Me.flexAbbinamentiCosti.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexAbbinamentiCosti.LeftCol = 0
        Me.flexAbbinamentiCosti.Location = New System.Drawing.Point(3, 73)
        Me.flexAbbinamentiCosti.Name = "flexAbbinamentiCosti"
        Me.flexAbbinamentiCosti.NextCurrentCol = -1
        Me.flexAbbinamentiCosti.NextCurrentRow = -1
        Me.flexAbbinamentiCosti.OnEnterGoNextCol = True
        Me.flexAbbinamentiCosti.Row = 0
        Me.flexAbbinamentiCosti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexAbbinamentiCosti.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.flexAbbinamentiCosti.RowHeadersVisible = False
        Me.flexAbbinamentiCosti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexAbbinamentiCosti.RowSel = 0
        Me.flexAbbinamentiCosti.ScrollTrack = True
        Me.flexAbbinamentiCosti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexAbbinamentiCosti.SetGridStyle = 7
        Me.flexAbbinamentiCosti.ShowCellToolTips = False
        Me.flexAbbinamentiCosti.Size = New System.Drawing.Size(991, 308)
        Me.flexAbbinamentiCosti.StandardTab = True
        Me.flexAbbinamentiCosti.StopPaint = False
        Me.flexAbbinamentiCosti.TabIndex = 28
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(32, 197)
        Me.ProgressBar1.MarqueeAnimationSpeed = 80
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(898, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 39
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(395, 23)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "QUESTI VALORI SIAMO RIUSCITI A CALCOLARLI.  NON SONO MODIFICABILI"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCalcolaSuRicavi
        '
        Me.btnCalcolaSuRicavi.BackColor = System.Drawing.Color.Cornsilk
        Me.btnCalcolaSuRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCalcolaSuRicavi.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCalcolaSuRicavi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCalcolaSuRicavi.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalcolaSuRicavi.ForeColor = System.Drawing.Color.Black
        Me.btnCalcolaSuRicavi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCalcolaSuRicavi.Location = New System.Drawing.Point(206, 28)
        Me.btnCalcolaSuRicavi.Name = "btnCalcolaSuRicavi"
        Me.btnCalcolaSuRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCalcolaSuRicavi.Size = New System.Drawing.Size(191, 41)
        Me.btnCalcolaSuRicavi.TabIndex = 37
        Me.btnCalcolaSuRicavi.Text = "Lanciare la griglia di abbinamento sui Ricavi"
        Me.btnCalcolaSuRicavi.UseVisualStyleBackColor = False
        '
        'btnCalcolaSuCosti
        '
        Me.btnCalcolaSuCosti.BackColor = System.Drawing.Color.Cornsilk
        Me.btnCalcolaSuCosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCalcolaSuCosti.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCalcolaSuCosti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCalcolaSuCosti.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalcolaSuCosti.ForeColor = System.Drawing.Color.Black
        Me.btnCalcolaSuCosti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCalcolaSuCosti.Location = New System.Drawing.Point(3, 28)
        Me.btnCalcolaSuCosti.Name = "btnCalcolaSuCosti"
        Me.btnCalcolaSuCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCalcolaSuCosti.Size = New System.Drawing.Size(190, 41)
        Me.btnCalcolaSuCosti.TabIndex = 36
        Me.btnCalcolaSuCosti.Text = "Lancia la griglia di abbinamento sui Costi"
        Me.btnCalcolaSuCosti.UseVisualStyleBackColor = False
        '
        'LabelHelpAbbinaTop
        '
        Me.LabelHelpAbbinaTop.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelpAbbinaTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHelpAbbinaTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelpAbbinaTop.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelpAbbinaTop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.LabelHelpAbbinaTop.Location = New System.Drawing.Point(409, 3)
        Me.LabelHelpAbbinaTop.Name = "LabelHelpAbbinaTop"
        Me.LabelHelpAbbinaTop.Padding = New System.Windows.Forms.Padding(5)
        Me.LabelHelpAbbinaTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelpAbbinaTop.Size = New System.Drawing.Size(352, 45)
        Me.LabelHelpAbbinaTop.TabIndex = 35
        Me.LabelHelpAbbinaTop.Text = "SEGNA LE RIGHE CHE VUOI ABBINARE E INDICA NEL CELLULARE CHI GIRA LE SPESE DEL CE" & _
            "NTRO"
        Me.LabelHelpAbbinaTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdRegistraAbbinaIndiretti
        '
        Me.cmdRegistraAbbinaIndiretti.BackColor = System.Drawing.Color.Firebrick
        Me.cmdRegistraAbbinaIndiretti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistraAbbinaIndiretti.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdRegistraAbbinaIndiretti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistraAbbinaIndiretti.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistraAbbinaIndiretti.ForeColor = System.Drawing.Color.White
        Me.cmdRegistraAbbinaIndiretti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistraAbbinaIndiretti.Location = New System.Drawing.Point(834, 23)
        Me.cmdRegistraAbbinaIndiretti.Name = "cmdRegistraAbbinaIndiretti"
        Me.cmdRegistraAbbinaIndiretti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistraAbbinaIndiretti.Size = New System.Drawing.Size(83, 30)
        Me.cmdRegistraAbbinaIndiretti.TabIndex = 34
        Me.cmdRegistraAbbinaIndiretti.Text = "Registra"
        Me.cmdRegistraAbbinaIndiretti.UseVisualStyleBackColor = False
        '
        'TabPageRicavi
        '
        Me.TabPageRicavi.Controls.Add(Me.chkSelTuttoRicavi)
        Me.TabPageRicavi.Controls.Add(Me.flexAbbinamentiRicavi)
        Me.TabPageRicavi.Controls.Add(Me.Label11)
        Me.TabPageRicavi.Controls.Add(Me.btnCalcolaSuCosti_Ric)
        Me.TabPageRicavi.Controls.Add(Me.Label12)
        Me.TabPageRicavi.Controls.Add(Me.cmdRegistraAbbinaRicavi)
        Me.TabPageRicavi.Location = New System.Drawing.Point(4, 30)
        Me.TabPageRicavi.Name = "TabPageRicavi"
        Me.TabPageRicavi.Size = New System.Drawing.Size(997, 384)
        Me.TabPageRicavi.TabIndex = 8
        Me.TabPageRicavi.Text = "SOLA LETTURA - Ricavi Abbinabili"
        Me.TabPageRicavi.UseVisualStyleBackColor = True
        '
        'chkSelTuttoRicavi
        '
        Me.chkSelTuttoRicavi.BackColor = System.Drawing.Color.Transparent
        Me.chkSelTuttoRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelTuttoRicavi.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTuttoRicavi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.chkSelTuttoRicavi.Location = New System.Drawing.Point(401, 51)
        Me.chkSelTuttoRicavi.Name = "chkSelTuttoRicavi"
        Me.chkSelTuttoRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelTuttoRicavi.Size = New System.Drawing.Size(182, 18)
        Me.chkSelTuttoRicavi.TabIndex = 47
        Me.chkSelTuttoRicavi.Text = "Seleziona tutto"
        Me.chkSelTuttoRicavi.UseVisualStyleBackColor = False
        '
        'flexAbbinamentiRicavi
        '
        Me.flexAbbinamentiRicavi.AllowUserToAddRows = False
        Me.flexAbbinamentiRicavi.AllowUserToDeleteRows = False
        Me.flexAbbinamentiRicavi.AllowUserToResizeColumns = False
        Me.flexAbbinamentiRicavi.AllowUserToResizeRows = False
        Me.flexAbbinamentiRicavi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexAbbinamentiRicavi.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexAbbinamentiRicavi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexAbbinamentiRicavi.CausesValidation = False
        Me.flexAbbinamentiRicavi.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexAbbinamentiRicavi.ClipSeparators = ""
        Me.flexAbbinamentiRicavi.ColSel = 0
        Me.flexAbbinamentiRicavi.ColumCount = 0
        Me.flexAbbinamentiRicavi.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexAbbinamentiRicavi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexAbbinamentiRicavi.DecimalSeparator = ""
        Me.flexAbbinamentiRicavi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexAbbinamentiRicavi.EnableHeadersVisualStyles = False
        Me.flexAbbinamentiRicavi.ExtendLastCol = False
        Me.flexAbbinamentiRicavi.FixedCols = 0
        Me.flexAbbinamentiRicavi.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexAbbinamentiRicavi.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexAbbinamentiRicavi.IsNewTable = False
        Me.flexAbbinamentiRicavi.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexAbbinamentiRicavi.LeftCol = 0
        Me.flexAbbinamentiRicavi.Location = New System.Drawing.Point(3, 73)
        Me.flexAbbinamentiRicavi.Name = "flexAbbinamentiRicavi"
        Me.flexAbbinamentiRicavi.NextCurrentCol = -1
        Me.flexAbbinamentiRicavi.NextCurrentRow = -1
        Me.flexAbbinamentiRicavi.OnEnterGoNextCol = True
        Me.flexAbbinamentiRicavi.Row = 0
        Me.flexAbbinamentiRicavi.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexAbbinamentiRicavi.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.flexAbbinamentiRicavi.RowHeadersVisible = False
        Me.flexAbbinamentiRicavi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexAbbinamentiRicavi.RowSel = 0
        Me.flexAbbinamentiRicavi.ScrollTrack = True
        Me.flexAbbinamentiRicavi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexAbbinamentiRicavi.SetGridStyle = 7
        Me.flexAbbinamentiRicavi.ShowCellToolTips = False
        Me.flexAbbinamentiRicavi.Size = New System.Drawing.Size(991, 308)
        Me.flexAbbinamentiRicavi.StandardTab = True
        Me.flexAbbinamentiRicavi.StopPaint = False
        Me.flexAbbinamentiRicavi.TabIndex = 41
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(3, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(384, 22)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "ESISTONO RICAVI CHE SIAMO RIUSCITI A CALCOLARLI IN AUTOMATICO"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCalcolaSuCosti_Ric
        '
        Me.btnCalcolaSuCosti_Ric.BackColor = System.Drawing.Color.Cornsilk
        Me.btnCalcolaSuCosti_Ric.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCalcolaSuCosti_Ric.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnCalcolaSuCosti_Ric.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCalcolaSuCosti_Ric.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalcolaSuCosti_Ric.ForeColor = System.Drawing.Color.Black
        Me.btnCalcolaSuCosti_Ric.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCalcolaSuCosti_Ric.Location = New System.Drawing.Point(3, 28)
        Me.btnCalcolaSuCosti_Ric.Name = "btnCalcolaSuCosti_Ric"
        Me.btnCalcolaSuCosti_Ric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCalcolaSuCosti_Ric.Size = New System.Drawing.Size(188, 41)
        Me.btnCalcolaSuCosti_Ric.TabIndex = 44
        Me.btnCalcolaSuCosti_Ric.Text = "Lancia la griglia di abbinamento sui Ricavi"
        Me.btnCalcolaSuCosti_Ric.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(401, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New System.Windows.Forms.Padding(5)
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(352, 45)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "SEGNA LE RIGHE CHE VUOI ABBINARE E INDICA NEL CELLULARE CHI GIRA LE SPESE DEL CE" & _
            "NTRO"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdRegistraAbbinaRicavi
        '
        Me.cmdRegistraAbbinaRicavi.BackColor = System.Drawing.Color.Firebrick
        Me.cmdRegistraAbbinaRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRegistraAbbinaRicavi.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdRegistraAbbinaRicavi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegistraAbbinaRicavi.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegistraAbbinaRicavi.ForeColor = System.Drawing.Color.White
        Me.cmdRegistraAbbinaRicavi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegistraAbbinaRicavi.Location = New System.Drawing.Point(834, 23)
        Me.cmdRegistraAbbinaRicavi.Name = "cmdRegistraAbbinaRicavi"
        Me.cmdRegistraAbbinaRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRegistraAbbinaRicavi.Size = New System.Drawing.Size(83, 30)
        Me.cmdRegistraAbbinaRicavi.TabIndex = 42
        Me.cmdRegistraAbbinaRicavi.Text = "Registra"
        Me.cmdRegistraAbbinaRicavi.UseVisualStyleBackColor = False
        '
        'flexBilancioTmp
        '
        Me.flexBilancioTmp.AllowUserToAddRows = False
        Me.flexBilancioTmp.AllowUserToDeleteRows = False
        Me.flexBilancioTmp.AllowUserToResizeColumns = False
        Me.flexBilancioTmp.AllowUserToResizeRows = False
        Me.flexBilancioTmp.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexBilancioTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexBilancioTmp.CausesValidation = False
        Me.flexBilancioTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexBilancioTmp.ClipSeparators = ""
        Me.flexBilancioTmp.ColSel = 0
        Me.flexBilancioTmp.ColumCount = 0
        Me.flexBilancioTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexBilancioTmp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.flexBilancioTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexBilancioTmp.DecimalSeparator = ""
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flexBilancioTmp.DefaultCellStyle = DataGridViewCellStyle8
        Me.flexBilancioTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.flexBilancioTmp.EnableHeadersVisualStyles = False
        Me.flexBilancioTmp.ExtendLastCol = False
        Me.flexBilancioTmp.FixedCols = 0
        Me.flexBilancioTmp.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexBilancioTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexBilancioTmp.IsNewTable = False
        Me.flexBilancioTmp.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexBilancioTmp.LeftCol = 0
        Me.flexBilancioTmp.Location = New System.Drawing.Point(958, 32)
        Me.flexBilancioTmp.Name = "flexBilancioTmp"
        Me.flexBilancioTmp.NextCurrentCol = -1
        Me.flexBilancioTmp.NextCurrentRow = -1
        Me.flexBilancioTmp.OnEnterGoNextCol = True
        Me.flexBilancioTmp.Row = 0
        Me.flexBilancioTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexBilancioTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.flexBilancioTmp.RowHeadersVisible = False
        Me.flexBilancioTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexBilancioTmp.RowSel = 0
        Me.flexBilancioTmp.ScrollTrack = True
        Me.flexBilancioTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexBilancioTmp.SetGridStyle = 7
        Me.flexBilancioTmp.ShowCellToolTips = False
        Me.flexBilancioTmp.Size = New System.Drawing.Size(38, 26)
        Me.flexBilancioTmp.StandardTab = True
        Me.flexBilancioTmp.StopPaint = False
        Me.flexBilancioTmp.TabIndex = 30
        Me.flexBilancioTmp.Visible = False
        '
        'chkDataStampa
        '
        Me.chkDataStampa.BackColor = System.Drawing.Color.Transparent
        Me.chkDataStampa.Checked = True
        Me.chkDataStampa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDataStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDataStampa.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDataStampa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.chkDataStampa.Location = New System.Drawing.Point(577, 31)
        Me.chkDataStampa.Name = "chkDataStampa"
        Me.chkDataStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDataStampa.Size = New System.Drawing.Size(229, 17)
        Me.chkDataStampa.TabIndex = 22
        Me.chkDataStampa.Text = "Stampa data anche il secondo anno"
        Me.chkDataStampa.UseVisualStyleBackColor = False
        '
        'chkSoloEconomico
        '
        Me.chkSoloEconomico.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloEconomico.Checked = True
        Me.chkSoloEconomico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoloEconomico.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloEconomico.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloEconomico.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.chkSoloEconomico.Location = New System.Drawing.Point(384, 31)
        Me.chkSoloEconomico.Name = "chkSoloEconomico"
        Me.chkSoloEconomico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloEconomico.Size = New System.Drawing.Size(182, 17)
        Me.chkSoloEconomico.TabIndex = 21
        Me.chkSoloEconomico.Text = "Stampa solo sezione economica"
        Me.chkSoloEconomico.UseVisualStyleBackColor = False
        '
        'chkCodContiOff
        '
        Me.chkCodContiOff.BackColor = System.Drawing.Color.Transparent
        Me.chkCodContiOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodContiOff.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCodContiOff.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.chkCodContiOff.Location = New System.Drawing.Point(845, 9)
        Me.chkCodContiOff.Name = "chkCodContiOff"
        Me.chkCodContiOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodContiOff.Size = New System.Drawing.Size(145, 17)
        Me.chkCodContiOff.TabIndex = 23
        Me.chkCodContiOff.Text = "Codice Conti Ufficio"
        Me.chkCodContiOff.UseVisualStyleBackColor = False
        '
        'chkSoloCC_CP
        '
        Me.chkSoloCC_CP.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloCC_CP.Checked = True
        Me.chkSoloCC_CP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoloCC_CP.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloCC_CP.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoloCC_CP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.chkSoloCC_CP.Location = New System.Drawing.Point(384, 9)
        Me.chkSoloCC_CP.Name = "chkSoloCC_CP"
        Me.chkSoloCC_CP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloCC_CP.Size = New System.Drawing.Size(182, 18)
        Me.chkSoloCC_CP.TabIndex = 32
        Me.chkSoloCC_CP.Text = "Stampa solo C/P mensile"
        Me.chkSoloCC_CP.UseVisualStyleBackColor = False
        '
        'chkAbbinaCCDeskAgg
        '
        Me.chkAbbinaCCDeskAgg.BackColor = System.Drawing.Color.Transparent
        Me.chkAbbinaCCDeskAgg.Checked = True
        Me.chkAbbinaCCDeskAgg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAbbinaCCDeskAgg.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAbbinaCCDeskAgg.Font = New System.Drawing.Font("Comic Sans MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAbbinaCCDeskAgg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.chkAbbinaCCDeskAgg.Location = New System.Drawing.Point(577, 9)
        Me.chkAbbinaCCDeskAgg.Name = "chkAbbinaCCDeskAgg"
        Me.chkAbbinaCCDeskAgg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAbbinaCCDeskAgg.Size = New System.Drawing.Size(260, 17)
        Me.chkAbbinaCCDeskAgg.TabIndex = 33
        Me.chkAbbinaCCDeskAgg.Text = "Abbina Costi a Ricavi Aggreg. in modo Desk"
        Me.chkAbbinaCCDeskAgg.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(122, 9)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(47, 37)
        Me.cmdXLS.TabIndex = 57
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdPDF
        '
        Me.cmdPDF.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPDF.BackColor = System.Drawing.Color.White
        Me.cmdPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.cmdPDF.Location = New System.Drawing.Point(71, 9)
        Me.cmdPDF.Name = "cmdPDF"
        Me.cmdPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPDF.Size = New System.Drawing.Size(47, 37)
        Me.cmdPDF.TabIndex = 58
        Me.cmdPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPDF.UseVisualStyleBackColor = False
        '
        'CostAllocationForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1008, 578)
        Me.Controls.Add(Me.cmdElaboraProspetto)
        Me.Controls.Add(Me.cmdPDF)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.chkAbbinaCCDeskAgg)
        Me.Controls.Add(Me.chkSoloEconomico)
        Me.Controls.Add(Me.chkSoloCC_CP)
        Me.Controls.Add(Me.flexBilancioTmp)
        Me.Controls.Add(Me.chkCodContiOff)
        Me.Controls.Add(Me.chkDataStampa)
        Me.Controls.Add(Me.frameTotali)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.cmdXLS)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-6, 10)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CostAllocationForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prospetto Economico Patrimoniale"
        Me.frameTotali.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.SSTab.ResumeLayout(False)
        Me.TabPageBilancio.ResumeLayout(False)
        CType(Me.flexBilancio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageBilCentri.ResumeLayout(False)
        CType(Me.flexBilancioCentri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageConfigCentri.ResumeLayout(False)
        Me.TabPageConfigCentri.PerformLayout()
        CType(Me.flexCentriRicavo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexCentriCosto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1Abbinamenti.ResumeLayout(False)
        CType(Me.flexAbbinamentiCosti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRicavi.ResumeLayout(False)
        CType(Me.flexAbbinamentiRicavi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexBilancioTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
#End Region 
End Class
End Namespace
