Namespace Associations
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdRipristino = New CButtonLib.CButton()
        Me.cmdCreaAzienda = New CButtonLib.CButton()
        Me.cmdLAN = New CButtonLib.CButton()
        Me.cmdData = New CButtonLib.CButton()
        Me.cmdReports = New CButtonLib.CButton()
        Me.cmdAgendaMultipla = New CButtonLib.CButton()
        Me.chkGrandiNum = New System.Windows.Forms.CheckBox()
        Me.Article74TerCheckBox = New System.Windows.Forms.CheckBox()
        Me.chkRegAgricolo = New System.Windows.Forms.CheckBox()
        Me.chkIVADIFF = New System.Windows.Forms.CheckBox()
        Me.CheckHashFiles = New System.Windows.Forms.CheckBox()
        Me.chkXBRL = New System.Windows.Forms.CheckBox()
        Me.FlexGrid = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBarSelAzi = New System.Windows.Forms.StatusStrip()
        Me._StatusBarSelAzi_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBarSelAzi_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBarSelAzi_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBarSelAzi_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBarSelAzi_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBarSelAzi_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBarSelAzi_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBarSelAzi_Panel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkChiusura = New System.Windows.Forms.CheckBox()
        Me.chkApertura = New System.Windows.Forms.CheckBox()
        Me.lblProrata = New System.Windows.Forms.Label()
        Me._Label8_13 = New System.Windows.Forms.Label()
        Me.DdtLabel = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblModFattFT = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblDbfVersione = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblTipologia = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblDataEsercizio = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblFatVendita = New System.Windows.Forms.Label()
        Me.lblUtilePerdita = New System.Windows.Forms.Label()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.lblNumOp = New System.Windows.Forms.Label()
        Me.lblPeriodoIVA = New System.Windows.Forms.Label()
        Me._Label8_0 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblOpzioneIVA = New System.Windows.Forms.Label()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.LabelUIDPATH = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblAssociazioni = New System.Windows.Forms.Label()
        Me.lblProfessionisti = New System.Windows.Forms.Label()
        Me.lblDitta = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBoxHeader = New System.Windows.Forms.GroupBox()
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBarSelAzi.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.GroupBoxHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRipristino
        '
        Me.cmdRipristino.BackColor = System.Drawing.Color.Transparent
        Me.cmdRipristino.BorderColor = System.Drawing.Color.Black
        Me.cmdRipristino.ColorFillSolid = System.Drawing.Color.WhiteSmoke
        Me.cmdRipristino.Corners.All = CType(3, Short)
        Me.cmdRipristino.Corners.LowerLeft = CType(3, Short)
        Me.cmdRipristino.Corners.LowerRight = CType(3, Short)
        Me.cmdRipristino.Corners.UpperLeft = CType(3, Short)
        Me.cmdRipristino.Corners.UpperRight = CType(3, Short)
        Me.cmdRipristino.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRipristino.DesignerSelected = True
        Me.cmdRipristino.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdRipristino.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRipristino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRipristino.Image = CType(resources.GetObject("cmdRipristino.Image"), System.Drawing.Image)
        Me.cmdRipristino.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRipristino.ImageIndex = 0
        Me.cmdRipristino.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdRipristino.Location = New System.Drawing.Point(131, 15)
        Me.cmdRipristino.Name = "cmdRipristino"
        Me.cmdRipristino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRipristino.SideImageSize = New System.Drawing.Size(24, 24)
        Me.cmdRipristino.Size = New System.Drawing.Size(121, 48)
        Me.cmdRipristino.TabIndex = 37
        Me.cmdRipristino.Text = "Ripristino"
        Me.cmdRipristino.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRipristino.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRipristino.TextMargin = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.cmdRipristino.TextShadow = System.Drawing.Color.DimGray
        Me.cmdRipristino.TextShadowShow = False
        Me.ToolTipHelp.SetToolTip(Me.cmdRipristino, "Ripristino Dati (Backup)")
        '
        'cmdCreaAzienda
        '
        Me.cmdCreaAzienda.BackColor = System.Drawing.Color.Transparent
        Me.cmdCreaAzienda.BorderColor = System.Drawing.Color.Black
        Me.cmdCreaAzienda.ColorFillSolid = System.Drawing.Color.WhiteSmoke
        Me.cmdCreaAzienda.Corners.All = CType(3, Short)
        Me.cmdCreaAzienda.Corners.LowerLeft = CType(3, Short)
        Me.cmdCreaAzienda.Corners.LowerRight = CType(3, Short)
        Me.cmdCreaAzienda.Corners.UpperLeft = CType(3, Short)
        Me.cmdCreaAzienda.Corners.UpperRight = CType(3, Short)
        Me.cmdCreaAzienda.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreaAzienda.DesignerSelected = False
        Me.cmdCreaAzienda.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdCreaAzienda.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCreaAzienda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreaAzienda.Image = CType(resources.GetObject("cmdCreaAzienda.Image"), System.Drawing.Image)
        Me.cmdCreaAzienda.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCreaAzienda.ImageIndex = 0
        Me.cmdCreaAzienda.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdCreaAzienda.Location = New System.Drawing.Point(651, 15)
        Me.cmdCreaAzienda.Name = "cmdCreaAzienda"
        Me.cmdCreaAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreaAzienda.SideImageSize = New System.Drawing.Size(24, 24)
        Me.cmdCreaAzienda.Size = New System.Drawing.Size(105, 48)
        Me.cmdCreaAzienda.TabIndex = 36
        Me.cmdCreaAzienda.Text = "Azienda"
        Me.cmdCreaAzienda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCreaAzienda.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCreaAzienda.TextMargin = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.cmdCreaAzienda.TextShadow = System.Drawing.Color.DimGray
        Me.cmdCreaAzienda.TextShadowShow = False
        Me.ToolTipHelp.SetToolTip(Me.cmdCreaAzienda, "Crea una nuova Ditta")
        '
        'cmdLAN
        '
        Me.cmdLAN.BackColor = System.Drawing.Color.Transparent
        Me.cmdLAN.BorderColor = System.Drawing.Color.Black
        Me.cmdLAN.ColorFillSolid = System.Drawing.Color.WhiteSmoke
        Me.cmdLAN.Corners.All = CType(3, Short)
        Me.cmdLAN.Corners.LowerLeft = CType(3, Short)
        Me.cmdLAN.Corners.LowerRight = CType(3, Short)
        Me.cmdLAN.Corners.UpperLeft = CType(3, Short)
        Me.cmdLAN.Corners.UpperRight = CType(3, Short)
        Me.cmdLAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLAN.DesignerSelected = False
        Me.cmdLAN.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdLAN.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLAN.Image = CType(resources.GetObject("cmdLAN.Image"), System.Drawing.Image)
        Me.cmdLAN.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLAN.ImageIndex = 0
        Me.cmdLAN.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLAN.Location = New System.Drawing.Point(272, 15)
        Me.cmdLAN.Name = "cmdLAN"
        Me.cmdLAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLAN.SideImageSize = New System.Drawing.Size(24, 24)
        Me.cmdLAN.Size = New System.Drawing.Size(89, 48)
        Me.cmdLAN.TabIndex = 33
        Me.cmdLAN.Text = "Lan"
        Me.cmdLAN.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLAN.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdLAN.TextMargin = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.cmdLAN.TextShadow = System.Drawing.Color.DimGray
        Me.cmdLAN.TextShadowShow = False
        Me.ToolTipHelp.SetToolTip(Me.cmdLAN, "Operazioni sulla LAN")
        '
        'cmdData
        '
        Me.cmdData.BackColor = System.Drawing.Color.Transparent
        Me.cmdData.BorderColor = System.Drawing.Color.Black
        Me.cmdData.ColorFillSolid = System.Drawing.Color.WhiteSmoke
        Me.cmdData.Corners.All = CType(3, Short)
        Me.cmdData.Corners.LowerLeft = CType(3, Short)
        Me.cmdData.Corners.LowerRight = CType(3, Short)
        Me.cmdData.Corners.UpperLeft = CType(3, Short)
        Me.cmdData.Corners.UpperRight = CType(3, Short)
        Me.cmdData.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdData.DesignerSelected = False
        Me.cmdData.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdData.Image = CType(resources.GetObject("cmdData.Image"), System.Drawing.Image)
        Me.cmdData.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdData.ImageIndex = 0
        Me.cmdData.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdData.Location = New System.Drawing.Point(7, 15)
        Me.cmdData.Name = "cmdData"
        Me.cmdData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdData.SideImageSize = New System.Drawing.Size(24, 24)
        Me.cmdData.Size = New System.Drawing.Size(105, 48)
        Me.cmdData.TabIndex = 34
        Me.cmdData.Text = "Anagrafica"
        Me.cmdData.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdData.TextMargin = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.cmdData.TextShadow = System.Drawing.Color.DimGray
        Me.cmdData.TextShadowShow = False
        Me.ToolTipHelp.SetToolTip(Me.cmdData, "Apertura file generali")
        '
        'cmdReports
        '
        Me.cmdReports.BackColor = System.Drawing.Color.Transparent
        Me.cmdReports.BorderColor = System.Drawing.Color.Black
        Me.cmdReports.ColorFillSolid = System.Drawing.Color.WhiteSmoke
        Me.cmdReports.Corners.All = CType(3, Short)
        Me.cmdReports.Corners.LowerLeft = CType(3, Short)
        Me.cmdReports.Corners.LowerRight = CType(3, Short)
        Me.cmdReports.Corners.UpperLeft = CType(3, Short)
        Me.cmdReports.Corners.UpperRight = CType(3, Short)
        Me.cmdReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReports.DesignerSelected = False
        Me.cmdReports.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdReports.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReports.Image = CType(resources.GetObject("cmdReports.Image"), System.Drawing.Image)
        Me.cmdReports.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdReports.ImageIndex = 0
        Me.cmdReports.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdReports.Location = New System.Drawing.Point(499, 15)
        Me.cmdReports.Name = "cmdReports"
        Me.cmdReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReports.SideImageSize = New System.Drawing.Size(24, 24)
        Me.cmdReports.Size = New System.Drawing.Size(129, 48)
        Me.cmdReports.TabIndex = 35
        Me.cmdReports.Text = "Report Contabili"
        Me.cmdReports.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdReports.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdReports.TextMargin = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.cmdReports.TextShadow = System.Drawing.Color.DimGray
        Me.cmdReports.TextShadowShow = False
        Me.ToolTipHelp.SetToolTip(Me.cmdReports, "Stampa dei report dell'azienda corrente")
        '
        'cmdAgendaMultipla
        '
        Me.cmdAgendaMultipla.BackColor = System.Drawing.Color.Transparent
        Me.cmdAgendaMultipla.BorderColor = System.Drawing.Color.Black
        Me.cmdAgendaMultipla.ColorFillSolid = System.Drawing.Color.WhiteSmoke
        Me.cmdAgendaMultipla.Corners.All = CType(3, Short)
        Me.cmdAgendaMultipla.Corners.LowerLeft = CType(3, Short)
        Me.cmdAgendaMultipla.Corners.LowerRight = CType(3, Short)
        Me.cmdAgendaMultipla.Corners.UpperLeft = CType(3, Short)
        Me.cmdAgendaMultipla.Corners.UpperRight = CType(3, Short)
        Me.cmdAgendaMultipla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAgendaMultipla.DesignerSelected = False
        Me.cmdAgendaMultipla.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdAgendaMultipla.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAgendaMultipla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAgendaMultipla.Image = CType(resources.GetObject("cmdAgendaMultipla.Image"), System.Drawing.Image)
        Me.cmdAgendaMultipla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAgendaMultipla.ImageIndex = 0
        Me.cmdAgendaMultipla.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAgendaMultipla.Location = New System.Drawing.Point(381, 15)
        Me.cmdAgendaMultipla.Name = "cmdAgendaMultipla"
        Me.cmdAgendaMultipla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAgendaMultipla.SideImageSize = New System.Drawing.Size(24, 24)
        Me.cmdAgendaMultipla.Size = New System.Drawing.Size(97, 48)
        Me.cmdAgendaMultipla.TabIndex = 32
        Me.cmdAgendaMultipla.Text = "Generali"
        Me.cmdAgendaMultipla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAgendaMultipla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdAgendaMultipla.TextMargin = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.cmdAgendaMultipla.TextShadow = System.Drawing.Color.DimGray
        Me.cmdAgendaMultipla.TextShadowShow = False
        Me.ToolTipHelp.SetToolTip(Me.cmdAgendaMultipla, "Apertura archivio agende")
        '
        'chkGrandiNum
        '
        Me.chkGrandiNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.chkGrandiNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGrandiNum.Enabled = False
        Me.chkGrandiNum.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGrandiNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkGrandiNum.Location = New System.Drawing.Point(939, 99)
        Me.chkGrandiNum.Name = "chkGrandiNum"
        Me.chkGrandiNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGrandiNum.Size = New System.Drawing.Size(17, 17)
        Me.chkGrandiNum.TabIndex = 27
        Me.ToolTipHelp.SetToolTip(Me.chkGrandiNum, "Numerazione unica")
        Me.chkGrandiNum.UseVisualStyleBackColor = False
        '
        'Article74TerCheckBox
        '
        Me.Article74TerCheckBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Article74TerCheckBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.Article74TerCheckBox.Enabled = False
        Me.Article74TerCheckBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Article74TerCheckBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Article74TerCheckBox.Location = New System.Drawing.Point(608, 61)
        Me.Article74TerCheckBox.Name = "chkArt74ter"
        Me.Article74TerCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Article74TerCheckBox.Size = New System.Drawing.Size(151, 17)
        Me.Article74TerCheckBox.TabIndex = 24
        Me.Article74TerCheckBox.Text = "Art. 74 TER"
        Me.ToolTipHelp.SetToolTip(Me.Article74TerCheckBox, "Impresa agricola che ha optato per l'applicazione del regime previsto dall'Art. 7" & _
        "4 ter DPR 633/72 ad opera del decr. legge 16/2012.")
        Me.Article74TerCheckBox.UseVisualStyleBackColor = False
        '
        'chkRegAgricolo
        '
        Me.chkRegAgricolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.chkRegAgricolo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRegAgricolo.Enabled = False
        Me.chkRegAgricolo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegAgricolo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRegAgricolo.Location = New System.Drawing.Point(608, 43)
        Me.chkRegAgricolo.Name = "chkRegAgricolo"
        Me.chkRegAgricolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegAgricolo.Size = New System.Drawing.Size(146, 18)
        Me.chkRegAgricolo.TabIndex = 23
        Me.chkRegAgricolo.Text = "Optante Regime Agricolo"
        Me.ToolTipHelp.SetToolTip(Me.chkRegAgricolo, "Flag di impresa agricola")
        Me.chkRegAgricolo.UseVisualStyleBackColor = False
        '
        'chkIVADIFF
        '
        Me.chkIVADIFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.chkIVADIFF.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIVADIFF.Enabled = False
        Me.chkIVADIFF.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIVADIFF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIVADIFF.Location = New System.Drawing.Point(608, 79)
        Me.chkIVADIFF.Name = "chkIVADIFF"
        Me.chkIVADIFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIVADIFF.Size = New System.Drawing.Size(146, 17)
        Me.chkIVADIFF.TabIndex = 22
        Me.chkIVADIFF.Text = "Applica IVADIFF"
        Me.ToolTipHelp.SetToolTip(Me.chkIVADIFF, "Differimento dell'IVA sui registri di acquisti")
        Me.chkIVADIFF.UseVisualStyleBackColor = False
        '
        'CheckHashFiles
        '
        Me.CheckHashFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckHashFiles.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.CheckHashFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckHashFiles.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckHashFiles.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckHashFiles.Location = New System.Drawing.Point(405, 4)
        Me.CheckHashFiles.Name = "CheckHashFiles"
        Me.CheckHashFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckHashFiles.Size = New System.Drawing.Size(333, 18)
        Me.CheckHashFiles.TabIndex = 46
        Me.CheckHashFiles.Text = "Controlla Appendice File dati Privacy"
        Me.CheckHashFiles.UseVisualStyleBackColor = False
        '
        'chkXBRL
        '
        Me.chkXBRL.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.chkXBRL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkXBRL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkXBRL.ForeColor = System.Drawing.Color.Black
        Me.chkXBRL.Location = New System.Drawing.Point(14, 4)
        Me.chkXBRL.Name = "chkXBRL"
        Me.chkXBRL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkXBRL.Size = New System.Drawing.Size(301, 17)
        Me.chkXBRL.TabIndex = 31
        Me.chkXBRL.Text = "Verifica installazione dfn.101.0.0.exe per XBRL"
        Me.chkXBRL.UseVisualStyleBackColor = False
        Me.chkXBRL.Visible = False
        '
        'FlexGrid
        '
        Me.FlexGrid.AllowUserToAddRows = False
        Me.FlexGrid.AllowUserToDeleteRows = False
        Me.FlexGrid.AllowUserToResizeColumns = False
        Me.FlexGrid.AllowUserToResizeRows = False
        Me.FlexGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexGrid.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexGrid.CausesValidation = False
        Me.FlexGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexGrid.ClipSeparators = ""
        Me.FlexGrid.ColSel = 0
        Me.FlexGrid.ColumCount = 0
        Me.FlexGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexGrid.DateFormat = "yyyyMMdd"
        Me.FlexGrid.DecimalSeparator = "."
        Me.FlexGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexGrid.EnableHeadersVisualStyles = False
        Me.FlexGrid.ExtendLastCol = False
        Me.FlexGrid.FixedCols = 0
        Me.FlexGrid.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexGrid.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexGrid.IsNewTable = False
        Me.FlexGrid.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexGrid.LeftCol = 0
        Me.FlexGrid.Location = New System.Drawing.Point(4, 97)
        Me.FlexGrid.Name = "FlexGrid"
        Me.FlexGrid.NextCurrentCol = -1
        Me.FlexGrid.NextCurrentRow = -1
        Me.FlexGrid.OnEnterGoNextCol = False
        Me.FlexGrid.Row = 0
        Me.FlexGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexGrid.RowHeadersVisible = False
        Me.FlexGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexGrid.RowSel = 0
        Me.FlexGrid.ScrollTrack = True
        Me.FlexGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexGrid.SetGridStyle = 7
        Me.FlexGrid.ShowCellToolTips = False
        Me.FlexGrid.Size = New System.Drawing.Size(997, 368)
        Me.FlexGrid.StandardTab = True
        Me.FlexGrid.StopPaint = False
        Me.FlexGrid.TabIndex = 18
        '
        'StatusBarSelAzi
        '
        Me.StatusBarSelAzi.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBarSelAzi.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBarSelAzi_Panel1, Me._StatusBarSelAzi_Panel2, Me._StatusBarSelAzi_Panel3, Me._StatusBarSelAzi_Panel4, Me._StatusBarSelAzi_Panel5, Me._StatusBarSelAzi_Panel6, Me._StatusBarSelAzi_Panel7, Me._StatusBarSelAzi_Panel8})
        Me.StatusBarSelAzi.Location = New System.Drawing.Point(0, 650)
        Me.StatusBarSelAzi.Name = "StatusBarSelAzi"
        Me.StatusBarSelAzi.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBarSelAzi.TabIndex = 1
        '
        '_StatusBarSelAzi_Panel1
        '
        Me._StatusBarSelAzi_Panel1.AutoSize = False
        Me._StatusBarSelAzi_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel1.Name = "_StatusBarSelAzi_Panel1"
        Me._StatusBarSelAzi_Panel1.Size = New System.Drawing.Size(107, 22)
        Me._StatusBarSelAzi_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBarSelAzi_Panel2
        '
        Me._StatusBarSelAzi_Panel2.AutoSize = False
        Me._StatusBarSelAzi_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel2.ForeColor = System.Drawing.Color.Black
        Me._StatusBarSelAzi_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel2.Name = "_StatusBarSelAzi_Panel2"
        Me._StatusBarSelAzi_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBarSelAzi_Panel2.Text = "Cod. Azienda"
        Me._StatusBarSelAzi_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBarSelAzi_Panel3
        '
        Me._StatusBarSelAzi_Panel3.AutoSize = False
        Me._StatusBarSelAzi_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel3.Name = "_StatusBarSelAzi_Panel3"
        Me._StatusBarSelAzi_Panel3.Size = New System.Drawing.Size(101, 22)
        Me._StatusBarSelAzi_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBarSelAzi_Panel4
        '
        Me._StatusBarSelAzi_Panel4.AutoSize = False
        Me._StatusBarSelAzi_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel4.ForeColor = System.Drawing.Color.Black
        Me._StatusBarSelAzi_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel4.Name = "_StatusBarSelAzi_Panel4"
        Me._StatusBarSelAzi_Panel4.Size = New System.Drawing.Size(101, 22)
        Me._StatusBarSelAzi_Panel4.Text = "Num. Bilanci"
        Me._StatusBarSelAzi_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBarSelAzi_Panel5
        '
        Me._StatusBarSelAzi_Panel5.AutoSize = False
        Me._StatusBarSelAzi_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel5.Name = "_StatusBarSelAzi_Panel5"
        Me._StatusBarSelAzi_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBarSelAzi_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBarSelAzi_Panel6
        '
        Me._StatusBarSelAzi_Panel6.AutoSize = False
        Me._StatusBarSelAzi_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel6.ForeColor = System.Drawing.Color.Black
        Me._StatusBarSelAzi_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel6.Name = "_StatusBarSelAzi_Panel6"
        Me._StatusBarSelAzi_Panel6.Size = New System.Drawing.Size(152, 22)
        Me._StatusBarSelAzi_Panel6.Text = "Tipo Contabilità"
        Me._StatusBarSelAzi_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBarSelAzi_Panel7
        '
        Me._StatusBarSelAzi_Panel7.AutoSize = False
        Me._StatusBarSelAzi_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel7.ForeColor = System.Drawing.Color.Black
        Me._StatusBarSelAzi_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel7.Name = "_StatusBarSelAzi_Panel7"
        Me._StatusBarSelAzi_Panel7.Size = New System.Drawing.Size(100, 22)
        Me._StatusBarSelAzi_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBarSelAzi_Panel8
        '
        Me._StatusBarSelAzi_Panel8.AutoSize = False
        Me._StatusBarSelAzi_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBarSelAzi_Panel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBarSelAzi_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBarSelAzi_Panel8.ForeColor = System.Drawing.Color.Black
        Me._StatusBarSelAzi_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBarSelAzi_Panel8.Name = "_StatusBarSelAzi_Panel8"
        Me._StatusBarSelAzi_Panel8.Size = New System.Drawing.Size(150, 22)
        Me._StatusBarSelAzi_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Frame1.Controls.Add(Me.chkGrandiNum)
        Me.Frame1.Controls.Add(Me.Article74TerCheckBox)
        Me.Frame1.Controls.Add(Me.chkRegAgricolo)
        Me.Frame1.Controls.Add(Me.chkIVADIFF)
        Me.Frame1.Controls.Add(Me.chkChiusura)
        Me.Frame1.Controls.Add(Me.chkApertura)
        Me.Frame1.Controls.Add(Me.lblProrata)
        Me.Frame1.Controls.Add(Me._Label8_13)
        Me.Frame1.Controls.Add(Me.DdtLabel)
        Me.Frame1.Controls.Add(Me.Label18)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label19)
        Me.Frame1.Controls.Add(Me.lblModFattFT)
        Me.Frame1.Controls.Add(Me.Label17)
        Me.Frame1.Controls.Add(Me.lblDbfVersione)
        Me.Frame1.Controls.Add(Me.Label16)
        Me.Frame1.Controls.Add(Me.lblTipologia)
        Me.Frame1.Controls.Add(Me.Label15)
        Me.Frame1.Controls.Add(Me.lblDataEsercizio)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Controls.Add(Me.lblFatVendita)
        Me.Frame1.Controls.Add(Me.lblUtilePerdita)
        Me.Frame1.Controls.Add(Me.lblNote)
        Me.Frame1.Controls.Add(Me.lblNumOp)
        Me.Frame1.Controls.Add(Me.lblPeriodoIVA)
        Me.Frame1.Controls.Add(Me._Label8_0)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.lblOpzioneIVA)
        Me.Frame1.Controls.Add(Me.lblDescrizione)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(91, Byte), Integer), CType(CType(2, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(-1, 486)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(1004, 162)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'chkChiusura
        '
        Me.chkChiusura.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.chkChiusura.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkChiusura.Enabled = False
        Me.chkChiusura.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChiusura.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkChiusura.Location = New System.Drawing.Point(608, 114)
        Me.chkChiusura.Name = "chkChiusura"
        Me.chkChiusura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkChiusura.Size = New System.Drawing.Size(129, 17)
        Me.chkChiusura.TabIndex = 12
        Me.chkChiusura.Text = "Apertura e Chiusura"
        Me.chkChiusura.UseVisualStyleBackColor = False
        '
        'chkApertura
        '
        Me.chkApertura.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.chkApertura.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkApertura.Enabled = False
        Me.chkApertura.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApertura.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkApertura.Location = New System.Drawing.Point(608, 96)
        Me.chkApertura.Name = "chkApertura"
        Me.chkApertura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkApertura.Size = New System.Drawing.Size(129, 17)
        Me.chkApertura.TabIndex = 11
        Me.chkApertura.Text = "Registro di Apertura"
        Me.chkApertura.UseVisualStyleBackColor = False
        '
        'lblProrata
        '
        Me.lblProrata.BackColor = System.Drawing.SystemColors.Window
        Me.lblProrata.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProrata.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProrata.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProrata.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProrata.Location = New System.Drawing.Point(699, 135)
        Me.lblProrata.Name = "lblProrata"
        Me.lblProrata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProrata.Size = New System.Drawing.Size(56, 17)
        Me.lblProrata.TabIndex = 43
        Me.lblProrata.Text = "ProRata"
        Me.lblProrata.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label8_13
        '
        Me._Label8_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me._Label8_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_13.Location = New System.Drawing.Point(600, 136)
        Me._Label8_13.Name = "_Label8_13"
        Me._Label8_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_13.Size = New System.Drawing.Size(98, 17)
        Me._Label8_13.TabIndex = 42
        Me._Label8_13.Text = "Applica ProRata"
        Me._Label8_13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DdtLabel
        '
        Me.DdtLabel.BackColor = System.Drawing.SystemColors.Window
        Me.DdtLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DdtLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DdtLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DdtLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DdtLabel.Location = New System.Drawing.Point(464, 108)
        Me.DdtLabel.Name = "lblddt"
        Me.DdtLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DdtLabel.Size = New System.Drawing.Size(81, 17)
        Me.DdtLabel.TabIndex = 41
        Me.DdtLabel.Text = "lblddt"
        Me.DdtLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(304, 110)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(153, 17)
        Me.Label18.TabIndex = 40
        Me.Label18.Text = "IVA 74ter:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(121, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Opzioni IVA"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(312, 89)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(145, 17)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Modello Fattura:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblModFattFT
        '
        Me.lblModFattFT.BackColor = System.Drawing.SystemColors.Window
        Me.lblModFattFT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModFattFT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblModFattFT.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModFattFT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblModFattFT.Location = New System.Drawing.Point(464, 86)
        Me.lblModFattFT.Name = "lblModFattFT"
        Me.lblModFattFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblModFattFT.Size = New System.Drawing.Size(81, 17)
        Me.lblModFattFT.TabIndex = 38
        Me.lblModFattFT.Text = "lblFatVendita"
        Me.lblModFattFT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(898, 45)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(99, 13)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "Versione DBF"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDbfVersione
        '
        Me.lblDbfVersione.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.lblDbfVersione.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDbfVersione.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDbfVersione.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDbfVersione.Location = New System.Drawing.Point(927, 59)
        Me.lblDbfVersione.Name = "lblDbfVersione"
        Me.lblDbfVersione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDbfVersione.Size = New System.Drawing.Size(41, 17)
        Me.lblDbfVersione.TabIndex = 29
        Me.lblDbfVersione.Text = "DBF"
        Me.lblDbfVersione.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(895, 85)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(102, 13)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "Numerazione "
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTipologia
        '
        Me.lblTipologia.BackColor = System.Drawing.SystemColors.Window
        Me.lblTipologia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTipologia.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTipologia.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipologia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTipologia.Location = New System.Drawing.Point(652, 18)
        Me.lblTipologia.Name = "lblTipologia"
        Me.lblTipologia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTipologia.Size = New System.Drawing.Size(297, 19)
        Me.lblTipologia.TabIndex = 26
        Me.lblTipologia.Text = "lblTipologia"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(573, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(73, 17)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "Tipologia:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDataEsercizio
        '
        Me.lblDataEsercizio.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.lblDataEsercizio.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDataEsercizio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataEsercizio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDataEsercizio.Location = New System.Drawing.Point(136, 88)
        Me.lblDataEsercizio.Name = "lblDataEsercizio"
        Me.lblDataEsercizio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDataEsercizio.Size = New System.Drawing.Size(177, 17)
        Me.lblDataEsercizio.TabIndex = 20
        Me.lblDataEsercizio.Text = "lblDescrizione"
        Me.lblDataEsercizio.UseMnemonic = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(8, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(121, 18)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Data Esercizio:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFatVendita
        '
        Me.lblFatVendita.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.lblFatVendita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFatVendita.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFatVendita.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFatVendita.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFatVendita.Location = New System.Drawing.Point(464, 65)
        Me.lblFatVendita.Name = "lblFatVendita"
        Me.lblFatVendita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFatVendita.Size = New System.Drawing.Size(81, 17)
        Me.lblFatVendita.TabIndex = 17
        Me.lblFatVendita.Text = "lblFatVendita"
        Me.lblFatVendita.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUtilePerdita
        '
        Me.lblUtilePerdita.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.lblUtilePerdita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUtilePerdita.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUtilePerdita.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUtilePerdita.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblUtilePerdita.Location = New System.Drawing.Point(464, 43)
        Me.lblUtilePerdita.Name = "lblUtilePerdita"
        Me.lblUtilePerdita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUtilePerdita.Size = New System.Drawing.Size(97, 17)
        Me.lblUtilePerdita.TabIndex = 16
        Me.lblUtilePerdita.Text = "lblUtilePerdita"
        Me.lblUtilePerdita.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNote
        '
        Me.lblNote.BackColor = System.Drawing.SystemColors.Window
        Me.lblNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNote.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblNote.Location = New System.Drawing.Point(64, 134)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNote.Size = New System.Drawing.Size(481, 20)
        Me.lblNote.TabIndex = 15
        Me.lblNote.Text = "lblNote"
        '
        'lblNumOp
        '
        Me.lblNumOp.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.lblNumOp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNumOp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumOp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumOp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblNumOp.Location = New System.Drawing.Point(136, 108)
        Me.lblNumOp.Name = "lblNumOp"
        Me.lblNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumOp.Size = New System.Drawing.Size(65, 17)
        Me.lblNumOp.TabIndex = 14
        Me.lblNumOp.Text = "lblNumOp"
        Me.lblNumOp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPeriodoIVA
        '
        Me.lblPeriodoIVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.lblPeriodoIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodoIVA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodoIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPeriodoIVA.Location = New System.Drawing.Point(136, 66)
        Me.lblPeriodoIVA.Name = "lblPeriodoIVA"
        Me.lblPeriodoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodoIVA.Size = New System.Drawing.Size(153, 17)
        Me.lblPeriodoIVA.TabIndex = 13
        Me.lblPeriodoIVA.Text = "lblPeriodoIVA"
        '
        '_Label8_0
        '
        Me._Label8_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_0.Location = New System.Drawing.Point(320, 67)
        Me._Label8_0.Name = "_Label8_0"
        Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_0.Size = New System.Drawing.Size(137, 17)
        Me._Label8_0.TabIndex = 10
        Me._Label8_0.Text = "FATT.VENDITA:"
        Me._Label8_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(320, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(137, 17)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "UTILE/PERDITA:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(49, 17)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Note:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(121, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Numerazione:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(121, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Periodo Liquidaz.Iva:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Azienda:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOpzioneIVA
        '
        Me.lblOpzioneIVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.lblOpzioneIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOpzioneIVA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpzioneIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOpzioneIVA.Location = New System.Drawing.Point(136, 45)
        Me.lblOpzioneIVA.Name = "lblOpzioneIVA"
        Me.lblOpzioneIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOpzioneIVA.Size = New System.Drawing.Size(113, 17)
        Me.lblOpzioneIVA.TabIndex = 3
        Me.lblOpzioneIVA.Text = "lblOpzioneIVA"
        '
        'lblDescrizione
        '
        Me.lblDescrizione.BackColor = System.Drawing.SystemColors.Window
        Me.lblDescrizione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescrizione.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescrizione.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrizione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDescrizione.Location = New System.Drawing.Point(88, 16)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescrizione.Size = New System.Drawing.Size(473, 20)
        Me.lblDescrizione.TabIndex = 2
        Me.lblDescrizione.Text = "lblDescrizione"
        Me.lblDescrizione.UseMnemonic = False
        '
        'LabelUIDPATH
        '
        Me.LabelUIDPATH.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.LabelUIDPATH.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelUIDPATH.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelUIDPATH.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUIDPATH.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelUIDPATH.Location = New System.Drawing.Point(0, 0)
        Me.LabelUIDPATH.Name = "LabelUIDPATH"
        Me.LabelUIDPATH.Padding = New System.Windows.Forms.Padding(0, 5, 4, 0)
        Me.LabelUIDPATH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelUIDPATH.Size = New System.Drawing.Size(1004, 24)
        Me.LabelUIDPATH.TabIndex = 44
        Me.LabelUIDPATH.Text = "Uid Path"
        Me.LabelUIDPATH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelUIDPATH.UseMnemonic = False
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(-1, 469)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(1002, 17)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Utente Corrente:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAssociazioni
        '
        Me.lblAssociazioni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAssociazioni.BackColor = System.Drawing.Color.Red
        Me.lblAssociazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAssociazioni.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAssociazioni.ForeColor = System.Drawing.Color.White
        Me.lblAssociazioni.Location = New System.Drawing.Point(915, 8)
        Me.lblAssociazioni.Name = "lblAssociazioni"
        Me.lblAssociazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAssociazioni.Size = New System.Drawing.Size(87, 17)
        Me.lblAssociazioni.TabIndex = 47
        Me.lblAssociazioni.Text = "Associazioni"
        Me.lblAssociazioni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProfessionisti
        '
        Me.lblProfessionisti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProfessionisti.BackColor = System.Drawing.Color.Purple
        Me.lblProfessionisti.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProfessionisti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfessionisti.ForeColor = System.Drawing.Color.White
        Me.lblProfessionisti.Location = New System.Drawing.Point(915, 59)
        Me.lblProfessionisti.Name = "lblProfessionisti"
        Me.lblProfessionisti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProfessionisti.Size = New System.Drawing.Size(87, 17)
        Me.lblProfessionisti.TabIndex = 48
        Me.lblProfessionisti.Text = "Professionisti"
        Me.lblProfessionisti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDitta
        '
        Me.lblDitta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDitta.BackColor = System.Drawing.Color.DarkGreen
        Me.lblDitta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDitta.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDitta.ForeColor = System.Drawing.Color.White
        Me.lblDitta.Location = New System.Drawing.Point(915, 42)
        Me.lblDitta.Name = "lblDitta"
        Me.lblDitta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDitta.Size = New System.Drawing.Size(87, 17)
        Me.lblDitta.TabIndex = 49
        Me.lblDitta.Text = "Ditte"
        Me.lblDitta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(915, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(87, 17)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Contabilità"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxHeader
        '
        Me.GroupBoxHeader.BackColor = System.Drawing.Color.DarkGray
        Me.GroupBoxHeader.Controls.Add(Me.cmdRipristino)
        Me.GroupBoxHeader.Controls.Add(Me.cmdAgendaMultipla)
        Me.GroupBoxHeader.Controls.Add(Me.cmdReports)
        Me.GroupBoxHeader.Controls.Add(Me.cmdData)
        Me.GroupBoxHeader.Controls.Add(Me.cmdLAN)
        Me.GroupBoxHeader.Controls.Add(Me.lblDitta)
        Me.GroupBoxHeader.Controls.Add(Me.Label5)
        Me.GroupBoxHeader.Controls.Add(Me.cmdCreaAzienda)
        Me.GroupBoxHeader.Controls.Add(Me.lblAssociazioni)
        Me.GroupBoxHeader.Controls.Add(Me.lblProfessionisti)
        Me.GroupBoxHeader.Location = New System.Drawing.Point(0, 19)
        Me.GroupBoxHeader.Name = "GroupBoxHeader"
        Me.GroupBoxHeader.Size = New System.Drawing.Size(1004, 79)
        Me.GroupBoxHeader.TabIndex = 51
        Me.GroupBoxHeader.TabStop = False
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 672)
        Me.Controls.Add(Me.FlexGrid)
        Me.Controls.Add(Me.CheckHashFiles)
        Me.Controls.Add(Me.chkXBRL)
        Me.Controls.Add(Me.LabelUIDPATH)
        Me.Controls.Add(Me.GroupBoxHeader)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.StatusBarSelAzi)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.Highlight
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Aziende"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SCELTA AZIENDA/ANAGRAFE/REPORT"
        CType(Me.FlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBarSelAzi.ResumeLayout(False)
        Me.StatusBarSelAzi.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.GroupBoxHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
