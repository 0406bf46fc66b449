Namespace BalanceReports3
Partial Friend Class BalanceReportForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BalanceReportForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.cmdIncPgScadute = New System.Windows.Forms.Button()
		Me.cmdIncassoPG = New System.Windows.Forms.Button()
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.chkMostraResiduoZero = New System.Windows.Forms.CheckBox()
		Me.chkFTConvertiteInEsig = New System.Windows.Forms.CheckBox()
		Me.chkMostraSoloSaldate = New System.Windows.Forms.CheckBox()
		Me.chkFTSaldate = New System.Windows.Forms.CheckBox()
		Me.cmdOk = New System.Windows.Forms.Button()
		Me.cmdAnnulla = New System.Windows.Forms.Button()
		Me.cmdFixFV = New System.Windows.Forms.Button()
		Me.ExportFileDialog = New System.Windows.Forms.SaveFileDialog()
		Me.ssTab1 = New System.Windows.Forms.TabControl()
		Me._ssTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.gridRegIVA = New UC_FLEXGRID.UC_DataGridView()
        Me._ssTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.flexAliqIVA = New UC_FLEXGRID.UC_DataGridView()
        Me._ssTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.flexListaFTAliq = New UC_FLEXGRID.UC_DataGridView()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.cmdResetData = New System.Windows.Forms.Button()
		Me.cmdTrimestre = New System.Windows.Forms.Button()
		Me.OptDataIncasso = New System.Windows.Forms.RadioButton()
		Me.OptDataReg = New System.Windows.Forms.RadioButton()
		Me.cmdRegistro = New System.Windows.Forms.ComboBox()
		Me.txtCliente = New mrTextbox.mrTextbox()
		Me.mskData2 = New mrTextbox.mrTextbox()
		Me.mskData1 = New mrTextbox.mrTextbox()
		Me.txtGiorni = New mrTextbox.mrTextbox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label1 = New System.Windows.Forms.Label()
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
		Me.XlsButton = New System.Windows.Forms.Button()
		Me.PdfButton = New System.Windows.Forms.Button()
		Me.ssTab1.SuspendLayout()
		Me._ssTab1_TabPage0.SuspendLayout()
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ssTab1_TabPage1.SuspendLayout()
        CType(Me.flexAliqIVA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ssTab1_TabPage2.SuspendLayout()
        CType(Me.flexListaFTAliq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		Me.cmdIncPgScadute.BackColor = System.Drawing.Color.White
		Me.cmdIncPgScadute.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIncPgScadute.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdIncPgScadute.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdIncPgScadute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdIncPgScadute.Image = CType(resources.GetObject("cmdIncPgScadute.Image"), System.Drawing.Image)
		Me.cmdIncPgScadute.Location = New System.Drawing.Point(905, 8)
		Me.cmdIncPgScadute.Name = "cmdIncPgScadute"
		Me.cmdIncPgScadute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdIncPgScadute.Size = New System.Drawing.Size(82, 74)
		Me.cmdIncPgScadute.TabIndex = 30
		Me.cmdIncPgScadute.Text = "PROV. PG"
		Me.cmdIncPgScadute.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdIncPgScadute.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdIncPgScadute, "Genera le registrazioni di Prima Nota Generica di incasso delle Fatture del filtro" & _
		" corrente")
		Me.cmdIncPgScadute.UseVisualStyleBackColor = False
		Me.cmdIncassoPG.BackColor = System.Drawing.Color.White
		Me.cmdIncassoPG.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIncassoPG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdIncassoPG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdIncassoPG.Image = CType(resources.GetObject("cmdIncassoPG.Image"), System.Drawing.Image)
		Me.cmdIncassoPG.Location = New System.Drawing.Point(815, 135)
		Me.cmdIncassoPG.Name = "cmdIncassoPG"
		Me.cmdIncassoPG.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdIncassoPG.Size = New System.Drawing.Size(105, 50)
		Me.cmdIncassoPG.TabIndex = 19
		Me.cmdIncassoPG.Text = "INCASSO PG"
		Me.cmdIncassoPG.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdIncassoPG.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdIncassoPG, "Genera le registrazioni di Prima Nota Generica di incasso delle Fatture del filtro" & _
		" corrente")
		Me.cmdIncassoPG.UseVisualStyleBackColor = False
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
		Me.cmdPrint.Location = New System.Drawing.Point(52, 8)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(42, 41)
		Me.cmdPrint.TabIndex = 12
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdPrint, "Esporta su XLS/PDF i dati")
		Me.cmdPrint.UseVisualStyleBackColor = False
		Me.chkMostraResiduoZero.BackColor = System.Drawing.Color.Transparent
		Me.chkMostraResiduoZero.Checked = True
		Me.chkMostraResiduoZero.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkMostraResiduoZero.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkMostraResiduoZero.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkMostraResiduoZero.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkMostraResiduoZero.Location = New System.Drawing.Point(272, 64)
		Me.chkMostraResiduoZero.Name = "chkMostraResiduoZero"
		Me.chkMostraResiduoZero.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkMostraResiduoZero.Size = New System.Drawing.Size(190, 17)
		Me.chkMostraResiduoZero.TabIndex = 34
		Me.chkMostraResiduoZero.Text = "Mostra anche con Residuo a Zero"
		Me.HintToolTip.SetToolTip(Me.chkMostraResiduoZero, "Seleziona per mostrare/escludere le Fatture pagate anche se Saldate con 0.00€ Res" & _
		"iduo")
		Me.chkMostraResiduoZero.UseVisualStyleBackColor = False
		Me.chkFTConvertiteInEsig.BackColor = System.Drawing.Color.Transparent
		Me.chkFTConvertiteInEsig.Checked = True
		Me.chkFTConvertiteInEsig.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkFTConvertiteInEsig.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFTConvertiteInEsig.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFTConvertiteInEsig.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkFTConvertiteInEsig.Location = New System.Drawing.Point(8, 96)
		Me.chkFTConvertiteInEsig.Name = "chkFTConvertiteInEsig"
		Me.chkFTConvertiteInEsig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFTConvertiteInEsig.Size = New System.Drawing.Size(266, 17)
		Me.chkFTConvertiteInEsig.TabIndex = 31
		Me.chkFTConvertiteInEsig.Text = "Mostra anche quelle convertite in e-sigilli"
		Me.HintToolTip.SetToolTip(Me.chkFTConvertiteInEsig, "Seleziona per mostrare/escludere le Fatture pagate anche se Saldate con 0.00€ Res" & _
		"iduo")
		Me.chkFTConvertiteInEsig.UseVisualStyleBackColor = False
		Me.chkMostraSoloSaldate.BackColor = System.Drawing.Color.Transparent
		Me.chkMostraSoloSaldate.Checked = True
		Me.chkMostraSoloSaldate.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkMostraSoloSaldate.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkMostraSoloSaldate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkMostraSoloSaldate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkMostraSoloSaldate.Location = New System.Drawing.Point(8, 79)
		Me.chkMostraSoloSaldate.Name = "chkMostraSoloSaldate"
		Me.chkMostraSoloSaldate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkMostraSoloSaldate.Size = New System.Drawing.Size(266, 17)
		Me.chkMostraSoloSaldate.TabIndex = 18
		Me.chkMostraSoloSaldate.Text = "Mostra Fatture anche non Saldate"
		Me.HintToolTip.SetToolTip(Me.chkMostraSoloSaldate, "Seleziona per mostrare/escludere le Fatture pagate anche se Saldate con 0.00€ Res" & _
		"iduo")
		Me.chkMostraSoloSaldate.UseVisualStyleBackColor = False
		Me.chkFTSaldate.BackColor = System.Drawing.Color.Transparent
		Me.chkFTSaldate.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFTSaldate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFTSaldate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkFTSaldate.Location = New System.Drawing.Point(8, 61)
		Me.chkFTSaldate.Name = "chkFTSaldate"
		Me.chkFTSaldate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFTSaldate.Size = New System.Drawing.Size(240, 17)
		Me.chkFTSaldate.TabIndex = 17
		Me.chkFTSaldate.Text = "Mostra anche Fatture Saldate"
		Me.HintToolTip.SetToolTip(Me.chkFTSaldate, "Seleziona per mostrare/escludere le Fatture pagate anche se Saldate con 0.00€ Res" & _
		"iduo")
		Me.chkFTSaldate.UseVisualStyleBackColor = False
		Me.cmdOk.BackColor = System.Drawing.Color.White
		Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
		Me.cmdOk.Location = New System.Drawing.Point(467, 64)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOk.Size = New System.Drawing.Size(57, 45)
		Me.cmdOk.TabIndex = 3
		Me.cmdOk.Text = "OK"
		Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdOk, "Mostra Registro selezionato")
		Me.cmdOk.UseVisualStyleBackColor = False
		Me.cmdAnnulla.BackColor = System.Drawing.Color.White
		Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
		Me.cmdAnnulla.Location = New System.Drawing.Point(6, 8)
		Me.cmdAnnulla.Name = "cmdAnnulla"
		Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnnulla.Size = New System.Drawing.Size(41, 41)
		Me.cmdAnnulla.TabIndex = 4
		Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdAnnulla, "Esci")
		Me.cmdAnnulla.UseVisualStyleBackColor = False
		Me.cmdFixFV.BackColor = System.Drawing.Color.White
		Me.cmdFixFV.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFixFV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFixFV.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFixFV.Image = CType(resources.GetObject("cmdFixFV.Image"), System.Drawing.Image)
		Me.cmdFixFV.Location = New System.Drawing.Point(130, 59)
		Me.cmdFixFV.Name = "cmdFixFV"
		Me.cmdFixFV.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFixFV.Size = New System.Drawing.Size(49, 50)
		Me.cmdFixFV.TabIndex = 29
		Me.cmdFixFV.Text = "Fix FV ?"
		Me.cmdFixFV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdFixFV.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdFixFV.UseVisualStyleBackColor = False
		Me.cmdFixFV.Visible = False
		Me.ssTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
					Or System.Windows.Forms.AnchorStyles.Bottom)  _
					Or System.Windows.Forms.AnchorStyles.Left)  _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ssTab1.Controls.Add(Me._ssTab1_TabPage0)
		Me.ssTab1.Controls.Add(Me._ssTab1_TabPage1)
		Me.ssTab1.Controls.Add(Me._ssTab1_TabPage2)
		Me.ssTab1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ssTab1.ItemSize = New System.Drawing.Size(42, 28)
		Me.ssTab1.Location = New System.Drawing.Point(13, 120)
		Me.ssTab1.Name = "ssTab1"
		Me.ssTab1.SelectedIndex = 0
		Me.ssTab1.Size = New System.Drawing.Size(961, 409)
		Me.ssTab1.TabIndex = 22
		Me._ssTab1_TabPage0.Controls.Add(Me.gridRegIVA)
		Me._ssTab1_TabPage0.Location = New System.Drawing.Point(4, 32)
		Me._ssTab1_TabPage0.Name = "_ssTab1_TabPage0"
		Me._ssTab1_TabPage0.Size = New System.Drawing.Size(953, 373)
		Me._ssTab1_TabPage0.TabIndex = 0
		Me._ssTab1_TabPage0.Text = "Registro IVA"
        Me.gridRegIVA.AllowUserToAddRows = False
        Me.gridRegIVA.AllowUserToDeleteRows = False
        Me.gridRegIVA.AllowUserToResizeColumns = False
        Me.gridRegIVA.AllowUserToResizeRows = False
        Me.gridRegIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridRegIVA.CausesValidation = False
        Me.gridRegIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridRegIVA.ClipSeparators = ""
        Me.gridRegIVA.ColSel = 0
        Me.gridRegIVA.ColumCount = 0
        Me.gridRegIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridRegIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridRegIVA.DateFormat = "dd/MM/yyyy"
        Me.gridRegIVA.DecimalSeparator = ","
        Me.gridRegIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridRegIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gridRegIVA.EnableHeadersVisualStyles = False
        Me.gridRegIVA.ExtendLastCol = False
        Me.gridRegIVA.FixedCols = 0
        Me.gridRegIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridRegIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridRegIVA.IsNewTable = False
        Me.gridRegIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridRegIVA.LeftCol = 0
        Me.gridRegIVA.Location = New System.Drawing.Point(0, 0)
        Me.gridRegIVA.Name = "gridRegIVA"
        Me.gridRegIVA.NextCurrentCol = -1
        Me.gridRegIVA.NextCurrentRow = -1
        Me.gridRegIVA.OnEnterGoNextCol = True
        Me.gridRegIVA.Row = 0
        Me.gridRegIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridRegIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridRegIVA.RowHeadersVisible = False
        Me.gridRegIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridRegIVA.RowSel = 0
        Me.gridRegIVA.ScrollTrack = True
        Me.gridRegIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridRegIVA.SetGridStyle = 7
        Me.gridRegIVA.ShowCellToolTips = False
        Me.gridRegIVA.Size = New System.Drawing.Size(953, 373)
        Me.gridRegIVA.StandardTab = True
        Me.gridRegIVA.StopPaint = False
        Me.gridRegIVA.TabIndex = 23
		Me._ssTab1_TabPage1.Controls.Add(Me.flexAliqIVA)
		Me._ssTab1_TabPage1.Location = New System.Drawing.Point(4, 32)
		Me._ssTab1_TabPage1.Name = "_ssTab1_TabPage1"
		Me._ssTab1_TabPage1.Size = New System.Drawing.Size(953, 373)
		Me._ssTab1_TabPage1.TabIndex = 1
		Me._ssTab1_TabPage1.Text = "Aliquote IVA"
        Me.flexAliqIVA.AllowUserToAddRows = False
        Me.flexAliqIVA.AllowUserToDeleteRows = False
        Me.flexAliqIVA.AllowUserToResizeColumns = False
        Me.flexAliqIVA.AllowUserToResizeRows = False
        Me.flexAliqIVA.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexAliqIVA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexAliqIVA.CausesValidation = False
        Me.flexAliqIVA.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexAliqIVA.ClipSeparators = ""
        Me.flexAliqIVA.ColSel = 0
        Me.flexAliqIVA.ColumCount = 0
        Me.flexAliqIVA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexAliqIVA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexAliqIVA.DateFormat = "dd/MM/yyyy"
        Me.flexAliqIVA.DecimalSeparator = ","
        Me.flexAliqIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexAliqIVA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexAliqIVA.EnableHeadersVisualStyles = False
        Me.flexAliqIVA.ExtendLastCol = False
        Me.flexAliqIVA.FixedCols = 0
        Me.flexAliqIVA.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexAliqIVA.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexAliqIVA.IsNewTable = False
        Me.flexAliqIVA.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexAliqIVA.LeftCol = 0
        Me.flexAliqIVA.Location = New System.Drawing.Point(0, 0)
        Me.flexAliqIVA.Name = "flexAliqIVA"
        Me.flexAliqIVA.NextCurrentCol = -1
        Me.flexAliqIVA.NextCurrentRow = -1
        Me.flexAliqIVA.OnEnterGoNextCol = True
        Me.flexAliqIVA.Row = 0
        Me.flexAliqIVA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexAliqIVA.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexAliqIVA.RowHeadersVisible = False
        Me.flexAliqIVA.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexAliqIVA.RowSel = 0
        Me.flexAliqIVA.ScrollTrack = True
        Me.flexAliqIVA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexAliqIVA.SetGridStyle = 7
        Me.flexAliqIVA.ShowCellToolTips = False
        Me.flexAliqIVA.Size = New System.Drawing.Size(953, 373)
        Me.flexAliqIVA.StandardTab = True
        Me.flexAliqIVA.StopPaint = False
        Me.flexAliqIVA.TabIndex = 24
		Me._ssTab1_TabPage2.Controls.Add(Me.flexListaFTAliq)
		Me._ssTab1_TabPage2.Location = New System.Drawing.Point(4, 32)
		Me._ssTab1_TabPage2.Name = "_ssTab1_TabPage2"
		Me._ssTab1_TabPage2.Size = New System.Drawing.Size(953, 373)
		Me._ssTab1_TabPage2.TabIndex = 2
		Me._ssTab1_TabPage2.Text = "Dati Aliquote di Fattura"
        Me.flexListaFTAliq.AllowUserToAddRows = False
        Me.flexListaFTAliq.AllowUserToDeleteRows = False
        Me.flexListaFTAliq.AllowUserToResizeColumns = False
        Me.flexListaFTAliq.AllowUserToResizeRows = False
        Me.flexListaFTAliq.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexListaFTAliq.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexListaFTAliq.CausesValidation = False
        Me.flexListaFTAliq.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexListaFTAliq.ClipSeparators = ""
        Me.flexListaFTAliq.ColSel = 0
        Me.flexListaFTAliq.ColumCount = 0
        Me.flexListaFTAliq.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexListaFTAliq.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexListaFTAliq.DateFormat = "dd/MM/yyyy"
        Me.flexListaFTAliq.DecimalSeparator = ","
        Me.flexListaFTAliq.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexListaFTAliq.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexListaFTAliq.EnableHeadersVisualStyles = False
        Me.flexListaFTAliq.ExtendLastCol = False
        Me.flexListaFTAliq.FixedCols = 0
        Me.flexListaFTAliq.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexListaFTAliq.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexListaFTAliq.IsNewTable = False
        Me.flexListaFTAliq.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexListaFTAliq.LeftCol = 0
        Me.flexListaFTAliq.Location = New System.Drawing.Point(0, 0)
        Me.flexListaFTAliq.Name = "flexListaFTAliq"
        Me.flexListaFTAliq.NextCurrentCol = -1
        Me.flexListaFTAliq.NextCurrentRow = -1
        Me.flexListaFTAliq.OnEnterGoNextCol = True
        Me.flexListaFTAliq.Row = 0
        Me.flexListaFTAliq.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexListaFTAliq.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.flexListaFTAliq.RowHeadersVisible = False
        Me.flexListaFTAliq.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexListaFTAliq.RowSel = 0
        Me.flexListaFTAliq.ScrollTrack = True
        Me.flexListaFTAliq.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexListaFTAliq.SetGridStyle = 7
        Me.flexListaFTAliq.ShowCellToolTips = False
        Me.flexListaFTAliq.Size = New System.Drawing.Size(953, 373)
        Me.flexListaFTAliq.StandardTab = True
        Me.flexListaFTAliq.StopPaint = False
        Me.flexListaFTAliq.TabIndex = 25
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me.Label6)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.Frame3.Location = New System.Drawing.Point(716, 85)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(273, 31)
		Me.Frame3.TabIndex = 15
		Me.Frame3.TabStop = False
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(8, 11)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(257, 14)
		Me.Label6.TabIndex = 16
		Me.Label6.Text = "Dettaglio Registro"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.chkMostraResiduoZero)
		Me.Frame2.Controls.Add(Me.cmdResetData)
		Me.Frame2.Controls.Add(Me.cmdTrimestre)
		Me.Frame2.Controls.Add(Me.chkFTConvertiteInEsig)
		Me.Frame2.Controls.Add(Me.OptDataIncasso)
		Me.Frame2.Controls.Add(Me.OptDataReg)
		Me.Frame2.Controls.Add(Me.chkMostraSoloSaldate)
		Me.Frame2.Controls.Add(Me.chkFTSaldate)
		Me.Frame2.Controls.Add(Me.cmdRegistro)
		Me.Frame2.Controls.Add(Me.cmdOk)
		Me.Frame2.Controls.Add(Me.txtCliente)
		Me.Frame2.Controls.Add(Me.mskData2)
		Me.Frame2.Controls.Add(Me.mskData1)
		Me.Frame2.Controls.Add(Me.txtGiorni)
		Me.Frame2.Controls.Add(Me.Label7)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Controls.Add(Me.Label4)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.ForeColor = System.Drawing.Color.Black
		Me.Frame2.Location = New System.Drawing.Point(185, 0)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(529, 116)
		Me.Frame2.TabIndex = 8
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "  Dati Ricerca"
		Me.cmdResetData.BackColor = System.Drawing.Color.White
		Me.cmdResetData.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdResetData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdResetData.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdResetData.Location = New System.Drawing.Point(130, 36)
		Me.cmdResetData.Name = "cmdResetData"
		Me.cmdResetData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdResetData.Size = New System.Drawing.Size(38, 21)
		Me.cmdResetData.TabIndex = 33
		Me.cmdResetData.Text = "-"
		Me.cmdResetData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdResetData.UseVisualStyleBackColor = False
		Me.cmdTrimestre.BackColor = System.Drawing.Color.White
		Me.cmdTrimestre.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTrimestre.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdTrimestre.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTrimestre.Location = New System.Drawing.Point(130, 12)
		Me.cmdTrimestre.Name = "cmdTrimestre"
		Me.cmdTrimestre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTrimestre.Size = New System.Drawing.Size(38, 22)
		Me.cmdTrimestre.TabIndex = 32
		Me.cmdTrimestre.Text = "Trim"
		Me.cmdTrimestre.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdTrimestre.UseVisualStyleBackColor = False
		Me.OptDataIncasso.BackColor = System.Drawing.Color.Transparent
		Me.OptDataIncasso.Checked = True
		Me.OptDataIncasso.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptDataIncasso.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.OptDataIncasso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OptDataIncasso.Location = New System.Drawing.Point(180, 39)
		Me.OptDataIncasso.Name = "OptDataIncasso"
		Me.OptDataIncasso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptDataIncasso.Size = New System.Drawing.Size(137, 17)
		Me.OptDataIncasso.TabIndex = 21
		Me.OptDataIncasso.TabStop = True
		Me.OptDataIncasso.Text = "Data Incasso/Pagamento"
		Me.OptDataIncasso.UseVisualStyleBackColor = False
		Me.OptDataReg.BackColor = System.Drawing.Color.Transparent
		Me.OptDataReg.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptDataReg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.OptDataReg.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OptDataReg.Location = New System.Drawing.Point(180, 14)
		Me.OptDataReg.Name = "OptDataReg"
		Me.OptDataReg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptDataReg.Size = New System.Drawing.Size(137, 19)
		Me.OptDataReg.TabIndex = 20
		Me.OptDataReg.TabStop = True
		Me.OptDataReg.Text = "Data Registrazione"
		Me.OptDataReg.UseVisualStyleBackColor = False
		Me.cmdRegistro.BackColor = System.Drawing.SystemColors.Window
		Me.cmdRegistro.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRegistro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmdRegistro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRegistro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRegistro.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdRegistro.Location = New System.Drawing.Point(384, 15)
		Me.cmdRegistro.Name = "cmdRegistro"
		Me.cmdRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRegistro.Size = New System.Drawing.Size(137, 23)
		Me.cmdRegistro.TabIndex = 14
		Me.txtCliente.AllowEmptyDateTextValue = False
		Me.txtCliente.AllowNegative = False
		Me.txtCliente.AutoTab = False
		Me.txtCliente.BorderColor = System.Drawing.Color.Black
		Me.txtCliente.BP = False
		Me.txtCliente.CMcopy = "Copia"
		Me.txtCliente.CMcut = "Taglia"
		Me.txtCliente.CMdel = "Cancella"
		Me.txtCliente.CMpaste = "Incolla"
		Me.txtCliente.CtlEnabled = True
		Me.txtCliente.DecimalPlaces = 0
		Me.txtCliente.DecimalSign = ","
		Me.txtCliente.ErrorBeep = False
		Me.txtCliente.Flash = False
		Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.mrTextual
		Me.txtCliente.IsTextToBeSelected = False
		Me.txtCliente.Location = New System.Drawing.Point(384, 39)
		Me.txtCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtCliente.MaxLength = 50
		Me.txtCliente.MaxNumber = 0
		Me.txtCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtCliente.MinNumber = 0
		Me.txtCliente.mrAlignment = mrTextbox.mrTextbox._Alignment.LEFT_ALIGN
		Me.txtCliente.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
		Me.txtCliente.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtCliente.mrTextType = mrTextbox.mrTextbox._SentenceType.__NORMAL
		Me.txtCliente.Name = "txtCliente"
		Me.txtCliente.NegativeAllowed = False
		Me.txtCliente.NumericEmptyIsNotZero = False
		Me.txtCliente.Range = False
		Me.txtCliente.RangeMax = 0.0R
		Me.txtCliente.RangeMin = 0.0R
		Me.txtCliente.ShortcutsEnabled = False
		Me.txtCliente.ShowCalendar = False
		Me.txtCliente.Size = New System.Drawing.Size(57, 20)
		Me.txtCliente.TabIndex = 0
		Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.clScroll
		Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.TRI_NODISPLAY
		Me.txtCliente.ValidCharaters = ""
		Me.txtCliente.Value = New Date(2024, 7, 9, 17, 41, 27, 386)
		Me.txtCliente.WhatType = mrTextbox.mrTextbox._WType.AUTO_SENSE
		Me.mskData2.AllowEmptyDateTextValue = False
		Me.mskData2.AllowNegative = False
		Me.mskData2.AutoTab = False
		Me.mskData2.BorderColor = System.Drawing.Color.Black
		Me.mskData2.BP = True
		Me.mskData2.CMcopy = "Copia"
		Me.mskData2.CMcut = "Taglia"
		Me.mskData2.CMdel = "Cancella"
		Me.mskData2.CMpaste = "Incolla"
		Me.mskData2.CtlEnabled = True
		Me.mskData2.DecimalPlaces = 0
		Me.mskData2.DecimalSign = ","
		Me.mskData2.ErrorBeep = True
		Me.mskData2.Flash = False
		Me.mskData2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData2.InputType = mrTextbox.mrTextbox._IType.MyData
		Me.mskData2.IsTextToBeSelected = True
		Me.mskData2.Location = New System.Drawing.Point(34, 36)
		Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MaxLength = 10
		Me.mskData2.MaxNumber = 0
		Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MinNumber = 0
		Me.mskData2.mrAlignment = mrTextbox.mrTextbox._Alignment.LEFT_ALIGN
		Me.mskData2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
		Me.mskData2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.mskData2.mrTextType = mrTextbox.mrTextbox._SentenceType._DATE_BIG_ENDIAN
		Me.mskData2.Name = "mskData2"
		Me.mskData2.NegativeAllowed = False
		Me.mskData2.NumericEmptyIsNotZero = False
		Me.mskData2.Range = False
		Me.mskData2.RangeMax = 0.0R
		Me.mskData2.RangeMin = 0.0R
		Me.mskData2.ShortcutsEnabled = False
		Me.mskData2.ShowCalendar = True
		Me.mskData2.Size = New System.Drawing.Size(91, 21)
		Me.mskData2.TabIndex = 2
		Me.mskData2.Text = "__/__/____"
		Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.clScroll
		Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.TRI_NODISPLAY
		Me.mskData2.ValidCharaters = ""
		Me.mskData2.Value = New Date(2022, 12, 16, 0, 0, 0, 0)
		Me.mskData2.WhatType = mrTextbox.mrTextbox._WType.DATEGIS
		Me.mskData1.AllowEmptyDateTextValue = False
		Me.mskData1.AllowNegative = False
		Me.mskData1.AutoTab = False
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = True
		Me.mskData1.CMcopy = "Copia"
		Me.mskData1.CMcut = "Taglia"
		Me.mskData1.CMdel = "Cancella"
		Me.mskData1.CMpaste = "Incolla"
		Me.mskData1.CtlEnabled = True
		Me.mskData1.DecimalPlaces = 0
		Me.mskData1.DecimalSign = ","
		Me.mskData1.ErrorBeep = True
		Me.mskData1.Flash = False
		Me.mskData1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskData1.InputType = mrTextbox.mrTextbox._IType.MyData
		Me.mskData1.IsTextToBeSelected = True
		Me.mskData1.Location = New System.Drawing.Point(34, 12)
		Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MaxLength = 10
		Me.mskData1.MaxNumber = 0
		Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MinNumber = 0
		Me.mskData1.mrAlignment = mrTextbox.mrTextbox._Alignment.LEFT_ALIGN
		Me.mskData1.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
		Me.mskData1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.mskData1.mrTextType = mrTextbox.mrTextbox._SentenceType._DATE_BIG_ENDIAN
		Me.mskData1.Name = "mskData1"
		Me.mskData1.NegativeAllowed = False
		Me.mskData1.NumericEmptyIsNotZero = False
		Me.mskData1.Range = False
		Me.mskData1.RangeMax = 0.0R
		Me.mskData1.RangeMin = 0.0R
		Me.mskData1.ShortcutsEnabled = False
		Me.mskData1.ShowCalendar = True
		Me.mskData1.Size = New System.Drawing.Size(91, 21)
		Me.mskData1.TabIndex = 1
		Me.mskData1.Text = "__/__/____"
		Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.clScroll
		Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.TRI_NODISPLAY
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2022, 12, 16, 0, 0, 0, 0)
		Me.mskData1.WhatType = mrTextbox.mrTextbox._WType.DATEGIS
		Me.txtGiorni.AllowEmptyDateTextValue = False
		Me.txtGiorni.AllowNegative = False
		Me.txtGiorni.AutoTab = False
		Me.txtGiorni.BorderColor = System.Drawing.Color.Black
		Me.txtGiorni.BP = False
		Me.txtGiorni.CMcopy = "Copia"
		Me.txtGiorni.CMcut = "Taglia"
		Me.txtGiorni.CMdel = "Cancella"
		Me.txtGiorni.CMpaste = "Incolla"
		Me.txtGiorni.CtlEnabled = True
		Me.txtGiorni.DecimalPlaces = 0
		Me.txtGiorni.DecimalSign = ","
		Me.txtGiorni.ErrorBeep = False
		Me.txtGiorni.Flash = False
		Me.txtGiorni.InputType = mrTextbox.mrTextbox._IType.mrTextual
		Me.txtGiorni.IsTextToBeSelected = False
		Me.txtGiorni.Location = New System.Drawing.Point(416, 88)
		Me.txtGiorni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtGiorni.MaxLength = 50
		Me.txtGiorni.MaxNumber = 0
		Me.txtGiorni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtGiorni.MinNumber = 0
		Me.txtGiorni.mrAlignment = mrTextbox.mrTextbox._Alignment.LEFT_ALIGN
		Me.txtGiorni.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
		Me.txtGiorni.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
		Me.txtGiorni.mrTextType = mrTextbox.mrTextbox._SentenceType.__NORMAL
		Me.txtGiorni.Name = "txtGiorni"
		Me.txtGiorni.NegativeAllowed = False
		Me.txtGiorni.NumericEmptyIsNotZero = False
		Me.txtGiorni.Range = False
		Me.txtGiorni.RangeMax = 0.0R
		Me.txtGiorni.RangeMin = 0.0R
		Me.txtGiorni.ShortcutsEnabled = False
		Me.txtGiorni.ShowCalendar = False
		Me.txtGiorni.Size = New System.Drawing.Size(33, 20)
		Me.txtGiorni.TabIndex = 28
		Me.txtGiorni.TriangleColor = mrTextbox.mrTextbox._TriColor.clScroll
		Me.txtGiorni.TriPosition = mrTextbox.mrTextbox._TriPos.TRI_NODISPLAY
		Me.txtGiorni.ValidCharaters = ""
		Me.txtGiorni.Value = New Date(2024, 7, 9, 17, 41, 27, 399)
		Me.txtGiorni.WhatType = mrTextbox.mrTextbox._WType.AUTO_SENSE
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(280, 91)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(133, 17)
		Me.Label7.TabIndex = 27
		Me.Label7.Text = "Ritardo >= ai giorni"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(323, 20)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(59, 18)
		Me.Label5.TabIndex = 13
		Me.Label5.Text = "Registro"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(312, 44)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(70, 14)
		Me.Label4.TabIndex = 11
		Me.Label4.Text = "Cliente"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(4, 13)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(27, 17)
		Me.Label3.TabIndex = 10
		Me.Label3.Text = "Dal"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(12, 38)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(21, 17)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "Al"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.Frame1.Location = New System.Drawing.Point(716, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(185, 84)
		Me.Frame1.TabIndex = 6
		Me.Frame1.TabStop = False
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(8, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(169, 63)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "Select Top 100% ....."
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.StatusBar1.BackColor = System.Drawing.Color.White
		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9, Me._StatusBar1_Panel10})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 541)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(993, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 5
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "Punto Gestioni"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel2.AutoSize = False
		Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel3.AutoSize = False
		Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(140, 22)
		Me._StatusBar1_Panel3.Text = "Cliente"
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel4.AutoSize = False
		Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
		Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel5.AutoSize = False
		Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel5.Text = "LuoghiVisite"
		Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel6.AutoSize = False
		Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel7.AutoSize = False
		Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel7.Text = "FattureVisite"
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel8.AutoSize = False
		Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
		Me._StatusBar1_Panel8.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel9.AutoSize = False
		Me._StatusBar1_Panel9.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel9.Name = "_StatusBar1_Panel9"
		Me._StatusBar1_Panel9.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._StatusBar1_Panel10.AutoSize = False
		Me._StatusBar1_Panel10.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel10.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel10.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel10.Name = "_StatusBar1_Panel10"
		Me._StatusBar1_Panel10.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.XlsButton.BackColor = System.Drawing.Color.White
		Me.XlsButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.XlsButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.XlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.XlsButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.XlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
		Me.XlsButton.Location = New System.Drawing.Point(141, 8)
		Me.XlsButton.Name = "cmdXLS"
		Me.XlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.XlsButton.Size = New System.Drawing.Size(37, 41)
		Me.XlsButton.TabIndex = 58
		Me.XlsButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.XlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.XlsButton.UseVisualStyleBackColor = False
		Me.PdfButton.BackColor = System.Drawing.Color.White
		Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
		Me.PdfButton.Location = New System.Drawing.Point(98, 8)
		Me.PdfButton.Name = "cmdPDF"
		Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PdfButton.Size = New System.Drawing.Size(38, 41)
		Me.PdfButton.TabIndex = 59
		Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.PdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.PdfButton.UseVisualStyleBackColor = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(993, 563)
		Me.Controls.Add(Me.PdfButton)
		Me.Controls.Add(Me.XlsButton)
		Me.Controls.Add(Me.cmdIncPgScadute)
		Me.Controls.Add(Me.cmdFixFV)
		Me.Controls.Add(Me.ssTab1)
		Me.Controls.Add(Me.cmdIncassoPG)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdAnnulla)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "BalanceReportForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Gestionale Prime Note ad Interesse Pubblico/Privato"
		Me.ssTab1.ResumeLayout(False)
		Me._ssTab1_TabPage0.ResumeLayout(False)
        CType(Me.gridRegIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ssTab1_TabPage1.ResumeLayout(False)
        CType(Me.flexAliqIVA, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ssTab1_TabPage2.ResumeLayout(False)
        CType(Me.flexListaFTAliq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
