Namespace Invoicing5
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceEntryForm))
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTipHelp = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.cmdEraseAllegato = New System.Windows.Forms.Button()
        Me.cmdShowAllegato = New System.Windows.Forms.Button()
        Me.cmdAllegaIns = New System.Windows.Forms.Button()
        Me.cmdShowFTE = New System.Windows.Forms.Button()
        Me.FrameGC = New System.Windows.Forms.GroupBox()
        Me.FlexGC = New UC_FLEXGRID.UC_DataGridView()
        Me.FrameFV = New System.Windows.Forms.GroupBox()
        Me.txtDeskIVAVEN = New mrTextbox.mrTextbox()
        Me.txtCodIVAVEN = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FlexFV = New UC_FLEXGRID.UC_DataGridView()
        Me.txtDeskCliente = New mrTextbox.mrTextbox()
        Me.txtCodCliente = New mrTextbox.mrTextbox()
        Me.txtDeskFV = New mrTextbox.mrTextbox()
        Me.txtTotMaskFV = New mrTextbox.mrTextbox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FrameFA = New System.Windows.Forms.GroupBox()
        Me.lblPartitaIVA = New System.Windows.Forms.Label()
        Me.btnTotaleDinamico = New System.Windows.Forms.Button()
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
        Me.mskTotFattura = New mrTextbox.mrTextbox()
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
        Me.lblProtIVA_1 = New System.Windows.Forms.Label()
        Me.lblProtIVA_0 = New System.Windows.Forms.Label()
        Me.lblRegIVA_1 = New System.Windows.Forms.Label()
        Me.lblRegIVA_0 = New System.Windows.Forms.Label()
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
        Me.txtTypeDoc = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mskProgress_2 = New System.Windows.Forms.Label()
        Me.mskProgress_1 = New System.Windows.Forms.Label()
        Me.mskProgress_0 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GB_Salva = New System.Windows.Forms.GroupBox()
        Me.frameAllegati = New System.Windows.Forms.GroupBox()
        Me.frameAvantiDietro = New System.Windows.Forms.GroupBox()
        Me.btnPrecNum = New System.Windows.Forms.Button()
        Me.btnNextNum = New System.Windows.Forms.Button()
        Me.txtDeskIVAACQ = New mrTextbox.mrTextbox()
        Me.txtCodIVAACQ = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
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
        Me.SuspendLayout()
        '
        '_toolTipHelp
        '
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.Location = New System.Drawing.Point(8, 9)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 35)
        Me.cmdCancel.TabIndex = 501
        Me.cmdCancel.Text = "Chiudi"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTipHelp.SetToolTip(Me.cmdCancel, "Chiude la form")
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
        Me.cmdOK.Location = New System.Drawing.Point(101, 9)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 35)
        Me.cmdOK.TabIndex = 500
        Me.cmdOK.Text = "Salva"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTipHelp.SetToolTip(Me.cmdOK, "Salva i dati")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancella.Location = New System.Drawing.Point(101, 45)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(81, 31)
        Me.cmdCancella.TabIndex = 502
        Me.cmdCancella.Text = "Cancella"
        Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTipHelp.SetToolTip(Me.cmdCancella, "Salva i dati")
        Me.cmdCancella.UseVisualStyleBackColor = False
        Me.cmdCancella.Visible = False
        '
        'cmdEraseAllegato
        '
        Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
        Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEraseAllegato.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEraseAllegato.Image = CType(resources.GetObject("cmdEraseAllegato.Image"), System.Drawing.Image)
        Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEraseAllegato.Location = New System.Drawing.Point(6, 109)
        Me.cmdEraseAllegato.Name = "cmdEraseAllegato"
        Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEraseAllegato.Size = New System.Drawing.Size(78, 39)
        Me.cmdEraseAllegato.TabIndex = 26
        Me.cmdEraseAllegato.TabStop = False
        Me.cmdEraseAllegato.Text = "Cancella"
        Me.cmdEraseAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTipHelp.SetToolTip(Me.cmdEraseAllegato, "Cancella Allegato")
        Me.cmdEraseAllegato.UseVisualStyleBackColor = False
        '
        'cmdShowAllegato
        '
        Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
        Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShowAllegato.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowAllegato.Image = CType(resources.GetObject("cmdShowAllegato.Image"), System.Drawing.Image)
        Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdShowAllegato.Location = New System.Drawing.Point(6, 63)
        Me.cmdShowAllegato.Name = "cmdShowAllegato"
        Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowAllegato.Size = New System.Drawing.Size(78, 39)
        Me.cmdShowAllegato.TabIndex = 25
        Me.cmdShowAllegato.TabStop = False
        Me.cmdShowAllegato.Text = " Apri"
        Me.cmdShowAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTipHelp.SetToolTip(Me.cmdShowAllegato, "Apri Allegato")
        Me.cmdShowAllegato.UseVisualStyleBackColor = False
        '
        'cmdAllegaIns
        '
        Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
        Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAllegaIns.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllegaIns.Image = CType(resources.GetObject("cmdAllegaIns.Image"), System.Drawing.Image)
        Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAllegaIns.Location = New System.Drawing.Point(6, 18)
        Me.cmdAllegaIns.Name = "cmdAllegaIns"
        Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllegaIns.Size = New System.Drawing.Size(78, 39)
        Me.cmdAllegaIns.TabIndex = 24
        Me.cmdAllegaIns.TabStop = False
        Me.cmdAllegaIns.Text = "Inserisci"
        Me.cmdAllegaIns.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTipHelp.SetToolTip(Me.cmdAllegaIns, "Inserisci allegato/<BR>Associa Immagine")
        Me.cmdAllegaIns.UseVisualStyleBackColor = False
        '
        'cmdShowFTE
        '
        Me.cmdShowFTE.BackColor = System.Drawing.Color.White
        Me.cmdShowFTE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowFTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShowFTE.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowFTE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowFTE.Image = CType(resources.GetObject("cmdShowFTE.Image"), System.Drawing.Image)
        Me.cmdShowFTE.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdShowFTE.Location = New System.Drawing.Point(4, 147)
        Me.cmdShowFTE.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdShowFTE.Name = "cmdShowFTE"
        Me.cmdShowFTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowFTE.Size = New System.Drawing.Size(85, 47)
        Me.cmdShowFTE.TabIndex = 506
        Me.cmdShowFTE.TabStop = False
        Me.cmdShowFTE.Text = "Visualizza FTE"
        Me.cmdShowFTE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._toolTipHelp.SetToolTip(Me.cmdShowFTE, "Visualizza Fattura dietro Revisione/Stampa")
        Me.cmdShowFTE.UseVisualStyleBackColor = False
        Me.cmdShowFTE.Visible = False
        '
        'FrameGC
        '
        Me.FrameGC.BackColor = System.Drawing.Color.Transparent
        Me.FrameGC.Controls.Add(Me.FlexGC)
        Me.FrameGC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameGC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FrameGC.Location = New System.Drawing.Point(0, 519)
        Me.FrameGC.Name = "FrameGC"
        Me.FrameGC.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameGC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameGC.Size = New System.Drawing.Size(831, 119)
        Me.FrameGC.TabIndex = 400
        Me.FrameGC.TabStop = False
        Me.FrameGC.Text = "Contabilizzazione"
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
        Me.FlexGC.DateFormat = "dd/mm/yyyy"
        Me.FlexGC.DecimalSeparator = ","
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        dataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexGC.DefaultCellStyle = dataGridViewCellStyle1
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
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGC.RowHeadersDefaultCellStyle = dataGridViewCellStyle2
        Me.FlexGC.RowHeadersVisible = False
        Me.FlexGC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGC.RowSel = 0
        Me.FlexGC.ScrollTrack = True
        Me.FlexGC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGC.SetGridStyle = 7
        Me.FlexGC.ShowCellToolTips = False
        Me.FlexGC.Size = New System.Drawing.Size(810, 96)
        Me.FlexGC.StandardTab = True
        Me.FlexGC.StopPaint = False
        Me.FlexGC.TabIndex = 16
        '
        'FrameFV
        '
        Me.FrameFV.BackColor = System.Drawing.Color.Transparent
        Me.FrameFV.Controls.Add(Me.txtDeskIVAVEN)
        Me.FrameFV.Controls.Add(Me.txtCodIVAVEN)
        Me.FrameFV.Controls.Add(Me.Label7)
        Me.FrameFV.Controls.Add(Me.FlexFV)
        Me.FrameFV.Controls.Add(Me.txtDeskCliente)
        Me.FrameFV.Controls.Add(Me.txtCodCliente)
        Me.FrameFV.Controls.Add(Me.txtDeskFV)
        Me.FrameFV.Controls.Add(Me.txtTotMaskFV)
        Me.FrameFV.Controls.Add(Me.Label28)
        Me.FrameFV.Controls.Add(Me.Label26)
        Me.FrameFV.Controls.Add(Me.Label13)
        Me.FrameFV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FrameFV.Location = New System.Drawing.Point(0, 353)
        Me.FrameFV.Name = "FrameFV"
        Me.FrameFV.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFV.Size = New System.Drawing.Size(1005, 163)
        Me.FrameFV.TabIndex = 300
        Me.FrameFV.TabStop = False
        Me.FrameFV.Text = "Fattura"
        '
        'txtDeskIVAVEN
        '
        Me.txtDeskIVAVEN.AllowEmptyDateTextValue = False
        Me.txtDeskIVAVEN.AllowNegative = False
        Me.txtDeskIVAVEN.AutoTab = False
        Me.txtDeskIVAVEN.BorderColor = System.Drawing.Color.Black
        Me.txtDeskIVAVEN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskIVAVEN.BP = False
        Me.txtDeskIVAVEN.CMcopy = "Co&pia"
        Me.txtDeskIVAVEN.CMcut = "Ta&glia"
        Me.txtDeskIVAVEN.CMdel = "&Cancella"
        Me.txtDeskIVAVEN.CMpaste = "Inco&lla"
        Me.txtDeskIVAVEN.CtlEnabled = True
        Me.txtDeskIVAVEN.DecimalPlaces = 0
        Me.txtDeskIVAVEN.DecimalSign = ","
        Me.txtDeskIVAVEN.Enabled = False
        Me.txtDeskIVAVEN.ErrorBeep = False
        Me.txtDeskIVAVEN.Flash = False
        Me.txtDeskIVAVEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskIVAVEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDeskIVAVEN.IsTextToBeSelected = False
        Me.txtDeskIVAVEN.Location = New System.Drawing.Point(508, 36)
        Me.txtDeskIVAVEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAVEN.MaxLength = 50
        Me.txtDeskIVAVEN.MaxNumber = 0
        Me.txtDeskIVAVEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAVEN.MinNumber = 0
        Me.txtDeskIVAVEN.mrAlignment = 0
        Me.txtDeskIVAVEN.mrAppearance = 0
        Me.txtDeskIVAVEN.mrBorderStyle = 1
        Me.txtDeskIVAVEN.mrTextType = 0
        Me.txtDeskIVAVEN.Name = "txtDeskIVAVEN"
        Me.txtDeskIVAVEN.NegativeAllowed = False
        Me.txtDeskIVAVEN.NumericEmptyIsNotZero = False
        Me.txtDeskIVAVEN.Range = False
        Me.txtDeskIVAVEN.RangeMax = 0R
        Me.txtDeskIVAVEN.RangeMin = 0R
        Me.txtDeskIVAVEN.ReadOnly = True
        Me.txtDeskIVAVEN.ShortcutsEnabled = False
        Me.txtDeskIVAVEN.ShowCalendar = False
        Me.txtDeskIVAVEN.Size = New System.Drawing.Size(237, 20)
        Me.txtDeskIVAVEN.TabIndex = 513
        Me.txtDeskIVAVEN.TabStop = False
        Me.txtDeskIVAVEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskIVAVEN.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskIVAVEN.ValidCharaters = ""
        Me.txtDeskIVAVEN.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
        Me.txtDeskIVAVEN.WhatType = 0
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
        Me.txtCodIVAVEN.CMcopy = "Co&pia"
        Me.txtCodIVAVEN.CMcut = "Ta&glia"
        Me.txtCodIVAVEN.CMdel = "&Cancella"
        Me.txtCodIVAVEN.CMpaste = "Inco&lla"
        Me.txtCodIVAVEN.CtlEnabled = True
        Me.txtCodIVAVEN.DecimalPlaces = 0
        Me.txtCodIVAVEN.DecimalSign = ","
        Me.txtCodIVAVEN.ErrorBeep = False
        Me.txtCodIVAVEN.Flash = False
        Me.txtCodIVAVEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodIVAVEN.HideSelection = False
        Me.txtCodIVAVEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCodIVAVEN.IsTextToBeSelected = False
        Me.txtCodIVAVEN.Location = New System.Drawing.Point(440, 36)
        Me.txtCodIVAVEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAVEN.MaxLength = 7
        Me.txtCodIVAVEN.MaxNumber = 0
        Me.txtCodIVAVEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAVEN.MinNumber = 0
        Me.txtCodIVAVEN.mrAlignment = 0
        Me.txtCodIVAVEN.mrAppearance = 0
        Me.txtCodIVAVEN.mrBorderStyle = 1
        Me.txtCodIVAVEN.mrTextType = 0
        Me.txtCodIVAVEN.Name = "txtCodIVAVEN"
        Me.txtCodIVAVEN.NegativeAllowed = False
        Me.txtCodIVAVEN.NumericEmptyIsNotZero = False
        Me.txtCodIVAVEN.Range = False
        Me.txtCodIVAVEN.RangeMax = 0R
        Me.txtCodIVAVEN.RangeMin = 0R
        Me.txtCodIVAVEN.ShortcutsEnabled = False
        Me.txtCodIVAVEN.ShowCalendar = False
        Me.txtCodIVAVEN.Size = New System.Drawing.Size(67, 20)
        Me.txtCodIVAVEN.TabIndex = 514
        Me.txtCodIVAVEN.TabStop = False
        Me.txtCodIVAVEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodIVAVEN.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodIVAVEN.ValidCharaters = ""
        Me.txtCodIVAVEN.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
        Me.txtCodIVAVEN.WhatType = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(372, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(67, 15)
        Me.Label7.TabIndex = 515
        Me.Label7.Text = "I.V.A.A."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.FlexFV.DateFormat = "dd/mm/yyyy"
        Me.FlexFV.DecimalSeparator = ","
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        dataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexFV.DefaultCellStyle = dataGridViewCellStyle3
        Me.FlexFV.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexFV.EnableHeadersVisualStyles = False
        Me.FlexFV.ExtendLastCol = False
        Me.FlexFV.FixedCols = 0
        Me.FlexFV.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFV.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexFV.IsNewTable = False
        Me.FlexFV.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexFV.LeftCol = 0
        Me.FlexFV.Location = New System.Drawing.Point(12, 59)
        Me.FlexFV.Name = "FlexFV"
        Me.FlexFV.NextCurrentCol = -1
        Me.FlexFV.NextCurrentRow = -1
        Me.FlexFV.OnEnterGoNextCol = True
        Me.FlexFV.Row = 0
        Me.FlexFV.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexFV.RowHeadersDefaultCellStyle = dataGridViewCellStyle4
        Me.FlexFV.RowHeadersVisible = False
        Me.FlexFV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexFV.RowSel = 0
        Me.FlexFV.ScrollTrack = True
        Me.FlexFV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexFV.SetGridStyle = 7
        Me.FlexFV.ShowCellToolTips = False
        Me.FlexFV.Size = New System.Drawing.Size(888, 97)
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
        Me.txtDeskCliente.CMcopy = "Co&pia"
        Me.txtDeskCliente.CMcut = "Ta&glia"
        Me.txtDeskCliente.CMdel = "&Cancella"
        Me.txtDeskCliente.CMpaste = "Inco&lla"
        Me.txtDeskCliente.CtlEnabled = True
        Me.txtDeskCliente.DecimalPlaces = 0
        Me.txtDeskCliente.DecimalSign = ","
        Me.txtDeskCliente.Enabled = False
        Me.txtDeskCliente.ErrorBeep = False
        Me.txtDeskCliente.Flash = False
        Me.txtDeskCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskCliente.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDeskCliente.IsTextToBeSelected = False
        Me.txtDeskCliente.Location = New System.Drawing.Point(133, 14)
        Me.txtDeskCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente.MaxLength = 50
        Me.txtDeskCliente.MaxNumber = 0
        Me.txtDeskCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente.MinNumber = 0
        Me.txtDeskCliente.mrAlignment = 0
        Me.txtDeskCliente.mrAppearance = 0
        Me.txtDeskCliente.mrBorderStyle = 2
        Me.txtDeskCliente.mrTextType = 0
        Me.txtDeskCliente.Name = "txtDeskCliente"
        Me.txtDeskCliente.NegativeAllowed = False
        Me.txtDeskCliente.NumericEmptyIsNotZero = False
        Me.txtDeskCliente.Range = False
        Me.txtDeskCliente.RangeMax = 0R
        Me.txtDeskCliente.RangeMin = 0R
        Me.txtDeskCliente.ReadOnly = True
        Me.txtDeskCliente.ShortcutsEnabled = False
        Me.txtDeskCliente.ShowCalendar = False
        Me.txtDeskCliente.Size = New System.Drawing.Size(225, 21)
        Me.txtDeskCliente.TabIndex = 11
        Me.txtDeskCliente.TabStop = False
        Me.txtDeskCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskCliente.ValidCharaters = ""
        Me.txtDeskCliente.Value = New Date(2024, 7, 10, 17, 42, 22, 737)
        Me.txtDeskCliente.WhatType = 0
        '
        'txtCodCliente
        '
        Me.txtCodCliente.AllowEmptyDateTextValue = False
        Me.txtCodCliente.AllowNegative = False
        Me.txtCodCliente.AutoTab = False
        Me.txtCodCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCodCliente.BP = False
        Me.txtCodCliente.CMcopy = "Co&pia"
        Me.txtCodCliente.CMcut = "Ta&glia"
        Me.txtCodCliente.CMdel = "&Cancella"
        Me.txtCodCliente.CMpaste = "Inco&lla"
        Me.txtCodCliente.CtlEnabled = True
        Me.txtCodCliente.DecimalPlaces = 0
        Me.txtCodCliente.DecimalSign = ","
        Me.txtCodCliente.Enabled = False
        Me.txtCodCliente.ErrorBeep = False
        Me.txtCodCliente.Flash = False
        Me.txtCodCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodCliente.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCodCliente.IsTextToBeSelected = True
        Me.txtCodCliente.Location = New System.Drawing.Point(72, 14)
        Me.txtCodCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MaxLength = 50
        Me.txtCodCliente.MaxNumber = 0
        Me.txtCodCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MinNumber = 0
        Me.txtCodCliente.mrAlignment = 0
        Me.txtCodCliente.mrAppearance = 0
        Me.txtCodCliente.mrBorderStyle = 2
        Me.txtCodCliente.mrTextType = 0
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.NegativeAllowed = False
        Me.txtCodCliente.NumericEmptyIsNotZero = False
        Me.txtCodCliente.Range = False
        Me.txtCodCliente.RangeMax = 0R
        Me.txtCodCliente.RangeMin = 0R
        Me.txtCodCliente.ShortcutsEnabled = False
        Me.txtCodCliente.ShowCalendar = False
        Me.txtCodCliente.Size = New System.Drawing.Size(58, 21)
        Me.txtCodCliente.TabIndex = 10
        Me.txtCodCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodCliente.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodCliente.ValidCharaters = ""
        Me.txtCodCliente.Value = New Date(2024, 7, 10, 17, 42, 22, 742)
        Me.txtCodCliente.WhatType = 0
        '
        'txtDeskFV
        '
        Me.txtDeskFV.AllowEmptyDateTextValue = False
        Me.txtDeskFV.AllowNegative = False
        Me.txtDeskFV.AutoTab = False
        Me.txtDeskFV.BorderColor = System.Drawing.Color.Black
        Me.txtDeskFV.BP = False
        Me.txtDeskFV.CMcopy = "Co&pia"
        Me.txtDeskFV.CMcut = "Ta&glia"
        Me.txtDeskFV.CMdel = "&Cancella"
        Me.txtDeskFV.CMpaste = "Inco&lla"
        Me.txtDeskFV.CtlEnabled = True
        Me.txtDeskFV.DecimalPlaces = 0
        Me.txtDeskFV.DecimalSign = ","
        Me.txtDeskFV.Enabled = False
        Me.txtDeskFV.ErrorBeep = False
        Me.txtDeskFV.Flash = False
        Me.txtDeskFV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskFV.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDeskFV.IsTextToBeSelected = True
        Me.txtDeskFV.Location = New System.Drawing.Point(440, 14)
        Me.txtDeskFV.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFV.MaxLength = 50
        Me.txtDeskFV.MaxNumber = 0
        Me.txtDeskFV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskFV.MinNumber = 0
        Me.txtDeskFV.mrAlignment = 0
        Me.txtDeskFV.mrAppearance = 0
        Me.txtDeskFV.mrBorderStyle = 2
        Me.txtDeskFV.mrTextType = 0
        Me.txtDeskFV.Name = "txtDeskFV"
        Me.txtDeskFV.NegativeAllowed = False
        Me.txtDeskFV.NumericEmptyIsNotZero = False
        Me.txtDeskFV.Range = False
        Me.txtDeskFV.RangeMax = 0R
        Me.txtDeskFV.RangeMin = 0R
        Me.txtDeskFV.ShortcutsEnabled = False
        Me.txtDeskFV.ShowCalendar = False
        Me.txtDeskFV.Size = New System.Drawing.Size(305, 21)
        Me.txtDeskFV.TabIndex = 12
        Me.txtDeskFV.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskFV.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskFV.ValidCharaters = ""
        Me.txtDeskFV.Value = New Date(2024, 7, 10, 17, 42, 22, 748)
        Me.txtDeskFV.WhatType = 0
        '
        'txtTotMaskFV
        '
        Me.txtTotMaskFV.AllowEmptyDateTextValue = False
        Me.txtTotMaskFV.AllowNegative = False
        Me.txtTotMaskFV.AutoTab = False
        Me.txtTotMaskFV.BorderColor = System.Drawing.Color.Black
        Me.txtTotMaskFV.BP = False
        Me.txtTotMaskFV.CMcopy = "Co&pia"
        Me.txtTotMaskFV.CMcut = "Ta&glia"
        Me.txtTotMaskFV.CMdel = "&Cancella"
        Me.txtTotMaskFV.CMpaste = "Inco&lla"
        Me.txtTotMaskFV.CtlEnabled = True
        Me.txtTotMaskFV.DecimalPlaces = 0
        Me.txtTotMaskFV.DecimalSign = ","
        Me.txtTotMaskFV.Enabled = False
        Me.txtTotMaskFV.ErrorBeep = False
        Me.txtTotMaskFV.Flash = False
        Me.txtTotMaskFV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotMaskFV.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtTotMaskFV.IsTextToBeSelected = False
        Me.txtTotMaskFV.Location = New System.Drawing.Point(891, 12)
        Me.txtTotMaskFV.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotMaskFV.MaxLength = 50
        Me.txtTotMaskFV.MaxNumber = 0
        Me.txtTotMaskFV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotMaskFV.MinNumber = 0
        Me.txtTotMaskFV.mrAlignment = 0
        Me.txtTotMaskFV.mrAppearance = 0
        Me.txtTotMaskFV.mrBorderStyle = 2
        Me.txtTotMaskFV.mrTextType = 0
        Me.txtTotMaskFV.Name = "txtTotMaskFV"
        Me.txtTotMaskFV.NegativeAllowed = False
        Me.txtTotMaskFV.NumericEmptyIsNotZero = False
        Me.txtTotMaskFV.Range = False
        Me.txtTotMaskFV.RangeMax = 0R
        Me.txtTotMaskFV.RangeMin = 0R
        Me.txtTotMaskFV.ShortcutsEnabled = False
        Me.txtTotMaskFV.ShowCalendar = False
        Me.txtTotMaskFV.Size = New System.Drawing.Size(106, 21)
        Me.txtTotMaskFV.TabIndex = 13
        Me.txtTotMaskFV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotMaskFV.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtTotMaskFV.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtTotMaskFV.ValidCharaters = ""
        Me.txtTotMaskFV.Value = New Date(2024, 7, 10, 17, 42, 22, 752)
        Me.txtTotMaskFV.WhatType = 0
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(796, 17)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(95, 14)
        Me.Label28.TabIndex = 160
        Me.Label28.Text = "Totale"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(368, 17)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(73, 17)
        Me.Label26.TabIndex = 151
        Me.Label26.Text = "Operazione"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(7, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(61, 13)
        Me.Label13.TabIndex = 128
        Me.Label13.Text = "Cod.Cliente"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameFA
        '
        Me.FrameFA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameFA.BackColor = System.Drawing.Color.Transparent
        Me.FrameFA.Controls.Add(Me.lblPartitaIVA)
        Me.FrameFA.Controls.Add(Me.btnTotaleDinamico)
        Me.FrameFA.Controls.Add(Me.TabControl1)
        Me.FrameFA.Controls.Add(Me.lblTotale)
        Me.FrameFA.Controls.Add(Me.mskNumFT)
        Me.FrameFA.Controls.Add(Me.mskDeskConto)
        Me.FrameFA.Controls.Add(Me.mskConto)
        Me.FrameFA.Controls.Add(Me.mskTotFattura)
        Me.FrameFA.Controls.Add(Me.mskDeskOp)
        Me.FrameFA.Controls.Add(Me.Label6)
        Me.FrameFA.Controls.Add(Me.lblNFat)
        Me.FrameFA.Controls.Add(Me.lblConto)
        Me.FrameFA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFA.ForeColor = System.Drawing.Color.DimGray
        Me.FrameFA.Location = New System.Drawing.Point(93, 79)
        Me.FrameFA.Name = "FrameFA"
        Me.FrameFA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFA.Size = New System.Drawing.Size(912, 272)
        Me.FrameFA.TabIndex = 3
        Me.FrameFA.TabStop = False
        Me.FrameFA.Text = "Fattura Acquisto"
        '
        'lblPartitaIVA
        '
        Me.lblPartitaIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblPartitaIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPartitaIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartitaIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPartitaIVA.Location = New System.Drawing.Point(468, 10)
        Me.lblPartitaIVA.Name = "lblPartitaIVA"
        Me.lblPartitaIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPartitaIVA.Size = New System.Drawing.Size(437, 26)
        Me.lblPartitaIVA.TabIndex = 198
        Me.lblPartitaIVA.Text = "Partita IVA"
        '
        'btnTotaleDinamico
        '
        Me.btnTotaleDinamico.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnTotaleDinamico.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTotaleDinamico.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnTotaleDinamico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTotaleDinamico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTotaleDinamico.ForeColor = System.Drawing.Color.DimGray
        Me.btnTotaleDinamico.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTotaleDinamico.Location = New System.Drawing.Point(813, 61)
        Me.btnTotaleDinamico.Margin = New System.Windows.Forms.Padding(0)
        Me.btnTotaleDinamico.Name = "btnTotaleDinamico"
        Me.btnTotaleDinamico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTotaleDinamico.Size = New System.Drawing.Size(90, 21)
        Me.btnTotaleDinamico.TabIndex = 200
        Me.btnTotaleDinamico.TabStop = False
        Me.btnTotaleDinamico.Text = "Totali"
        Me.btnTotaleDinamico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTotaleDinamico.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnTotaleDinamico.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 63)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(903, 206)
        Me.TabControl1.TabIndex = 8
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.FlexFA)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(895, 179)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Contabilizzazione"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'FlexFA
        '
        Me.FlexFA.AllowUserToAddRows = False
        Me.FlexFA.AllowUserToDeleteRows = False
        Me.FlexFA.AllowUserToResizeColumns = False
        Me.FlexFA.AllowUserToResizeRows = False
        Me.FlexFA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexFA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexFA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexFA.CausesValidation = False
        Me.FlexFA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexFA.ClipSeparators = ""
        Me.FlexFA.ColSel = 0
        Me.FlexFA.ColumCount = 0
        Me.FlexFA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexFA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexFA.DateFormat = "dd/mm/yyyy"
        Me.FlexFA.DecimalSeparator = ","
        dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        dataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        dataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Khaki
        dataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexFA.DefaultCellStyle = dataGridViewCellStyle5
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
        dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexFA.RowHeadersDefaultCellStyle = dataGridViewCellStyle6
        Me.FlexFA.RowHeadersVisible = False
        Me.FlexFA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexFA.RowSel = 0
        Me.FlexFA.ScrollTrack = True
        Me.FlexFA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexFA.SetGridStyle = 7
        Me.FlexFA.ShowCellToolTips = False
        Me.FlexFA.Size = New System.Drawing.Size(889, 173)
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
        Me.TabPage2.Size = New System.Drawing.Size(895, 179)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ratei Risconti"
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
        Me.chkRatei.Text = "Ratei Risconti Competenza"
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
        Me.frameRatei.Size = New System.Drawing.Size(889, 165)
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
        Me.FlexRatei.DateFormat = "dd/mm/yyyy"
        Me.FlexRatei.DecimalSeparator = ","
        dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle7.BackColor = System.Drawing.Color.Gainsboro
        dataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Khaki
        dataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexRatei.DefaultCellStyle = dataGridViewCellStyle7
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
        dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexRatei.RowHeadersDefaultCellStyle = dataGridViewCellStyle8
        Me.FlexRatei.RowHeadersVisible = False
        Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexRatei.RowSel = 0
        Me.FlexRatei.ScrollTrack = True
        Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexRatei.SetGridStyle = 7
        Me.FlexRatei.ShowCellToolTips = False
        Me.FlexRatei.Size = New System.Drawing.Size(889, 139)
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
        Me.lblHelpRateo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpRateo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblHelpRateo.Location = New System.Drawing.Point(1, 151)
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
        Me.lblTotale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotale.ForeColor = System.Drawing.Color.Black
        Me.lblTotale.Location = New System.Drawing.Point(707, 42)
        Me.lblTotale.Name = "lblTotale"
        Me.lblTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotale.Size = New System.Drawing.Size(89, 13)
        Me.lblTotale.TabIndex = 146
        Me.lblTotale.Text = "Totale"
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
        Me.mskNumFT.CMcopy = "Co&pia"
        Me.mskNumFT.CMcut = "Ta&glia"
        Me.mskNumFT.CMdel = "&Cancella"
        Me.mskNumFT.CMpaste = "Inco&lla"
        Me.mskNumFT.CtlEnabled = True
        Me.mskNumFT.DecimalPlaces = 0
        Me.mskNumFT.DecimalSign = ","
        Me.mskNumFT.ErrorBeep = False
        Me.mskNumFT.Flash = False
        Me.mskNumFT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumFT.InputType = mrTextbox.mrTextbox._IType.Text
        Me.mskNumFT.IsTextToBeSelected = True
        Me.mskNumFT.Location = New System.Drawing.Point(80, 39)
        Me.mskNumFT.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskNumFT.MaxLength = 50
        Me.mskNumFT.MaxNumber = 0
        Me.mskNumFT.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskNumFT.MinNumber = 0
        Me.mskNumFT.mrAlignment = 0
        Me.mskNumFT.mrAppearance = 0
        Me.mskNumFT.mrBorderStyle = 2
        Me.mskNumFT.mrTextType = 0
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
        Me.mskNumFT.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskNumFT.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskNumFT.ValidCharaters = ""
        Me.mskNumFT.Value = New Date(2024, 7, 10, 17, 42, 22, 837)
        Me.mskNumFT.WhatType = 0
        '
        'mskDeskConto
        '
        Me.mskDeskConto.AllowEmptyDateTextValue = False
        Me.mskDeskConto.AllowNegative = False
        Me.mskDeskConto.AutoTab = False
        Me.mskDeskConto.BorderColor = System.Drawing.Color.Black
        Me.mskDeskConto.BP = False
        Me.mskDeskConto.CMcopy = "Co&pia"
        Me.mskDeskConto.CMcut = "Ta&glia"
        Me.mskDeskConto.CMdel = "&Cancella"
        Me.mskDeskConto.CMpaste = "Inco&lla"
        Me.mskDeskConto.CtlEnabled = True
        Me.mskDeskConto.DecimalPlaces = 0
        Me.mskDeskConto.DecimalSign = ","
        Me.mskDeskConto.Enabled = False
        Me.mskDeskConto.ErrorBeep = False
        Me.mskDeskConto.Flash = False
        Me.mskDeskConto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskConto.InputType = mrTextbox.mrTextbox._IType.Text
        Me.mskDeskConto.IsTextToBeSelected = False
        Me.mskDeskConto.Location = New System.Drawing.Point(157, 16)
        Me.mskDeskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MaxLength = 50
        Me.mskDeskConto.MaxNumber = 0
        Me.mskDeskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskConto.MinNumber = 0
        Me.mskDeskConto.mrAlignment = 0
        Me.mskDeskConto.mrAppearance = 0
        Me.mskDeskConto.mrBorderStyle = 2
        Me.mskDeskConto.mrTextType = 0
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
        Me.mskDeskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskDeskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDeskConto.ValidCharaters = ""
        Me.mskDeskConto.Value = New Date(2024, 7, 10, 17, 42, 22, 844)
        Me.mskDeskConto.WhatType = 0
        '
        'mskConto
        '
        Me.mskConto.AllowEmptyDateTextValue = False
        Me.mskConto.AllowNegative = False
        Me.mskConto.AutoTab = False
        Me.mskConto.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskConto.BorderColor = System.Drawing.Color.Black
        Me.mskConto.BP = False
        Me.mskConto.CMcopy = "Co&pia"
        Me.mskConto.CMcut = "Ta&glia"
        Me.mskConto.CMdel = "&Cancella"
        Me.mskConto.CMpaste = "Inco&lla"
        Me.mskConto.CtlEnabled = True
        Me.mskConto.DecimalPlaces = 0
        Me.mskConto.DecimalSign = ","
        Me.mskConto.ErrorBeep = False
        Me.mskConto.Flash = False
        Me.mskConto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConto.HideSelection = False
        Me.mskConto.InputType = mrTextbox.mrTextbox._IType.Text
        Me.mskConto.IsTextToBeSelected = False
        Me.mskConto.Location = New System.Drawing.Point(80, 16)
        Me.mskConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MaxLength = 50
        Me.mskConto.MaxNumber = 0
        Me.mskConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskConto.MinNumber = 0
        Me.mskConto.mrAlignment = 0
        Me.mskConto.mrAppearance = 0
        Me.mskConto.mrBorderStyle = 2
        Me.mskConto.mrTextType = 0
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
        Me.mskConto.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskConto.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskConto.ValidCharaters = ""
        Me.mskConto.Value = New Date(2024, 7, 10, 17, 42, 22, 849)
        Me.mskConto.WhatType = 0
        '
        'mskTotFattura
        '
        Me.mskTotFattura.AllowEmptyDateTextValue = False
        Me.mskTotFattura.AllowNegative = True
        Me.mskTotFattura.AutoTab = False
        Me.mskTotFattura.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskTotFattura.BorderColor = System.Drawing.Color.Black
        Me.mskTotFattura.BP = False
        Me.mskTotFattura.CMcopy = "Co&pia"
        Me.mskTotFattura.CMcut = "Ta&glia"
        Me.mskTotFattura.CMdel = "&Cancella"
        Me.mskTotFattura.CMpaste = "Inco&lla"
        Me.mskTotFattura.CtlEnabled = True
        Me.mskTotFattura.DecimalPlaces = 2
        Me.mskTotFattura.DecimalSign = ","
        Me.mskTotFattura.ErrorBeep = False
        Me.mskTotFattura.Flash = False
        Me.mskTotFattura.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTotFattura.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.mskTotFattura.IsTextToBeSelected = True
        Me.mskTotFattura.Location = New System.Drawing.Point(798, 38)
        Me.mskTotFattura.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskTotFattura.MaxLength = 50
        Me.mskTotFattura.MaxNumber = 0
        Me.mskTotFattura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskTotFattura.MinNumber = 0
        Me.mskTotFattura.mrAlignment = 0
        Me.mskTotFattura.mrAppearance = 0
        Me.mskTotFattura.mrBorderStyle = 2
        Me.mskTotFattura.mrTextType = 1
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
        Me.mskTotFattura.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskTotFattura.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskTotFattura.ValidCharaters = ""
        Me.mskTotFattura.Value = New Date(2024, 7, 10, 17, 42, 22, 856)
        Me.mskTotFattura.WhatType = 1
        '
        'mskDeskOp
        '
        Me.mskDeskOp.AllowEmptyDateTextValue = False
        Me.mskDeskOp.AllowNegative = False
        Me.mskDeskOp.AutoTab = False
        Me.mskDeskOp.BorderColor = System.Drawing.Color.Black
        Me.mskDeskOp.BP = False
        Me.mskDeskOp.CMcopy = "Co&pia"
        Me.mskDeskOp.CMcut = "Ta&glia"
        Me.mskDeskOp.CMdel = "&Cancella"
        Me.mskDeskOp.CMpaste = "Inco&lla"
        Me.mskDeskOp.CtlEnabled = True
        Me.mskDeskOp.DecimalPlaces = 0
        Me.mskDeskOp.DecimalSign = ","
        Me.mskDeskOp.Enabled = False
        Me.mskDeskOp.ErrorBeep = False
        Me.mskDeskOp.Flash = False
        Me.mskDeskOp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.Text
        Me.mskDeskOp.IsTextToBeSelected = True
        Me.mskDeskOp.Location = New System.Drawing.Point(272, 39)
        Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MaxLength = 50
        Me.mskDeskOp.MaxNumber = 0
        Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MinNumber = 0
        Me.mskDeskOp.mrAlignment = 0
        Me.mskDeskOp.mrAppearance = 0
        Me.mskDeskOp.mrBorderStyle = 2
        Me.mskDeskOp.mrTextType = 0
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
        Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDeskOp.ValidCharaters = ""
        Me.mskDeskOp.Value = New Date(2024, 7, 10, 17, 42, 22, 860)
        Me.mskDeskOp.WhatType = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(184, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 145
        Me.Label6.Text = "Operazione"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNFat
        '
        Me.lblNFat.BackColor = System.Drawing.Color.Transparent
        Me.lblNFat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNFat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFat.ForeColor = System.Drawing.Color.Black
        Me.lblNFat.Location = New System.Drawing.Point(19, 42)
        Me.lblNFat.Name = "lblNFat"
        Me.lblNFat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNFat.Size = New System.Drawing.Size(60, 15)
        Me.lblNFat.TabIndex = 144
        Me.lblNFat.Text = "Num. Fatt."
        Me.lblNFat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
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
        Me.cmdHelp.Location = New System.Drawing.Point(189, 9)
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
        Me.frameElenchi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameElenchi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.frameElenchi.Location = New System.Drawing.Point(821, 37)
        Me.frameElenchi.Name = "frameElenchi"
        Me.frameElenchi.Padding = New System.Windows.Forms.Padding(0)
        Me.frameElenchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameElenchi.Size = New System.Drawing.Size(140, 50)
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
        Me.txtAnnoFatRif.CMcopy = "Co&pia"
        Me.txtAnnoFatRif.CMcut = "Ta&glia"
        Me.txtAnnoFatRif.CMdel = "&Cancella"
        Me.txtAnnoFatRif.CMpaste = "Inco&lla"
        Me.txtAnnoFatRif.CtlEnabled = True
        Me.txtAnnoFatRif.DecimalPlaces = 0
        Me.txtAnnoFatRif.DecimalSign = ","
        Me.txtAnnoFatRif.ErrorBeep = False
        Me.txtAnnoFatRif.Flash = False
        Me.txtAnnoFatRif.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtAnnoFatRif.IsTextToBeSelected = False
        Me.txtAnnoFatRif.Location = New System.Drawing.Point(96, 19)
        Me.txtAnnoFatRif.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFatRif.MaxLength = 50
        Me.txtAnnoFatRif.MaxNumber = 0
        Me.txtAnnoFatRif.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnnoFatRif.MinNumber = 0
        Me.txtAnnoFatRif.mrAlignment = 0
        Me.txtAnnoFatRif.mrAppearance = 0
        Me.txtAnnoFatRif.mrBorderStyle = 2
        Me.txtAnnoFatRif.mrTextType = 0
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
        Me.txtAnnoFatRif.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtAnnoFatRif.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtAnnoFatRif.ValidCharaters = ""
        Me.txtAnnoFatRif.Value = New Date(2024, 7, 10, 17, 42, 22, 877)
        Me.txtAnnoFatRif.WhatType = 0
        '
        'lable13
        '
        Me.lable13.BackColor = System.Drawing.Color.Transparent
        Me.lable13.Cursor = System.Windows.Forms.Cursors.Default
        Me.lable13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lable13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lable13.Location = New System.Drawing.Point(2, 11)
        Me.lable13.Name = "lable13"
        Me.lable13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lable13.Size = New System.Drawing.Size(88, 33)
        Me.lable13.TabIndex = 125
        Me.lable13.Text = "Fatture Rif."
        Me.lable13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.lblPeriodoIVA)
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Frame5.Location = New System.Drawing.Point(667, 37)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(155, 50)
        Me.Frame5.TabIndex = 122
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Periodo IVA"
        '
        'lblPeriodoIVA
        '
        Me.lblPeriodoIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodoIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodoIVA.ForeColor = System.Drawing.Color.Black
        Me.lblPeriodoIVA.Location = New System.Drawing.Point(8, 21)
        Me.lblPeriodoIVA.Name = "lblPeriodoIVA"
        Me.lblPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodoIVA.Size = New System.Drawing.Size(141, 18)
        Me.lblPeriodoIVA.TabIndex = 123
        Me.lblPeriodoIVA.Text = "000000/0000"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.lblTipoDoc)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(667, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(333, 45)
        Me.Frame2.TabIndex = 120
        Me.Frame2.TabStop = False
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipoDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDoc.ForeColor = System.Drawing.Color.Black
        Me.lblTipoDoc.Location = New System.Drawing.Point(4, 10)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipoDoc.Size = New System.Drawing.Size(326, 30)
        Me.lblTipoDoc.TabIndex = 121
        Me.lblTipoDoc.Text = "GIORNALE-ACQUISTI"
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameProtIVA
        '
        Me.FrameProtIVA.BackColor = System.Drawing.Color.Transparent
        Me.FrameProtIVA.Controls.Add(Me.lblProtIVA_1)
        Me.FrameProtIVA.Controls.Add(Me.lblProtIVA_0)
        Me.FrameProtIVA.Controls.Add(Me.lblRegIVA_1)
        Me.FrameProtIVA.Controls.Add(Me.lblRegIVA_0)
        Me.FrameProtIVA.Controls.Add(Me.lblReg)
        Me.FrameProtIVA.Controls.Add(Me.lblProt)
        Me.FrameProtIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameProtIVA.Location = New System.Drawing.Point(434, 38)
        Me.FrameProtIVA.Name = "FrameProtIVA"
        Me.FrameProtIVA.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameProtIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProtIVA.Size = New System.Drawing.Size(234, 49)
        Me.FrameProtIVA.TabIndex = 106
        Me.FrameProtIVA.TabStop = False
        '
        'lblProtIVA_1
        '
        Me.lblProtIVA_1.BackColor = System.Drawing.Color.Transparent
        Me.lblProtIVA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProtIVA_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProtIVA_1.ForeColor = System.Drawing.Color.Black
        Me.lblProtIVA_1.Location = New System.Drawing.Point(144, 29)
        Me.lblProtIVA_1.Name = "lblProtIVA_1"
        Me.lblProtIVA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProtIVA_1.Size = New System.Drawing.Size(58, 13)
        Me.lblProtIVA_1.TabIndex = 149
        Me.lblProtIVA_1.Text = "00000000"
        Me.lblProtIVA_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProtIVA_0
        '
        Me.lblProtIVA_0.BackColor = System.Drawing.Color.Transparent
        Me.lblProtIVA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProtIVA_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProtIVA_0.ForeColor = System.Drawing.Color.Black
        Me.lblProtIVA_0.Location = New System.Drawing.Point(80, 29)
        Me.lblProtIVA_0.Name = "lblProtIVA_0"
        Me.lblProtIVA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProtIVA_0.Size = New System.Drawing.Size(58, 13)
        Me.lblProtIVA_0.TabIndex = 107
        Me.lblProtIVA_0.Text = "00000000"
        Me.lblProtIVA_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRegIVA_1
        '
        Me.lblRegIVA_1.BackColor = System.Drawing.Color.Transparent
        Me.lblRegIVA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegIVA_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegIVA_1.ForeColor = System.Drawing.Color.Black
        Me.lblRegIVA_1.Location = New System.Drawing.Point(144, 8)
        Me.lblRegIVA_1.Name = "lblRegIVA_1"
        Me.lblRegIVA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegIVA_1.Size = New System.Drawing.Size(58, 18)
        Me.lblRegIVA_1.TabIndex = 150
        Me.lblRegIVA_1.Text = "00000000"
        Me.lblRegIVA_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRegIVA_1.Visible = False
        '
        'lblRegIVA_0
        '
        Me.lblRegIVA_0.BackColor = System.Drawing.Color.Transparent
        Me.lblRegIVA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegIVA_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegIVA_0.ForeColor = System.Drawing.Color.Black
        Me.lblRegIVA_0.Location = New System.Drawing.Point(80, 10)
        Me.lblRegIVA_0.Name = "lblRegIVA_0"
        Me.lblRegIVA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegIVA_0.Size = New System.Drawing.Size(58, 15)
        Me.lblRegIVA_0.TabIndex = 110
        Me.lblRegIVA_0.Text = "00000000"
        Me.lblRegIVA_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRegIVA_0.Visible = False
        '
        'lblReg
        '
        Me.lblReg.BackColor = System.Drawing.Color.Transparent
        Me.lblReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReg.ForeColor = System.Drawing.Color.Black
        Me.lblReg.Location = New System.Drawing.Point(5, 8)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReg.Size = New System.Drawing.Size(72, 18)
        Me.lblReg.TabIndex = 109
        Me.lblReg.Text = "Registro:"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReg.Visible = False
        '
        'lblProt
        '
        Me.lblProt.BackColor = System.Drawing.Color.Transparent
        Me.lblProt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProt.ForeColor = System.Drawing.Color.Black
        Me.lblProt.Location = New System.Drawing.Point(5, 28)
        Me.lblProt.Name = "lblProt"
        Me.lblProt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProt.Size = New System.Drawing.Size(68, 16)
        Me.lblProt.TabIndex = 108
        Me.lblProt.Text = "Protocollo:"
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
        Me.FrameData.Location = New System.Drawing.Point(220, 0)
        Me.FrameData.Name = "FrameData"
        Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameData.Size = New System.Drawing.Size(216, 87)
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
        Me.txtDataIVA.CMcopy = "Co&pia"
        Me.txtDataIVA.CMcut = "Ta&glia"
        Me.txtDataIVA.CMdel = "&Cancella"
        Me.txtDataIVA.CMpaste = "Inco&lla"
        Me.txtDataIVA.CtlEnabled = True
        Me.txtDataIVA.DecimalPlaces = 0
        Me.txtDataIVA.DecimalSign = ","
        Me.txtDataIVA.ErrorBeep = True
        Me.txtDataIVA.Flash = False
        Me.txtDataIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataIVA.InputType = mrTextbox.mrTextbox._IType.Date
        Me.txtDataIVA.IsTextToBeSelected = True
        Me.txtDataIVA.Location = New System.Drawing.Point(121, 58)
        Me.txtDataIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataIVA.MaxLength = 10
        Me.txtDataIVA.MaxNumber = 0
        Me.txtDataIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataIVA.MinNumber = 0
        Me.txtDataIVA.mrAlignment = 0
        Me.txtDataIVA.mrAppearance = 0
        Me.txtDataIVA.mrBorderStyle = 2
        Me.txtDataIVA.mrTextType = 2
        Me.txtDataIVA.Name = "txtDataIVA"
        Me.txtDataIVA.NegativeAllowed = False
        Me.txtDataIVA.NumericEmptyIsNotZero = False
        Me.txtDataIVA.Range = False
        Me.txtDataIVA.RangeMax = 0R
        Me.txtDataIVA.RangeMin = 0R
        Me.txtDataIVA.ShortcutsEnabled = False
        Me.txtDataIVA.ShowCalendar = True
        Me.txtDataIVA.Size = New System.Drawing.Size(90, 21)
        Me.txtDataIVA.TabIndex = 2
        Me.txtDataIVA.Text = "__/__/____"
        Me.txtDataIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDataIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDataIVA.ValidCharaters = ""
        Me.txtDataIVA.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
        Me.txtDataIVA.WhatType = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(5, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(115, 18)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "Data Ultima IVA:"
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
        Me.mskDataDoc.CMcopy = "Co&pia"
        Me.mskDataDoc.CMcut = "Ta&glia"
        Me.mskDataDoc.CMdel = "&Cancella"
        Me.mskDataDoc.CMpaste = "Inco&lla"
        Me.mskDataDoc.CtlEnabled = True
        Me.mskDataDoc.DecimalPlaces = 0
        Me.mskDataDoc.DecimalSign = ","
        Me.mskDataDoc.ErrorBeep = True
        Me.mskDataDoc.Flash = False
        Me.mskDataDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataDoc.InputType = mrTextbox.mrTextbox._IType.Date
        Me.mskDataDoc.IsTextToBeSelected = True
        Me.mskDataDoc.Location = New System.Drawing.Point(121, 34)
        Me.mskDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MaxLength = 10
        Me.mskDataDoc.MaxNumber = 0
        Me.mskDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MinNumber = 0
        Me.mskDataDoc.mrAlignment = 0
        Me.mskDataDoc.mrAppearance = 0
        Me.mskDataDoc.mrBorderStyle = 2
        Me.mskDataDoc.mrTextType = 2
        Me.mskDataDoc.Name = "mskDataDoc"
        Me.mskDataDoc.NegativeAllowed = False
        Me.mskDataDoc.NumericEmptyIsNotZero = False
        Me.mskDataDoc.Range = False
        Me.mskDataDoc.RangeMax = 0R
        Me.mskDataDoc.RangeMin = 0R
        Me.mskDataDoc.ShortcutsEnabled = False
        Me.mskDataDoc.ShowCalendar = True
        Me.mskDataDoc.Size = New System.Drawing.Size(90, 21)
        Me.mskDataDoc.TabIndex = 1
        Me.mskDataDoc.Text = "__/__/____"
        Me.mskDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDataDoc.ValidCharaters = ""
        Me.mskDataDoc.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
        Me.mskDataDoc.WhatType = 2
        '
        'mskDataReg
        '
        Me.mskDataReg.AllowEmptyDateTextValue = False
        Me.mskDataReg.AllowNegative = False
        Me.mskDataReg.AutoTab = False
        Me.mskDataReg.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.mskDataReg.BorderColor = System.Drawing.Color.Black
        Me.mskDataReg.BP = True
        Me.mskDataReg.CMcopy = "Co&pia"
        Me.mskDataReg.CMcut = "Ta&glia"
        Me.mskDataReg.CMdel = "&Cancella"
        Me.mskDataReg.CMpaste = "Inco&lla"
        Me.mskDataReg.CtlEnabled = True
        Me.mskDataReg.DecimalPlaces = 0
        Me.mskDataReg.DecimalSign = ","
        Me.mskDataReg.ErrorBeep = True
        Me.mskDataReg.Flash = False
        Me.mskDataReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.Date
        Me.mskDataReg.IsTextToBeSelected = True
        Me.mskDataReg.Location = New System.Drawing.Point(121, 10)
        Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MaxLength = 10
        Me.mskDataReg.MaxNumber = 0
        Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MinNumber = 0
        Me.mskDataReg.mrAlignment = 0
        Me.mskDataReg.mrAppearance = 0
        Me.mskDataReg.mrBorderStyle = 2
        Me.mskDataReg.mrTextType = 2
        Me.mskDataReg.Name = "mskDataReg"
        Me.mskDataReg.NegativeAllowed = False
        Me.mskDataReg.NumericEmptyIsNotZero = False
        Me.mskDataReg.Range = False
        Me.mskDataReg.RangeMax = 0R
        Me.mskDataReg.RangeMin = 0R
        Me.mskDataReg.ShortcutsEnabled = False
        Me.mskDataReg.ShowCalendar = True
        Me.mskDataReg.Size = New System.Drawing.Size(90, 21)
        Me.mskDataReg.TabIndex = 0
        Me.mskDataReg.Text = "__/__/____"
        Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskDataReg.ValidCharaters = ""
        Me.mskDataReg.Value = New Date(2022, 8, 7, 0, 0, 0, 0)
        Me.mskDataReg.WhatType = 2
        '
        'lblIVA
        '
        Me.lblIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIVA.ForeColor = System.Drawing.Color.Black
        Me.lblIVA.Location = New System.Drawing.Point(3, 61)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIVA.Size = New System.Drawing.Size(117, 18)
        Me.lblIVA.TabIndex = 142
        Me.lblIVA.Text = "IVA Acquisti:"
        Me.lblIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(6, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(114, 18)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "Data Documento:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.AutoSize = False
        Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12, Me._StatusBar1_Panel13, Me._StatusBar1_Panel14})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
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
        Me._StatusBar1_Panel1.Text = "Inserire Valuta"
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
        Me._StatusBar1_Panel2.Text = "Inserito"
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
        Me._StatusBar1_Panel3.Text = "/"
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
        Me._StatusBar1_Panel4.Text = "Inserito"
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
        Me._StatusBar1_Panel5.Text = "Inserito"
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
        Me._StatusBar1_Panel6.Text = "Inserito"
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
        Me._StatusBar1_Panel7.Text = "Inserire Valuta"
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
        Me._StatusBar1_Panel8.Text = "Inserito"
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
        Me._StatusBar1_Panel9.Text = "Inserito"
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
        Me._StatusBar1_Panel10.Text = "Inserire Valuta"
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
        Me._StatusBar1_Panel11.Text = "Inserito"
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
        Me._StatusBar1_Panel12.Text = "Inserito"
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
        Me._StatusBar1_Panel14.Text = "/"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.txtTypeDoc)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.mskProgress_2)
        Me.Frame1.Controls.Add(Me.mskProgress_1)
        Me.Frame1.Controls.Add(Me.mskProgress_0)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(434, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(234, 45)
        Me.Frame1.TabIndex = 99
        Me.Frame1.TabStop = False
        '
        'txtTypeDoc
        '
        Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTypeDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTypeDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtTypeDoc.Location = New System.Drawing.Point(94, 25)
        Me.txtTypeDoc.Name = "txtTypeDoc"
        Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTypeDoc.Size = New System.Drawing.Size(74, 14)
        Me.txtTypeDoc.TabIndex = 111
        Me.txtTypeDoc.Text = "Nortaren"
        Me.txtTypeDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(110, 14)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "Utente Modifica:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mskProgress_2
        '
        Me.mskProgress_2.BackColor = System.Drawing.Color.Transparent
        Me.mskProgress_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.mskProgress_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProgress_2.ForeColor = System.Drawing.Color.Black
        Me.mskProgress_2.Location = New System.Drawing.Point(179, 8)
        Me.mskProgress_2.Name = "mskProgress_2"
        Me.mskProgress_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mskProgress_2.Size = New System.Drawing.Size(51, 17)
        Me.mskProgress_2.TabIndex = 148
        Me.mskProgress_2.Text = "00000000"
        Me.mskProgress_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mskProgress_1
        '
        Me.mskProgress_1.BackColor = System.Drawing.Color.Transparent
        Me.mskProgress_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.mskProgress_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProgress_1.ForeColor = System.Drawing.Color.Black
        Me.mskProgress_1.Location = New System.Drawing.Point(131, 8)
        Me.mskProgress_1.Name = "mskProgress_1"
        Me.mskProgress_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mskProgress_1.Size = New System.Drawing.Size(50, 17)
        Me.mskProgress_1.TabIndex = 147
        Me.mskProgress_1.Text = "00000000"
        Me.mskProgress_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mskProgress_0
        '
        Me.mskProgress_0.BackColor = System.Drawing.Color.Transparent
        Me.mskProgress_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.mskProgress_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProgress_0.ForeColor = System.Drawing.Color.Black
        Me.mskProgress_0.Location = New System.Drawing.Point(80, 7)
        Me.mskProgress_0.Name = "mskProgress_0"
        Me.mskProgress_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mskProgress_0.Size = New System.Drawing.Size(51, 18)
        Me.mskProgress_0.TabIndex = 112
        Me.mskProgress_0.Text = "00000000"
        Me.mskProgress_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(100, 18)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Progressivo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_Salva
        '
        Me.GB_Salva.Controls.Add(Me.cmdOK)
        Me.GB_Salva.Controls.Add(Me.cmdCancel)
        Me.GB_Salva.Controls.Add(Me.cmdCancella)
        Me.GB_Salva.Controls.Add(Me.cmdHelp)
        Me.GB_Salva.Location = New System.Drawing.Point(0, 0)
        Me.GB_Salva.Name = "GB_Salva"
        Me.GB_Salva.Size = New System.Drawing.Size(221, 86)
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
        Me.frameAllegati.Location = New System.Drawing.Point(2, 199)
        Me.frameAllegati.Name = "frameAllegati"
        Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAllegati.Size = New System.Drawing.Size(92, 152)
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
        Me.btnPrecNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrecNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrecNum.Image = CType(resources.GetObject("btnPrecNum.Image"), System.Drawing.Image)
        Me.btnPrecNum.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnPrecNum.Location = New System.Drawing.Point(6, 9)
        Me.btnPrecNum.Name = "btnPrecNum"
        Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrecNum.Size = New System.Drawing.Size(79, 35)
        Me.btnPrecNum.TabIndex = 41
        Me.btnPrecNum.Text = "*"
        Me.btnPrecNum.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrecNum.UseVisualStyleBackColor = False
        '
        'btnNextNum
        '
        Me.btnNextNum.BackColor = System.Drawing.Color.White
        Me.btnNextNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNextNum.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnNextNum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNextNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNextNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNextNum.Image = CType(resources.GetObject("btnNextNum.Image"), System.Drawing.Image)
        Me.btnNextNum.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnNextNum.Location = New System.Drawing.Point(6, 46)
        Me.btnNextNum.Name = "btnNextNum"
        Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNextNum.Size = New System.Drawing.Size(79, 35)
        Me.btnNextNum.TabIndex = 42
        Me.btnNextNum.Text = "*"
        Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnNextNum.UseVisualStyleBackColor = False
        '
        'txtDeskIVAACQ
        '
        Me.txtDeskIVAACQ.AllowEmptyDateTextValue = False
        Me.txtDeskIVAACQ.AllowNegative = False
        Me.txtDeskIVAACQ.AutoTab = False
        Me.txtDeskIVAACQ.BorderColor = System.Drawing.Color.Black
        Me.txtDeskIVAACQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeskIVAACQ.BP = False
        Me.txtDeskIVAACQ.CMcopy = "Co&pia"
        Me.txtDeskIVAACQ.CMcut = "Ta&glia"
        Me.txtDeskIVAACQ.CMdel = "&Cancella"
        Me.txtDeskIVAACQ.CMpaste = "Inco&lla"
        Me.txtDeskIVAACQ.CtlEnabled = True
        Me.txtDeskIVAACQ.DecimalPlaces = 0
        Me.txtDeskIVAACQ.DecimalSign = ","
        Me.txtDeskIVAACQ.Enabled = False
        Me.txtDeskIVAACQ.ErrorBeep = False
        Me.txtDeskIVAACQ.Flash = False
        Me.txtDeskIVAACQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskIVAACQ.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDeskIVAACQ.IsTextToBeSelected = False
        Me.txtDeskIVAACQ.Location = New System.Drawing.Point(508, 141)
        Me.txtDeskIVAACQ.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAACQ.MaxLength = 50
        Me.txtDeskIVAACQ.MaxNumber = 0
        Me.txtDeskIVAACQ.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskIVAACQ.MinNumber = 0
        Me.txtDeskIVAACQ.mrAlignment = 0
        Me.txtDeskIVAACQ.mrAppearance = 0
        Me.txtDeskIVAACQ.mrBorderStyle = 1
        Me.txtDeskIVAACQ.mrTextType = 0
        Me.txtDeskIVAACQ.Name = "txtDeskIVAACQ"
        Me.txtDeskIVAACQ.NegativeAllowed = False
        Me.txtDeskIVAACQ.NumericEmptyIsNotZero = False
        Me.txtDeskIVAACQ.Range = False
        Me.txtDeskIVAACQ.RangeMax = 0R
        Me.txtDeskIVAACQ.RangeMin = 0R
        Me.txtDeskIVAACQ.ReadOnly = True
        Me.txtDeskIVAACQ.ShortcutsEnabled = False
        Me.txtDeskIVAACQ.ShowCalendar = False
        Me.txtDeskIVAACQ.Size = New System.Drawing.Size(237, 20)
        Me.txtDeskIVAACQ.TabIndex = 510
        Me.txtDeskIVAACQ.TabStop = False
        Me.txtDeskIVAACQ.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskIVAACQ.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtDeskIVAACQ.ValidCharaters = ""
        Me.txtDeskIVAACQ.Value = New Date(2024, 7, 10, 17, 44, 23, 58)
        Me.txtDeskIVAACQ.WhatType = 0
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
        Me.txtCodIVAACQ.CMcopy = "Co&pia"
        Me.txtCodIVAACQ.CMcut = "Ta&glia"
        Me.txtCodIVAACQ.CMdel = "&Cancella"
        Me.txtCodIVAACQ.CMpaste = "Inco&lla"
        Me.txtCodIVAACQ.CtlEnabled = True
        Me.txtCodIVAACQ.DecimalPlaces = 0
        Me.txtCodIVAACQ.DecimalSign = ","
        Me.txtCodIVAACQ.ErrorBeep = False
        Me.txtCodIVAACQ.Flash = False
        Me.txtCodIVAACQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodIVAACQ.HideSelection = False
        Me.txtCodIVAACQ.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCodIVAACQ.IsTextToBeSelected = False
        Me.txtCodIVAACQ.Location = New System.Drawing.Point(440, 141)
        Me.txtCodIVAACQ.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAACQ.MaxLength = 7
        Me.txtCodIVAACQ.MaxNumber = 0
        Me.txtCodIVAACQ.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodIVAACQ.MinNumber = 0
        Me.txtCodIVAACQ.mrAlignment = 0
        Me.txtCodIVAACQ.mrAppearance = 0
        Me.txtCodIVAACQ.mrBorderStyle = 1
        Me.txtCodIVAACQ.mrTextType = 0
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
        Me.txtCodIVAACQ.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodIVAACQ.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCodIVAACQ.ValidCharaters = ""
        Me.txtCodIVAACQ.Value = New Date(2024, 7, 10, 17, 44, 23, 62)
        Me.txtCodIVAACQ.WhatType = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(372, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(67, 15)
        Me.Label5.TabIndex = 512
        Me.Label5.Text = "I.V.A.A."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InvoiceEntryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1005, 661)
        Me.Controls.Add(Me.txtDeskIVAACQ)
        Me.Controls.Add(Me.txtCodIVAACQ)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdShowFTE)
        Me.Controls.Add(Me.frameAvantiDietro)
        Me.Controls.Add(Me.FrameFA)
        Me.Controls.Add(Me.GB_Salva)
        Me.Controls.Add(Me.frameElenchi)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.FrameProtIVA)
        Me.Controls.Add(Me.frameAllegati)
        Me.Controls.Add(Me.FrameData)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FrameGC)
        Me.Controls.Add(Me.FrameFV)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-94, 98)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InvoiceEntryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestione Fatture Globali da Generare"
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents mskProgress_0 As System.Windows.Forms.Label
    Public WithEvents mskProgress_1 As System.Windows.Forms.Label
    Public WithEvents mskProgress_2 As System.Windows.Forms.Label
    Public WithEvents txtTypeDoc As System.Windows.Forms.Label
End Class
End Namespace
