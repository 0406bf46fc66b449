Namespace App.AccountingLedger
    Partial Friend Class AccountingImportForm
        Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me._components = New System.ComponentModel.Container
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountingImportForm))
            Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
            Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
            Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
            Me.cmdCheckPdC = New System.Windows.Forms.Button()
            Me.SSTab1 = New System.Windows.Forms.TabControl()
            Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
            Me.frmBilancio = New System.Windows.Forms.GroupBox()
            Me.frameFatturaz = New System.Windows.Forms.GroupBox()
            Me._CheckFtVen_3 = New System.Windows.Forms.CheckBox()
            Me._CheckFtVen_2 = New System.Windows.Forms.CheckBox()
            Me._CheckFtVen_1 = New System.Windows.Forms.CheckBox()
            Me._CheckFtVen_0 = New System.Windows.Forms.CheckBox()
            Me.chkCausale = New System.Windows.Forms.CheckBox()
            Me.CheckScrittureApertura = New System.Windows.Forms.CheckBox()
            Me.FrameHelp = New System.Windows.Forms.GroupBox()
            Me.Label16 = New System.Windows.Forms.Label()
            Me.Label15 = New System.Windows.Forms.Label()
            Me.Label14 = New System.Windows.Forms.Label()
            Me.lblHelp4 = New System.Windows.Forms.Label()
            Me.lblHelp3 = New System.Windows.Forms.Label()
            Me.lblHelp2 = New System.Windows.Forms.Label()
            Me.lblHelp1 = New System.Windows.Forms.Label()
            Me.frameBarradistato = New System.Windows.Forms.GroupBox()
            Me.ProgressBar = New System.Windows.Forms.ProgressBar()
            Me.labeltop = New System.Windows.Forms.Label()
            Me.labelfondo = New System.Windows.Forms.Label()
            Me.FrameRegistri = New System.Windows.Forms.GroupBox()
            Me.CheckIncassi = New System.Windows.Forms.CheckBox()
            Me._CheckVen_3 = New System.Windows.Forms.CheckBox()
            Me._CheckVen_2 = New System.Windows.Forms.CheckBox()
            Me._CheckVen_1 = New System.Windows.Forms.CheckBox()
            Me._CheckAcq_3 = New System.Windows.Forms.CheckBox()
            Me._CheckAcq_2 = New System.Windows.Forms.CheckBox()
            Me._CheckAcq_1 = New System.Windows.Forms.CheckBox()
            Me._CheckVen_0 = New System.Windows.Forms.CheckBox()
            Me._CheckAcq_0 = New System.Windows.Forms.CheckBox()
            Me.chkFatturazione = New System.Windows.Forms.CheckBox()
            Me.chkRegIVA = New System.Windows.Forms.CheckBox()
            Me.chkMovimenti = New System.Windows.Forms.CheckBox()
            Me.cmdExit = New System.Windows.Forms.Button()
            Me.cmdImport = New System.Windows.Forms.Button()
            Me.txtDataEnd = New mrTextbox.mrTextbox()
            Me.txtDataIni = New mrTextbox.mrTextbox()
            Me.txtAziendaDestina = New mrTextbox.mrTextbox()
            Me.txtCausale = New mrTextbox.mrTextbox()
            Me.lblHelpCausali = New System.Windows.Forms.Label()
            Me.Label13 = New System.Windows.Forms.Label()
            Me.Label12 = New System.Windows.Forms.Label()
            Me.Label6 = New System.Windows.Forms.Label()
            Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
            Me.Frame1 = New System.Windows.Forms.GroupBox()
            Me.Frame2 = New System.Windows.Forms.GroupBox()
            Me.chkApertura = New System.Windows.Forms.CheckBox()
            Me.chkChiusura = New System.Windows.Forms.CheckBox()
            Me.lblDescrizione = New System.Windows.Forms.Label()
            Me.lblOpzioneIVA = New System.Windows.Forms.Label()
            Me.Label11 = New System.Windows.Forms.Label()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Label5 = New System.Windows.Forms.Label()
            Me.Label7 = New System.Windows.Forms.Label()
            Me.Label8 = New System.Windows.Forms.Label()
            Me.Label9 = New System.Windows.Forms.Label()
            Me.lblPeriodoIVA = New System.Windows.Forms.Label()
            Me.lblNumOp = New System.Windows.Forms.Label()
            Me.lblUtilePerdita = New System.Windows.Forms.Label()
            Me.lblFatVendita = New System.Windows.Forms.Label()
            Me.Label10 = New System.Windows.Forms.Label()
            Me.lblDataEsercizio = New System.Windows.Forms.Label()
            Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView()
            Me.flexSelezioni = New UC_FLEXGRID.UC_DataGridView()
            Me.lblDisco = New System.Windows.Forms.Label()
            Me.Label4 = New System.Windows.Forms.Label()
            Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
            Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
            Me.CheckAcq = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me._components)
            Me.CheckFtVen = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me._components)
            Me.CheckVen = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me._components)
            Me.Label17 = New System.Windows.Forms.Label()
            Me.SSTab1.SuspendLayout()
            Me._SSTab1_TabPage0.SuspendLayout()
            Me.frmBilancio.SuspendLayout()
            Me.frameFatturaz.SuspendLayout()
            Me.FrameHelp.SuspendLayout()
            Me.frameBarradistato.SuspendLayout()
            Me.FrameRegistri.SuspendLayout()
            Me._SSTab1_TabPage1.SuspendLayout()
            Me.Frame1.SuspendLayout()
            Me.Frame2.SuspendLayout()
            CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.flexSelezioni, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.StatusBar1.SuspendLayout()
            CType(Me.CheckAcq, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.CheckFtVen, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.CheckVen, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'cmdCheckPdC
            '
            Me.cmdCheckPdC.BackColor = System.Drawing.Color.White
            Me.cmdCheckPdC.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdCheckPdC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdCheckPdC.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdCheckPdC.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdCheckPdC.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(548790)), System.Drawing.Image)
            Me.cmdCheckPdC.Location = New System.Drawing.Point(685, 336)
            Me.cmdCheckPdC.Name = Resources2.StringTable.GetString2(548828)
            Me.cmdCheckPdC.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdCheckPdC.Size = New System.Drawing.Size(127, 49)
            Me.cmdCheckPdC.TabIndex = 2
            Me.cmdCheckPdC.Text = Resources2.StringTable.GetString2(548854)
            Me.cmdCheckPdC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdCheckPdC, Resources2.StringTable.GetString2(548900))
            Me.cmdCheckPdC.UseVisualStyleBackColor = False
            '
            'SSTab1
            '
            Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
            Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
            Me.SSTab1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.SSTab1.ItemSize = New System.Drawing.Size(42, 24)
            Me.SSTab1.Location = New System.Drawing.Point(0, 0)
            Me.SSTab1.Name = Resources2.StringTable.GetString2(68848)
            Me.SSTab1.SelectedIndex = 0
            Me.SSTab1.Size = New System.Drawing.Size(972, 636)
            Me.SSTab1.TabIndex = 18
            '
            '_SSTab1_TabPage0
            '
            Me._SSTab1_TabPage0.Controls.Add(Me.frmBilancio)
            Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 28)
            Me._SSTab1_TabPage0.Name = Resources2.StringTable.GetString2(68864)
            Me._SSTab1_TabPage0.Size = New System.Drawing.Size(964, 604)
            Me._SSTab1_TabPage0.TabIndex = 0
            Me._SSTab1_TabPage0.Text = Resources2.StringTable.GetString2(548998)
            '
            'frmBilancio
            '
            Me.frmBilancio.BackColor = System.Drawing.Color.Silver
            Me.frmBilancio.Controls.Add(Me.frameFatturaz)
            Me.frmBilancio.Controls.Add(Me.chkCausale)
            Me.frmBilancio.Controls.Add(Me.cmdCheckPdC)
            Me.frmBilancio.Controls.Add(Me.CheckScrittureApertura)
            Me.frmBilancio.Controls.Add(Me.FrameHelp)
            Me.frmBilancio.Controls.Add(Me.frameBarradistato)
            Me.frmBilancio.Controls.Add(Me.FrameRegistri)
            Me.frmBilancio.Controls.Add(Me.chkFatturazione)
            Me.frmBilancio.Controls.Add(Me.chkRegIVA)
            Me.frmBilancio.Controls.Add(Me.chkMovimenti)
            Me.frmBilancio.Controls.Add(Me.cmdExit)
            Me.frmBilancio.Controls.Add(Me.cmdImport)
            Me.frmBilancio.Controls.Add(Me.txtDataEnd)
            Me.frmBilancio.Controls.Add(Me.txtDataIni)
            Me.frmBilancio.Controls.Add(Me.txtAziendaDestina)
            Me.frmBilancio.Controls.Add(Me.txtCausale)
            Me.frmBilancio.Controls.Add(Me.lblHelpCausali)
            Me.frmBilancio.Controls.Add(Me.Label13)
            Me.frmBilancio.Controls.Add(Me.Label12)
            Me.frmBilancio.Controls.Add(Me.Label6)
            Me.frmBilancio.Dock = System.Windows.Forms.DockStyle.Fill
            Me.frmBilancio.ForeColor = System.Drawing.SystemColors.ControlText
            Me.frmBilancio.Location = New System.Drawing.Point(0, 0)
            Me.frmBilancio.Name = Resources2.StringTable.GetString2(127746)
            Me.frmBilancio.Padding = New System.Windows.Forms.Padding(0)
            Me.frmBilancio.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frmBilancio.Size = New System.Drawing.Size(964, 604)
            Me.frmBilancio.TabIndex = 19
            Me.frmBilancio.TabStop = False
            '
            'frameFatturaz
            '
            Me.frameFatturaz.BackColor = System.Drawing.Color.Transparent
            Me.frameFatturaz.Controls.Add(Me._CheckFtVen_3)
            Me.frameFatturaz.Controls.Add(Me._CheckFtVen_2)
            Me.frameFatturaz.Controls.Add(Me._CheckFtVen_1)
            Me.frameFatturaz.Controls.Add(Me._CheckFtVen_0)
            Me.frameFatturaz.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.frameFatturaz.ForeColor = System.Drawing.SystemColors.ControlText
            Me.frameFatturaz.Location = New System.Drawing.Point(144, 125)
            Me.frameFatturaz.Name = Resources2.StringTable.GetString2(549068)
            Me.frameFatturaz.Padding = New System.Windows.Forms.Padding(0)
            Me.frameFatturaz.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameFatturaz.Size = New System.Drawing.Size(668, 41)
            Me.frameFatturaz.TabIndex = 40
            Me.frameFatturaz.TabStop = False
            '
            '_CheckFtVen_3
            '
            Me._CheckFtVen_3.BackColor = System.Drawing.Color.Transparent
            Me._CheckFtVen_3.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckFtVen_3.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckFtVen.SetIndex(Me._CheckFtVen_3, CType(3, Short))
            Me._CheckFtVen_3.Location = New System.Drawing.Point(508, 13)
            Me._CheckFtVen_3.Name = Resources2.StringTable.GetString2(549098)
            Me._CheckFtVen_3.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckFtVen_3.Size = New System.Drawing.Size(148, 22)
            Me._CheckFtVen_3.TabIndex = 44
            Me._CheckFtVen_3.Text = Resources2.StringTable.GetString2(549128)
            Me._CheckFtVen_3.UseVisualStyleBackColor = False
            '
            '_CheckFtVen_2
            '
            Me._CheckFtVen_2.BackColor = System.Drawing.Color.Transparent
            Me._CheckFtVen_2.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckFtVen_2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckFtVen.SetIndex(Me._CheckFtVen_2, CType(2, Short))
            Me._CheckFtVen_2.Location = New System.Drawing.Point(348, 13)
            Me._CheckFtVen_2.Name = Resources2.StringTable.GetString2(549172)
            Me._CheckFtVen_2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckFtVen_2.Size = New System.Drawing.Size(148, 22)
            Me._CheckFtVen_2.TabIndex = 43
            Me._CheckFtVen_2.Text = Resources2.StringTable.GetString2(549202)
            Me._CheckFtVen_2.UseVisualStyleBackColor = False
            '
            '_CheckFtVen_1
            '
            Me._CheckFtVen_1.BackColor = System.Drawing.Color.Transparent
            Me._CheckFtVen_1.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckFtVen_1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckFtVen.SetIndex(Me._CheckFtVen_1, CType(1, Short))
            Me._CheckFtVen_1.Location = New System.Drawing.Point(184, 13)
            Me._CheckFtVen_1.Name = Resources2.StringTable.GetString2(549246)
            Me._CheckFtVen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckFtVen_1.Size = New System.Drawing.Size(148, 22)
            Me._CheckFtVen_1.TabIndex = 42
            Me._CheckFtVen_1.Text = Resources2.StringTable.GetString2(549276)
            Me._CheckFtVen_1.UseVisualStyleBackColor = False
            '
            '_CheckFtVen_0
            '
            Me._CheckFtVen_0.BackColor = System.Drawing.Color.Transparent
            Me._CheckFtVen_0.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckFtVen_0.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckFtVen.SetIndex(Me._CheckFtVen_0, CType(0, Short))
            Me._CheckFtVen_0.Location = New System.Drawing.Point(8, 13)
            Me._CheckFtVen_0.Name = Resources2.StringTable.GetString2(549320)
            Me._CheckFtVen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckFtVen_0.Size = New System.Drawing.Size(148, 22)
            Me._CheckFtVen_0.TabIndex = 41
            Me._CheckFtVen_0.Text = Resources2.StringTable.GetString2(549350)
            Me._CheckFtVen_0.UseVisualStyleBackColor = False
            '
            'chkCausale
            '
            Me.chkCausale.BackColor = System.Drawing.Color.Transparent
            Me.chkCausale.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkCausale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkCausale.ForeColor = System.Drawing.SystemColors.ControlText
            Me.chkCausale.Location = New System.Drawing.Point(16, 182)
            Me.chkCausale.Name = Resources2.StringTable.GetString2(540922)
            Me.chkCausale.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkCausale.Size = New System.Drawing.Size(185, 20)
            Me.chkCausale.TabIndex = 39
            Me.chkCausale.Text = Resources2.StringTable.GetString2(549394)
            Me.chkCausale.UseVisualStyleBackColor = False
            '
            'CheckScrittureApertura
            '
            Me.CheckScrittureApertura.BackColor = System.Drawing.Color.Transparent
            Me.CheckScrittureApertura.Cursor = System.Windows.Forms.Cursors.Default
            Me.CheckScrittureApertura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.CheckScrittureApertura.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckScrittureApertura.Location = New System.Drawing.Point(240, 16)
            Me.CheckScrittureApertura.Name = Resources2.StringTable.GetString2(549446)
            Me.CheckScrittureApertura.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.CheckScrittureApertura.Size = New System.Drawing.Size(177, 21)
            Me.CheckScrittureApertura.TabIndex = 33
            Me.CheckScrittureApertura.Text = Resources2.StringTable.GetString2(549494)
            Me.CheckScrittureApertura.UseVisualStyleBackColor = False
            '
            'FrameHelp
            '
            Me.FrameHelp.BackColor = System.Drawing.Color.LightGray
            Me.FrameHelp.Controls.Add(Me.Label16)
            Me.FrameHelp.Controls.Add(Me.Label15)
            Me.FrameHelp.Controls.Add(Me.Label14)
            Me.FrameHelp.Controls.Add(Me.lblHelp4)
            Me.FrameHelp.Controls.Add(Me.lblHelp3)
            Me.FrameHelp.Controls.Add(Me.lblHelp2)
            Me.FrameHelp.Controls.Add(Me.lblHelp1)
            Me.FrameHelp.ForeColor = System.Drawing.SystemColors.ControlText
            Me.FrameHelp.Location = New System.Drawing.Point(8, 320)
            Me.FrameHelp.Name = Resources2.StringTable.GetString2(32582)
            Me.FrameHelp.Padding = New System.Windows.Forms.Padding(0)
            Me.FrameHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.FrameHelp.Size = New System.Drawing.Size(633, 153)
            Me.FrameHelp.TabIndex = 29
            Me.FrameHelp.TabStop = False
            '
            'Label16
            '
            Me.Label16.BackColor = System.Drawing.Color.Transparent
            Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label16.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.Label16.Location = New System.Drawing.Point(8, 128)
            Me.Label16.Name = Resources2.StringTable.GetString2(39318)
            Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label16.Size = New System.Drawing.Size(607, 17)
            Me.Label16.TabIndex = 47
            Me.Label16.Text = Resources2.StringTable.GetString2(549540)
            Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'Label15
            '
            Me.Label15.BackColor = System.Drawing.Color.Transparent
            Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label15.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.Label15.Location = New System.Drawing.Point(8, 96)
            Me.Label15.Name = Resources2.StringTable.GetString2(39364)
            Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label15.Size = New System.Drawing.Size(607, 17)
            Me.Label15.TabIndex = 46
            Me.Label15.Text = Resources2.StringTable.GetString2(549704)
            Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'Label14
            '
            Me.Label14.BackColor = System.Drawing.Color.Transparent
            Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label14.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.Label14.Location = New System.Drawing.Point(8, 112)
            Me.Label14.Name = Resources2.StringTable.GetString2(27446)
            Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label14.Size = New System.Drawing.Size(553, 17)
            Me.Label14.TabIndex = 45
            Me.Label14.Text = Resources2.StringTable.GetString2(549776)
            Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'lblHelp4
            '
            Me.lblHelp4.BackColor = System.Drawing.Color.Transparent
            Me.lblHelp4.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblHelp4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblHelp4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.lblHelp4.Location = New System.Drawing.Point(8, 80)
            Me.lblHelp4.Name = Resources2.StringTable.GetString2(549916)
            Me.lblHelp4.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblHelp4.Size = New System.Drawing.Size(553, 17)
            Me.lblHelp4.TabIndex = 36
            Me.lblHelp4.Text = Resources2.StringTable.GetString2(549936)
            Me.lblHelp4.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'lblHelp3
            '
            Me.lblHelp3.BackColor = System.Drawing.Color.Transparent
            Me.lblHelp3.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblHelp3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblHelp3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.lblHelp3.Location = New System.Drawing.Point(8, 64)
            Me.lblHelp3.Name = Resources2.StringTable.GetString2(550158)
            Me.lblHelp3.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblHelp3.Size = New System.Drawing.Size(607, 17)
            Me.lblHelp3.TabIndex = 32
            Me.lblHelp3.Text = Resources2.StringTable.GetString2(550178)
            '
            'lblHelp2
            '
            Me.lblHelp2.BackColor = System.Drawing.Color.Transparent
            Me.lblHelp2.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblHelp2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblHelp2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.lblHelp2.Location = New System.Drawing.Point(8, 48)
            Me.lblHelp2.Name = Resources2.StringTable.GetString2(128176)
            Me.lblHelp2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblHelp2.Size = New System.Drawing.Size(553, 17)
            Me.lblHelp2.TabIndex = 31
            Me.lblHelp2.Text = Resources2.StringTable.GetString2(550258)
            '
            'lblHelp1
            '
            Me.lblHelp1.BackColor = System.Drawing.Color.Transparent
            Me.lblHelp1.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblHelp1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblHelp1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.lblHelp1.Location = New System.Drawing.Point(8, 8)
            Me.lblHelp1.Name = Resources2.StringTable.GetString2(550420)
            Me.lblHelp1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblHelp1.Size = New System.Drawing.Size(617, 41)
            Me.lblHelp1.TabIndex = 30
            Me.lblHelp1.Text = resources.GetString(Resources2.StringTable.GetString2(550440))
            '
            'frameBarradistato
            '
            Me.frameBarradistato.BackColor = System.Drawing.Color.Transparent
            Me.frameBarradistato.Controls.Add(Me.ProgressBar)
            Me.frameBarradistato.Controls.Add(Me.labeltop)
            Me.frameBarradistato.Controls.Add(Me.labelfondo)
            Me.frameBarradistato.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.frameBarradistato.ForeColor = System.Drawing.SystemColors.ControlText
            Me.frameBarradistato.Location = New System.Drawing.Point(32, 247)
            Me.frameBarradistato.Name = Resources2.StringTable.GetString2(129228)
            Me.frameBarradistato.Padding = New System.Windows.Forms.Padding(0)
            Me.frameBarradistato.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameBarradistato.Size = New System.Drawing.Size(729, 70)
            Me.frameBarradistato.TabIndex = 22
            Me.frameBarradistato.TabStop = False
            Me.frameBarradistato.Visible = False
            '
            'ProgressBar
            '
            Me.ProgressBar.Location = New System.Drawing.Point(16, 26)
            Me.ProgressBar.Name = Resources2.StringTable.GetString2(115586)
            Me.ProgressBar.Size = New System.Drawing.Size(697, 25)
            Me.ProgressBar.TabIndex = 23
            '
            'labeltop
            '
            Me.labeltop.BackColor = System.Drawing.Color.Transparent
            Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
            Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
            Me.labeltop.Location = New System.Drawing.Point(16, 10)
            Me.labeltop.Name = Resources2.StringTable.GetString2(115636)
            Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.labeltop.Size = New System.Drawing.Size(353, 17)
            Me.labeltop.TabIndex = 25
            Me.labeltop.Text = Resources2.StringTable.GetString2(115636)
            '
            'labelfondo
            '
            Me.labelfondo.BackColor = System.Drawing.Color.Transparent
            Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
            Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
            Me.labelfondo.Location = New System.Drawing.Point(16, 50)
            Me.labelfondo.Name = Resources2.StringTable.GetString2(115612)
            Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.labelfondo.Size = New System.Drawing.Size(689, 17)
            Me.labelfondo.TabIndex = 24
            Me.labelfondo.Text = Resources2.StringTable.GetString2(115612)
            '
            'FrameRegistri
            '
            Me.FrameRegistri.BackColor = System.Drawing.Color.Transparent
            Me.FrameRegistri.Controls.Add(Me.CheckIncassi)
            Me.FrameRegistri.Controls.Add(Me._CheckVen_3)
            Me.FrameRegistri.Controls.Add(Me._CheckVen_2)
            Me.FrameRegistri.Controls.Add(Me._CheckVen_1)
            Me.FrameRegistri.Controls.Add(Me._CheckAcq_3)
            Me.FrameRegistri.Controls.Add(Me._CheckAcq_2)
            Me.FrameRegistri.Controls.Add(Me._CheckAcq_1)
            Me.FrameRegistri.Controls.Add(Me._CheckVen_0)
            Me.FrameRegistri.Controls.Add(Me._CheckAcq_0)
            Me.FrameRegistri.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FrameRegistri.ForeColor = System.Drawing.SystemColors.ControlText
            Me.FrameRegistri.Location = New System.Drawing.Point(144, 35)
            Me.FrameRegistri.Name = Resources2.StringTable.GetString2(550470)
            Me.FrameRegistri.Padding = New System.Windows.Forms.Padding(0)
            Me.FrameRegistri.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.FrameRegistri.Size = New System.Drawing.Size(569, 89)
            Me.FrameRegistri.TabIndex = 17
            Me.FrameRegistri.TabStop = False
            '
            'CheckIncassi
            '
            Me.CheckIncassi.BackColor = System.Drawing.Color.Transparent
            Me.CheckIncassi.Cursor = System.Windows.Forms.Cursors.Default
            Me.CheckIncassi.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckIncassi.Location = New System.Drawing.Point(8, 64)
            Me.CheckIncassi.Name = Resources2.StringTable.GetString2(550500)
            Me.CheckIncassi.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.CheckIncassi.Size = New System.Drawing.Size(158, 22)
            Me.CheckIncassi.TabIndex = 16
            Me.CheckIncassi.Text = Resources2.StringTable.GetString2(550528)
            Me.CheckIncassi.UseVisualStyleBackColor = False
            '
            '_CheckVen_3
            '
            Me._CheckVen_3.BackColor = System.Drawing.Color.Transparent
            Me._CheckVen_3.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckVen_3.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckVen.SetIndex(Me._CheckVen_3, CType(3, Short))
            Me._CheckVen_3.Location = New System.Drawing.Point(432, 40)
            Me._CheckVen_3.Name = Resources2.StringTable.GetString2(550574)
            Me._CheckVen_3.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckVen_3.Size = New System.Drawing.Size(130, 22)
            Me._CheckVen_3.TabIndex = 15
            Me._CheckVen_3.Text = Resources2.StringTable.GetString2(550600)
            Me._CheckVen_3.UseVisualStyleBackColor = False
            '
            '_CheckVen_2
            '
            Me._CheckVen_2.BackColor = System.Drawing.Color.Transparent
            Me._CheckVen_2.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckVen_2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckVen.SetIndex(Me._CheckVen_2, CType(2, Short))
            Me._CheckVen_2.Location = New System.Drawing.Point(296, 40)
            Me._CheckVen_2.Name = Resources2.StringTable.GetString2(550634)
            Me._CheckVen_2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckVen_2.Size = New System.Drawing.Size(129, 22)
            Me._CheckVen_2.TabIndex = 14
            Me._CheckVen_2.Text = Resources2.StringTable.GetString2(550660)
            Me._CheckVen_2.UseVisualStyleBackColor = False
            '
            '_CheckVen_1
            '
            Me._CheckVen_1.BackColor = System.Drawing.Color.Transparent
            Me._CheckVen_1.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckVen_1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckVen.SetIndex(Me._CheckVen_1, CType(1, Short))
            Me._CheckVen_1.Location = New System.Drawing.Point(152, 40)
            Me._CheckVen_1.Name = Resources2.StringTable.GetString2(550694)
            Me._CheckVen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckVen_1.Size = New System.Drawing.Size(129, 22)
            Me._CheckVen_1.TabIndex = 13
            Me._CheckVen_1.Text = Resources2.StringTable.GetString2(550720)
            Me._CheckVen_1.UseVisualStyleBackColor = False
            '
            '_CheckAcq_3
            '
            Me._CheckAcq_3.BackColor = System.Drawing.Color.Transparent
            Me._CheckAcq_3.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckAcq_3.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckAcq.SetIndex(Me._CheckAcq_3, CType(3, Short))
            Me._CheckAcq_3.Location = New System.Drawing.Point(432, 16)
            Me._CheckAcq_3.Name = Resources2.StringTable.GetString2(550754)
            Me._CheckAcq_3.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckAcq_3.Size = New System.Drawing.Size(130, 22)
            Me._CheckAcq_3.TabIndex = 11
            Me._CheckAcq_3.Text = Resources2.StringTable.GetString2(550780)
            Me._CheckAcq_3.UseVisualStyleBackColor = False
            '
            '_CheckAcq_2
            '
            Me._CheckAcq_2.BackColor = System.Drawing.Color.Transparent
            Me._CheckAcq_2.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckAcq_2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckAcq.SetIndex(Me._CheckAcq_2, CType(2, Short))
            Me._CheckAcq_2.Location = New System.Drawing.Point(296, 16)
            Me._CheckAcq_2.Name = Resources2.StringTable.GetString2(550816)
            Me._CheckAcq_2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckAcq_2.Size = New System.Drawing.Size(130, 22)
            Me._CheckAcq_2.TabIndex = 10
            Me._CheckAcq_2.Text = Resources2.StringTable.GetString2(550842)
            Me._CheckAcq_2.UseVisualStyleBackColor = False
            '
            '_CheckAcq_1
            '
            Me._CheckAcq_1.BackColor = System.Drawing.Color.Transparent
            Me._CheckAcq_1.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckAcq_1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckAcq.SetIndex(Me._CheckAcq_1, CType(1, Short))
            Me._CheckAcq_1.Location = New System.Drawing.Point(152, 16)
            Me._CheckAcq_1.Name = Resources2.StringTable.GetString2(550878)
            Me._CheckAcq_1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckAcq_1.Size = New System.Drawing.Size(129, 22)
            Me._CheckAcq_1.TabIndex = 9
            Me._CheckAcq_1.Text = Resources2.StringTable.GetString2(550904)
            Me._CheckAcq_1.UseVisualStyleBackColor = False
            '
            '_CheckVen_0
            '
            Me._CheckVen_0.BackColor = System.Drawing.Color.Transparent
            Me._CheckVen_0.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckVen_0.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckVen.SetIndex(Me._CheckVen_0, CType(0, Short))
            Me._CheckVen_0.Location = New System.Drawing.Point(8, 40)
            Me._CheckVen_0.Name = Resources2.StringTable.GetString2(550940)
            Me._CheckVen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckVen_0.Size = New System.Drawing.Size(136, 22)
            Me._CheckVen_0.TabIndex = 12
            Me._CheckVen_0.Text = Resources2.StringTable.GetString2(550966)
            Me._CheckVen_0.UseVisualStyleBackColor = False
            '
            '_CheckAcq_0
            '
            Me._CheckAcq_0.BackColor = System.Drawing.Color.Transparent
            Me._CheckAcq_0.Cursor = System.Windows.Forms.Cursors.Default
            Me._CheckAcq_0.ForeColor = System.Drawing.SystemColors.ControlText
            Me.CheckAcq.SetIndex(Me._CheckAcq_0, CType(0, Short))
            Me._CheckAcq_0.Location = New System.Drawing.Point(8, 16)
            Me._CheckAcq_0.Name = Resources2.StringTable.GetString2(551000)
            Me._CheckAcq_0.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._CheckAcq_0.Size = New System.Drawing.Size(136, 22)
            Me._CheckAcq_0.TabIndex = 8
            Me._CheckAcq_0.Text = Resources2.StringTable.GetString2(551026)
            Me._CheckAcq_0.UseVisualStyleBackColor = False
            '
            'chkFatturazione
            '
            Me.chkFatturazione.BackColor = System.Drawing.Color.Transparent
            Me.chkFatturazione.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkFatturazione.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkFatturazione.ForeColor = System.Drawing.SystemColors.ControlText
            Me.chkFatturazione.Location = New System.Drawing.Point(16, 138)
            Me.chkFatturazione.Name = Resources2.StringTable.GetString2(551062)
            Me.chkFatturazione.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkFatturazione.Size = New System.Drawing.Size(168, 22)
            Me.chkFatturazione.TabIndex = 5
            Me.chkFatturazione.Text = Resources2.StringTable.GetString2(551096)
            Me.chkFatturazione.UseVisualStyleBackColor = False
            '
            'chkRegIVA
            '
            Me.chkRegIVA.BackColor = System.Drawing.Color.Transparent
            Me.chkRegIVA.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkRegIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkRegIVA.ForeColor = System.Drawing.SystemColors.ControlText
            Me.chkRegIVA.Location = New System.Drawing.Point(16, 40)
            Me.chkRegIVA.Name = Resources2.StringTable.GetString2(551124)
            Me.chkRegIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkRegIVA.Size = New System.Drawing.Size(121, 21)
            Me.chkRegIVA.TabIndex = 7
            Me.chkRegIVA.Text = Resources2.StringTable.GetString2(294302)
            Me.chkRegIVA.UseVisualStyleBackColor = False
            '
            'chkMovimenti
            '
            Me.chkMovimenti.BackColor = System.Drawing.Color.Transparent
            Me.chkMovimenti.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkMovimenti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkMovimenti.ForeColor = System.Drawing.SystemColors.ControlText
            Me.chkMovimenti.Location = New System.Drawing.Point(16, 16)
            Me.chkMovimenti.Name = Resources2.StringTable.GetString2(309298)
            Me.chkMovimenti.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkMovimenti.Size = New System.Drawing.Size(193, 20)
            Me.chkMovimenti.TabIndex = 6
            Me.chkMovimenti.Text = Resources2.StringTable.GetString2(551146)
            Me.chkMovimenti.UseVisualStyleBackColor = False
            '
            'cmdExit
            '
            Me.cmdExit.BackColor = System.Drawing.Color.White
            Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdExit.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdExit.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(18128)), System.Drawing.Image)
            Me.cmdExit.Location = New System.Drawing.Point(832, 408)
            Me.cmdExit.Name = Resources2.StringTable.GetString2(18158)
            Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdExit.Size = New System.Drawing.Size(110, 41)
            Me.cmdExit.TabIndex = 4
            Me.cmdExit.Text = Resources2.StringTable.GetString2(18176)
            Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.cmdExit.UseVisualStyleBackColor = False
            '
            'cmdImport
            '
            Me.cmdImport.BackColor = System.Drawing.Color.White
            Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdImport.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdImport.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(127812)), System.Drawing.Image)
            Me.cmdImport.Location = New System.Drawing.Point(685, 407)
            Me.cmdImport.Name = Resources2.StringTable.GetString2(127846)
            Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdImport.Size = New System.Drawing.Size(127, 42)
            Me.cmdImport.TabIndex = 3
            Me.cmdImport.Text = Resources2.StringTable.GetString2(127868)
            Me.cmdImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.cmdImport.UseVisualStyleBackColor = False
            '
            'txtDataEnd
            '
            Me.txtDataEnd.AllowEmptyDateTextValue = False
            Me.txtDataEnd.AllowNegative = False
            Me.txtDataEnd.AutoTab = False
            Me.txtDataEnd.BorderColor = System.Drawing.Color.Black
            Me.txtDataEnd.BP = True
            Me.txtDataEnd.CMcopy = Resources2.StringTable.GetString2(17820)
            Me.txtDataEnd.CMcut = Resources2.StringTable.GetString2(17832)
            Me.txtDataEnd.CMdel = Resources2.StringTable.GetString2(17842)
            Me.txtDataEnd.CMpaste = Resources2.StringTable.GetString2(17852)
            Me.txtDataEnd.CtlEnabled = True
            Me.txtDataEnd.DecimalPlaces = 0
            Me.txtDataEnd.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.txtDataEnd.ErrorBeep = True
            Me.txtDataEnd.Flash = False
            Me.txtDataEnd.InputType = mrTextbox.mrTextbox._IType.ittDDMMYYYY
            Me.txtDataEnd.IsTextToBeSelected = False
            Me.txtDataEnd.Location = New System.Drawing.Point(291, 216)
            Me.txtDataEnd.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtDataEnd.MaxLength = 10
            Me.txtDataEnd.MaxNumber = 0
            Me.txtDataEnd.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtDataEnd.MinNumber = 0
            Me.txtDataEnd.mrAlignment = 0
            Me.txtDataEnd.mrAppearance = 0
            Me.txtDataEnd.mrBorderStyle = 2
            Me.txtDataEnd.mrTextType = 2
            Me.txtDataEnd.Name = Resources2.StringTable.GetString2(551194)
            Me.txtDataEnd.NegativeAllowed = False
            Me.txtDataEnd.NumericEmptyIsNotZero = False
            Me.txtDataEnd.Range = False
            Me.txtDataEnd.RangeMax = 0.0R
            Me.txtDataEnd.RangeMin = 0.0R
            Me.txtDataEnd.ShortcutsEnabled = False
            Me.txtDataEnd.ShowCalendar = True
            Me.txtDataEnd.Size = New System.Drawing.Size(102, 25)
            Me.txtDataEnd.TabIndex = 1
            Me.txtDataEnd.Text = Resources2.StringTable.GetString2(551218)
            Me.txtDataEnd.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
            Me.txtDataEnd.TriPosition = mrTextbox.mrTextbox._TriPos.tpNone
            Me.txtDataEnd.ValidCharaters = ""
            Me.txtDataEnd.Value = New Date(2024, 9, 10, 16, 39, 25, 395)
            Me.txtDataEnd.WhatType = 2
            '
            'txtDataIni
            '
            Me.txtDataIni.AllowEmptyDateTextValue = False
            Me.txtDataIni.AllowNegative = False
            Me.txtDataIni.AutoTab = False
            Me.txtDataIni.BorderColor = System.Drawing.Color.Black
            Me.txtDataIni.BP = True
            Me.txtDataIni.CMcopy = Resources2.StringTable.GetString2(17820)
            Me.txtDataIni.CMcut = Resources2.StringTable.GetString2(17832)
            Me.txtDataIni.CMdel = Resources2.StringTable.GetString2(17842)
            Me.txtDataIni.CMpaste = Resources2.StringTable.GetString2(17852)
            Me.txtDataIni.CtlEnabled = True
            Me.txtDataIni.DecimalPlaces = 0
            Me.txtDataIni.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.txtDataIni.ErrorBeep = True
            Me.txtDataIni.Flash = False
            Me.txtDataIni.InputType = mrTextbox.mrTextbox._IType.ittDDMMYYYY
            Me.txtDataIni.IsTextToBeSelected = False
            Me.txtDataIni.Location = New System.Drawing.Point(154, 216)
            Me.txtDataIni.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtDataIni.MaxLength = 10
            Me.txtDataIni.MaxNumber = 0
            Me.txtDataIni.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtDataIni.MinNumber = 0
            Me.txtDataIni.mrAlignment = 0
            Me.txtDataIni.mrAppearance = 0
            Me.txtDataIni.mrBorderStyle = 2
            Me.txtDataIni.mrTextType = 2
            Me.txtDataIni.Name = Resources2.StringTable.GetString2(551242)
            Me.txtDataIni.NegativeAllowed = False
            Me.txtDataIni.NumericEmptyIsNotZero = False
            Me.txtDataIni.Range = False
            Me.txtDataIni.RangeMax = 0.0R
            Me.txtDataIni.RangeMin = 0.0R
            Me.txtDataIni.ShortcutsEnabled = False
            Me.txtDataIni.ShowCalendar = True
            Me.txtDataIni.Size = New System.Drawing.Size(105, 25)
            Me.txtDataIni.TabIndex = 0
            Me.txtDataIni.Text = Resources2.StringTable.GetString2(551218)
            Me.txtDataIni.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
            Me.txtDataIni.TriPosition = mrTextbox.mrTextbox._TriPos.tpNone
            Me.txtDataIni.ValidCharaters = ""
            Me.txtDataIni.Value = New Date(2024, 9, 10, 16, 39, 25, 398)
            Me.txtDataIni.WhatType = 2
            '
            'txtAziendaDestina
            '
            Me.txtAziendaDestina.AllowEmptyDateTextValue = False
            Me.txtAziendaDestina.AllowNegative = False
            Me.txtAziendaDestina.AutoTab = True
            Me.txtAziendaDestina.BorderColor = System.Drawing.Color.Black
            Me.txtAziendaDestina.BP = False
            Me.txtAziendaDestina.CMcopy = Resources2.StringTable.GetString2(17820)
            Me.txtAziendaDestina.CMcut = Resources2.StringTable.GetString2(17832)
            Me.txtAziendaDestina.CMdel = Resources2.StringTable.GetString2(17842)
            Me.txtAziendaDestina.CMpaste = Resources2.StringTable.GetString2(17852)
            Me.txtAziendaDestina.CtlEnabled = True
            Me.txtAziendaDestina.DecimalPlaces = 0
            Me.txtAziendaDestina.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.txtAziendaDestina.ErrorBeep = False
            Me.txtAziendaDestina.Flash = False
            Me.txtAziendaDestina.InputType = mrTextbox.mrTextbox._IType.ittALFANUM
            Me.txtAziendaDestina.IsTextToBeSelected = False
            Me.txtAziendaDestina.Location = New System.Drawing.Point(568, 216)
            Me.txtAziendaDestina.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtAziendaDestina.MaxLength = 50
            Me.txtAziendaDestina.MaxNumber = 0
            Me.txtAziendaDestina.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtAziendaDestina.MinNumber = 0
            Me.txtAziendaDestina.mrAlignment = 0
            Me.txtAziendaDestina.mrAppearance = 0
            Me.txtAziendaDestina.mrBorderStyle = 2
            Me.txtAziendaDestina.mrTextType = 0
            Me.txtAziendaDestina.Name = Resources2.StringTable.GetString2(551266)
            Me.txtAziendaDestina.NegativeAllowed = False
            Me.txtAziendaDestina.NumericEmptyIsNotZero = False
            Me.txtAziendaDestina.Range = False
            Me.txtAziendaDestina.RangeMax = 0.0R
            Me.txtAziendaDestina.RangeMin = 0.0R
            Me.txtAziendaDestina.ShortcutsEnabled = False
            Me.txtAziendaDestina.ShowCalendar = False
            Me.txtAziendaDestina.Size = New System.Drawing.Size(113, 25)
            Me.txtAziendaDestina.TabIndex = 35
            Me.txtAziendaDestina.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
            Me.txtAziendaDestina.TriPosition = mrTextbox.mrTextbox._TriPos.tpNone
            Me.txtAziendaDestina.ValidCharaters = ""
            Me.txtAziendaDestina.Value = New Date(2024, 9, 10, 16, 39, 25, 400)
            Me.txtAziendaDestina.WhatType = 0
            '
            'txtCausale
            '
            Me.txtCausale.AllowEmptyDateTextValue = False
            Me.txtCausale.AllowNegative = False
            Me.txtCausale.AutoTab = True
            Me.txtCausale.BorderColor = System.Drawing.Color.Black
            Me.txtCausale.BP = False
            Me.txtCausale.CMcopy = Resources2.StringTable.GetString2(17820)
            Me.txtCausale.CMcut = Resources2.StringTable.GetString2(17832)
            Me.txtCausale.CMdel = Resources2.StringTable.GetString2(17842)
            Me.txtCausale.CMpaste = Resources2.StringTable.GetString2(17852)
            Me.txtCausale.CtlEnabled = True
            Me.txtCausale.DecimalPlaces = 0
            Me.txtCausale.DecimalSign = Resources2.StringTable.GetString2(584)
            Me.txtCausale.ErrorBeep = False
            Me.txtCausale.Flash = False
            Me.txtCausale.InputType = mrTextbox.mrTextbox._IType.ittALFANUM
            Me.txtCausale.IsTextToBeSelected = False
            Me.txtCausale.Location = New System.Drawing.Point(208, 176)
            Me.txtCausale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtCausale.MaxLength = 50
            Me.txtCausale.MaxNumber = 0
            Me.txtCausale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtCausale.MinNumber = 0
            Me.txtCausale.mrAlignment = 0
            Me.txtCausale.mrAppearance = 0
            Me.txtCausale.mrBorderStyle = 2
            Me.txtCausale.mrTextType = 0
            Me.txtCausale.Name = Resources2.StringTable.GetString2(551304)
            Me.txtCausale.NegativeAllowed = False
            Me.txtCausale.NumericEmptyIsNotZero = False
            Me.txtCausale.Range = False
            Me.txtCausale.RangeMax = 0.0R
            Me.txtCausale.RangeMin = 0.0R
            Me.txtCausale.ShortcutsEnabled = False
            Me.txtCausale.ShowCalendar = False
            Me.txtCausale.Size = New System.Drawing.Size(65, 25)
            Me.txtCausale.TabIndex = 37
            Me.txtCausale.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
            Me.txtCausale.TriPosition = mrTextbox.mrTextbox._TriPos.tpNone
            Me.txtCausale.ValidCharaters = ""
            Me.txtCausale.Value = New Date(2024, 9, 10, 16, 39, 25, 402)
            Me.txtCausale.WhatType = 0
            '
            'lblHelpCausali
            '
            Me.lblHelpCausali.BackColor = System.Drawing.Color.Transparent
            Me.lblHelpCausali.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblHelpCausali.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblHelpCausali.ForeColor = System.Drawing.SystemColors.ControlText
            Me.lblHelpCausali.Location = New System.Drawing.Point(288, 184)
            Me.lblHelpCausali.Name = Resources2.StringTable.GetString2(551328)
            Me.lblHelpCausali.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblHelpCausali.Size = New System.Drawing.Size(418, 17)
            Me.lblHelpCausali.TabIndex = 38
            Me.lblHelpCausali.Text = Resources2.StringTable.GetString2(551360)
            '
            'Label13
            '
            Me.Label13.BackColor = System.Drawing.Color.Transparent
            Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label13.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label13.Location = New System.Drawing.Point(398, 223)
            Me.Label13.Name = Resources2.StringTable.GetString2(27412)
            Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label13.Size = New System.Drawing.Size(166, 17)
            Me.Label13.TabIndex = 34
            Me.Label13.Text = Resources2.StringTable.GetString2(551476)
            Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label12
            '
            Me.Label12.BackColor = System.Drawing.Color.Transparent
            Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label12.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label12.Location = New System.Drawing.Point(16, 223)
            Me.Label12.Name = Resources2.StringTable.GetString2(27932)
            Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label12.Size = New System.Drawing.Size(137, 17)
            Me.Label12.TabIndex = 28
            Me.Label12.Text = Resources2.StringTable.GetString2(551528)
            Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label6
            '
            Me.Label6.BackColor = System.Drawing.Color.Transparent
            Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label6.Location = New System.Drawing.Point(269, 223)
            Me.Label6.Name = Resources2.StringTable.GetString2(48020)
            Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label6.Size = New System.Drawing.Size(17, 17)
            Me.Label6.TabIndex = 27
            Me.Label6.Text = Resources2.StringTable.GetString2(115124)
            Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            '_SSTab1_TabPage1
            '
            Me._SSTab1_TabPage1.Controls.Add(Me.Frame1)
            Me._SSTab1_TabPage1.Controls.Add(Me.lblDisco)
            Me._SSTab1_TabPage1.Controls.Add(Me.Label4)
            Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 28)
            Me._SSTab1_TabPage1.Name = Resources2.StringTable.GetString2(75698)
            Me._SSTab1_TabPage1.Size = New System.Drawing.Size(964, 604)
            Me._SSTab1_TabPage1.TabIndex = 1
            Me._SSTab1_TabPage1.Text = Resources2.StringTable.GetString2(551574)
            '
            'Frame1
            '
            Me.Frame1.BackColor = System.Drawing.Color.Transparent
            Me.Frame1.Controls.Add(Me.Label17)
            Me.Frame1.Controls.Add(Me.Frame2)
            Me.Frame1.Controls.Add(Me.FlexGrid)
            Me.Frame1.Controls.Add(Me.flexSelezioni)
            Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Frame1.Location = New System.Drawing.Point(0, 0)
            Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
            Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
            Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Frame1.Size = New System.Drawing.Size(964, 604)
            Me.Frame1.TabIndex = 48
            Me.Frame1.TabStop = False
            '
            'Frame2
            '
            Me.Frame2.BackColor = System.Drawing.Color.Transparent
            Me.Frame2.Controls.Add(Me.chkApertura)
            Me.Frame2.Controls.Add(Me.chkChiusura)
            Me.Frame2.Controls.Add(Me.lblDescrizione)
            Me.Frame2.Controls.Add(Me.lblOpzioneIVA)
            Me.Frame2.Controls.Add(Me.Label11)
            Me.Frame2.Controls.Add(Me.Label2)
            Me.Frame2.Controls.Add(Me.Label3)
            Me.Frame2.Controls.Add(Me.Label1)
            Me.Frame2.Controls.Add(Me.Label5)
            Me.Frame2.Controls.Add(Me.Label7)
            Me.Frame2.Controls.Add(Me.Label8)
            Me.Frame2.Controls.Add(Me.Label9)
            Me.Frame2.Controls.Add(Me.lblPeriodoIVA)
            Me.Frame2.Controls.Add(Me.lblNumOp)
            Me.Frame2.Controls.Add(Me.lblUtilePerdita)
            Me.Frame2.Controls.Add(Me.lblFatVendita)
            Me.Frame2.Controls.Add(Me.Label10)
            Me.Frame2.Controls.Add(Me.lblDataEsercizio)
            Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
            Me.Frame2.Location = New System.Drawing.Point(6, 445)
            Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
            Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
            Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Frame2.Size = New System.Drawing.Size(952, 73)
            Me.Frame2.TabIndex = 49
            Me.Frame2.TabStop = False
            '
            'chkApertura
            '
            Me.chkApertura.BackColor = System.Drawing.Color.Transparent
            Me.chkApertura.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkApertura.Enabled = False
            Me.chkApertura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkApertura.ForeColor = System.Drawing.SystemColors.ControlText
            Me.chkApertura.Location = New System.Drawing.Point(824, 32)
            Me.chkApertura.Name = Resources2.StringTable.GetString2(551622)
            Me.chkApertura.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkApertura.Size = New System.Drawing.Size(125, 17)
            Me.chkApertura.TabIndex = 51
            Me.chkApertura.UseVisualStyleBackColor = False
            '
            'chkChiusura
            '
            Me.chkChiusura.BackColor = System.Drawing.Color.Transparent
            Me.chkChiusura.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkChiusura.Enabled = False
            Me.chkChiusura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkChiusura.ForeColor = System.Drawing.SystemColors.ControlText
            Me.chkChiusura.Location = New System.Drawing.Point(824, 48)
            Me.chkChiusura.Name = Resources2.StringTable.GetString2(551648)
            Me.chkChiusura.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkChiusura.Size = New System.Drawing.Size(125, 17)
            Me.chkChiusura.TabIndex = 50
            Me.chkChiusura.UseVisualStyleBackColor = False
            '
            'lblDescrizione
            '
            Me.lblDescrizione.BackColor = System.Drawing.Color.Transparent
            Me.lblDescrizione.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblDescrizione.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblDescrizione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.lblDescrizione.Location = New System.Drawing.Point(112, 16)
            Me.lblDescrizione.Name = Resources2.StringTable.GetString2(551674)
            Me.lblDescrizione.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblDescrizione.Size = New System.Drawing.Size(281, 17)
            Me.lblDescrizione.TabIndex = 67
            Me.lblDescrizione.Text = Resources2.StringTable.GetString2(551674)
            Me.lblDescrizione.UseMnemonic = False
            '
            'lblOpzioneIVA
            '
            Me.lblOpzioneIVA.BackColor = System.Drawing.Color.Transparent
            Me.lblOpzioneIVA.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblOpzioneIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblOpzioneIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.lblOpzioneIVA.Location = New System.Drawing.Point(112, 32)
            Me.lblOpzioneIVA.Name = Resources2.StringTable.GetString2(551706)
            Me.lblOpzioneIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblOpzioneIVA.Size = New System.Drawing.Size(97, 17)
            Me.lblOpzioneIVA.TabIndex = 66
            Me.lblOpzioneIVA.Text = Resources2.StringTable.GetString2(551706)
            '
            'Label11
            '
            Me.Label11.BackColor = System.Drawing.Color.Transparent
            Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label11.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label11.Location = New System.Drawing.Point(8, 16)
            Me.Label11.Name = Resources2.StringTable.GetString2(39524)
            Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label11.Size = New System.Drawing.Size(81, 17)
            Me.Label11.TabIndex = 65
            Me.Label11.Text = Resources2.StringTable.GetString2(551736)
            '
            'Label2
            '
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label2.Location = New System.Drawing.Point(8, 32)
            Me.Label2.Name = Resources2.StringTable.GetString2(27502)
            Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label2.Size = New System.Drawing.Size(81, 17)
            Me.Label2.TabIndex = 64
            Me.Label2.Text = Resources2.StringTable.GetString2(551756)
            '
            'Label3
            '
            Me.Label3.BackColor = System.Drawing.Color.Transparent
            Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label3.Location = New System.Drawing.Point(8, 48)
            Me.Label3.Name = Resources2.StringTable.GetString2(40018)
            Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label3.Size = New System.Drawing.Size(81, 17)
            Me.Label3.TabIndex = 63
            Me.Label3.Text = Resources2.StringTable.GetString2(421288)
            '
            'Label1
            '
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label1.Location = New System.Drawing.Point(464, 48)
            Me.Label1.Name = Resources2.StringTable.GetString2(26440)
            Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label1.Size = New System.Drawing.Size(105, 17)
            Me.Label1.TabIndex = 62
            Me.Label1.Text = Resources2.StringTable.GetString2(551774)
            '
            'Label5
            '
            Me.Label5.BackColor = System.Drawing.Color.Transparent
            Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label5.Location = New System.Drawing.Point(698, 32)
            Me.Label5.Name = Resources2.StringTable.GetString2(48104)
            Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label5.Size = New System.Drawing.Size(120, 17)
            Me.Label5.TabIndex = 61
            Me.Label5.Text = Resources2.StringTable.GetString2(551814)
            Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label7
            '
            Me.Label7.BackColor = System.Drawing.Color.Transparent
            Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label7.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label7.Location = New System.Drawing.Point(472, 32)
            Me.Label7.Name = Resources2.StringTable.GetString2(39706)
            Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label7.Size = New System.Drawing.Size(97, 17)
            Me.Label7.TabIndex = 60
            Me.Label7.Text = Resources2.StringTable.GetString2(551848)
            Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'Label8
            '
            Me.Label8.BackColor = System.Drawing.Color.Transparent
            Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label8.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label8.Location = New System.Drawing.Point(220, 48)
            Me.Label8.Name = Resources2.StringTable.GetString2(39408)
            Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label8.Size = New System.Drawing.Size(108, 17)
            Me.Label8.TabIndex = 59
            Me.Label8.Text = Resources2.StringTable.GetString2(551880)
            '
            'Label9
            '
            Me.Label9.BackColor = System.Drawing.Color.Transparent
            Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label9.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label9.Location = New System.Drawing.Point(698, 48)
            Me.Label9.Name = Resources2.StringTable.GetString2(39558)
            Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label9.Size = New System.Drawing.Size(120, 17)
            Me.Label9.TabIndex = 58
            Me.Label9.Text = Resources2.StringTable.GetString2(551928)
            Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'lblPeriodoIVA
            '
            Me.lblPeriodoIVA.BackColor = System.Drawing.Color.Transparent
            Me.lblPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblPeriodoIVA.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblPeriodoIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.lblPeriodoIVA.Location = New System.Drawing.Point(112, 48)
            Me.lblPeriodoIVA.Name = Resources2.StringTable.GetString2(480980)
            Me.lblPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblPeriodoIVA.Size = New System.Drawing.Size(145, 17)
            Me.lblPeriodoIVA.TabIndex = 57
            Me.lblPeriodoIVA.Text = Resources2.StringTable.GetString2(480980)
            '
            'lblNumOp
            '
            Me.lblNumOp.BackColor = System.Drawing.Color.Transparent
            Me.lblNumOp.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblNumOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblNumOp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.lblNumOp.Location = New System.Drawing.Point(576, 48)
            Me.lblNumOp.Name = Resources2.StringTable.GetString2(551962)
            Me.lblNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblNumOp.Size = New System.Drawing.Size(73, 17)
            Me.lblNumOp.TabIndex = 56
            Me.lblNumOp.Text = Resources2.StringTable.GetString2(551962)
            '
            'lblUtilePerdita
            '
            Me.lblUtilePerdita.BackColor = System.Drawing.Color.Transparent
            Me.lblUtilePerdita.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblUtilePerdita.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblUtilePerdita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.lblUtilePerdita.Location = New System.Drawing.Point(576, 32)
            Me.lblUtilePerdita.Name = Resources2.StringTable.GetString2(551982)
            Me.lblUtilePerdita.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblUtilePerdita.Size = New System.Drawing.Size(81, 17)
            Me.lblUtilePerdita.TabIndex = 55
            Me.lblUtilePerdita.Text = Resources2.StringTable.GetString2(551982)
            '
            'lblFatVendita
            '
            Me.lblFatVendita.BackColor = System.Drawing.Color.Transparent
            Me.lblFatVendita.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblFatVendita.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblFatVendita.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.lblFatVendita.Location = New System.Drawing.Point(328, 48)
            Me.lblFatVendita.Name = Resources2.StringTable.GetString2(552016)
            Me.lblFatVendita.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblFatVendita.Size = New System.Drawing.Size(89, 17)
            Me.lblFatVendita.TabIndex = 54
            Me.lblFatVendita.Text = Resources2.StringTable.GetString2(552016)
            '
            'Label10
            '
            Me.Label10.BackColor = System.Drawing.Color.Transparent
            Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label10.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label10.Location = New System.Drawing.Point(220, 32)
            Me.Label10.Name = Resources2.StringTable.GetString2(27888)
            Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label10.Size = New System.Drawing.Size(101, 18)
            Me.Label10.TabIndex = 53
            Me.Label10.Text = Resources2.StringTable.GetString2(552046)
            '
            'lblDataEsercizio
            '
            Me.lblDataEsercizio.BackColor = System.Drawing.Color.Transparent
            Me.lblDataEsercizio.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblDataEsercizio.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblDataEsercizio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.lblDataEsercizio.Location = New System.Drawing.Point(328, 32)
            Me.lblDataEsercizio.Name = Resources2.StringTable.GetString2(552086)
            Me.lblDataEsercizio.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblDataEsercizio.Size = New System.Drawing.Size(153, 18)
            Me.lblDataEsercizio.TabIndex = 52
            Me.lblDataEsercizio.Text = Resources2.StringTable.GetString2(551674)
            Me.lblDataEsercizio.UseMnemonic = False
            '
            'FlexGrid
            '
            Me.FlexGrid.AllowUserToAddRows = False
            Me.FlexGrid.AllowUserToDeleteRows = False
            Me.FlexGrid.AllowUserToResizeColumns = False
            Me.FlexGrid.AllowUserToResizeRows = False
            Me.FlexGrid.BackColorFixed = System.Drawing.SystemColors.Control
            Me.FlexGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.FlexGrid.CausesValidation = False
            Me.FlexGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Me.FlexGrid.ClipSeparators = ""
            Me.FlexGrid.ColSel = 0
            Me.FlexGrid.ColumCount = 0
            Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.FlexGrid.DecimalSeparator = Resources2.StringTable.GetString2(584)
            Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            Me.FlexGrid.EnableHeadersVisualStyles = False
            Me.FlexGrid.ExtendLastCol = False
            Me.FlexGrid.FixedCols = 0
            Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
            Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
            Me.FlexGrid.IsNewTable = False
            Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
            Me.FlexGrid.LeftCol = 0
            Me.FlexGrid.Location = New System.Drawing.Point(4, 11)
            Me.FlexGrid.Name = Resources2.StringTable.GetString2(49136)
            Me.FlexGrid.NextCurrentCol = -1
            Me.FlexGrid.NextCurrentRow = -1
            Me.FlexGrid.OnEnterGoNextCol = False
            Me.FlexGrid.Row = 0
            Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            Me.FlexGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
            Me.FlexGrid.RowHeadersVisible = False
            Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            Me.FlexGrid.RowSel = 0
            Me.FlexGrid.ScrollTrack = True
            Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.FlexGrid.SetGridStyle = 7
            Me.FlexGrid.ShowCellToolTips = False
            Me.FlexGrid.Size = New System.Drawing.Size(958, 438)
            Me.FlexGrid.StandardTab = True
            Me.FlexGrid.StopPaint = False
            Me.FlexGrid.TabIndex = 68
            '
            'flexSelezioni
            '
            Me.flexSelezioni.AllowUserToAddRows = False
            Me.flexSelezioni.AllowUserToDeleteRows = False
            Me.flexSelezioni.AllowUserToResizeColumns = False
            Me.flexSelezioni.AllowUserToResizeRows = False
            Me.flexSelezioni.BackColorFixed = System.Drawing.SystemColors.Control
            Me.flexSelezioni.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.flexSelezioni.CausesValidation = False
            Me.flexSelezioni.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Me.flexSelezioni.ClipSeparators = ""
            Me.flexSelezioni.ColSel = 0
            Me.flexSelezioni.ColumCount = 0
            Me.flexSelezioni.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            Me.flexSelezioni.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.flexSelezioni.DecimalSeparator = Resources2.StringTable.GetString2(584)
            Me.flexSelezioni.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            Me.flexSelezioni.EnableHeadersVisualStyles = False
            Me.flexSelezioni.ExtendLastCol = False
            Me.flexSelezioni.FixedCols = 0
            Me.flexSelezioni.ForeColorFixed = System.Drawing.SystemColors.Control
            Me.flexSelezioni.GrigliaColor = System.Drawing.Color.WhiteSmoke
            Me.flexSelezioni.IsNewTable = False
            Me.flexSelezioni.IsOnHeaderClick_AvvisoRiordina = False
            Me.flexSelezioni.LeftCol = 0
            Me.flexSelezioni.Location = New System.Drawing.Point(6, 547)
            Me.flexSelezioni.Name = Resources2.StringTable.GetString2(552122)
            Me.flexSelezioni.NextCurrentCol = -1
            Me.flexSelezioni.NextCurrentRow = -1
            Me.flexSelezioni.OnEnterGoNextCol = False
            Me.flexSelezioni.Row = 0
            Me.flexSelezioni.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle4.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            Me.flexSelezioni.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
            Me.flexSelezioni.RowHeadersVisible = False
            Me.flexSelezioni.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            Me.flexSelezioni.RowSel = 0
            Me.flexSelezioni.ScrollTrack = True
            Me.flexSelezioni.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.flexSelezioni.SetGridStyle = 7
            Me.flexSelezioni.ShowCellToolTips = False
            Me.flexSelezioni.Size = New System.Drawing.Size(508, 52)
            Me.flexSelezioni.StandardTab = True
            Me.flexSelezioni.StopPaint = False
            Me.flexSelezioni.TabIndex = 69
            '
            'lblDisco
            '
            Me.lblDisco.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.lblDisco.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblDisco.ForeColor = System.Drawing.SystemColors.ControlText
            Me.lblDisco.Location = New System.Drawing.Point(184, 288)
            Me.lblDisco.Name = Resources2.StringTable.GetString2(552152)
            Me.lblDisco.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblDisco.Size = New System.Drawing.Size(89, 17)
            Me.lblDisco.TabIndex = 26
            Me.lblDisco.Text = Resources2.StringTable.GetString2(552172)
            '
            'Label4
            '
            Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label4.Location = New System.Drawing.Point(8, 288)
            Me.Label4.Name = Resources2.StringTable.GetString2(26920)
            Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label4.Size = New System.Drawing.Size(169, 17)
            Me.Label4.TabIndex = 21
            Me.Label4.Text = Resources2.StringTable.GetString2(552208)
            '
            'StatusBar1
            '
            Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel7, Me._StatusBar1_Panel6})
            Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
            Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
            Me.StatusBar1.Size = New System.Drawing.Size(984, 22)
            Me.StatusBar1.TabIndex = 20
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
            Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
            Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
            Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(129266)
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
            Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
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
            Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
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
            Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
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
            Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
            Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
            Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
            Me._StatusBar1_Panel7.Name = Resources2.StringTable.GetString2(36472)
            Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
            Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
            Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
            Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
            Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'Label17
            '
            Me.Label17.BackColor = System.Drawing.Color.Transparent
            Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label17.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label17.Location = New System.Drawing.Point(8, 527)
            Me.Label17.Name = Resources2.StringTable.GetString2(39274)
            Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label17.Size = New System.Drawing.Size(223, 17)
            Me.Label17.TabIndex = 70
            Me.Label17.Text = Resources2.StringTable.GetString2(552272)
            '
            'AccountingImportForm
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.BackColor = System.Drawing.Color.Silver
            Me.ClientSize = New System.Drawing.Size(984, 661)
            Me.Controls.Add(Me.SSTab1)
            Me.Controls.Add(Me.StatusBar1)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.Location = New System.Drawing.Point(3, 30)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = Resources2.StringTable.GetString2(552342)
            Me.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = Resources2.StringTable.GetString2(552384)
            Me.SSTab1.ResumeLayout(False)
            Me._SSTab1_TabPage0.ResumeLayout(False)
            Me.frmBilancio.ResumeLayout(False)
            Me.frmBilancio.PerformLayout()
            Me.frameFatturaz.ResumeLayout(False)
            Me.FrameHelp.ResumeLayout(False)
            Me.frameBarradistato.ResumeLayout(False)
            Me.FrameRegistri.ResumeLayout(False)
            Me._SSTab1_TabPage1.ResumeLayout(False)
            Me.Frame1.ResumeLayout(False)
            Me.Frame2.ResumeLayout(False)
            CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.flexSelezioni, System.ComponentModel.ISupportInitialize).EndInit()
            Me.StatusBar1.ResumeLayout(False)
            Me.StatusBar1.PerformLayout()
            CType(Me.CheckAcq, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.CheckFtVen, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.CheckVen, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
#End Region

    End Class
End Namespace
