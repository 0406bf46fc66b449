Namespace Accounting4
Partial Class AccountForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdAllegaIns = New System.Windows.Forms.Button()
        Me.cmdShowAllegato = New System.Windows.Forms.Button()
        Me.cmdEraseAllegato = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdElencoConti = New System.Windows.Forms.Button()
        Me.cmdCancella = New System.Windows.Forms.Button()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.frameAllegati = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTypeDoc = New System.Windows.Forms.Label()
        Me.mskProgress = New System.Windows.Forms.Label()
        Me.FrameData = New System.Windows.Forms.GroupBox()
        Me.mskDataDoc = New mrTextbox.mrTextbox()
        Me.mskDataReg = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.lblTipoDoc = New System.Windows.Forms.Label()
        Me.frameListaFT = New System.Windows.Forms.GroupBox()
        Me.cmdListaFatture = New System.Windows.Forms.Button()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.cmdNonSaldate = New System.Windows.Forms.Button()
        Me.FrameDescrizione = New System.Windows.Forms.GroupBox()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.chkSuReddito = New System.Windows.Forms.CheckBox()
        Me.mskDeskOp = New mrTextbox.mrTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.lblSaldoConto = New System.Windows.Forms.Label()
        Me.lblSaldoContoDare = New System.Windows.Forms.Label()
        Me.lblSaldoContoTesto = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblProgDiff = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblProgAvere = New System.Windows.Forms.Label()
        Me.lblProgDare = New System.Windows.Forms.Label()
        Me._openFileDialog = New System.Windows.Forms.OpenFileDialog()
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
        Me.frameAvantiDietro = New System.Windows.Forms.GroupBox()
        Me.btnPrecNum = New System.Windows.Forms.Button()
        Me.btnNextNum = New System.Windows.Forms.Button()
        Me.btnAddRighe = New System.Windows.Forms.Button()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameAllegati.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.FrameData.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.frameListaFT.SuspendLayout()
        Me.FrameDescrizione.SuspendLayout()
        Me.frameTop.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.frameAvantiDietro.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAllegaIns
        '
        Me.cmdAllegaIns.BackColor = System.Drawing.Color.White
        Me.cmdAllegaIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllegaIns.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdAllegaIns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAllegaIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllegaIns.Image = CType(resources.GetObject("cmdAllegaIns.Image"), System.Drawing.Image)
        Me.cmdAllegaIns.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdAllegaIns.Location = New System.Drawing.Point(20, 10)
        Me.cmdAllegaIns.Name = "cmdAllegaIns"
        Me.cmdAllegaIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllegaIns.Size = New System.Drawing.Size(82, 35)
        Me.cmdAllegaIns.TabIndex = 30
        Me.cmdAllegaIns.Text = "ALLEGA "
        Me.cmdAllegaIns.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdAllegaIns, "Allega Documento - Fatt. fornitore, Nota di accredito..")
        Me.cmdAllegaIns.UseVisualStyleBackColor = False
        '
        'cmdShowAllegato
        '
        Me.cmdShowAllegato.BackColor = System.Drawing.Color.White
        Me.cmdShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowAllegato.Image = CType(resources.GetObject("cmdShowAllegato.Image"), System.Drawing.Image)
        Me.cmdShowAllegato.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdShowAllegato.Location = New System.Drawing.Point(109, 10)
        Me.cmdShowAllegato.Name = "cmdShowAllegato"
        Me.cmdShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowAllegato.Size = New System.Drawing.Size(82, 35)
        Me.cmdShowAllegato.TabIndex = 29
        Me.cmdShowAllegato.Text = "VEDI "
        Me.cmdShowAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdShowAllegato, "Visua il file allegato..")
        Me.cmdShowAllegato.UseVisualStyleBackColor = False
        Me.cmdShowAllegato.Visible = False
        '
        'cmdEraseAllegato
        '
        Me.cmdEraseAllegato.BackColor = System.Drawing.Color.White
        Me.cmdEraseAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEraseAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdEraseAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEraseAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEraseAllegato.Image = CType(resources.GetObject("cmdEraseAllegato.Image"), System.Drawing.Image)
        Me.cmdEraseAllegato.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdEraseAllegato.Location = New System.Drawing.Point(109, 47)
        Me.cmdEraseAllegato.Name = "cmdEraseAllegato"
        Me.cmdEraseAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEraseAllegato.Size = New System.Drawing.Size(82, 34)
        Me.cmdEraseAllegato.TabIndex = 28
        Me.cmdEraseAllegato.Text = "CANCELLA"
        Me.cmdEraseAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdEraseAllegato, "Cancella il Documento allegato..")
        Me.cmdEraseAllegato.UseVisualStyleBackColor = False
        Me.cmdEraseAllegato.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.Honeydew
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdOK.Location = New System.Drawing.Point(90, 16)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(83, 38)
        Me.cmdOK.TabIndex = 38
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdOK, "Chiude questa videata (F2). Il movimento viene aggiunto.")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdCancel.Location = New System.Drawing.Point(2, 16)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(74, 38)
        Me.cmdCancel.TabIndex = 39
        Me.cmdCancel.Text = "Chiudi"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdCancel, "Chiude questa videata senza' alcuna operazione (ESC).")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdElencoConti
        '
        Me.cmdElencoConti.BackColor = System.Drawing.Color.White
        Me.cmdElencoConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdElencoConti.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdElencoConti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdElencoConti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdElencoConti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdElencoConti.Image = CType(resources.GetObject("cmdElencoConti.Image"), System.Drawing.Image)
        Me.cmdElencoConti.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdElencoConti.Location = New System.Drawing.Point(194, 16)
        Me.cmdElencoConti.Name = "cmdElencoConti"
        Me.cmdElencoConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdElencoConti.Size = New System.Drawing.Size(126, 36)
        Me.cmdElencoConti.TabIndex = 34
        Me.cmdElencoConti.TabStop = False
        Me.cmdElencoConti.Text = "Avvicendamento"
        Me.cmdElencoConti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdElencoConti, "Seleziona un altro conto, recuperandolo dal Piano dei Conti")
        Me.cmdElencoConti.UseVisualStyleBackColor = False
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdCancella.Location = New System.Drawing.Point(179, 16)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(82, 38)
        Me.cmdCancella.TabIndex = 39
        Me.cmdCancella.Text = "ELIMINA"
        Me.cmdCancella.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdCancella, "Chiude questa videata (F2). Il movimento viene aggiunto.")
        Me.cmdCancella.UseVisualStyleBackColor = False
        Me.cmdCancella.Visible = False
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle2
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(0, 150)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(940, 354)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 5
        '
        'frameAllegati
        '
        Me.frameAllegati.BackColor = System.Drawing.Color.Transparent
        Me.frameAllegati.Controls.Add(Me.cmdAllegaIns)
        Me.frameAllegati.Controls.Add(Me.cmdShowAllegato)
        Me.frameAllegati.Controls.Add(Me.cmdEraseAllegato)
        Me.frameAllegati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAllegati.Location = New System.Drawing.Point(72, 58)
        Me.frameAllegati.Name = "frameAllegati"
        Me.frameAllegati.Padding = New System.Windows.Forms.Padding(0)
        Me.frameAllegati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAllegati.Size = New System.Drawing.Size(208, 86)
        Me.frameAllegati.TabIndex = 27
        Me.frameAllegati.TabStop = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.cmdCancella)
        Me.Frame3.Controls.Add(Me.cmdOK)
        Me.Frame3.Controls.Add(Me.cmdCancel)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(2, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(278, 66)
        Me.Frame3.TabIndex = 6
        Me.Frame3.TabStop = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdElencoConti)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.txtTypeDoc)
        Me.Frame1.Controls.Add(Me.mskProgress)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(682, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(327, 66)
        Me.Frame1.TabIndex = 21
        Me.Frame1.TabStop = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(9, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(94, 17)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Tipo documento"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(10, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(93, 17)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Progressivo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTypeDoc
        '
        Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTypeDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTypeDoc.ForeColor = System.Drawing.Color.Black
        Me.txtTypeDoc.Location = New System.Drawing.Point(105, 34)
        Me.txtTypeDoc.Name = "txtTypeDoc"
        Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTypeDoc.Size = New System.Drawing.Size(83, 23)
        Me.txtTypeDoc.TabIndex = 23
        Me.txtTypeDoc.Text = "FATTURA"
        Me.txtTypeDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mskProgress
        '
        Me.mskProgress.BackColor = System.Drawing.Color.Transparent
        Me.mskProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.mskProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProgress.ForeColor = System.Drawing.Color.Black
        Me.mskProgress.Location = New System.Drawing.Point(103, 11)
        Me.mskProgress.Name = "mskProgress"
        Me.mskProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mskProgress.Size = New System.Drawing.Size(85, 25)
        Me.mskProgress.TabIndex = 22
        Me.mskProgress.Text = "123456"
        '
        'FrameData
        '
        Me.FrameData.BackColor = System.Drawing.Color.Transparent
        Me.FrameData.Controls.Add(Me.mskDataDoc)
        Me.FrameData.Controls.Add(Me.mskDataReg)
        Me.FrameData.Controls.Add(Me.Label2)
        Me.FrameData.Controls.Add(Me.Label1)
        Me.FrameData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameData.Location = New System.Drawing.Point(475, 0)
        Me.FrameData.Name = "FrameData"
        Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameData.Size = New System.Drawing.Size(206, 66)
        Me.FrameData.TabIndex = 0
        Me.FrameData.TabStop = False
        '
        'mskDataDoc
        '
        Me.mskDataDoc.AllowEmptyDateTextValue = False
        Me.mskDataDoc.AllowNegative = False
        Me.mskDataDoc.AutoTab = False
        Me.mskDataDoc.BorderColor = System.Drawing.Color.Black
        Me.mskDataDoc.BP = True
        Me.mskDataDoc.CMcopy = CType(resources.GetObject("mskDataDoc.CMcopy"), String)
        Me.mskDataDoc.CMcut = CType(resources.GetObject("mskDataDoc.CMcut"), String)
        Me.mskDataDoc.CMdel = CType(resources.GetObject("mskDataDoc.CMdel"), String)
        Me.mskDataDoc.CMpaste = CType(resources.GetObject("mskDataDoc.CMpaste"), String)
        Me.mskDataDoc.CtlEnabled = True
        Me.mskDataDoc.DecimalPlaces = 0
        Me.mskDataDoc.DecimalSign = "."
        Me.mskDataDoc.ErrorBeep = True
        Me.mskDataDoc.Flash = False
        Me.mskDataDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataDoc.InputType = mrTextbox.mrTextbox._IType.mrData
        Me.mskDataDoc.IsTextToBeSelected = True
        Me.mskDataDoc.Location = New System.Drawing.Point(107, 40)
        Me.mskDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MaxLength = 10
        Me.mskDataDoc.MaxNumber = CType(0, Long)
        Me.mskDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataDoc.MinNumber = CType(0, Long)
        Me.mskDataDoc.mrAlignment = mrTextbox.mrTextbox._Align.mrLeft
        Me.mskDataDoc.mrAppearance = mrTextbox.mrTextbox._Appearence.mrFlat
        Me.mskDataDoc.mrBorderStyle = mrTextbox.mrTextbox._BrdStyle.mrFixedSingle
        Me.mskDataDoc.mrTextType = 2
        Me.mskDataDoc.Name = "mskDataDoc"
        Me.mskDataDoc.NegativeAllowed = False
        Me.mskDataDoc.NumericEmptyIsNotZero = False
        Me.mskDataDoc.Range = False
        Me.mskDataDoc.RangeMax = 0R
        Me.mskDataDoc.RangeMin = 0R
        Me.mskDataDoc.ShortcutsEnabled = False
        Me.mskDataDoc.ShowCalendar = True
        Me.mskDataDoc.Size = New System.Drawing.Size(95, 22)
        Me.mskDataDoc.TabIndex = 1
        Me.mskDataDoc.Text = "01/01/1992"
        Me.mskDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.mskDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft
        Me.mskDataDoc.ValidCharaters = ""
        Me.mskDataDoc.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.mskDataDoc.WhatType = mrTextbox.mrTextbox._Validations.mrDate
        '
        'mskDataReg
        '
        Me.mskDataReg.AllowEmptyDateTextValue = False
        Me.mskDataReg.AllowNegative = False
        Me.mskDataReg.AutoTab = False
        Me.mskDataReg.BorderColor = System.Drawing.Color.Black
        Me.mskDataReg.BP = True
        Me.mskDataReg.CMcopy = CType(resources.GetObject("mskDataReg.CMcopy"), String)
        Me.mskDataReg.CMcut = CType(resources.GetObject("mskDataReg.CMcut"), String)
        Me.mskDataReg.CMdel = CType(resources.GetObject("mskDataReg.CMdel"), String)
        Me.mskDataReg.CMpaste = CType(resources.GetObject("mskDataReg.CMpaste"), String)
        Me.mskDataReg.CtlEnabled = True
        Me.mskDataReg.DecimalPlaces = 0
        Me.mskDataReg.DecimalSign = "."
        Me.mskDataReg.ErrorBeep = True
        Me.mskDataReg.Flash = False
        Me.mskDataReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.mrData
        Me.mskDataReg.IsTextToBeSelected = True
        Me.mskDataReg.Location = New System.Drawing.Point(107, 12)
        Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MaxLength = 10
        Me.mskDataReg.MaxNumber = CType(0, Long)
        Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MinNumber = CType(0, Long)
        Me.mskDataReg.mrAlignment = mrTextbox.mrTextbox._Align.mrLeft
        Me.mskDataReg.mrAppearance = mrTextbox.mrTextbox._Appearence.mrFlat
        Me.mskDataReg.mrBorderStyle = mrTextbox.mrTextbox._BrdStyle.mrFixedSingle
        Me.mskDataReg.mrTextType = 2
        Me.mskDataReg.Name = "mskDataReg"
        Me.mskDataReg.NegativeAllowed = False
        Me.mskDataReg.NumericEmptyIsNotZero = False
        Me.mskDataReg.Range = False
        Me.mskDataReg.RangeMax = 0R
        Me.mskDataReg.RangeMin = 0R
        Me.mskDataReg.ShortcutsEnabled = False
        Me.mskDataReg.ShowCalendar = True
        Me.mskDataReg.Size = New System.Drawing.Size(95, 22)
        Me.mskDataReg.TabIndex = 0
        Me.mskDataReg.Text = "01/01/1992"
        Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft
        Me.mskDataReg.ValidCharaters = ""
        Me.mskDataReg.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.mskDataReg.WhatType = mrTextbox.mrTextbox._Validations.mrDate
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(7, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(99, 18)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Data documento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(98, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Registrazione n."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.lblTipoDoc)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(279, 0)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(198, 66)
        Me.Frame5.TabIndex = 16
        Me.Frame5.TabStop = False
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipoDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDoc.ForeColor = System.Drawing.Color.Black
        Me.lblTipoDoc.Location = New System.Drawing.Point(3, 16)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipoDoc.Size = New System.Drawing.Size(188, 21)
        Me.lblTipoDoc.TabIndex = 17
        Me.lblTipoDoc.Text = "FATTURA VENDITA"
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frameListaFT
        '
        Me.frameListaFT.BackColor = System.Drawing.Color.Transparent
        Me.frameListaFT.Controls.Add(Me.cmdListaFatture)
        Me.frameListaFT.Controls.Add(Me.PdfButton)
        Me.frameListaFT.Controls.Add(Me.cmdNonSaldate)
        Me.frameListaFT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameListaFT.Location = New System.Drawing.Point(279, 58)
        Me.frameListaFT.Name = "frameListaFT"
        Me.frameListaFT.Padding = New System.Windows.Forms.Padding(0)
        Me.frameListaFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameListaFT.Size = New System.Drawing.Size(197, 86)
        Me.frameListaFT.TabIndex = 31
        Me.frameListaFT.TabStop = False
        '
        'cmdListaFatture
        '
        Me.cmdListaFatture.BackColor = System.Drawing.Color.White
        Me.cmdListaFatture.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListaFatture.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdListaFatture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdListaFatture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListaFatture.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdListaFatture.Location = New System.Drawing.Point(8, 10)
        Me.cmdListaFatture.Name = "cmdListaFatture"
        Me.cmdListaFatture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListaFatture.Size = New System.Drawing.Size(82, 36)
        Me.cmdListaFatture.TabIndex = 32
        Me.cmdListaFatture.Text = "Estratto Conto"
        Me.cmdListaFatture.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdListaFatture.UseVisualStyleBackColor = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(8, 47)
        Me.PdfButton.Name = "cmdPDF"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(46, 34)
        Me.PdfButton.TabIndex = 404
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'cmdNonSaldate
        '
        Me.cmdNonSaldate.BackColor = System.Drawing.Color.White
        Me.cmdNonSaldate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNonSaldate.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdNonSaldate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNonSaldate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNonSaldate.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdNonSaldate.Location = New System.Drawing.Point(99, 10)
        Me.cmdNonSaldate.Name = "cmdNonSaldate"
        Me.cmdNonSaldate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNonSaldate.Size = New System.Drawing.Size(89, 36)
        Me.cmdNonSaldate.TabIndex = 33
        Me.cmdNonSaldate.Text = "Elenco Fatture"
        Me.cmdNonSaldate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdNonSaldate.UseVisualStyleBackColor = False
        '
        'FrameDescrizione
        '
        Me.FrameDescrizione.BackColor = System.Drawing.Color.Transparent
        Me.FrameDescrizione.Controls.Add(Me.LabelHelp)
        Me.FrameDescrizione.Controls.Add(Me.chkSuReddito)
        Me.FrameDescrizione.Controls.Add(Me.mskDeskOp)
        Me.FrameDescrizione.Controls.Add(Me.Label10)
        Me.FrameDescrizione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FrameDescrizione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDescrizione.Location = New System.Drawing.Point(475, 58)
        Me.FrameDescrizione.Name = "FrameDescrizione"
        Me.FrameDescrizione.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDescrizione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDescrizione.Size = New System.Drawing.Size(534, 86)
        Me.FrameDescrizione.TabIndex = 3
        Me.FrameDescrizione.TabStop = False
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.LabelHelp.Location = New System.Drawing.Point(7, 64)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(337, 17)
        Me.LabelHelp.TabIndex = 27
        Me.LabelHelp.Text = "Premi F5 per inserire la data o un giorno a scelta"
        Me.LabelHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSuReddito
        '
        Me.chkSuReddito.BackColor = System.Drawing.Color.Transparent
        Me.chkSuReddito.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSuReddito.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSuReddito.Location = New System.Drawing.Point(74, 38)
        Me.chkSuReddito.Name = "chkSuReddito"
        Me.chkSuReddito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSuReddito.Size = New System.Drawing.Size(173, 17)
        Me.chkSuReddito.TabIndex = 4
        Me.chkSuReddito.TabStop = False
        Me.chkSuReddito.Text = "Registrazione non rilevante"
        Me.chkSuReddito.UseVisualStyleBackColor = False
        '
        'mskDeskOp
        '
        Me.mskDeskOp.AllowEmptyDateTextValue = False
        Me.mskDeskOp.AllowNegative = False
        Me.mskDeskOp.AutoTab = False
        Me.mskDeskOp.BorderColor = System.Drawing.Color.Black
        Me.mskDeskOp.BP = False
        Me.mskDeskOp.CMcopy = CType(resources.GetObject("mskDeskOp.CMcopy"), String)
        Me.mskDeskOp.CMcut = CType(resources.GetObject("mskDeskOp.CMcut"), String)
        Me.mskDeskOp.CMdel = CType(resources.GetObject("mskDeskOp.CMdel"), String)
        Me.mskDeskOp.CMpaste = CType(resources.GetObject("mskDeskOp.CMpaste"), String)
        Me.mskDeskOp.CtlEnabled = True
        Me.mskDeskOp.DecimalPlaces = 0
        Me.mskDeskOp.DecimalSign = "."
        Me.mskDeskOp.ErrorBeep = False
        Me.mskDeskOp.Flash = False
        Me.mskDeskOp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.mrText
        Me.mskDeskOp.IsTextToBeSelected = True
        Me.mskDeskOp.Location = New System.Drawing.Point(74, 13)
        Me.mskDeskOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MaxLength = 50
        Me.mskDeskOp.MaxNumber = CType(0, Long)
        Me.mskDeskOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDeskOp.MinNumber = CType(0, Long)
        Me.mskDeskOp.mrAlignment = mrTextbox.mrTextbox._Align.mrLeft
        Me.mskDeskOp.mrAppearance = mrTextbox.mrTextbox._Appearence.mrFlat
        Me.mskDeskOp.mrBorderStyle = mrTextbox.mrTextbox._BrdStyle.mrFixedSingle
        Me.mskDeskOp.mrTextType = 0
        Me.mskDeskOp.Name = "mskDeskOp"
        Me.mskDeskOp.NegativeAllowed = False
        Me.mskDeskOp.NumericEmptyIsNotZero = False
        Me.mskDeskOp.Range = False
        Me.mskDeskOp.RangeMax = 0R
        Me.mskDeskOp.RangeMin = 0R
        Me.mskDeskOp.ShortcutsEnabled = False
        Me.mskDeskOp.ShowCalendar = False
        Me.mskDeskOp.Size = New System.Drawing.Size(452, 21)
        Me.mskDeskOp.TabIndex = 3
        Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.mrLeft
        Me.mskDeskOp.ValidCharaters = ""
        Me.mskDeskOp.Value = New Date(2024, 7, 10, 17, 35, 31, 726)
        Me.mskDeskOp.WhatType = mrTextbox.mrTextbox._Validations.mrAlphanumeric
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(8, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(65, 17)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Descrizione"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameTop
        '
        Me.frameTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.lblSaldoConto)
        Me.frameTop.Controls.Add(Me.lblSaldoContoDare)
        Me.frameTop.Controls.Add(Me.lblSaldoContoTesto)
        Me.frameTop.Controls.Add(Me.Label5)
        Me.frameTop.Controls.Add(Me.lblProgDiff)
        Me.frameTop.Controls.Add(Me.Label3)
        Me.frameTop.Controls.Add(Me.lblProgAvere)
        Me.frameTop.Controls.Add(Me.lblProgDare)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(3, 506)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(927, 42)
        Me.frameTop.TabIndex = 6
        Me.frameTop.TabStop = False
        '
        'lblSaldoConto
        '
        Me.lblSaldoConto.BackColor = System.Drawing.Color.Transparent
        Me.lblSaldoConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaldoConto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldoConto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaldoConto.Location = New System.Drawing.Point(227, 15)
        Me.lblSaldoConto.Name = "lblSaldoConto"
        Me.lblSaldoConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaldoConto.Size = New System.Drawing.Size(50, 16)
        Me.lblSaldoConto.TabIndex = 21
        Me.lblSaldoConto.Text = "Saldo"
        Me.lblSaldoConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldoConto.Visible = False
        '
        'lblSaldoContoDare
        '
        Me.lblSaldoContoDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblSaldoContoDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaldoContoDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaldoContoDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldoContoDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSaldoContoDare.Location = New System.Drawing.Point(283, 13)
        Me.lblSaldoContoDare.Name = "lblSaldoContoDare"
        Me.lblSaldoContoDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaldoContoDare.Size = New System.Drawing.Size(108, 20)
        Me.lblSaldoContoDare.TabIndex = 20
        Me.lblSaldoContoDare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSaldoContoDare.Visible = False
        '
        'lblSaldoContoTesto
        '
        Me.lblSaldoContoTesto.BackColor = System.Drawing.Color.Transparent
        Me.lblSaldoContoTesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaldoContoTesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldoContoTesto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaldoContoTesto.Location = New System.Drawing.Point(4, 16)
        Me.lblSaldoContoTesto.Name = "lblSaldoContoTesto"
        Me.lblSaldoContoTesto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaldoContoTesto.Size = New System.Drawing.Size(217, 15)
        Me.lblSaldoContoTesto.TabIndex = 19
        Me.lblSaldoContoTesto.Text = "Saldo del conto precedente al movimento"
        Me.lblSaldoContoTesto.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(723, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(77, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "DIFFERENZA"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProgDiff
        '
        Me.lblProgDiff.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgDiff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDiff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgDiff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgDiff.Location = New System.Drawing.Point(802, 14)
        Me.lblProgDiff.Name = "lblProgDiff"
        Me.lblProgDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDiff.Size = New System.Drawing.Size(117, 20)
        Me.lblProgDiff.TabIndex = 12
        Me.lblProgDiff.Text = "lblProgDiff"
        Me.lblProgDiff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(362, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(80, 15)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "TOTALI PROGR."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProgAvere
        '
        Me.lblProgAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgAvere.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgAvere.Location = New System.Drawing.Point(601, 14)
        Me.lblProgAvere.Name = "lblProgAvere"
        Me.lblProgAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgAvere.Size = New System.Drawing.Size(116, 20)
        Me.lblProgAvere.TabIndex = 9
        Me.lblProgAvere.Text = "lblProgAvere"
        Me.lblProgAvere.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProgDare
        '
        Me.lblProgDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgDare.Location = New System.Drawing.Point(443, 14)
        Me.lblProgDare.Name = "lblProgDare"
        Me.lblProgDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDare.Size = New System.Drawing.Size(117, 20)
        Me.lblProgDare.TabIndex = 8
        Me.lblProgDare.Text = "lblProgDare"
        Me.lblProgDare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.AutoSize = False
        Me.StatusBar1.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10, Me._StatusBar1_Panel11, Me._StatusBar1_Panel12, Me._StatusBar1_Panel13, Me._StatusBar1_Panel14})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 554)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1013, 22)
        Me.StatusBar1.TabIndex = 239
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
        Me._StatusBar1_Panel1.Text = "Progressivo"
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
        Me._StatusBar1_Panel2.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel3.Text = ".."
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
        Me._StatusBar1_Panel4.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel5.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel6.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel7.Text = "Note"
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
        Me._StatusBar1_Panel8.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel9.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel10.Text = "Note"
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
        Me._StatusBar1_Panel11.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel12.Text = "Cd. Cl."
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
        Me._StatusBar1_Panel14.Text = ".."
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
        Me.frameAvantiDietro.Size = New System.Drawing.Size(85, 86)
        Me.frameAvantiDietro.TabIndex = 403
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
        Me.btnPrecNum.Location = New System.Drawing.Point(3, 10)
        Me.btnPrecNum.Name = "btnPrecNum"
        Me.btnPrecNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrecNum.Size = New System.Drawing.Size(74, 35)
        Me.btnPrecNum.TabIndex = 41
        Me.btnPrecNum.Text = " .."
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
        Me.btnNextNum.Location = New System.Drawing.Point(3, 47)
        Me.btnNextNum.Name = "btnNextNum"
        Me.btnNextNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNextNum.Size = New System.Drawing.Size(74, 35)
        Me.btnNextNum.TabIndex = 42
        Me.btnNextNum.Text = " .."
        Me.btnNextNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNextNum.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnNextNum.UseVisualStyleBackColor = False
        '
        'btnAddRighe
        '
        Me.btnAddRighe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddRighe.BackColor = System.Drawing.Color.White
        Me.btnAddRighe.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddRighe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddRighe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddRighe.Location = New System.Drawing.Point(944, 478)
        Me.btnAddRighe.Name = "btnAddRighe"
        Me.btnAddRighe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddRighe.Size = New System.Drawing.Size(61, 26)
        Me.btnAddRighe.TabIndex = 404
        Me.btnAddRighe.TabStop = False
        Me.btnAddRighe.Text = "+ RIGHE"
        Me.btnAddRighe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAddRighe.UseVisualStyleBackColor = False
        '
        'xPAGAM
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1013, 576)
        Me.Controls.Add(Me.btnAddRighe)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.frameAvantiDietro)
        Me.Controls.Add(Me.frameAllegati)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.FrameData)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.frameListaFT)
        Me.Controls.Add(Me.FrameDescrizione)
        Me.Controls.Add(Me.frameTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xPAGAM"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Prima nota"
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameAllegati.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.FrameData.ResumeLayout(False)
        Me.FrameData.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.frameListaFT.ResumeLayout(False)
        Me.FrameDescrizione.ResumeLayout(False)
        Me.FrameDescrizione.PerformLayout()
        Me.frameTop.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.frameAvantiDietro.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
