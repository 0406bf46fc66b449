Namespace Invoicing12
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceForm))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.cmdEraseAllegato = New System.Windows.Forms.Button()
        Me.cmdShowAllegato = New System.Windows.Forms.Button()
        Me.cmdAllegaIns = New System.Windows.Forms.Button()
        Me.FrameGC = New System.Windows.Forms.GroupBox()
        Me.FlexGC = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameFV = New System.Windows.Forms.GroupBox()
        Me.txtDeskFV = New mrTextbox.mrTextbox()
        Me.FlexFV = New UC_FLEXGRID.UC_DataGridView()
        Me.txtDeskCliente = New mrTextbox.mrTextbox()
        Me.txtCodCliente = New mrTextbox.mrTextbox()
        Me.txtTotFV = New mrTextbox.mrTextbox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FrameFA = New System.Windows.Forms.GroupBox()
        Me.mskTotFattura = New mrTextbox.mrTextbox()
        Me.btnTotaleDinamico = New System.Windows.Forms.Button()
        Me.lblPartitaIVA = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FlexFA = New UC_FLEXGRID.UC_DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkRatei = New System.Windows.Forms.CheckBox()
        Me.frameRatei = New System.Windows.Forms.GroupBox()
        Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView()
        Me.lblHelpRateo = New System.Windows.Forms.Label()
        Me.lblTotale = New System.Windows.Forms.Label()
        Me.mskNumFT = New mrTextbox.mrTextbox()
        Me.mskDeskConto = New mrTextbox.mrTextbox()
        Me.mskConto = New mrTextbox.mrTextbox()
        Me.mskDeskOp = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblNFat = New System.Windows.Forms.Label()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.frameElenchi = New System.Windows.Forms.GroupBox()
        Me.txtAnnoFatRif = New mrTextbox.mrTextbox()
        Me.lable13 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.lblPeriodoIVA = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.lblTipoDoc = New System.Windows.Forms.Label()
        Me.FrameProtIVA = New System.Windows.Forms.GroupBox()
        Me.LabelVatProtocol = New System.Windows.Forms.Label()
        Me.LabelVatRegister = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.lblProt = New System.Windows.Forms.Label()
        Me.FrameData = New System.Windows.Forms.GroupBox()
        Me.txtDataIVA = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.mskDataDoc = New mrTextbox.mrTextbox()
        Me.mskDataReg = New mrTextbox.mrTextbox()
        Me.lblIVA = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel11 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel14 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.ProgressLabel4 = New System.Windows.Forms.Label()
        Me.ProgressLabel3 = New System.Windows.Forms.Label()
        Me.ProgressLabel2 = New System.Windows.Forms.Label()
        Me.txtTypeDoc = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mskProgress_1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GB_Salva = New System.Windows.Forms.GroupBox()
        Me.frameAllegati = New System.Windows.Forms.GroupBox()
        Me.frameAvantiDietro = New System.Windows.Forms.GroupBox()
        Me.btnPrecNum = New System.Windows.Forms.Button()
        Me.btnNextNum = New System.Windows.Forms.Button()
        Me.FrameFA2 = New System.Windows.Forms.GroupBox()
        Me.txtDescrizioneFAI2 = New mrTextbox.mrTextbox()
        Me.FlexFA2 = New UC_FLEXGRID.UC_DataGridView()
        Me.txtDeskFA2 = New mrTextbox.mrTextbox()
        Me.txtCodFA2 = New mrTextbox.mrTextbox()
        Me.txtTotFA2 = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.txtDeskIVAACQ = New mrTextbox.mrTextbox()
        Me.txtCodIVAACQ = New mrTextbox.mrTextbox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDeskIVAACQ2 = New mrTextbox.mrTextbox()
        Me.txtCodIVAACQ2 = New mrTextbox.mrTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDeskIVAVEN = New mrTextbox.mrTextbox()
        Me.txtCodIVAVEN = New mrTextbox.mrTextbox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.FrameGC.SuspendLayout()
        CType(Me.FlexGC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFV.SuspendLayout()
        CType(Me.FlexFV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFA.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.FlexFA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.frameRatei.SuspendLayout()
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameElenchi.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.FrameProtIVA.SuspendLayout()
        Me.FrameData.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.GB_Salva.SuspendLayout()
        Me.frameAllegati.SuspendLayout()
        Me.frameAvantiDietro.SuspendLayout()
        Me.FrameFA2.SuspendLayout()
        CType(Me.FlexFA2, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.cmdCancel.Location = New System.Drawing.Point(6, 10)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 35)
        Me.cmdCancel.TabIndex = 501
        Me.cmdCancel.Text = "Chiudi"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(102, 10)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 35)
        Me.cmdOK.TabIndex = 500
        Me.cmdOK.Text = "Salva"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.Location = New System.Drawing.Point(102, 46)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(81, 35)
        Me.cmdCancella.TabIndex = 502
        Me.cmdCancella.Text = "Cancella"
        Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancella.UseVisualStyleBackColor = False
        Me.cmdCancella.Visible = False
        '
        'cmdEraseAllegato
        '
        Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
        Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEraseAllegato.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEraseAllegato.Image = CType(resources.GetObject("cmdEraseAllegato.Image"), System.Drawing.Image)
        Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEraseAllegato.Location = New System.Drawing.Point(6, 88)
        Me.cmdEraseAllegato.Name = "cmdEraseAllegato"
        Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEraseAllegato.Size = New System.Drawing.Size(81, 34)
        Me.cmdEraseAllegato.TabIndex = 26
        Me.cmdEraseAllegato.TabStop = False
        Me.cmdEraseAllegato.Text = "Elimina"
        Me.cmdEraseAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdEraseAllegato.UseVisualStyleBackColor = False
        '
        'cmdShowAllegato
        '
        Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
        Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShowAllegato.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowAllegato.Image = CType(resources.GetObject("cmdShowAllegato.Image"), System.Drawing.Image)
        Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdShowAllegato.Location = New System.Drawing.Point(6, 53)
        Me.cmdShowAllegato.Name = "cmdShowAllegato"
        Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowAllegato.Size = New System.Drawing.Size(81, 34)
        Me.cmdShowAllegato.TabIndex = 25
        Me.cmdShowAllegato.TabStop = False
        Me.cmdShowAllegato.Text = "Allega"
        Me.cmdShowAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdShowAllegato.UseVisualStyleBackColor = False
        '
        'cmdAllegaIns
        '
        Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
        Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAllegaIns.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllegaIns.Image = CType(resources.GetObject("cmdAllegaIns.Image"), System.Drawing.Image)
        Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAllegaIns.Location = New System.Drawing.Point(6, 18)
        Me.cmdAllegaIns.Name = "cmdAllegaIns"
        Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllegaIns.Size = New System.Drawing.Size(81, 34)
        Me.cmdAllegaIns.TabIndex = 24
        Me.cmdAllegaIns.TabStop = False
        Me.cmdAllegaIns.Text = "Inserisci"
        Me.cmdAllegaIns.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAllegaIns.UseVisualStyleBackColor = False
        '
        'FrameGC
        '
        Me.FrameGC.BackColor = System.Drawing.Color.Transparent
        Me.FrameGC.Controls.Add(Me.FlexGC)
        Me.FrameGC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameGC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FrameGC.Location = New System.Drawing.Point(95, 492)
        Me.FrameGC.Name = "FrameGC"
        Me.FrameGC.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameGC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameGC.Size = New System.Drawing.Size(830, 128)
        Me.FrameGC.TabIndex = 400
        Me.FrameGC.TabStop = False
        Me.FrameGC.Text = "Gestione Conto"
        '
        'FlexGC
        '
        Me.FlexGC.AllowUserToAddRows = False
        Me.FlexGC.AllowUserToDeleteRows = False
        Me.FlexGC.AllowUserToResizeColumns = False
        Me.FlexGC.AllowUserToResizeRows = False
        Me.FlexGC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexGC.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGC.CausesValidation = False
        Me.FlexGC.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGC.ClipSeparators = ""
        Me.FlexGC.ColSel = 0
        Me.FlexGC.ColumCount = 0
        Me.FlexGC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGC.DateFormat = "dd/MM/yyyy"
        Me.FlexGC.DecimalSeparator = ","
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexGC.DefaultCellStyle = DataGridViewCellStyle16
        Me.FlexGC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGC.EnableHeadersVisualStyles = False
        Me.FlexGC.ExtendLastCol = False
        Me.FlexGC.FixedCols = 0
        Me.FlexGC.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGC.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGC.IsNewTable = False
        Me.FlexGC.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGC.LeftCol = 0
        Me.FlexGC.Location = New System.Drawing.Point(10, 16)
        Me.FlexGC.Name = "FlexGC"
        Me.FlexGC.NextCurrentCol = -1
        Me.FlexGC.NextCurrentRow = -1
        Me.FlexGC.OnEnterGoNextCol = True
        Me.FlexGC.Row = 0
        Me.FlexGC.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGC.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.FlexGC.RowHeadersVisible = False
        Me.FlexGC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGC.RowSel = 0
        Me.FlexGC.ScrollTrack = True
        Me.FlexGC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGC.SetGridStyle = 7
        Me.FlexGC.ShowCellToolTips = False
        Me.FlexGC.Size = New System.Drawing.Size(809, 106)
        Me.FlexGC.StandardTab = True
        Me.FlexGC.StopPaint = False
        Me.FlexGC.TabIndex = 16
        '
        'FrameFV
        '
        Me.FrameFV.BackColor = System.Drawing.Color.Transparent
        Me.FrameFV.Controls.Add(Me.txtDeskFV)
        Me.FrameFV.Controls.Add(Me.FlexFV)
        Me.FrameFV.Controls.Add(Me.txtDeskCliente)
        Me.FrameFV.Controls.Add(Me.txtCodCliente)
        Me.FrameFV.Controls.Add(Me.txtTotFV)
        Me.FrameFV.Controls.Add(Me.Label28)
        Me.FrameFV.Controls.Add(Me.Label26)
        Me.FrameFV.Controls.Add(Me.Label13)
        Me.FrameFV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FrameFV.Location = New System.Drawing.Point(93, 374)
        Me.FrameFV.Name = "FrameFV"
        Me.FrameFV.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFV.Size = New System.Drawing.Size(911, 114)
        Me.FrameFV.TabIndex = 300
        Me.FrameFV.TabStop = False
        Me.FrameFV.Text = "Gestione Fattura"
        '
        'txtDeskFV
        '
        Me.txtDeskFV.AllowEmptyDateTextValue = False
        Me.txtDeskFV.AllowNegative = False
        Me.txtDeskFV.AutoTab = False
        Me.txtDeskFV.BorderColor = System.Drawing.Color.Black
        Me.txtDeskFV.BP = False
        Me.txtDeskFV.CMcopy = "Copia"
        Me.txtDeskFV.CMcut = "Taglia"
        Me.txtDeskFV.CMdel = "Cancella"
        Me.txtDeskFV.CMpaste = "Incolla"
        Me.txtDeskFV.CtlEnabled = True
        Me.txtDeskFV.DecimalPlaces = 0
        Me.txtDeskFV.DecimalSign = ","
        Me.txtDeskFV.Enabled = False
        Me.txtDeskFV.ErrorBeep = False
        Me.txtDeskFV.Flash = False
        Me.txtDeskFV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskFV.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtDeskFV.IsTextToBeSelected = True
        Me.txtDeskFV.Location = New System.Drawing.Point(440, 15)
        Me.txtDeskFV.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFV.MaxLength = 50
        Me.txtDeskFV.MaxNumber = CType(0, Long)
        Me.txtDeskFV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFV.MinNumber = CType(0, Long)
        Me.txtDeskFV.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskFV.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDeskFV.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtDeskFV.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtDeskFV.Name = "txtDeskFV"
        Me.txtDeskFV.NegativeAllowed = False
        Me.txtDeskFV.NumericEmptyIsNotZero = False
        Me.txtDeskFV.Range = False
        Me.txtDeskFV.RangeMax = 0R
        Me.txtDeskFV.RangeMin = 0R
        Me.txtDeskFV.ShortcutsEnabled = False
        Me.txtDeskFV.ShowCalendar = False
        Me.txtDeskFV.Size = New System.Drawing.Size(280, 20)
        Me.txtDeskFV.TabIndex = 12
        Me.txtDeskFV.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDeskFV.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskFV.ValidCharaters = ""
        Me.txtDeskFV.Value = New Date(2024, 7, 10, 17, 39, 30, 883)
        Me.txtDeskFV.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'FlexFV
        '
        Me.FlexFV.AllowUserToAddRows = False
        Me.FlexFV.AllowUserToDeleteRows = False
        Me.FlexFV.AllowUserToResizeColumns = False
        Me.FlexFV.AllowUserToResizeRows = False
        Me.FlexFV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexFV.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexFV.CausesValidation = False
        Me.FlexFV.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexFV.ClipSeparators = ""
        Me.FlexFV.ColSel = 0
        Me.FlexFV.ColumCount = 0
        Me.FlexFV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexFV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexFV.DateFormat = "dd/MM/yyyy"
        Me.FlexFV.DecimalSeparator = ","
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexFV.DefaultCellStyle = DataGridViewCellStyle18
        Me.FlexFV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexFV.EnableHeadersVisualStyles = False
        Me.FlexFV.ExtendLastCol = False
        Me.FlexFV.FixedCols = 0
        Me.FlexFV.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFV.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexFV.IsNewTable = False
        Me.FlexFV.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexFV.LeftCol = 0
        Me.FlexFV.Location = New System.Drawing.Point(12, 38)
        Me.FlexFV.Name = "FlexFV"
        Me.FlexFV.NextCurrentCol = -1
        Me.FlexFV.NextCurrentRow = -1
        Me.FlexFV.OnEnterGoNextCol = True
        Me.FlexFV.Row = 0
        Me.FlexFV.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexFV.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.FlexFV.RowHeadersVisible = False
        Me.FlexFV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexFV.RowSel = 0
        Me.FlexFV.ScrollTrack = True
        Me.FlexFV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexFV.SetGridStyle = 7
        Me.FlexFV.ShowCellToolTips = False
        Me.FlexFV.Size = New System.Drawing.Size(888, 70)
        Me.FlexFV.StandardTab = True
        Me.FlexFV.StopPaint = False
        Me.FlexFV.TabIndex = 14
        '
        'txtDeskCliente
        '
        Me.txtDeskCliente.AllowEmptyDateTextValue = False
        Me.txtDeskCliente.AllowNegative = False
        Me.txtDeskCliente.AutoTab = False
        Me.txtDeskCliente.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCliente.BP = False
        Me.txtDeskCliente.CMcopy = "Copia"
        Me.txtDeskCliente.CMcut = "Taglia"
        Me.txtDeskCliente.CMdel = "Cancella"
        Me.txtDeskCliente.CMpaste = "Incolla"
        Me.txtDeskCliente.CtlEnabled = True
        Me.txtDeskCliente.DecimalPlaces = 0
        Me.txtDeskCliente.DecimalSign = ","
        Me.txtDeskCliente.Enabled = False
        Me.txtDeskCliente.ErrorBeep = False
        Me.txtDeskCliente.Flash = False
        Me.txtDeskCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskCliente.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtDeskCliente.IsTextToBeSelected = False
        Me.txtDeskCliente.Location = New System.Drawing.Point(130, 15)
        Me.txtDeskCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente.MaxLength = 50
        Me.txtDeskCliente.MaxNumber = CType(0, Long)
        Me.txtDeskCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente.MinNumber = CType(0, Long)
        Me.txtDeskCliente.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskCliente.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDeskCliente.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtDeskCliente.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtDeskCliente.Name = "txtDeskCliente"
        Me.txtDeskCliente.NegativeAllowed = False
        Me.txtDeskCliente.NumericEmptyIsNotZero = False
        Me.txtDeskCliente.Range = False
        Me.txtDeskCliente.RangeMax = 0R
        Me.txtDeskCliente.RangeMin = 0R
        Me.txtDeskCliente.ReadOnly = True
        Me.txtDeskCliente.ShortcutsEnabled = False
        Me.txtDeskCliente.ShowCalendar = False
        Me.txtDeskCliente.Size = New System.Drawing.Size(225, 20)
        Me.txtDeskCliente.TabIndex = 11
        Me.txtDeskCliente.TabStop = False
        Me.txtDeskCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDeskCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskCliente.ValidCharaters = ""
        Me.txtDeskCliente.Value = New Date(2024, 7, 10, 17, 39, 30, 873)
        Me.txtDeskCliente.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'txtCodCliente
        '
        Me.txtCodCliente.AllowEmptyDateTextValue = False
        Me.txtCodCliente.AllowNegative = False
        Me.txtCodCliente.AutoTab = False
        Me.txtCodCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCodCliente.BP = False
        Me.txtCodCliente.CMcopy = "Copia"
        Me.txtCodCliente.CMcut = "Taglia"
        Me.txtCodCliente.CMdel = "Cancella"
        Me.txtCodCliente.CMpaste = "Incolla"
        Me.txtCodCliente.CtlEnabled = True
        Me.txtCodCliente.DecimalPlaces = 0
        Me.txtCodCliente.DecimalSign = ","
        Me.txtCodCliente.Enabled = False
        Me.txtCodCliente.ErrorBeep = False
        Me.txtCodCliente.Flash = False
        Me.txtCodCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodCliente.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtCodCliente.IsTextToBeSelected = True
        Me.txtCodCliente.Location = New System.Drawing.Point(70, 15)
        Me.txtCodCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MaxLength = 50
        Me.txtCodCliente.MaxNumber = CType(0, Long)
        Me.txtCodCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MinNumber = CType(0, Long)
        Me.txtCodCliente.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodCliente.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtCodCliente.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtCodCliente.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.NegativeAllowed = False
        Me.txtCodCliente.NumericEmptyIsNotZero = False
        Me.txtCodCliente.Range = False
        Me.txtCodCliente.RangeMax = 0R
        Me.txtCodCliente.RangeMin = 0R
        Me.txtCodCliente.ShortcutsEnabled = False
        Me.txtCodCliente.ShowCalendar = False
        Me.txtCodCliente.Size = New System.Drawing.Size(58, 20)
        Me.txtCodCliente.TabIndex = 10
        Me.txtCodCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtCodCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodCliente.ValidCharaters = ""
        Me.txtCodCliente.Value = New Date(2024, 7, 10, 17, 39, 30, 877)
        Me.txtCodCliente.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'txtTotFV
        '
        Me.txtTotFV.AllowEmptyDateTextValue = False
        Me.txtTotFV.AllowNegative = False
        Me.txtTotFV.AutoTab = False
        Me.txtTotFV.BorderColor = System.Drawing.Color.Black
        Me.txtTotFV.BP = False
        Me.txtTotFV.CMcopy = "Copia"
        Me.txtTotFV.CMcut = "Taglia"
        Me.txtTotFV.CMdel = "Cancella"
        Me.txtTotFV.CMpaste = "Incolla"
        Me.txtTotFV.CtlEnabled = True
        Me.txtTotFV.DecimalPlaces = 0
        Me.txtTotFV.DecimalSign = ","
        Me.txtTotFV.Enabled = False
        Me.txtTotFV.ErrorBeep = False
        Me.txtTotFV.Flash = False
        Me.txtTotFV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotFV.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtTotFV.IsTextToBeSelected = False
        Me.txtTotFV.Location = New System.Drawing.Point(798, 15)
        Me.txtTotFV.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotFV.MaxLength = 50
        Me.txtTotFV.MaxNumber = CType(0, Long)
        Me.txtTotFV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotFV.MinNumber = CType(0, Long)
        Me.txtTotFV.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtTotFV.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtTotFV.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtTotFV.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtTotFV.Name = "txtTotFV"
        Me.txtTotFV.NegativeAllowed = False
        Me.txtTotFV.NumericEmptyIsNotZero = False
        Me.txtTotFV.Range = False
        Me.txtTotFV.RangeMax = 0R
        Me.txtTotFV.RangeMin = 0R
        Me.txtTotFV.ShortcutsEnabled = False
        Me.txtTotFV.ShowCalendar = False
        Me.txtTotFV.Size = New System.Drawing.Size(105, 20)
        Me.txtTotFV.TabIndex = 13
        Me.txtTotFV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotFV.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtTotFV.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtTotFV.ValidCharaters = ""
        Me.txtTotFV.Value = New Date(2024, 7, 10, 17, 39, 30, 886)
        Me.txtTotFV.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(719, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(79, 14)
        Me.Label28.TabIndex = 160
        Me.Label28.Text = "Tot. Fattura"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(362, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(73, 15)
        Me.Label26.TabIndex = 151
        Me.Label26.Text = "Descrizione"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(7, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(61, 13)
        Me.Label13.TabIndex = 128
        Me.Label13.Text = "Cliente"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameFA
        '
        Me.FrameFA.BackColor = System.Drawing.Color.Transparent
        Me.FrameFA.Controls.Add(Me.mskTotFattura)
        Me.FrameFA.Controls.Add(Me.btnTotaleDinamico)
        Me.FrameFA.Controls.Add(Me.lblPartitaIVA)
        Me.FrameFA.Controls.Add(Me.TabControl1)
        Me.FrameFA.Controls.Add(Me.lblTotale)
        Me.FrameFA.Controls.Add(Me.mskNumFT)
        Me.FrameFA.Controls.Add(Me.mskDeskConto)
        Me.FrameFA.Controls.Add(Me.mskConto)
        Me.FrameFA.Controls.Add(Me.mskDeskOp)
        Me.FrameFA.Controls.Add(Me.Label6)
        Me.FrameFA.Controls.Add(Me.lblNFat)
        Me.FrameFA.Controls.Add(Me.lblConto)
        Me.FrameFA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFA.ForeColor = System.Drawing.Color.DimGray
        Me.FrameFA.Location = New System.Drawing.Point(93, 75)
        Me.FrameFA.Name = "FrameFA"
        Me.FrameFA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFA.Size = New System.Drawing.Size(912, 176)
        Me.FrameFA.TabIndex = 3
        Me.FrameFA.TabStop = False
        Me.FrameFA.Text = "Gestione Fatture Attive"
        '
        'mskTotFattura
        '
        Me.mskTotFattura.AllowEmptyDateTextValue = False
        Me.mskTotFattura.AllowNegative = True
        Me.mskTotFattura.AutoTab = False
        Me.mskTotFattura.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskTotFattura.BorderColor = System.Drawing.Color.Black
        Me.mskTotFattura.BP = False
        Me.mskTotFattura.CMcopy = "Copia"
        Me.mskTotFattura.CMcut = "Taglia"
        Me.mskTotFattura.CMdel = "Cancella"
        Me.mskTotFattura.CMpaste = "Incolla"
        Me.mskTotFattura.CtlEnabled = True
        Me.mskTotFattura.DecimalPlaces = 2
        Me.mskTotFattura.DecimalSign = ","
        Me.mskTotFattura.ErrorBeep = False
        Me.mskTotFattura.Flash = False
        Me.mskTotFattura.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTotFattura.InputType = mrTextbox.mrTextbox._IType.Euro
        Me.mskTotFattura.IsTextToBeSelected = True
        Me.mskTotFattura.Location = New System.Drawing.Point(798, 37)
        Me.mskTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskTotFattura.MaxLength = 50
        Me.mskTotFattura.MaxNumber = CType(0, Long)
        Me.mskTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskTotFattura.MinNumber = CType(0, Long)
        Me.mskTotFattura.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskTotFattura.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskTotFattura.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.mskTotFattura.mrTextType = mrTextbox.mrTextbox._TxtType.Money
        Me.mskTotFattura.Name = "mskTotFattura"
        Me.mskTotFattura.NegativeAllowed = True
        Me.mskTotFattura.NumericEmptyIsNotZero = False
        Me.mskTotFattura.Range = False
        Me.mskTotFattura.RangeMax = 0R
        Me.mskTotFattura.RangeMin = 0R
        Me.mskTotFattura.ShortcutsEnabled = False
        Me.mskTotFattura.ShowCalendar = False
        Me.mskTotFattura.Size = New System.Drawing.Size(105, 22)
        Me.mskTotFattura.TabIndex = 7
        Me.mskTotFattura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.mskTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.mskTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskTotFattura.ValidCharaters = ""
        Me.mskTotFattura.Value = New Date(2024, 7, 10, 17, 39, 30, 911)
        Me.mskTotFattura.WhatType = mrTextbox.mrTextbox._DataType.Numero
        '
        'btnTotaleDinamico
        '
        Me.btnTotaleDinamico.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnTotaleDinamico.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTotaleDinamico.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnTotaleDinamico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTotaleDinamico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTotaleDinamico.ForeColor = System.Drawing.Color.DimGray
        Me.btnTotaleDinamico.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTotaleDinamico.Location = New System.Drawing.Point(813, 60)
        Me.btnTotaleDinamico.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTotaleDinamico.Name = "btnTotaleDinamico"
        Me.btnTotaleDinamico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTotaleDinamico.Size = New System.Drawing.Size(90, 23)
        Me.btnTotaleDinamico.TabIndex = 200
        Me.btnTotaleDinamico.TabStop = False
        Me.btnTotaleDinamico.Text = "Modifica"
        Me.btnTotaleDinamico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTotaleDinamico.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnTotaleDinamico.UseVisualStyleBackColor = False
        '
        'lblPartitaIVA
        '
        Me.lblPartitaIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblPartitaIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPartitaIVA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartitaIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblPartitaIVA.Location = New System.Drawing.Point(468, 9)
        Me.lblPartitaIVA.Name = "lblPartitaIVA"
        Me.lblPartitaIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPartitaIVA.Size = New System.Drawing.Size(435, 26)
        Me.lblPartitaIVA.TabIndex = 198
        Me.lblPartitaIVA.Text = "Partita IVA"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 62)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(903, 109)
        Me.TabControl1.TabIndex = 8
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.FlexFA)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(895, 82)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Conto"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'FlexFA
        '
        Me.FlexFA.AllowUserToAddRows = False
        Me.FlexFA.AllowUserToDeleteRows = False
        Me.FlexFA.AllowUserToResizeColumns = False
        Me.FlexFA.AllowUserToResizeRows = False
        Me.FlexFA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexFA.CausesValidation = False
        Me.FlexFA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexFA.ClipSeparators = ""
        Me.FlexFA.ColSel = 0
        Me.FlexFA.ColumCount = 0
        Me.FlexFA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexFA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexFA.DateFormat = "dd/MM/yyyy"
        Me.FlexFA.DecimalSeparator = ","
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexFA.DefaultCellStyle = DataGridViewCellStyle20
        Me.FlexFA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexFA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexFA.EnableHeadersVisualStyles = False
        Me.FlexFA.ExtendLastCol = False
        Me.FlexFA.FixedCols = 0
        Me.FlexFA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexFA.IsNewTable = False
        Me.FlexFA.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexFA.LeftCol = 0
        Me.FlexFA.Location = New System.Drawing.Point(3, 3)
        Me.FlexFA.Name = "FlexFA"
        Me.FlexFA.NextCurrentCol = -1
        Me.FlexFA.NextCurrentRow = -1
        Me.FlexFA.OnEnterGoNextCol = True
        Me.FlexFA.Row = 0
        Me.FlexFA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexFA.RowHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.FlexFA.RowHeadersVisible = False
        Me.FlexFA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexFA.RowSel = 0
        Me.FlexFA.ScrollTrack = True
        Me.FlexFA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexFA.SetGridStyle = 7
        Me.FlexFA.ShowCellToolTips = False
        Me.FlexFA.Size = New System.Drawing.Size(889, 76)
        Me.FlexFA.StandardTab = True
        Me.FlexFA.StopPaint = False
        Me.FlexFA.TabIndex = 8
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkRatei)
        Me.TabPage2.Controls.Add(Me.frameRatei)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(895, 82)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ratei/Risconti"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkRatei
        '
        Me.chkRatei.BackColor = System.Drawing.Color.Transparent
        Me.chkRatei.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRatei.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRatei.Location = New System.Drawing.Point(14, 1)
        Me.chkRatei.Name = "chkRatei"
        Me.chkRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRatei.Size = New System.Drawing.Size(177, 18)
        Me.chkRatei.TabIndex = 209
        Me.chkRatei.Text = "Aggiorna Ratei e Risconti"
        Me.chkRatei.UseVisualStyleBackColor = False
        '
        'frameRatei
        '
        Me.frameRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameRatei.BackColor = System.Drawing.Color.Transparent
        Me.frameRatei.Controls.Add(Me.FlexRatei)
        Me.frameRatei.Controls.Add(Me.lblHelpRateo)
        Me.frameRatei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameRatei.Location = New System.Drawing.Point(3, 13)
        Me.frameRatei.Name = "frameRatei"
        Me.frameRatei.Padding = New System.Windows.Forms.Padding(0)
        Me.frameRatei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRatei.Size = New System.Drawing.Size(889, 173)
        Me.frameRatei.TabIndex = 210
        Me.frameRatei.TabStop = False
        '
        'FlexRatei
        '
        Me.FlexRatei.AllowUserToAddRows = False
        Me.FlexRatei.AllowUserToDeleteRows = False
        Me.FlexRatei.AllowUserToResizeColumns = False
        Me.FlexRatei.AllowUserToResizeRows = False
        Me.FlexRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexRatei.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexRatei.CausesValidation = False
        Me.FlexRatei.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexRatei.ClipSeparators = ""
        Me.FlexRatei.ColSel = 0
        Me.FlexRatei.ColumCount = 0
        Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexRatei.DateFormat = "dd/MM/yyyy"
        Me.FlexRatei.DecimalSeparator = ","
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexRatei.DefaultCellStyle = DataGridViewCellStyle22
        Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexRatei.EnableHeadersVisualStyles = False
        Me.FlexRatei.ExtendLastCol = False
        Me.FlexRatei.FixedCols = 0
        Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexRatei.IsNewTable = False
        Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexRatei.LeftCol = 0
        Me.FlexRatei.Location = New System.Drawing.Point(0, 9)
        Me.FlexRatei.Name = "FlexRatei"
        Me.FlexRatei.NextCurrentCol = -1
        Me.FlexRatei.NextCurrentRow = -1
        Me.FlexRatei.OnEnterGoNextCol = True
        Me.FlexRatei.Row = 0
        Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.FlexRatei.RowHeadersVisible = False
        Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexRatei.RowSel = 0
        Me.FlexRatei.ScrollTrack = True
        Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexRatei.SetGridStyle = 7
        Me.FlexRatei.ShowCellToolTips = False
        Me.FlexRatei.Size = New System.Drawing.Size(889, 57)
        Me.FlexRatei.StandardTab = True
        Me.FlexRatei.StopPaint = False
        Me.FlexRatei.TabIndex = 208
        '
        'lblHelpRateo
        '
        Me.lblHelpRateo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHelpRateo.BackColor = System.Drawing.Color.Transparent
        Me.lblHelpRateo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpRateo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpRateo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblHelpRateo.Location = New System.Drawing.Point(1, 159)
        Me.lblHelpRateo.Name = "lblHelpRateo"
        Me.lblHelpRateo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpRateo.Size = New System.Drawing.Size(885, 13)
        Me.lblHelpRateo.TabIndex = 150
        Me.lblHelpRateo.Text = resources.GetString("lblHelpRateo.Text")
        '
        'lblTotale
        '
        Me.lblTotale.BackColor = System.Drawing.Color.Transparent
        Me.lblTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblTotale.Location = New System.Drawing.Point(711, 42)
        Me.lblTotale.Name = "lblTotale"
        Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotale.Size = New System.Drawing.Size(89, 13)
        Me.lblTotale.TabIndex = 146
        Me.lblTotale.Text = "Tot. Fattura"
        Me.lblTotale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskNumFT
        '
        Me.mskNumFT.AllowEmptyDateTextValue = False
        Me.mskNumFT.AllowNegative = False
        Me.mskNumFT.AutoTab = False
        Me.mskNumFT.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskNumFT.BorderColor = System.Drawing.Color.Black
        Me.mskNumFT.BP = False
        Me.mskNumFT.CMcopy = "Copia"
        Me.mskNumFT.CMcut = "Taglia"
        Me.mskNumFT.CMdel = "Cancella"
        Me.mskNumFT.CMpaste = "Incolla"
        Me.mskNumFT.CtlEnabled = True
        Me.mskNumFT.DecimalPlaces = 0
        Me.mskNumFT.DecimalSign = ","
        Me.mskNumFT.ErrorBeep = False
        Me.mskNumFT.Flash = False
        Me.mskNumFT.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumFT.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.mskNumFT.IsTextToBeSelected = True
        Me.mskNumFT.Location = New System.Drawing.Point(80, 39)
        Me.mskNumFT.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskNumFT.MaxLength = 50
        Me.mskNumFT.MaxNumber = CType(0, Long)
        Me.mskNumFT.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskNumFT.MinNumber = CType(0, Long)
        Me.mskNumFT.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskNumFT.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskNumFT.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.mskNumFT.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.mskNumFT.Name = "mskNumFT"
        Me.mskNumFT.NegativeAllowed = False
        Me.mskNumFT.NumericEmptyIsNotZero = False
        Me.mskNumFT.Range = False
        Me.mskNumFT.RangeMax = 0R
        Me.mskNumFT.RangeMin = 0R
        Me.mskNumFT.ShortcutsEnabled = False
        Me.mskNumFT.ShowCalendar = False
        Me.mskNumFT.Size = New System.Drawing.Size(105, 21)
        Me.mskNumFT.TabIndex = 5
        Me.mskNumFT.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.mskNumFT.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskNumFT.ValidCharaters = ""
        Me.mskNumFT.Value = New Date(2024, 7, 10, 17, 39, 30, 963)
        Me.mskNumFT.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'mskDeskConto
        '
        Me.mskDeskConto.AllowEmptyDateTextValue = False
        Me.mskDeskConto.AllowNegative = False
        Me.mskDeskConto.AutoTab = False
        Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
        Me.mskDeskConto.BP = False
        Me.mskDeskConto.CMcopy = "Copia"
        Me.mskDeskConto.CMcut = "Taglia"
        Me.mskDeskConto.CMdel = "Cancella"
        Me.mskDeskConto.CMpaste = "Incolla"
        Me.mskDeskConto.CtlEnabled = True
        Me.mskDeskConto.DecimalPlaces = 0
        Me.mskDeskConto.DecimalSign = ","
        Me.mskDeskConto.Enabled = False
        Me.mskDeskConto.ErrorBeep = False
        Me.mskDeskConto.Flash = False
        Me.mskDeskConto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(160, 16)
        Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = CType(0, Long)
        Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MinNumber = CType(0, Long)
        Me.mskDeskConto.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskDeskConto.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskDeskConto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.mskDeskConto.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.mskDeskConto.Name = "mskDeskConto"
        Me.mskDeskConto.NegativeAllowed = False
        Me.mskDeskConto.NumericEmptyIsNotZero = False
        Me.mskDeskConto.Range = False
        Me.mskDeskConto.RangeMax = 0R
        Me.mskDeskConto.RangeMin = 0R
        Me.mskDeskConto.ReadOnly = True
        Me.mskDeskConto.ShortcutsEnabled = False
        Me.mskDeskConto.ShowCalendar = False
        Me.mskDeskConto.Size = New System.Drawing.Size(305, 21)
        Me.mskDeskConto.TabIndex = 4
        Me.mskDeskConto.TabStop = False
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.Value = New Date(2024, 7, 10, 17, 39, 30, 970)
        Me.mskDeskConto.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'mskConto
        '
        Me.mskConto.AllowEmptyDateTextValue = False
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = "Copia"
        Me.mskConto.CMcut = "Taglia"
        Me.mskConto.CMdel = "Cancella"
        Me.mskConto.CMpaste = "Incolla"
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = ","
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConto.HideSelection = False
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(80, 16)
        Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MaxLength = 50
        Me.mskConto.MaxNumber = CType(0, Long)
        Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MinNumber = CType(0, Long)
        Me.mskConto.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskConto.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskConto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.mskConto.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.mskConto.Name = "mskConto"
        Me.mskConto.NegativeAllowed = False
        Me.mskConto.NumericEmptyIsNotZero = False
        Me.mskConto.Range = False
        Me.mskConto.RangeMax = 0R
        Me.mskConto.RangeMin = 0R
        Me.mskConto.ShortcutsEnabled = False
        Me.mskConto.ShowCalendar = False
        Me.mskConto.Size = New System.Drawing.Size(73, 21)
        Me.mskConto.TabIndex = 3
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.Value = New Date(2024, 7, 10, 17, 39, 30, 974)
        Me.mskConto.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'mskDeskOp
        '
        Me.mskDeskOp.AllowEmptyDateTextValue = False
        Me.mskDeskOp.AllowNegative = False
        Me.mskDeskOp.AutoTab = False
        Me.mskDeskOp.BorderColor = System.Drawing.Color.Black
        Me.mskDeskOp.BP = False
        Me.mskDeskOp.CMcopy = "Copia"
        Me.mskDeskOp.CMcut = "Taglia"
        Me.mskDeskOp.CMdel = "Cancella"
        Me.mskDeskOp.CMpaste = "Incolla"
        Me.mskDeskOp.CtlEnabled = True
        Me.mskDeskOp.DecimalPlaces = 0
        Me.mskDeskOp.DecimalSign = ","
        Me.mskDeskOp.Enabled = False
        Me.mskDeskOp.ErrorBeep = False
        Me.mskDeskOp.Flash = False
        Me.mskDeskOp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.mskDeskOp.IsTextToBeSelected = True
        Me.mskDeskOp.Location = New System.Drawing.Point(272, 39)
        Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MaxLength = 50
        Me.mskDeskOp.MaxNumber = CType(0, Long)
        Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MinNumber = CType(0, Long)
        Me.mskDeskOp.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskDeskOp.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskDeskOp.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.mskDeskOp.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.mskDeskOp.Name = "mskDeskOp"
        Me.mskDeskOp.NegativeAllowed = False
        Me.mskDeskOp.NumericEmptyIsNotZero = False
        Me.mskDeskOp.Range = False
        Me.mskDeskOp.RangeMax = 0R
        Me.mskDeskOp.RangeMin = 0R
        Me.mskDeskOp.ReadOnly = True
        Me.mskDeskOp.ShortcutsEnabled = False
        Me.mskDeskOp.ShowCalendar = False
        Me.mskDeskOp.Size = New System.Drawing.Size(380, 21)
        Me.mskDeskOp.TabIndex = 6
        Me.mskDeskOp.TabStop = False
        Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDeskOp.ValidCharaters = ""
        Me.mskDeskOp.Value = New Date(2024, 7, 10, 17, 39, 30, 982)
        Me.mskDeskOp.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(184, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 145
        Me.Label6.Text = "Descrizione"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNFat
        '
        Me.lblNFat.BackColor = System.Drawing.Color.Transparent
        Me.lblNFat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNFat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblNFat.Location = New System.Drawing.Point(19, 42)
        Me.lblNFat.Name = "lblNFat"
        Me.lblNFat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNFat.Size = New System.Drawing.Size(60, 15)
        Me.lblNFat.TabIndex = 144
        Me.lblNFat.Text = "Num. Fat."
        Me.lblNFat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblConto.Location = New System.Drawing.Point(12, 20)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(67, 15)
        Me.lblConto.TabIndex = 143
        Me.lblConto.Text = "Conto"
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.White
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(60, 283)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(27, 27)
        Me.cmdHelp.TabIndex = 152
        Me.cmdHelp.TabStop = False
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'frameElenchi
        '
        Me.frameElenchi.BackColor = System.Drawing.Color.Transparent
        Me.frameElenchi.Controls.Add(Me.txtAnnoFatRif)
        Me.frameElenchi.Controls.Add(Me.lable13)
        Me.frameElenchi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameElenchi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.frameElenchi.Location = New System.Drawing.Point(859, 31)
        Me.frameElenchi.Name = "frameElenchi"
        Me.frameElenchi.Padding = New System.Windows.Forms.Padding(0)
        Me.frameElenchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameElenchi.Size = New System.Drawing.Size(144, 45)
        Me.frameElenchi.TabIndex = 124
        Me.frameElenchi.TabStop = False
        Me.frameElenchi.Visible = False
        '
        'txtAnnoFatRif
        '
        Me.txtAnnoFatRif.AllowEmptyDateTextValue = False
        Me.txtAnnoFatRif.AllowNegative = False
        Me.txtAnnoFatRif.AutoTab = False
        Me.txtAnnoFatRif.BorderColor = System.Drawing.Color.Black
        Me.txtAnnoFatRif.BP = False
        Me.txtAnnoFatRif.CMcopy = "Copia"
        Me.txtAnnoFatRif.CMcut = "Taglia"
        Me.txtAnnoFatRif.CMdel = "Cancella"
        Me.txtAnnoFatRif.CMpaste = "Incolla"
        Me.txtAnnoFatRif.CtlEnabled = True
        Me.txtAnnoFatRif.DecimalPlaces = 0
        Me.txtAnnoFatRif.DecimalSign = ","
        Me.txtAnnoFatRif.ErrorBeep = False
        Me.txtAnnoFatRif.Flash = False
        Me.txtAnnoFatRif.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtAnnoFatRif.IsTextToBeSelected = False
        Me.txtAnnoFatRif.Location = New System.Drawing.Point(96, 19)
        Me.txtAnnoFatRif.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFatRif.MaxLength = 50
        Me.txtAnnoFatRif.MaxNumber = CType(0, Long)
        Me.txtAnnoFatRif.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFatRif.MinNumber = CType(0, Long)
        Me.txtAnnoFatRif.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtAnnoFatRif.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtAnnoFatRif.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtAnnoFatRif.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtAnnoFatRif.Name = "txtAnnoFatRif"
        Me.txtAnnoFatRif.NegativeAllowed = False
        Me.txtAnnoFatRif.NumericEmptyIsNotZero = False
        Me.txtAnnoFatRif.Range = False
        Me.txtAnnoFatRif.RangeMax = 0R
        Me.txtAnnoFatRif.RangeMin = 0R
        Me.txtAnnoFatRif.ShortcutsEnabled = False
        Me.txtAnnoFatRif.ShowCalendar = False
        Me.txtAnnoFatRif.Size = New System.Drawing.Size(42, 20)
        Me.txtAnnoFatRif.TabIndex = 126
        Me.txtAnnoFatRif.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtAnnoFatRif.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtAnnoFatRif.ValidCharaters = ""
        Me.txtAnnoFatRif.Value = New Date(2024, 7, 10, 17, 39, 30, 997)
        Me.txtAnnoFatRif.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'lable13
        '
        Me.lable13.BackColor = System.Drawing.Color.Transparent
        Me.lable13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lable13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lable13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lable13.Location = New System.Drawing.Point(2, 11)
        Me.lable13.Name = "lable13"
        Me.lable13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lable13.Size = New System.Drawing.Size(88, 33)
        Me.lable13.TabIndex = 125
        Me.lable13.Text = "Anno Doc. di Riferimento"
        Me.lable13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.lblPeriodoIVA)
        Me.Frame5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Frame5.Location = New System.Drawing.Point(705, 31)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(155, 45)
        Me.Frame5.TabIndex = 122
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Periodo IVA"
        '
        'lblPeriodoIVA
        '
        Me.lblPeriodoIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodoIVA.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodoIVA.ForeColor = System.Drawing.Color.Black
        Me.lblPeriodoIVA.Location = New System.Drawing.Point(8, 21)
        Me.lblPeriodoIVA.Name = "lblPeriodoIVA"
        Me.lblPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodoIVA.Size = New System.Drawing.Size(141, 18)
        Me.lblPeriodoIVA.TabIndex = 123
        Me.lblPeriodoIVA.Text = "Trimestre 1 "
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.lblTipoDoc)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(705, -6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(298, 45)
        Me.Frame2.TabIndex = 120
        Me.Frame2.TabStop = False
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipoDoc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDoc.ForeColor = System.Drawing.Color.Black
        Me.lblTipoDoc.Location = New System.Drawing.Point(6, 10)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipoDoc.Size = New System.Drawing.Size(286, 27)
        Me.lblTipoDoc.TabIndex = 121
        Me.lblTipoDoc.Text = "Fattura"
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameProtIVA
        '
        Me.FrameProtIVA.BackColor = System.Drawing.Color.Transparent
        Me.FrameProtIVA.Controls.Add(Me.LabelVatProtocol)
        Me.FrameProtIVA.Controls.Add(Me.LabelVatRegister)
        Me.FrameProtIVA.Controls.Add(Me.lblReg)
        Me.FrameProtIVA.Controls.Add(Me.lblProt)
        Me.FrameProtIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameProtIVA.Location = New System.Drawing.Point(400, 31)
        Me.FrameProtIVA.Name = "FrameProtIVA"
        Me.FrameProtIVA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProtIVA.Size = New System.Drawing.Size(306, 45)
        Me.FrameProtIVA.TabIndex = 106
        Me.FrameProtIVA.TabStop = False
        '
        'LabelVatProtocol
        '
        Me.LabelVatProtocol.BackColor = System.Drawing.Color.Transparent
        Me.LabelVatProtocol.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelVatProtocol.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVatProtocol.ForeColor = System.Drawing.Color.Black
        Me.LabelVatProtocol.Location = New System.Drawing.Point(80, 27)
        Me.LabelVatProtocol.Name = "LabelVatProtocol"
        Me.LabelVatProtocol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelVatProtocol.Size = New System.Drawing.Size(52, 13)
        Me.LabelVatProtocol.TabIndex = 107
        Me.LabelVatProtocol.Text = "0"
        Me.LabelVatProtocol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVatRegister
        '
        Me.LabelVatRegister.BackColor = System.Drawing.Color.Transparent
        Me.LabelVatRegister.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelVatRegister.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVatRegister.ForeColor = System.Drawing.Color.Black
        Me.LabelVatRegister.Location = New System.Drawing.Point(80, 10)
        Me.LabelVatRegister.Name = "LabelVatRegister"
        Me.LabelVatRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelVatRegister.Size = New System.Drawing.Size(52, 15)
        Me.LabelVatRegister.TabIndex = 110
        Me.LabelVatRegister.Text = "0"
        Me.LabelVatRegister.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelVatRegister.Visible = False
        '
        'lblReg
        '
        Me.lblReg.BackColor = System.Drawing.Color.Transparent
        Me.lblReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReg.ForeColor = System.Drawing.Color.Black
        Me.lblReg.Location = New System.Drawing.Point(5, 8)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReg.Size = New System.Drawing.Size(72, 18)
        Me.lblReg.TabIndex = 109
        Me.lblReg.Text = "Registro n."
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReg.Visible = False
        '
        'lblProt
        '
        Me.lblProt.BackColor = System.Drawing.Color.Transparent
        Me.lblProt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProt.ForeColor = System.Drawing.Color.Black
        Me.lblProt.Location = New System.Drawing.Point(5, 26)
        Me.lblProt.Name = "lblProt"
        Me.lblProt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProt.Size = New System.Drawing.Size(68, 16)
        Me.lblProt.TabIndex = 108
        Me.lblProt.Text = "Protocollo n."
        Me.lblProt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrameData
        '
        Me.FrameData.BackColor = System.Drawing.Color.Transparent
        Me.FrameData.Controls.Add(Me.txtDataIVA)
        Me.FrameData.Controls.Add(Me.Label3)
        Me.FrameData.Controls.Add(Me.mskDataDoc)
        Me.FrameData.Controls.Add(Me.mskDataReg)
        Me.FrameData.Controls.Add(Me.lblIVA)
        Me.FrameData.Controls.Add(Me.Label4)
        Me.FrameData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameData.Location = New System.Drawing.Point(189, -6)
        Me.FrameData.Name = "FrameData"
        Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameData.Size = New System.Drawing.Size(212, 82)
        Me.FrameData.TabIndex = 0
        Me.FrameData.TabStop = False
        '
        'txtDataIVA
        '
        Me.txtDataIVA.AllowEmptyDateTextValue = False
        Me.txtDataIVA.AllowNegative = False
        Me.txtDataIVA.AutoTab = False
        Me.txtDataIVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.txtDataIVA.BorderColor = System.Drawing.Color.Black
        Me.txtDataIVA.BP = True
        Me.txtDataIVA.CMcopy = "Copia"
        Me.txtDataIVA.CMcut = "Taglia"
        Me.txtDataIVA.CMdel = "Cancella"
        Me.txtDataIVA.CMpaste = "Incolla"
        Me.txtDataIVA.CtlEnabled = True
        Me.txtDataIVA.DecimalPlaces = 0
        Me.txtDataIVA.DecimalSign = ","
        Me.txtDataIVA.ErrorBeep = True
        Me.txtDataIVA.Flash = False
        Me.txtDataIVA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataIVA.InputType = mrTextbox.mrTextbox._IType.Data
        Me.txtDataIVA.IsTextToBeSelected = True
        Me.txtDataIVA.Location = New System.Drawing.Point(123, 56)
        Me.txtDataIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataIVA.MaxLength = 10
        Me.txtDataIVA.MaxNumber = CType(0, Long)
        Me.txtDataIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataIVA.MinNumber = CType(0, Long)
        Me.txtDataIVA.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDataIVA.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDataIVA.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtDataIVA.mrTextType = mrTextbox.mrTextbox._TxtType.Data
        Me.txtDataIVA.Name = "txtDataIVA"
        Me.txtDataIVA.NegativeAllowed = False
        Me.txtDataIVA.NumericEmptyIsNotZero = False
        Me.txtDataIVA.Range = False
        Me.txtDataIVA.RangeMax = 0R
        Me.txtDataIVA.RangeMin = 0R
        Me.txtDataIVA.ShortcutsEnabled = False
        Me.txtDataIVA.ShowCalendar = True
        Me.txtDataIVA.Size = New System.Drawing.Size(85, 20)
        Me.txtDataIVA.TabIndex = 2
        Me.txtDataIVA.Text = "  /  /    "
        Me.txtDataIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDataIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDataIVA.ValidCharaters = ""
        Me.txtDataIVA.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
        Me.txtDataIVA.WhatType = mrTextbox.mrTextbox._DataType.Data
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(5, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(118, 18)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "Data Reg. Contab."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskDataDoc
        '
        Me.mskDataDoc.AllowEmptyDateTextValue = False
        Me.mskDataDoc.AllowNegative = False
        Me.mskDataDoc.AutoTab = False
        Me.mskDataDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskDataDoc.BorderColor = System.Drawing.Color.Black
        Me.mskDataDoc.BP = True
        Me.mskDataDoc.CMcopy = "Copia"
        Me.mskDataDoc.CMcut = "Taglia"
        Me.mskDataDoc.CMdel = "Cancella"
        Me.mskDataDoc.CMpaste = "Incolla"
        Me.mskDataDoc.CtlEnabled = True
        Me.mskDataDoc.DecimalPlaces = 0
        Me.mskDataDoc.DecimalSign = ","
        Me.mskDataDoc.ErrorBeep = True
        Me.mskDataDoc.Flash = False
        Me.mskDataDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataDoc.InputType = mrTextbox.mrTextbox._IType.Data
        Me.mskDataDoc.IsTextToBeSelected = True
        Me.mskDataDoc.Location = New System.Drawing.Point(123, 33)
        Me.mskDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MaxLength = 10
        Me.mskDataDoc.MaxNumber = CType(0, Long)
        Me.mskDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MinNumber = CType(0, Long)
        Me.mskDataDoc.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskDataDoc.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskDataDoc.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.mskDataDoc.mrTextType = mrTextbox.mrTextbox._TxtType.Data
        Me.mskDataDoc.Name = "mskDataDoc"
        Me.mskDataDoc.NegativeAllowed = False
        Me.mskDataDoc.NumericEmptyIsNotZero = False
        Me.mskDataDoc.Range = False
        Me.mskDataDoc.RangeMax = 0R
        Me.mskDataDoc.RangeMin = 0R
        Me.mskDataDoc.ShortcutsEnabled = False
        Me.mskDataDoc.ShowCalendar = True
        Me.mskDataDoc.Size = New System.Drawing.Size(85, 20)
        Me.mskDataDoc.TabIndex = 1
        Me.mskDataDoc.Text = "  /  /    "
        Me.mskDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.mskDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDataDoc.ValidCharaters = ""
        Me.mskDataDoc.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
        Me.mskDataDoc.WhatType = mrTextbox.mrTextbox._DataType.Data
        '
        'mskDataReg
        '
        Me.mskDataReg.AllowEmptyDateTextValue = False
        Me.mskDataReg.AllowNegative = False
        Me.mskDataReg.AutoTab = False
        Me.mskDataReg.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskDataReg.BorderColor = System.Drawing.Color.Black
        Me.mskDataReg.BP = True
        Me.mskDataReg.CMcopy = "Copia"
        Me.mskDataReg.CMcut = "Taglia"
        Me.mskDataReg.CMdel = "Cancella"
        Me.mskDataReg.CMpaste = "Incolla"
        Me.mskDataReg.CtlEnabled = True
        Me.mskDataReg.DecimalPlaces = 0
        Me.mskDataReg.DecimalSign = ","
        Me.mskDataReg.ErrorBeep = True
        Me.mskDataReg.Flash = False
        Me.mskDataReg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.Data
        Me.mskDataReg.IsTextToBeSelected = True
        Me.mskDataReg.Location = New System.Drawing.Point(123, 10)
        Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MaxLength = 10
        Me.mskDataReg.MaxNumber = CType(0, Long)
        Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MinNumber = CType(0, Long)
        Me.mskDataReg.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskDataReg.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskDataReg.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.mskDataReg.mrTextType = mrTextbox.mrTextbox._TxtType.Data
        Me.mskDataReg.Name = "mskDataReg"
        Me.mskDataReg.NegativeAllowed = False
        Me.mskDataReg.NumericEmptyIsNotZero = False
        Me.mskDataReg.Range = False
        Me.mskDataReg.RangeMax = 0R
        Me.mskDataReg.RangeMin = 0R
        Me.mskDataReg.ShortcutsEnabled = False
        Me.mskDataReg.ShowCalendar = True
        Me.mskDataReg.Size = New System.Drawing.Size(85, 20)
        Me.mskDataReg.TabIndex = 0
        Me.mskDataReg.Text = "  /  /    "
        Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDataReg.ValidCharaters = ""
        Me.mskDataReg.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
        Me.mskDataReg.WhatType = mrTextbox.mrTextbox._DataType.Data
        '
        'lblIVA
        '
        Me.lblIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIVA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.lblIVA.Location = New System.Drawing.Point(3, 57)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIVA.Size = New System.Drawing.Size(120, 18)
        Me.lblIVA.TabIndex = 142
        Me.lblIVA.Text = "Data Reg. IVA"
        Me.lblIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(6, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(117, 18)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "Data Documento"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.AutoSize = False
        Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusBar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12, Me._StatusBar1_Panel13, Me._StatusBar1_Panel14})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 622)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1005, 22)
        Me.StatusBar1.TabIndex = 98
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(77, 22)
        Me._StatusBar1_Panel1.Text = "InsertKey"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel2.Text = "wwwwww"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(14, 22)
        Me._StatusBar1_Panel3.Text = "Y"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel4.Text = "wwwwww"
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel5.Text = "wwwwww"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel6.Text = "wwwwww"
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(38, 22)
        Me._StatusBar1_Panel7.Text = "InsertKey"
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel8.Text = "wwwwww"
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = "_StatusBar1_Panel9"
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel9.Text = "wwwwww"
        Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel10
        '
        Me._StatusBar1_Panel10.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel10.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel10.Name = "_StatusBar1_Panel10"
        Me._StatusBar1_Panel10.Size = New System.Drawing.Size(38, 22)
        Me._StatusBar1_Panel10.Text = "InsertKey"
        Me._StatusBar1_Panel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel11
        '
        Me._StatusBar1_Panel11.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel11.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel11.Name = "_StatusBar1_Panel11"
        Me._StatusBar1_Panel11.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel11.Text = "wwwwww"
        Me._StatusBar1_Panel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel12
        '
        Me._StatusBar1_Panel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel12.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel12.Name = "_StatusBar1_Panel12"
        Me._StatusBar1_Panel12.Size = New System.Drawing.Size(35, 22)
        Me._StatusBar1_Panel12.Text = "wwwwww"
        '
        '_StatusBar1_Panel13
        '
        Me._StatusBar1_Panel13.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel13.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel13.Name = "_StatusBar1_Panel13"
        Me._StatusBar1_Panel13.Size = New System.Drawing.Size(4, 22)
        '
        '_StatusBar1_Panel14
        '
        Me._StatusBar1_Panel14.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel14.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel14.Name = "_StatusBar1_Panel14"
        Me._StatusBar1_Panel14.Size = New System.Drawing.Size(14, 22)
        Me._StatusBar1_Panel14.Text = "Y"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.ProgressLabel4)
        Me.Frame1.Controls.Add(Me.ProgressLabel3)
        Me.Frame1.Controls.Add(Me.ProgressLabel2)
        Me.Frame1.Controls.Add(Me.txtTypeDoc)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.mskProgress_1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(400, -6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(306, 45)
        Me.Frame1.TabIndex = 99
        Me.Frame1.TabStop = False
        '
        'ProgressLabel4
        '
        Me.ProgressLabel4.BackColor = System.Drawing.Color.Transparent
        Me.ProgressLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProgressLabel4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressLabel4.ForeColor = System.Drawing.Color.Black
        Me.ProgressLabel4.Location = New System.Drawing.Point(238, 6)
        Me.ProgressLabel4.Name = "ProgressLabel4"
        Me.ProgressLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProgressLabel4.Size = New System.Drawing.Size(49, 18)
        Me.ProgressLabel4.TabIndex = 115
        Me.ProgressLabel4.Text = "----"
        Me.ProgressLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressLabel3
        '
        Me.ProgressLabel3.BackColor = System.Drawing.Color.Transparent
        Me.ProgressLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProgressLabel3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressLabel3.ForeColor = System.Drawing.Color.Black
        Me.ProgressLabel3.Location = New System.Drawing.Point(183, 7)
        Me.ProgressLabel3.Name = "ProgressLabel3"
        Me.ProgressLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProgressLabel3.Size = New System.Drawing.Size(49, 18)
        Me.ProgressLabel3.TabIndex = 114
        Me.ProgressLabel3.Text = "----"
        Me.ProgressLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressLabel2
        '
        Me.ProgressLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ProgressLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProgressLabel2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressLabel2.ForeColor = System.Drawing.Color.Black
        Me.ProgressLabel2.Location = New System.Drawing.Point(129, 7)
        Me.ProgressLabel2.Name = "ProgressLabel2"
        Me.ProgressLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProgressLabel2.Size = New System.Drawing.Size(49, 18)
        Me.ProgressLabel2.TabIndex = 113
        Me.ProgressLabel2.Text = "----"
        Me.ProgressLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTypeDoc
        '
        Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTypeDoc.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTypeDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtTypeDoc.Location = New System.Drawing.Point(94, 25)
        Me.txtTypeDoc.Name = "txtTypeDoc"
        Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTypeDoc.Size = New System.Drawing.Size(74, 14)
        Me.txtTypeDoc.TabIndex = 111
        Me.txtTypeDoc.Text = "000000"
        Me.txtTypeDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(110, 14)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "Tipo Documento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mskProgress_1
        '
        Me.mskProgress_1.BackColor = System.Drawing.Color.Transparent
        Me.mskProgress_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.mskProgress_1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProgress_1.ForeColor = System.Drawing.Color.Black
        Me.mskProgress_1.Location = New System.Drawing.Point(78, 7)
        Me.mskProgress_1.Name = "mskProgress_1"
        Me.mskProgress_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mskProgress_1.Size = New System.Drawing.Size(49, 18)
        Me.mskProgress_1.TabIndex = 112
        Me.mskProgress_1.Text = "----"
        Me.mskProgress_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(100, 18)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Scrittura N°: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_Salva
        '
        Me.GB_Salva.Controls.Add(Me.cmdCancella)
        Me.GB_Salva.Controls.Add(Me.cmdOK)
        Me.GB_Salva.Controls.Add(Me.cmdCancel)
        Me.GB_Salva.Location = New System.Drawing.Point(0, -6)
        Me.GB_Salva.Name = "GB_Salva"
        Me.GB_Salva.Size = New System.Drawing.Size(195, 91)
        Me.GB_Salva.TabIndex = 400
        Me.GB_Salva.TabStop = False
        '
        'frameAllegati
        '
        Me.frameAllegati.BackColor = System.Drawing.Color.Transparent
        Me.frameAllegati.Controls.Add(Me.cmdEraseAllegato)
        Me.frameAllegati.Controls.Add(Me.cmdShowAllegato)
        Me.frameAllegati.Controls.Add(Me.cmdAllegaIns)
        Me.frameAllegati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAllegati.Location = New System.Drawing.Point(1, 155)
        Me.frameAllegati.Name = "frameAllegati"
        Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAllegati.Size = New System.Drawing.Size(93, 127)
        Me.frameAllegati.TabIndex = 504
        Me.frameAllegati.TabStop = False
        Me.frameAllegati.Text = "Allegati"
        '
        'frameAvantiDietro
        '
        Me.frameAvantiDietro.BackColor = System.Drawing.Color.Transparent
        Me.frameAvantiDietro.Controls.Add(Me.btnPrecNum)
        Me.frameAvantiDietro.Controls.Add(Me.btnNextNum)
        Me.frameAvantiDietro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAvantiDietro.Location = New System.Drawing.Point(1, 58)
        Me.frameAvantiDietro.Name = "frameAvantiDietro"
        Me.frameAvantiDietro.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAvantiDietro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAvantiDietro.Size = New System.Drawing.Size(93, 86)
        Me.frameAvantiDietro.TabIndex = 505
        Me.frameAvantiDietro.TabStop = False
        Me.frameAvantiDietro.Visible = False
        '
        'btnPrecNum
        '
        Me.btnPrecNum.BackColor = System.Drawing.Color.White
        Me.btnPrecNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrecNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPrecNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrecNum.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrecNum.Image = CType(resources.GetObject("btnPrecNum.Image"), System.Drawing.Image)
        Me.btnPrecNum.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnPrecNum.Location = New System.Drawing.Point(6, 11)
        Me.btnPrecNum.Name = "btnPrecNum"
        Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrecNum.Size = New System.Drawing.Size(80, 35)
        Me.btnPrecNum.TabIndex = 41
        Me.btnPrecNum.Text = "<<"
        Me.btnPrecNum.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrecNum.UseVisualStyleBackColor = False
        '
        'btnNextNum
        '
        Me.btnNextNum.BackColor = System.Drawing.Color.White
        Me.btnNextNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNextNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnNextNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNextNum.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNextNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNextNum.Image = CType(resources.GetObject("btnNextNum.Image"), System.Drawing.Image)
        Me.btnNextNum.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnNextNum.Location = New System.Drawing.Point(6, 50)
        Me.btnNextNum.Name = "btnNextNum"
        Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNextNum.Size = New System.Drawing.Size(80, 35)
        Me.btnNextNum.TabIndex = 42
        Me.btnNextNum.Text = "<<"
        Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnNextNum.UseVisualStyleBackColor = False
        '
        'FrameFA2
        '
        Me.FrameFA2.BackColor = System.Drawing.Color.Transparent
        Me.FrameFA2.Controls.Add(Me.txtDescrizioneFAI2)
        Me.FrameFA2.Controls.Add(Me.FlexFA2)
        Me.FrameFA2.Controls.Add(Me.txtDeskFA2)
        Me.FrameFA2.Controls.Add(Me.txtCodFA2)
        Me.FrameFA2.Controls.Add(Me.txtTotFA2)
        Me.FrameFA2.Controls.Add(Me.Label5)
        Me.FrameFA2.Controls.Add(Me.Label7)
        Me.FrameFA2.Controls.Add(Me.Label8)
        Me.FrameFA2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFA2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FrameFA2.Location = New System.Drawing.Point(93, 258)
        Me.FrameFA2.Name = "FrameFA2"
        Me.FrameFA2.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFA2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFA2.Size = New System.Drawing.Size(911, 108)
        Me.FrameFA2.TabIndex = 201
        Me.FrameFA2.TabStop = False
        Me.FrameFA2.Text = "Gestione Fatture Attive Implicate"
        '
        'txtDescrizioneFAI2
        '
        Me.txtDescrizioneFAI2.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFAI2.AllowNegative = False
        Me.txtDescrizioneFAI2.AutoTab = False
        Me.txtDescrizioneFAI2.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneFAI2.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFAI2.BP = False
        Me.txtDescrizioneFAI2.CMcopy = "Copia"
        Me.txtDescrizioneFAI2.CMcut = "Taglia"
        Me.txtDescrizioneFAI2.CMdel = "Cancella"
        Me.txtDescrizioneFAI2.CMpaste = "Incolla"
        Me.txtDescrizioneFAI2.CtlEnabled = True
        Me.txtDescrizioneFAI2.DecimalPlaces = 0
        Me.txtDescrizioneFAI2.DecimalSign = ","
        Me.txtDescrizioneFAI2.Enabled = False
        Me.txtDescrizioneFAI2.ErrorBeep = False
        Me.txtDescrizioneFAI2.Flash = False
        Me.txtDescrizioneFAI2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrizioneFAI2.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtDescrizioneFAI2.IsTextToBeSelected = False
        Me.txtDescrizioneFAI2.Location = New System.Drawing.Point(440, 17)
        Me.txtDescrizioneFAI2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI2.MaxLength = 50
        Me.txtDescrizioneFAI2.MaxNumber = CType(0, Long)
        Me.txtDescrizioneFAI2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI2.MinNumber = CType(0, Long)
        Me.txtDescrizioneFAI2.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFAI2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDescrizioneFAI2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtDescrizioneFAI2.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtDescrizioneFAI2.Name = "txtDescrizioneFAI2"
        Me.txtDescrizioneFAI2.NegativeAllowed = False
        Me.txtDescrizioneFAI2.NumericEmptyIsNotZero = False
        Me.txtDescrizioneFAI2.Range = False
        Me.txtDescrizioneFAI2.RangeMax = 0R
        Me.txtDescrizioneFAI2.RangeMin = 0R
        Me.txtDescrizioneFAI2.ReadOnly = True
        Me.txtDescrizioneFAI2.ShortcutsEnabled = False
        Me.txtDescrizioneFAI2.ShowCalendar = False
        Me.txtDescrizioneFAI2.Size = New System.Drawing.Size(280, 20)
        Me.txtDescrizioneFAI2.TabIndex = 13
        Me.txtDescrizioneFAI2.TabStop = False
        Me.txtDescrizioneFAI2.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDescrizioneFAI2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDescrizioneFAI2.ValidCharaters = ""
        Me.txtDescrizioneFAI2.Value = New Date(2024, 7, 10, 17, 39, 31, 125)
        Me.txtDescrizioneFAI2.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'FlexFA2
        '
        Me.FlexFA2.AllowUserToAddRows = False
        Me.FlexFA2.AllowUserToDeleteRows = False
        Me.FlexFA2.AllowUserToResizeColumns = False
        Me.FlexFA2.AllowUserToResizeRows = False
        Me.FlexFA2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexFA2.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFA2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexFA2.CausesValidation = False
        Me.FlexFA2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexFA2.ClipSeparators = ""
        Me.FlexFA2.ColSel = 0
        Me.FlexFA2.ColumCount = 0
        Me.FlexFA2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexFA2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexFA2.DateFormat = "dd/MM/yyyy"
        Me.FlexFA2.DecimalSeparator = ","
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexFA2.DefaultCellStyle = DataGridViewCellStyle24
        Me.FlexFA2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexFA2.EnableHeadersVisualStyles = False
        Me.FlexFA2.ExtendLastCol = False
        Me.FlexFA2.FixedCols = 0
        Me.FlexFA2.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFA2.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexFA2.IsNewTable = False
        Me.FlexFA2.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexFA2.LeftCol = 0
        Me.FlexFA2.Location = New System.Drawing.Point(13, 40)
        Me.FlexFA2.Name = "FlexFA2"
        Me.FlexFA2.NextCurrentCol = -1
        Me.FlexFA2.NextCurrentRow = -1
        Me.FlexFA2.OnEnterGoNextCol = True
        Me.FlexFA2.Row = 0
        Me.FlexFA2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexFA2.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.FlexFA2.RowHeadersVisible = False
        Me.FlexFA2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexFA2.RowSel = 0
        Me.FlexFA2.ScrollTrack = True
        Me.FlexFA2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexFA2.SetGridStyle = 7
        Me.FlexFA2.ShowCellToolTips = False
        Me.FlexFA2.Size = New System.Drawing.Size(888, 63)
        Me.FlexFA2.StandardTab = True
        Me.FlexFA2.StopPaint = False
        Me.FlexFA2.TabIndex = 14
        '
        'txtDeskFA2
        '
        Me.txtDeskFA2.AllowEmptyDateTextValue = False
        Me.txtDeskFA2.AllowNegative = False
        Me.txtDeskFA2.AutoTab = False
        Me.txtDeskFA2.BorderColor = System.Drawing.Color.Black
        Me.txtDeskFA2.BP = False
        Me.txtDeskFA2.CMcopy = "Copia"
        Me.txtDeskFA2.CMcut = "Taglia"
        Me.txtDeskFA2.CMdel = "Cancella"
        Me.txtDeskFA2.CMpaste = "Incolla"
        Me.txtDeskFA2.CtlEnabled = True
        Me.txtDeskFA2.DecimalPlaces = 0
        Me.txtDeskFA2.DecimalSign = ","
        Me.txtDeskFA2.Enabled = False
        Me.txtDeskFA2.ErrorBeep = False
        Me.txtDeskFA2.Flash = False
        Me.txtDeskFA2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskFA2.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtDeskFA2.IsTextToBeSelected = False
        Me.txtDeskFA2.Location = New System.Drawing.Point(130, 17)
        Me.txtDeskFA2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFA2.MaxLength = 50
        Me.txtDeskFA2.MaxNumber = CType(0, Long)
        Me.txtDeskFA2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFA2.MinNumber = CType(0, Long)
        Me.txtDeskFA2.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskFA2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDeskFA2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtDeskFA2.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtDeskFA2.Name = "txtDeskFA2"
        Me.txtDeskFA2.NegativeAllowed = False
        Me.txtDeskFA2.NumericEmptyIsNotZero = False
        Me.txtDeskFA2.Range = False
        Me.txtDeskFA2.RangeMax = 0R
        Me.txtDeskFA2.RangeMin = 0R
        Me.txtDeskFA2.ReadOnly = True
        Me.txtDeskFA2.ShortcutsEnabled = False
        Me.txtDeskFA2.ShowCalendar = False
        Me.txtDeskFA2.Size = New System.Drawing.Size(225, 20)
        Me.txtDeskFA2.TabIndex = 11
        Me.txtDeskFA2.TabStop = False
        Me.txtDeskFA2.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDeskFA2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskFA2.ValidCharaters = ""
        Me.txtDeskFA2.Value = New Date(2024, 7, 10, 17, 39, 31, 117)
        Me.txtDeskFA2.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'txtCodFA2
        '
        Me.txtCodFA2.AllowEmptyDateTextValue = False
        Me.txtCodFA2.AllowNegative = False
        Me.txtCodFA2.AutoTab = False
        Me.txtCodFA2.BorderColor = System.Drawing.Color.Black
        Me.txtCodFA2.BP = False
        Me.txtCodFA2.CMcopy = "Copia"
        Me.txtCodFA2.CMcut = "Taglia"
        Me.txtCodFA2.CMdel = "Cancella"
        Me.txtCodFA2.CMpaste = "Incolla"
        Me.txtCodFA2.CtlEnabled = True
        Me.txtCodFA2.DecimalPlaces = 0
        Me.txtCodFA2.DecimalSign = ","
        Me.txtCodFA2.Enabled = False
        Me.txtCodFA2.ErrorBeep = False
        Me.txtCodFA2.Flash = False
        Me.txtCodFA2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtCodFA2.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtCodFA2.IsTextToBeSelected = False
        Me.txtCodFA2.Location = New System.Drawing.Point(70, 17)
        Me.txtCodFA2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodFA2.MaxLength = 50
        Me.txtCodFA2.MaxNumber = CType(0, Long)
        Me.txtCodFA2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodFA2.MinNumber = CType(0, Long)
        Me.txtCodFA2.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodFA2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtCodFA2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtCodFA2.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtCodFA2.Name = "txtCodFA2"
        Me.txtCodFA2.NegativeAllowed = False
        Me.txtCodFA2.NumericEmptyIsNotZero = False
        Me.txtCodFA2.Range = False
        Me.txtCodFA2.RangeMax = 0R
        Me.txtCodFA2.RangeMin = 0R
        Me.txtCodFA2.ShortcutsEnabled = False
        Me.txtCodFA2.ShowCalendar = False
        Me.txtCodFA2.Size = New System.Drawing.Size(58, 20)
        Me.txtCodFA2.TabIndex = 9
        Me.txtCodFA2.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtCodFA2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodFA2.ValidCharaters = ""
        Me.txtCodFA2.Value = New Date(2024, 7, 10, 17, 39, 31, 122)
        Me.txtCodFA2.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'txtTotFA2
        '
        Me.txtTotFA2.AllowEmptyDateTextValue = False
        Me.txtTotFA2.AllowNegative = False
        Me.txtTotFA2.AutoTab = False
        Me.txtTotFA2.BackColor = System.Drawing.Color.White
        Me.txtTotFA2.BorderColor = System.Drawing.Color.Black
        Me.txtTotFA2.BP = False
        Me.txtTotFA2.CMcopy = "Copia"
        Me.txtTotFA2.CMcut = "Taglia"
        Me.txtTotFA2.CMdel = "Cancella"
        Me.txtTotFA2.CMpaste = "Incolla"
        Me.txtTotFA2.CtlEnabled = True
        Me.txtTotFA2.DecimalPlaces = 0
        Me.txtTotFA2.DecimalSign = ","
        Me.txtTotFA2.Enabled = False
        Me.txtTotFA2.ErrorBeep = False
        Me.txtTotFA2.Flash = False
        Me.txtTotFA2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotFA2.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtTotFA2.IsTextToBeSelected = True
        Me.txtTotFA2.Location = New System.Drawing.Point(798, 17)
        Me.txtTotFA2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotFA2.MaxLength = 50
        Me.txtTotFA2.MaxNumber = CType(0, Long)
        Me.txtTotFA2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotFA2.MinNumber = CType(0, Long)
        Me.txtTotFA2.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtTotFA2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtTotFA2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtTotFA2.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtTotFA2.Name = "txtTotFA2"
        Me.txtTotFA2.NegativeAllowed = False
        Me.txtTotFA2.NumericEmptyIsNotZero = False
        Me.txtTotFA2.Range = False
        Me.txtTotFA2.RangeMax = 0R
        Me.txtTotFA2.RangeMin = 0R
        Me.txtTotFA2.ShortcutsEnabled = False
        Me.txtTotFA2.ShowCalendar = False
        Me.txtTotFA2.Size = New System.Drawing.Size(105, 20)
        Me.txtTotFA2.TabIndex = 11
        Me.txtTotFA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotFA2.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtTotFA2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtTotFA2.ValidCharaters = ""
        Me.txtTotFA2.Value = New Date(2024, 7, 10, 17, 39, 31, 129)
        Me.txtTotFA2.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(723, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(76, 14)
        Me.Label5.TabIndex = 160
        Me.Label5.Text = "Tot. Fattura"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(360, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(75, 15)
        Me.Label7.TabIndex = 151
        Me.Label7.Text = "Descrizione"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(7, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(61, 18)
        Me.Label8.TabIndex = 128
        Me.Label8.Text = "Conto"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.Color.White
        Me.btnReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReset.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReset.Image = CType(resources.GetObject("btnReset.Image"), System.Drawing.Image)
        Me.btnReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.Location = New System.Drawing.Point(6, 316)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReset.Size = New System.Drawing.Size(81, 39)
        Me.btnReset.TabIndex = 506
        Me.btnReset.TabStop = False
        Me.btnReset.Text = "Pulisci"
        Me.btnReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'txtDeskIVAACQ
        '
        Me.txtDeskIVAACQ.AllowEmptyDateTextValue = False
        Me.txtDeskIVAACQ.AllowNegative = False
        Me.txtDeskIVAACQ.AutoTab = False
        Me.txtDeskIVAACQ.BorderColor = System.Drawing.Color.Black
        Me.txtDeskIVAACQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskIVAACQ.BP = False
        Me.txtDeskIVAACQ.CMcopy = "Copia"
        Me.txtDeskIVAACQ.CMcut = "Taglia"
        Me.txtDeskIVAACQ.CMdel = "Cancella"
        Me.txtDeskIVAACQ.CMpaste = "Incolla"
        Me.txtDeskIVAACQ.CtlEnabled = True
        Me.txtDeskIVAACQ.DecimalPlaces = 0
        Me.txtDeskIVAACQ.DecimalSign = ","
        Me.txtDeskIVAACQ.Enabled = False
        Me.txtDeskIVAACQ.ErrorBeep = False
        Me.txtDeskIVAACQ.Flash = False
        Me.txtDeskIVAACQ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskIVAACQ.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtDeskIVAACQ.IsTextToBeSelected = False
        Me.txtDeskIVAACQ.Location = New System.Drawing.Point(598, 137)
        Me.txtDeskIVAACQ.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAACQ.MaxLength = 50
        Me.txtDeskIVAACQ.MaxNumber = CType(0, Long)
        Me.txtDeskIVAACQ.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAACQ.MinNumber = CType(0, Long)
        Me.txtDeskIVAACQ.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskIVAACQ.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDeskIVAACQ.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDeskIVAACQ.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtDeskIVAACQ.Name = "txtDeskIVAACQ"
        Me.txtDeskIVAACQ.NegativeAllowed = False
        Me.txtDeskIVAACQ.NumericEmptyIsNotZero = False
        Me.txtDeskIVAACQ.Range = False
        Me.txtDeskIVAACQ.RangeMax = 0R
        Me.txtDeskIVAACQ.RangeMin = 0R
        Me.txtDeskIVAACQ.ReadOnly = True
        Me.txtDeskIVAACQ.ShortcutsEnabled = False
        Me.txtDeskIVAACQ.ShowCalendar = False
        Me.txtDeskIVAACQ.Size = New System.Drawing.Size(215, 20)
        Me.txtDeskIVAACQ.TabIndex = 510
        Me.txtDeskIVAACQ.TabStop = False
        Me.txtDeskIVAACQ.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDeskIVAACQ.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskIVAACQ.ValidCharaters = ""
        Me.txtDeskIVAACQ.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
        Me.txtDeskIVAACQ.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'txtCodIVAACQ
        '
        Me.txtCodIVAACQ.AllowEmptyDateTextValue = False
        Me.txtCodIVAACQ.AllowNegative = False
        Me.txtCodIVAACQ.AutoTab = False
        Me.txtCodIVAACQ.BackColor = System.Drawing.Color.White
        Me.txtCodIVAACQ.BorderColor = System.Drawing.Color.Black
        Me.txtCodIVAACQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodIVAACQ.BP = False
        Me.txtCodIVAACQ.CMcopy = "Copia"
        Me.txtCodIVAACQ.CMcut = "Taglia"
        Me.txtCodIVAACQ.CMdel = "Cancella"
        Me.txtCodIVAACQ.CMpaste = "Incolla"
        Me.txtCodIVAACQ.CtlEnabled = True
        Me.txtCodIVAACQ.DecimalPlaces = 0
        Me.txtCodIVAACQ.DecimalSign = ","
        Me.txtCodIVAACQ.ErrorBeep = False
        Me.txtCodIVAACQ.Flash = False
        Me.txtCodIVAACQ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodIVAACQ.HideSelection = False
        Me.txtCodIVAACQ.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtCodIVAACQ.IsTextToBeSelected = False
        Me.txtCodIVAACQ.Location = New System.Drawing.Point(531, 137)
        Me.txtCodIVAACQ.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAACQ.MaxLength = 7
        Me.txtCodIVAACQ.MaxNumber = CType(0, Long)
        Me.txtCodIVAACQ.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAACQ.MinNumber = CType(0, Long)
        Me.txtCodIVAACQ.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodIVAACQ.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtCodIVAACQ.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCodIVAACQ.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtCodIVAACQ.Name = "txtCodIVAACQ"
        Me.txtCodIVAACQ.NegativeAllowed = False
        Me.txtCodIVAACQ.NumericEmptyIsNotZero = False
        Me.txtCodIVAACQ.Range = False
        Me.txtCodIVAACQ.RangeMax = 0R
        Me.txtCodIVAACQ.RangeMin = 0R
        Me.txtCodIVAACQ.ShortcutsEnabled = False
        Me.txtCodIVAACQ.ShowCalendar = False
        Me.txtCodIVAACQ.Size = New System.Drawing.Size(67, 20)
        Me.txtCodIVAACQ.TabIndex = 511
        Me.txtCodIVAACQ.TabStop = False
        Me.txtCodIVAACQ.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtCodIVAACQ.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodIVAACQ.ValidCharaters = ""
        Me.txtCodIVAACQ.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
        Me.txtCodIVAACQ.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(463, 141)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(67, 15)
        Me.Label9.TabIndex = 512
        Me.Label9.Text = "Iva Acq.:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDeskIVAACQ2
        '
        Me.txtDeskIVAACQ2.AllowEmptyDateTextValue = False
        Me.txtDeskIVAACQ2.AllowNegative = False
        Me.txtDeskIVAACQ2.AutoTab = False
        Me.txtDeskIVAACQ2.BorderColor = System.Drawing.Color.Black
        Me.txtDeskIVAACQ2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskIVAACQ2.BP = False
        Me.txtDeskIVAACQ2.CMcopy = "Copia"
        Me.txtDeskIVAACQ2.CMcut = "Taglia"
        Me.txtDeskIVAACQ2.CMdel = "Cancella"
        Me.txtDeskIVAACQ2.CMpaste = "Incolla"
        Me.txtDeskIVAACQ2.CtlEnabled = True
        Me.txtDeskIVAACQ2.DecimalPlaces = 0
        Me.txtDeskIVAACQ2.DecimalSign = ","
        Me.txtDeskIVAACQ2.Enabled = False
        Me.txtDeskIVAACQ2.ErrorBeep = False
        Me.txtDeskIVAACQ2.Flash = False
        Me.txtDeskIVAACQ2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskIVAACQ2.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtDeskIVAACQ2.IsTextToBeSelected = False
        Me.txtDeskIVAACQ2.Location = New System.Drawing.Point(598, 252)
        Me.txtDeskIVAACQ2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAACQ2.MaxLength = 50
        Me.txtDeskIVAACQ2.MaxNumber = CType(0, Long)
        Me.txtDeskIVAACQ2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAACQ2.MinNumber = CType(0, Long)
        Me.txtDeskIVAACQ2.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskIVAACQ2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDeskIVAACQ2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDeskIVAACQ2.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtDeskIVAACQ2.Name = "txtDeskIVAACQ2"
        Me.txtDeskIVAACQ2.NegativeAllowed = False
        Me.txtDeskIVAACQ2.NumericEmptyIsNotZero = False
        Me.txtDeskIVAACQ2.Range = False
        Me.txtDeskIVAACQ2.RangeMax = 0R
        Me.txtDeskIVAACQ2.RangeMin = 0R
        Me.txtDeskIVAACQ2.ReadOnly = True
        Me.txtDeskIVAACQ2.ShortcutsEnabled = False
        Me.txtDeskIVAACQ2.ShowCalendar = False
        Me.txtDeskIVAACQ2.Size = New System.Drawing.Size(215, 20)
        Me.txtDeskIVAACQ2.TabIndex = 513
        Me.txtDeskIVAACQ2.TabStop = False
        Me.txtDeskIVAACQ2.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDeskIVAACQ2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskIVAACQ2.ValidCharaters = ""
        Me.txtDeskIVAACQ2.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
        Me.txtDeskIVAACQ2.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'txtCodIVAACQ2
        '
        Me.txtCodIVAACQ2.AllowEmptyDateTextValue = False
        Me.txtCodIVAACQ2.AllowNegative = False
        Me.txtCodIVAACQ2.AutoTab = False
        Me.txtCodIVAACQ2.BackColor = System.Drawing.Color.White
        Me.txtCodIVAACQ2.BorderColor = System.Drawing.Color.Black
        Me.txtCodIVAACQ2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodIVAACQ2.BP = False
        Me.txtCodIVAACQ2.CMcopy = "Copia"
        Me.txtCodIVAACQ2.CMcut = "Taglia"
        Me.txtCodIVAACQ2.CMdel = "Cancella"
        Me.txtCodIVAACQ2.CMpaste = "Incolla"
        Me.txtCodIVAACQ2.CtlEnabled = True
        Me.txtCodIVAACQ2.DecimalPlaces = 0
        Me.txtCodIVAACQ2.DecimalSign = ","
        Me.txtCodIVAACQ2.ErrorBeep = False
        Me.txtCodIVAACQ2.Flash = False
        Me.txtCodIVAACQ2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodIVAACQ2.HideSelection = False
        Me.txtCodIVAACQ2.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtCodIVAACQ2.IsTextToBeSelected = False
        Me.txtCodIVAACQ2.Location = New System.Drawing.Point(531, 252)
        Me.txtCodIVAACQ2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAACQ2.MaxLength = 7
        Me.txtCodIVAACQ2.MaxNumber = CType(0, Long)
        Me.txtCodIVAACQ2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAACQ2.MinNumber = CType(0, Long)
        Me.txtCodIVAACQ2.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodIVAACQ2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtCodIVAACQ2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCodIVAACQ2.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtCodIVAACQ2.Name = "txtCodIVAACQ2"
        Me.txtCodIVAACQ2.NegativeAllowed = False
        Me.txtCodIVAACQ2.NumericEmptyIsNotZero = False
        Me.txtCodIVAACQ2.Range = False
        Me.txtCodIVAACQ2.RangeMax = 0R
        Me.txtCodIVAACQ2.RangeMin = 0R
        Me.txtCodIVAACQ2.ShortcutsEnabled = False
        Me.txtCodIVAACQ2.ShowCalendar = False
        Me.txtCodIVAACQ2.Size = New System.Drawing.Size(67, 20)
        Me.txtCodIVAACQ2.TabIndex = 514
        Me.txtCodIVAACQ2.TabStop = False
        Me.txtCodIVAACQ2.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtCodIVAACQ2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodIVAACQ2.ValidCharaters = ""
        Me.txtCodIVAACQ2.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
        Me.txtCodIVAACQ2.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(463, 256)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(67, 15)
        Me.Label10.TabIndex = 515
        Me.Label10.Text = "Iva Acq.:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDeskIVAVEN
        '
        Me.txtDeskIVAVEN.AllowEmptyDateTextValue = False
        Me.txtDeskIVAVEN.AllowNegative = False
        Me.txtDeskIVAVEN.AutoTab = False
        Me.txtDeskIVAVEN.BorderColor = System.Drawing.Color.Black
        Me.txtDeskIVAVEN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskIVAVEN.BP = False
        Me.txtDeskIVAVEN.CMcopy = "Copia"
        Me.txtDeskIVAVEN.CMcut = "Taglia"
        Me.txtDeskIVAVEN.CMdel = "Cancella"
        Me.txtDeskIVAVEN.CMpaste = "Incolla"
        Me.txtDeskIVAVEN.CtlEnabled = True
        Me.txtDeskIVAVEN.DecimalPlaces = 0
        Me.txtDeskIVAVEN.DecimalSign = ","
        Me.txtDeskIVAVEN.Enabled = False
        Me.txtDeskIVAVEN.ErrorBeep = False
        Me.txtDeskIVAVEN.Flash = False
        Me.txtDeskIVAVEN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskIVAVEN.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtDeskIVAVEN.IsTextToBeSelected = False
        Me.txtDeskIVAVEN.Location = New System.Drawing.Point(598, 367)
        Me.txtDeskIVAVEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAVEN.MaxLength = 50
        Me.txtDeskIVAVEN.MaxNumber = CType(0, Long)
        Me.txtDeskIVAVEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAVEN.MinNumber = CType(0, Long)
        Me.txtDeskIVAVEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskIVAVEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtDeskIVAVEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDeskIVAVEN.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtDeskIVAVEN.Name = "txtDeskIVAVEN"
        Me.txtDeskIVAVEN.NegativeAllowed = False
        Me.txtDeskIVAVEN.NumericEmptyIsNotZero = False
        Me.txtDeskIVAVEN.Range = False
        Me.txtDeskIVAVEN.RangeMax = 0R
        Me.txtDeskIVAVEN.RangeMin = 0R
        Me.txtDeskIVAVEN.ReadOnly = True
        Me.txtDeskIVAVEN.ShortcutsEnabled = False
        Me.txtDeskIVAVEN.ShowCalendar = False
        Me.txtDeskIVAVEN.Size = New System.Drawing.Size(215, 20)
        Me.txtDeskIVAVEN.TabIndex = 516
        Me.txtDeskIVAVEN.TabStop = False
        Me.txtDeskIVAVEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtDeskIVAVEN.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskIVAVEN.ValidCharaters = ""
        Me.txtDeskIVAVEN.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
        Me.txtDeskIVAVEN.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'txtCodIVAVEN
        '
        Me.txtCodIVAVEN.AllowEmptyDateTextValue = False
        Me.txtCodIVAVEN.AllowNegative = False
        Me.txtCodIVAVEN.AutoTab = False
        Me.txtCodIVAVEN.BackColor = System.Drawing.Color.White
        Me.txtCodIVAVEN.BorderColor = System.Drawing.Color.Black
        Me.txtCodIVAVEN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodIVAVEN.BP = False
        Me.txtCodIVAVEN.CMcopy = "Copia"
        Me.txtCodIVAVEN.CMcut = "Taglia"
        Me.txtCodIVAVEN.CMdel = "Cancella"
        Me.txtCodIVAVEN.CMpaste = "Incolla"
        Me.txtCodIVAVEN.CtlEnabled = True
        Me.txtCodIVAVEN.DecimalPlaces = 0
        Me.txtCodIVAVEN.DecimalSign = ","
        Me.txtCodIVAVEN.ErrorBeep = False
        Me.txtCodIVAVEN.Flash = False
        Me.txtCodIVAVEN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodIVAVEN.HideSelection = False
        Me.txtCodIVAVEN.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtCodIVAVEN.IsTextToBeSelected = False
        Me.txtCodIVAVEN.Location = New System.Drawing.Point(531, 367)
        Me.txtCodIVAVEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAVEN.MaxLength = 7
        Me.txtCodIVAVEN.MaxNumber = CType(0, Long)
        Me.txtCodIVAVEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAVEN.MinNumber = CType(0, Long)
        Me.txtCodIVAVEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodIVAVEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtCodIVAVEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCodIVAVEN.mrTextType = mrTextbox.mrTextbox._TxtType.Standard
        Me.txtCodIVAVEN.Name = "txtCodIVAVEN"
        Me.txtCodIVAVEN.NegativeAllowed = False
        Me.txtCodIVAVEN.NumericEmptyIsNotZero = False
        Me.txtCodIVAVEN.Range = False
        Me.txtCodIVAVEN.RangeMax = 0R
        Me.txtCodIVAVEN.RangeMin = 0R
        Me.txtCodIVAVEN.ShortcutsEnabled = False
        Me.txtCodIVAVEN.ShowCalendar = False
        Me.txtCodIVAVEN.Size = New System.Drawing.Size(67, 20)
        Me.txtCodIVAVEN.TabIndex = 517
        Me.txtCodIVAVEN.TabStop = False
        Me.txtCodIVAVEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Empty
        Me.txtCodIVAVEN.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodIVAVEN.ValidCharaters = ""
        Me.txtCodIVAVEN.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
        Me.txtCodIVAVEN.WhatType = mrTextbox.mrTextbox._DataType.Text
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(463, 371)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(67, 15)
        Me.Label11.TabIndex = 518
        Me.Label11.Text = "Iva Acq.:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InvoiceForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1005, 644)
        Me.Controls.Add(Me.txtDeskIVAVEN)
        Me.Controls.Add(Me.txtCodIVAVEN)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtDeskIVAACQ2)
        Me.Controls.Add(Me.txtCodIVAACQ2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDeskIVAACQ)
        Me.Controls.Add(Me.txtCodIVAACQ)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.frameAllegati)
        Me.Controls.Add(Me.frameAvantiDietro)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.FrameFA)
        Me.Controls.Add(Me.FrameData)
        Me.Controls.Add(Me.FrameFA2)
        Me.Controls.Add(Me.GB_Salva)
        Me.Controls.Add(Me.frameElenchi)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.FrameProtIVA)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.FrameGC)
        Me.Controls.Add(Me.FrameFV)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-94, 98)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InvoiceForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Prima Nota"
        Me.FrameGC.ResumeLayout(False)
        CType(Me.FlexGC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFV.ResumeLayout(False)
        Me.FrameFV.PerformLayout()
        CType(Me.FlexFV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFA.ResumeLayout(False)
        Me.FrameFA.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.FlexFA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.frameRatei.ResumeLayout(False)
        CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameElenchi.ResumeLayout(False)
        Me.frameElenchi.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.FrameProtIVA.ResumeLayout(False)
        Me.FrameData.ResumeLayout(False)
        Me.FrameData.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.GB_Salva.ResumeLayout(False)
        Me.frameAllegati.ResumeLayout(False)
        Me.frameAvantiDietro.ResumeLayout(False)
        Me.FrameFA2.ResumeLayout(False)
        Me.FrameFA2.PerformLayout()
        CType(Me.FlexFA2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
