Imports System.ComponentModel
Namespace ElectronicReceipts
Partial Friend Class DigitalReceiptForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim CBlendItems2 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DigitalReceiptForm))
        Dim CBlendItems1 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems3 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems4 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems6 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems7 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems5 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems13 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems12 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems10 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        Dim CBlendItems11 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems()
        btnAnnulla = New CButtonLib.CButton()
        btnOK = New CButtonLib.CButton()
        PictureBoxQRCODE = New PictureBox()
        PictureBox1 = New PictureBox()
        gbScontrinoDigitale = New GroupBox()
        Label2 = New Label()
        GroupBox1 = New GroupBox()
        txtNazione_Emi = New TextBox()
        txtProv_Emi = New TextBox()
        txtCAP_Emi = New TextBox()
        txtComune_Emi = New TextBox()
        txtNumCivico_Emi = New TextBox()
        txtPIVA_Emi = New TextBox()
        txtIndirizzo_Emi = New TextBox()
        txtCodFisc_Emi = New TextBox()
        txtCodicePaese_Emi = New TextBox()
        txtDenominazione_Emi = New TextBox()
        btnLogs = New CButtonLib.CButton()
        txtImportoMax = New TextBox()
        GroupBox2 = New GroupBox()
        txtTentativi = New TextBox()
        Label28 = New Label()
        txtPIN_SCODIG = New TextBox()
        txtLOGIN_SCODIG = New TextBox()
        Label31 = New Label()
        Label27 = New Label()
        txtPASSWORD_SCODIG = New TextBox()
        Label30 = New Label()
        Label1 = New Label()
        Label32 = New Label()
        txtTotale = New TextBox()
        txtPIVA_EMI_SCODIG = New TextBox()
        Label29 = New Label()
        txtPSW_INVIO_SCODIG = New TextBox()
        cmbPrintersSCO = New ComboBox()
        txtEmailCliente = New TextBox()
        GroupBoxCopia = New GroupBox()
        txtNumScontrinoDig = New TextBox()
        btnLog2 = New CButtonLib.CButton()
        lblEmailInviata = New Label()
        Label5 = New Label()
        btnConfiguraModelli = New CButtonLib.CButton()
        Label4 = New Label()
        Label3 = New Label()
        cmdClose = New CButtonLib.CButton()
        btnStampaCopia = New CButtonLib.CButton()
        btnInviaCopia = New CButtonLib.CButton()
        GroupBoxReso = New GroupBox()
        cmdReso = New CButtonLib.CButton()
        cmdAnnulla = New CButtonLib.CButton()
        Label7 = New Label()
        txtPSW_INVIO_SCODIG2 = New TextBox()
        txtImportoReso = New mrTextbox.mrTextbox()
        Label10 = New Label()
        Label9 = New Label()
        cmdClose2 = New CButtonLib.CButton()
        txtNumScontrinoPrec = New TextBox()
        CType(PictureBoxQRCODE, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        gbScontrinoDigitale.SuspendLayout()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBoxCopia.SuspendLayout()
        GroupBoxReso.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnAnnulla
        ' 
        btnAnnulla.BackgroundImageLayout = ImageLayout.None
        btnAnnulla.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems2.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems2.iPoint = New Single(2) {0F, 0.5F, 1F}
        btnAnnulla.ColorFillBlend = CBlendItems2
        btnAnnulla.ColorFillSolid = Color.Black
        btnAnnulla.Corners.All = CType(1, Short)
        btnAnnulla.Corners.LowerLeft = CType(1, Short)
        btnAnnulla.Corners.LowerRight = CType(1, Short)
        btnAnnulla.Corners.UpperLeft = CType(1, Short)
        btnAnnulla.Corners.UpperRight = CType(1, Short)
        btnAnnulla.DesignerSelected = False
        btnAnnulla.DimFactorHover = -50S
        btnAnnulla.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F)
        btnAnnulla.ForeColor = Color.Black
        btnAnnulla.Image = CType(resources.GetObject("btnAnnulla.Image"), Image)
        btnAnnulla.ImageAlign = ContentAlignment.MiddleLeft
        btnAnnulla.ImageIndex = 0
        btnAnnulla.ImageSize = New Size(24, 24)
        btnAnnulla.Location = New Point(22, 210)
        btnAnnulla.Name = "btnAnnulla"
        btnAnnulla.SideImageSize = New Size(24, 24)
        btnAnnulla.Size = New Size(116, 45)
        btnAnnulla.TabIndex = 24
        btnAnnulla.TabStop = False
        btnAnnulla.Text = "ANNULLA"
        btnAnnulla.TextImageRelation = TextImageRelation.ImageBeforeText
        btnAnnulla.TextMargin = New Padding(0)
        btnAnnulla.TextShadow = Color.Transparent
        btnAnnulla.TextShadowShow = False
        ' 
        ' btnOK
        ' 
        btnOK.BackColor = Color.DarkSeaGreen
        btnOK.BackgroundImageLayout = ImageLayout.None
        btnOK.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems1.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems1.iPoint = New Single(2) {0F, 0.5F, 1F}
        btnOK.ColorFillBlend = CBlendItems1
        btnOK.ColorFillSolid = Color.Yellow
        btnOK.Corners.All = CType(1, Short)
        btnOK.Corners.LowerLeft = CType(1, Short)
        btnOK.Corners.LowerRight = CType(1, Short)
        btnOK.Corners.UpperLeft = CType(1, Short)
        btnOK.Corners.UpperRight = CType(1, Short)
        btnOK.DesignerSelected = False
        btnOK.DimFactorHover = -50S
        btnOK.FillType = CButtonLib.CButton.eFillType.Solid
        btnOK.Font = New Font(Resources2.StringTable.GetString2(14926), 13.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnOK.ForeColor = Color.Black
        btnOK.ImageAlign = ContentAlignment.MiddleLeft
        btnOK.ImageIndex = 0
        btnOK.ImageSize = New Size(24, 24)
        btnOK.Location = New Point(538, 180)
        btnOK.Name = "btnOK"
        btnOK.SideImage = CType(resources.GetObject("btnOK.SideImage"), Image)
        btnOK.SideImageSize = New Size(32, 32)
        btnOK.Size = New Size(208, 75)
        btnOK.TabIndex = 25
        btnOK.TabStop = False
        btnOK.Text = "INVIA"
        btnOK.TextImageRelation = TextImageRelation.ImageAboveText
        btnOK.TextMargin = New Padding(30, 0, 0, 0)
        btnOK.TextShadow = Color.Transparent
        btnOK.TextShadowShow = False
        ' 
        ' PictureBoxQRCODE
        ' 
        PictureBoxQRCODE.Location = New Point(2, 1)
        PictureBoxQRCODE.Margin = New Padding(2)
        PictureBoxQRCODE.Name = "PictureBoxQRCODE"
        PictureBoxQRCODE.Size = New Size(242, 228)
        PictureBoxQRCODE.SizeMode = PictureBoxSizeMode.AutoSize
        PictureBoxQRCODE.TabIndex = 26
        PictureBoxQRCODE.TabStop = False
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Location = New Point(219, 0)
        PictureBox1.Margin = New Padding(2)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(0, 0)
        PictureBox1.TabIndex = 27
        PictureBox1.TabStop = False
        ' 
        ' gbScontrinoDigitale
        ' 
        gbScontrinoDigitale.Controls.Add(Label2)
        gbScontrinoDigitale.Controls.Add(GroupBox1)
        gbScontrinoDigitale.Controls.Add(btnLogs)
        gbScontrinoDigitale.Controls.Add(txtImportoMax)
        gbScontrinoDigitale.Controls.Add(GroupBox2)
        gbScontrinoDigitale.Controls.Add(Label1)
        gbScontrinoDigitale.Controls.Add(btnAnnulla)
        gbScontrinoDigitale.Controls.Add(Label32)
        gbScontrinoDigitale.Controls.Add(txtTotale)
        gbScontrinoDigitale.Controls.Add(txtPIVA_EMI_SCODIG)
        gbScontrinoDigitale.Controls.Add(Label29)
        gbScontrinoDigitale.Controls.Add(txtPSW_INVIO_SCODIG)
        gbScontrinoDigitale.Controls.Add(btnOK)
        gbScontrinoDigitale.FlatStyle = FlatStyle.Flat
        gbScontrinoDigitale.Location = New Point(5, 8)
        gbScontrinoDigitale.Name = "gbScontrinoDigitale"
        gbScontrinoDigitale.Size = New Size(755, 272)
        gbScontrinoDigitale.TabIndex = 288
        gbScontrinoDigitale.TabStop = False
        gbScontrinoDigitale.Text = "INVIO SCONTRINO DIGITALE"
        gbScontrinoDigitale.Visible = False
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.Transparent
        Label2.Cursor = Cursors.Default
        Label2.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.DimGray
        Label2.Location = New Point(10, 168)
        Label2.Name = "Label2"
        Label2.RightToLeft = RightToLeft.No
        Label2.Size = New Size(110, 26)
        Label2.TabIndex = 292
        Label2.Text = "Imp. max consentito "
        Label2.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(txtNazione_Emi)
        GroupBox1.Controls.Add(txtProv_Emi)
        GroupBox1.Controls.Add(txtCAP_Emi)
        GroupBox1.Controls.Add(txtComune_Emi)
        GroupBox1.Controls.Add(txtNumCivico_Emi)
        GroupBox1.Controls.Add(txtPIVA_Emi)
        GroupBox1.Controls.Add(txtIndirizzo_Emi)
        GroupBox1.Controls.Add(txtCodFisc_Emi)
        GroupBox1.Controls.Add(txtCodicePaese_Emi)
        GroupBox1.Controls.Add(txtDenominazione_Emi)
        GroupBox1.Location = New Point(260, 24)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(318, 142)
        GroupBox1.TabIndex = 287
        GroupBox1.TabStop = False
        GroupBox1.Text = "EMITTENTE"
        ' 
        ' txtNazione_Emi
        ' 
        txtNazione_Emi.Enabled = False
        txtNazione_Emi.Location = New Point(134, 113)
        txtNazione_Emi.MaxLength = 20
        txtNazione_Emi.Name = "txtNazione_Emi"
        txtNazione_Emi.ReadOnly = True
        txtNazione_Emi.Size = New Size(42, 20)
        txtNazione_Emi.TabIndex = 288
        txtNazione_Emi.TabStop = False
        ' 
        ' txtProv_Emi
        ' 
        txtProv_Emi.Enabled = False
        txtProv_Emi.Location = New Point(86, 113)
        txtProv_Emi.MaxLength = 20
        txtProv_Emi.Name = "txtProv_Emi"
        txtProv_Emi.ReadOnly = True
        txtProv_Emi.Size = New Size(42, 20)
        txtProv_Emi.TabIndex = 287
        txtProv_Emi.TabStop = False
        ' 
        ' txtCAP_Emi
        ' 
        txtCAP_Emi.Enabled = False
        txtCAP_Emi.Location = New Point(9, 113)
        txtCAP_Emi.MaxLength = 20
        txtCAP_Emi.Name = "txtCAP_Emi"
        txtCAP_Emi.ReadOnly = True
        txtCAP_Emi.Size = New Size(71, 20)
        txtCAP_Emi.TabIndex = 286
        txtCAP_Emi.TabStop = False
        ' 
        ' txtComune_Emi
        ' 
        txtComune_Emi.Enabled = False
        txtComune_Emi.Location = New Point(9, 89)
        txtComune_Emi.MaxLength = 20
        txtComune_Emi.Name = "txtComune_Emi"
        txtComune_Emi.ReadOnly = True
        txtComune_Emi.Size = New Size(229, 20)
        txtComune_Emi.TabIndex = 285
        txtComune_Emi.TabStop = False
        ' 
        ' txtNumCivico_Emi
        ' 
        txtNumCivico_Emi.Enabled = False
        txtNumCivico_Emi.Location = New Point(243, 66)
        txtNumCivico_Emi.MaxLength = 20
        txtNumCivico_Emi.Name = "txtNumCivico_Emi"
        txtNumCivico_Emi.ReadOnly = True
        txtNumCivico_Emi.Size = New Size(67, 20)
        txtNumCivico_Emi.TabIndex = 284
        txtNumCivico_Emi.TabStop = False
        ' 
        ' txtPIVA_Emi
        ' 
        txtPIVA_Emi.Enabled = False
        txtPIVA_Emi.Location = New Point(49, 19)
        txtPIVA_Emi.MaxLength = 20
        txtPIVA_Emi.Name = "txtPIVA_Emi"
        txtPIVA_Emi.ReadOnly = True
        txtPIVA_Emi.Size = New Size(109, 20)
        txtPIVA_Emi.TabIndex = 283
        txtPIVA_Emi.TabStop = False
        ' 
        ' txtIndirizzo_Emi
        ' 
        txtIndirizzo_Emi.Enabled = False
        txtIndirizzo_Emi.Location = New Point(9, 66)
        txtIndirizzo_Emi.MaxLength = 20
        txtIndirizzo_Emi.Name = "txtIndirizzo_Emi"
        txtIndirizzo_Emi.ReadOnly = True
        txtIndirizzo_Emi.Size = New Size(229, 20)
        txtIndirizzo_Emi.TabIndex = 282
        txtIndirizzo_Emi.TabStop = False
        ' 
        ' txtCodFisc_Emi
        ' 
        txtCodFisc_Emi.Enabled = False
        txtCodFisc_Emi.Location = New Point(164, 19)
        txtCodFisc_Emi.MaxLength = 20
        txtCodFisc_Emi.Name = "txtCodFisc_Emi"
        txtCodFisc_Emi.ReadOnly = True
        txtCodFisc_Emi.Size = New Size(147, 20)
        txtCodFisc_Emi.TabIndex = 15
        txtCodFisc_Emi.TabStop = False
        ' 
        ' txtCodicePaese_Emi
        ' 
        txtCodicePaese_Emi.Enabled = False
        txtCodicePaese_Emi.Location = New Point(9, 19)
        txtCodicePaese_Emi.MaxLength = 20
        txtCodicePaese_Emi.Name = "txtCodicePaese_Emi"
        txtCodicePaese_Emi.ReadOnly = True
        txtCodicePaese_Emi.Size = New Size(34, 20)
        txtCodicePaese_Emi.TabIndex = 271
        txtCodicePaese_Emi.TabStop = False
        ' 
        ' txtDenominazione_Emi
        ' 
        txtDenominazione_Emi.Enabled = False
        txtDenominazione_Emi.Location = New Point(9, 43)
        txtDenominazione_Emi.MaxLength = 20
        txtDenominazione_Emi.Name = "txtDenominazione_Emi"
        txtDenominazione_Emi.ReadOnly = True
        txtDenominazione_Emi.Size = New Size(229, 20)
        txtDenominazione_Emi.TabIndex = 281
        txtDenominazione_Emi.TabStop = False
        ' 
        ' btnLogs
        ' 
        btnLogs.BackgroundImageLayout = ImageLayout.None
        btnLogs.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems3.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems3.iPoint = New Single(2) {0F, 0.5F, 1F}
        btnLogs.ColorFillBlend = CBlendItems3
        btnLogs.ColorFillSolid = Color.Black
        btnLogs.Corners.All = CType(1, Short)
        btnLogs.Corners.LowerLeft = CType(1, Short)
        btnLogs.Corners.LowerRight = CType(1, Short)
        btnLogs.Corners.UpperLeft = CType(1, Short)
        btnLogs.Corners.UpperRight = CType(1, Short)
        btnLogs.DesignerSelected = False
        btnLogs.DimFactorHover = -50S
        btnLogs.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F)
        btnLogs.ForeColor = Color.Black
        btnLogs.ImageAlign = ContentAlignment.MiddleLeft
        btnLogs.ImageIndex = 0
        btnLogs.ImageSize = New Size(24, 24)
        btnLogs.Location = New Point(158, 224)
        btnLogs.Name = "btnLogs"
        btnLogs.SideImageSize = New Size(24, 24)
        btnLogs.Size = New Size(68, 31)
        btnLogs.TabIndex = 296
        btnLogs.TabStop = False
        btnLogs.Text = "LOG"
        btnLogs.TextImageRelation = TextImageRelation.ImageBeforeText
        btnLogs.TextMargin = New Padding(0)
        btnLogs.TextShadow = Color.Transparent
        btnLogs.TextShadowShow = False
        ' 
        ' txtImportoMax
        ' 
        txtImportoMax.Enabled = False
        txtImportoMax.Font = New Font(Resources2.StringTable.GetString2(26478), 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtImportoMax.Location = New Point(126, 172)
        txtImportoMax.MaxLength = 20
        txtImportoMax.Name = "txtImportoMax"
        txtImportoMax.ReadOnly = True
        txtImportoMax.Size = New Size(100, 22)
        txtImportoMax.TabIndex = 291
        txtImportoMax.TabStop = False
        txtImportoMax.TextAlign = HorizontalAlignment.Right
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(txtTentativi)
        GroupBox2.Controls.Add(Label28)
        GroupBox2.Controls.Add(txtPIN_SCODIG)
        GroupBox2.Controls.Add(txtLOGIN_SCODIG)
        GroupBox2.Controls.Add(Label31)
        GroupBox2.Controls.Add(Label27)
        GroupBox2.Controls.Add(txtPASSWORD_SCODIG)
        GroupBox2.Controls.Add(Label30)
        GroupBox2.Location = New Point(6, 24)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(255, 142)
        GroupBox2.TabIndex = 286
        GroupBox2.TabStop = False
        GroupBox2.Text = "INFOCERT service portal"
        ' 
        ' txtTentativi
        ' 
        txtTentativi.Location = New Point(194, 101)
        txtTentativi.MaxLength = 11
        txtTentativi.Name = "txtTentativi"
        txtTentativi.Size = New Size(44, 20)
        txtTentativi.TabIndex = 287
        ' 
        ' Label28
        ' 
        Label28.BackColor = Color.Transparent
        Label28.Cursor = Cursors.Default
        Label28.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label28.ForeColor = SystemColors.ControlText
        Label28.Location = New Point(5, 45)
        Label28.Name = "Label28"
        Label28.RightToLeft = RightToLeft.No
        Label28.Size = New Size(93, 13)
        Label28.TabIndex = 279
        Label28.Text = "Pin"
        Label28.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtPIN_SCODIG
        ' 
        txtPIN_SCODIG.Enabled = False
        txtPIN_SCODIG.Location = New Point(102, 42)
        txtPIN_SCODIG.MaxLength = 20
        txtPIN_SCODIG.Name = "txtPIN_SCODIG"
        txtPIN_SCODIG.PasswordChar = "*"c
        txtPIN_SCODIG.ReadOnly = True
        txtPIN_SCODIG.Size = New Size(136, 20)
        txtPIN_SCODIG.TabIndex = 15
        txtPIN_SCODIG.TabStop = False
        ' 
        ' txtLOGIN_SCODIG
        ' 
        txtLOGIN_SCODIG.Enabled = False
        txtLOGIN_SCODIG.Location = New Point(102, 19)
        txtLOGIN_SCODIG.MaxLength = 20
        txtLOGIN_SCODIG.Name = "txtLOGIN_SCODIG"
        txtLOGIN_SCODIG.ReadOnly = True
        txtLOGIN_SCODIG.Size = New Size(136, 20)
        txtLOGIN_SCODIG.TabIndex = 271
        txtLOGIN_SCODIG.TabStop = False
        ' 
        ' Label31
        ' 
        Label31.BackColor = Color.Transparent
        Label31.Cursor = Cursors.Default
        Label31.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label31.ForeColor = Color.DimGray
        Label31.Location = New Point(6, 94)
        Label31.Name = "Label31"
        Label31.RightToLeft = RightToLeft.No
        Label31.Size = New Size(170, 27)
        Label31.TabIndex = 283
        Label31.Text = "Tentativi per messaggio"
        Label31.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Label27
        ' 
        Label27.BackColor = Color.Transparent
        Label27.Cursor = Cursors.Default
        Label27.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label27.ForeColor = SystemColors.ControlText
        Label27.Location = New Point(5, 22)
        Label27.Name = "Label27"
        Label27.RightToLeft = RightToLeft.No
        Label27.Size = New Size(93, 13)
        Label27.TabIndex = 278
        Label27.Text = "Login"
        Label27.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtPASSWORD_SCODIG
        ' 
        txtPASSWORD_SCODIG.Enabled = False
        txtPASSWORD_SCODIG.Location = New Point(102, 65)
        txtPASSWORD_SCODIG.MaxLength = 20
        txtPASSWORD_SCODIG.Name = "txtPASSWORD_SCODIG"
        txtPASSWORD_SCODIG.PasswordChar = "*"c
        txtPASSWORD_SCODIG.ReadOnly = True
        txtPASSWORD_SCODIG.Size = New Size(136, 20)
        txtPASSWORD_SCODIG.TabIndex = 281
        txtPASSWORD_SCODIG.TabStop = False
        ' 
        ' Label30
        ' 
        Label30.BackColor = Color.Transparent
        Label30.Cursor = Cursors.Default
        Label30.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label30.ForeColor = SystemColors.ControlText
        Label30.Location = New Point(5, 68)
        Label30.Name = "Label30"
        Label30.RightToLeft = RightToLeft.No
        Label30.Size = New Size(93, 13)
        Label30.TabIndex = 282
        Label30.Text = "Password"
        Label30.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Label1
        ' 
        Label1.BackColor = Color.Transparent
        Label1.Cursor = Cursors.Default
        Label1.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.DimGray
        Label1.Location = New Point(595, 67)
        Label1.Name = "Label1"
        Label1.RightToLeft = RightToLeft.No
        Label1.Size = New Size(134, 13)
        Label1.TabIndex = 290
        Label1.Text = "Da version: V1.1"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label32
        ' 
        Label32.BackColor = Color.Transparent
        Label32.Cursor = Cursors.Default
        Label32.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label32.ForeColor = SystemColors.ControlText
        Label32.Location = New Point(600, 20)
        Label32.Name = "Label32"
        Label32.RightToLeft = RightToLeft.No
        Label32.Size = New Size(144, 16)
        Label32.TabIndex = 285
        Label32.Text = "Totale scontrino corretto"
        Label32.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' txtTotale
        ' 
        txtTotale.Enabled = False
        txtTotale.Font = New Font(Resources2.StringTable.GetString2(26478), 14.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtTotale.Location = New Point(595, 81)
        txtTotale.MaxLength = 20
        txtTotale.Name = "txtTotale"
        txtTotale.ReadOnly = True
        txtTotale.Size = New Size(151, 29)
        txtTotale.TabIndex = 289
        txtTotale.TabStop = False
        txtTotale.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPIVA_EMI_SCODIG
        ' 
        txtPIVA_EMI_SCODIG.Enabled = False
        txtPIVA_EMI_SCODIG.Font = New Font(Resources2.StringTable.GetString2(26478), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtPIVA_EMI_SCODIG.Location = New Point(595, 37)
        txtPIVA_EMI_SCODIG.MaxLength = 11
        txtPIVA_EMI_SCODIG.Name = "txtPIVA_EMI_SCODIG"
        txtPIVA_EMI_SCODIG.ReadOnly = True
        txtPIVA_EMI_SCODIG.Size = New Size(151, 26)
        txtPIVA_EMI_SCODIG.TabIndex = 284
        txtPIVA_EMI_SCODIG.TabStop = False
        ' 
        ' Label29
        ' 
        Label29.BackColor = Color.Transparent
        Label29.Cursor = Cursors.Default
        Label29.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label29.ForeColor = SystemColors.ControlText
        Label29.Location = New Point(244, 195)
        Label29.Name = "Label29"
        Label29.RightToLeft = RightToLeft.No
        Label29.Size = New Size(268, 26)
        Label29.TabIndex = 280
        Label29.Text = "Pin Interfaccia ERP Service"
        Label29.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' txtPSW_INVIO_SCODIG
        ' 
        txtPSW_INVIO_SCODIG.BackColor = Color.LemonChiffon
        txtPSW_INVIO_SCODIG.Font = New Font(Resources2.StringTable.GetString2(26478), 15.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtPSW_INVIO_SCODIG.Location = New Point(298, 224)
        txtPSW_INVIO_SCODIG.MaxLength = 20
        txtPSW_INVIO_SCODIG.Name = "txtPSW_INVIO_SCODIG"
        txtPSW_INVIO_SCODIG.PasswordChar = "*"c
        txtPSW_INVIO_SCODIG.Size = New Size(149, 31)
        txtPSW_INVIO_SCODIG.TabIndex = 1
        ' 
        ' cmbPrintersSCO
        ' 
        cmbPrintersSCO.BackColor = SystemColors.Window
        cmbPrintersSCO.Cursor = Cursors.Default
        cmbPrintersSCO.DropDownStyle = ComboBoxStyle.DropDownList
        cmbPrintersSCO.FlatStyle = FlatStyle.Flat
        cmbPrintersSCO.Font = New Font(Resources2.StringTable.GetString2(26478), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmbPrintersSCO.ForeColor = Color.Black
        cmbPrintersSCO.Location = New Point(21, 73)
        cmbPrintersSCO.Name = "cmbPrintersSCO"
        cmbPrintersSCO.RightToLeft = RightToLeft.No
        cmbPrintersSCO.Size = New Size(398, 28)
        cmbPrintersSCO.TabIndex = 298
        cmbPrintersSCO.TabStop = False
        ' 
        ' txtEmailCliente
        ' 
        txtEmailCliente.BackColor = Color.White
        txtEmailCliente.Font = New Font(Resources2.StringTable.GetString2(26478), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtEmailCliente.Location = New Point(21, 147)
        txtEmailCliente.MaxLength = 50
        txtEmailCliente.Name = "txtEmailCliente"
        txtEmailCliente.Size = New Size(398, 26)
        txtEmailCliente.TabIndex = 297
        ' 
        ' GroupBoxCopia
        ' 
        GroupBoxCopia.Controls.Add(txtNumScontrinoDig)
        GroupBoxCopia.Controls.Add(btnLog2)
        GroupBoxCopia.Controls.Add(lblEmailInviata)
        GroupBoxCopia.Controls.Add(Label5)
        GroupBoxCopia.Controls.Add(btnConfiguraModelli)
        GroupBoxCopia.Controls.Add(Label4)
        GroupBoxCopia.Controls.Add(Label3)
        GroupBoxCopia.Controls.Add(cmdClose)
        GroupBoxCopia.Controls.Add(btnStampaCopia)
        GroupBoxCopia.Controls.Add(btnInviaCopia)
        GroupBoxCopia.Controls.Add(cmbPrintersSCO)
        GroupBoxCopia.Controls.Add(txtEmailCliente)
        GroupBoxCopia.Location = New Point(5, 286)
        GroupBoxCopia.Name = "GroupBoxCopia"
        GroupBoxCopia.Size = New Size(755, 253)
        GroupBoxCopia.TabIndex = 297
        GroupBoxCopia.TabStop = False
        GroupBoxCopia.Text = "INVIO A - STAMPANTE-EMAIL"
        GroupBoxCopia.Visible = False
        ' 
        ' txtNumScontrinoDig
        ' 
        txtNumScontrinoDig.BackColor = Color.Gainsboro
        txtNumScontrinoDig.Font = New Font(Resources2.StringTable.GetString2(26478), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNumScontrinoDig.Location = New Point(22, 16)
        txtNumScontrinoDig.MaxLength = 50
        txtNumScontrinoDig.Name = "txtNumScontrinoDig"
        txtNumScontrinoDig.ReadOnly = True
        txtNumScontrinoDig.Size = New Size(702, 26)
        txtNumScontrinoDig.TabIndex = 308
        ' 
        ' btnLog2
        ' 
        btnLog2.BackgroundImageLayout = ImageLayout.None
        btnLog2.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems6.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems6.iPoint = New Single(2) {0F, 0.5F, 1F}
        btnLog2.ColorFillBlend = CBlendItems6
        btnLog2.ColorFillSolid = Color.Black
        btnLog2.Corners.All = CType(1, Short)
        btnLog2.Corners.LowerLeft = CType(1, Short)
        btnLog2.Corners.LowerRight = CType(1, Short)
        btnLog2.Corners.UpperLeft = CType(1, Short)
        btnLog2.Corners.UpperRight = CType(1, Short)
        btnLog2.DesignerSelected = False
        btnLog2.DimFactorHover = -50S
        btnLog2.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F)
        btnLog2.ForeColor = Color.Black
        btnLog2.ImageAlign = ContentAlignment.MiddleLeft
        btnLog2.ImageIndex = 0
        btnLog2.ImageSize = New Size(24, 24)
        btnLog2.Location = New Point(20, 217)
        btnLog2.Name = "btnLog2"
        btnLog2.SideImageSize = New Size(24, 24)
        btnLog2.Size = New Size(68, 31)
        btnLog2.TabIndex = 307
        btnLog2.TabStop = False
        btnLog2.Text = "LOG"
        btnLog2.TextImageRelation = TextImageRelation.ImageBeforeText
        btnLog2.TextMargin = New Padding(0)
        btnLog2.TextShadow = Color.Transparent
        btnLog2.TextShadowShow = False
        ' 
        ' lblEmailInviata
        ' 
        lblEmailInviata.BackColor = Color.Transparent
        lblEmailInviata.Cursor = Cursors.Default
        lblEmailInviata.Font = New Font(Resources2.StringTable.GetString2(63874), 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblEmailInviata.ForeColor = Color.Firebrick
        lblEmailInviata.Location = New Point(567, 66)
        lblEmailInviata.Name = "lblEmailInviata"
        lblEmailInviata.RightToLeft = RightToLeft.No
        lblEmailInviata.Size = New Size(177, 32)
        lblEmailInviata.TabIndex = 305
        lblEmailInviata.Text = "Invio in corso..."
        lblEmailInviata.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label5
        ' 
        Label5.BackColor = Color.Transparent
        Label5.Cursor = Cursors.Default
        Label5.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label5.ForeColor = SystemColors.ControlText
        Label5.Location = New Point(99, 184)
        Label5.Name = "Label5"
        Label5.RightToLeft = RightToLeft.No
        Label5.Size = New Size(93, 13)
        Label5.TabIndex = 304
        Label5.Text = "Formato testo..."
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' btnConfiguraModelli
        ' 
        btnConfiguraModelli.BorderColor = Color.Gray
        btnConfiguraModelli.ColorFillSolid = Color.WhiteSmoke
        btnConfiguraModelli.Corners.All = CType(3, Short)
        btnConfiguraModelli.Corners.LowerLeft = CType(3, Short)
        btnConfiguraModelli.Corners.LowerRight = CType(3, Short)
        btnConfiguraModelli.Corners.UpperLeft = CType(3, Short)
        btnConfiguraModelli.Corners.UpperRight = CType(3, Short)
        btnConfiguraModelli.DesignerSelected = False
        btnConfiguraModelli.FillType = CButtonLib.CButton.eFillType.Solid
        btnConfiguraModelli.Font = New Font(Resources2.StringTable.GetString2(26478), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnConfiguraModelli.ForeColor = Color.Black
        btnConfiguraModelli.ImageAlign = ContentAlignment.MiddleLeft
        btnConfiguraModelli.ImageIndex = 0
        btnConfiguraModelli.ImageSize = New Size(24, 32)
        btnConfiguraModelli.Location = New Point(21, 176)
        btnConfiguraModelli.Name = "btnConfiguraModelli"
        btnConfiguraModelli.SideImage = CType(resources.GetObject("btnConfiguraModelli.SideImage"), Image)
        btnConfiguraModelli.SideImageSize = New Size(16, 16)
        btnConfiguraModelli.Size = New Size(72, 24)
        btnConfiguraModelli.TabIndex = 303
        btnConfiguraModelli.TabStop = False
        btnConfiguraModelli.Text = " Modelli "
        btnConfiguraModelli.TextImageRelation = TextImageRelation.ImageBeforeText
        btnConfiguraModelli.TextShadow = Color.Black
        btnConfiguraModelli.TextShadowShow = False
        ' 
        ' Label4
        ' 
        Label4.BackColor = Color.Transparent
        Label4.Cursor = Cursors.Default
        Label4.Font = New Font(Resources2.StringTable.GetString2(14926), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label4.ForeColor = SystemColors.ControlText
        Label4.Location = New Point(18, 123)
        Label4.Name = "Label4"
        Label4.RightToLeft = RightToLeft.No
        Label4.Size = New Size(401, 21)
        Label4.TabIndex = 302
        Label4.Text = "Digita e-mail cliente"
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label3
        ' 
        Label3.BackColor = Color.Transparent
        Label3.Cursor = Cursors.Default
        Label3.Font = New Font(Resources2.StringTable.GetString2(14926), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label3.ForeColor = SystemColors.ControlText
        Label3.Location = New Point(18, 49)
        Label3.Name = "Label3"
        Label3.RightToLeft = RightToLeft.No
        Label3.Size = New Size(401, 21)
        Label3.TabIndex = 301
        Label3.Text = "Digita stampante cliente"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmdClose
        ' 
        cmdClose.BackgroundImageLayout = ImageLayout.None
        cmdClose.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems7.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems7.iPoint = New Single(2) {0F, 0.5F, 1F}
        cmdClose.ColorFillBlend = CBlendItems7
        cmdClose.ColorFillSolid = Color.Black
        cmdClose.Corners.All = CType(1, Short)
        cmdClose.Corners.LowerLeft = CType(1, Short)
        cmdClose.Corners.LowerRight = CType(1, Short)
        cmdClose.Corners.UpperLeft = CType(1, Short)
        cmdClose.Corners.UpperRight = CType(1, Short)
        cmdClose.DesignerSelected = False
        cmdClose.DimFactorHover = -50S
        cmdClose.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F)
        cmdClose.ForeColor = Color.Black
        cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), Image)
        cmdClose.ImageAlign = ContentAlignment.MiddleLeft
        cmdClose.ImageIndex = 0
        cmdClose.ImageSize = New Size(24, 24)
        cmdClose.Location = New Point(630, 128)
        cmdClose.Name = "cmdClose"
        cmdClose.SideImageSize = New Size(24, 24)
        cmdClose.Size = New Size(116, 45)
        cmdClose.TabIndex = 301
        cmdClose.TabStop = False
        cmdClose.Text = "CHIUDI"
        cmdClose.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdClose.TextMargin = New Padding(0)
        cmdClose.TextShadow = Color.Transparent
        cmdClose.TextShadowShow = False
        ' 
        ' btnStampaCopia
        ' 
        btnStampaCopia.BackgroundImageLayout = ImageLayout.None
        btnStampaCopia.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems4.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems4.iPoint = New Single(2) {0F, 0.5F, 1F}
        btnStampaCopia.ColorFillBlend = CBlendItems4
        btnStampaCopia.ColorFillSolid = Color.Black
        btnStampaCopia.Corners.All = CType(1, Short)
        btnStampaCopia.Corners.LowerLeft = CType(1, Short)
        btnStampaCopia.Corners.LowerRight = CType(1, Short)
        btnStampaCopia.Corners.UpperLeft = CType(1, Short)
        btnStampaCopia.Corners.UpperRight = CType(1, Short)
        btnStampaCopia.DesignerSelected = False
        btnStampaCopia.DimFactorHover = -50S
        btnStampaCopia.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F)
        btnStampaCopia.ForeColor = Color.Black
        btnStampaCopia.Image = CType(resources.GetObject("btnStampaCopia.Image"), Image)
        btnStampaCopia.ImageIndex = 0
        btnStampaCopia.ImageSize = New Size(24, 24)
        btnStampaCopia.Location = New Point(445, 56)
        btnStampaCopia.Name = "btnStampaCopia"
        btnStampaCopia.SideImageSize = New Size(24, 24)
        btnStampaCopia.Size = New Size(105, 45)
        btnStampaCopia.TabIndex = 300
        btnStampaCopia.TabStop = False
        btnStampaCopia.Text = "STAMPA"
        btnStampaCopia.TextImageRelation = TextImageRelation.ImageBeforeText
        btnStampaCopia.TextMargin = New Padding(0)
        btnStampaCopia.TextShadow = Color.Transparent
        btnStampaCopia.TextShadowShow = False
        ' 
        ' btnInviaCopia
        ' 
        btnInviaCopia.BackgroundImageLayout = ImageLayout.None
        btnInviaCopia.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems5.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems5.iPoint = New Single(2) {0F, 0.5F, 1F}
        btnInviaCopia.ColorFillBlend = CBlendItems5
        btnInviaCopia.ColorFillSolid = Color.Black
        btnInviaCopia.Corners.All = CType(1, Short)
        btnInviaCopia.Corners.LowerLeft = CType(1, Short)
        btnInviaCopia.Corners.LowerRight = CType(1, Short)
        btnInviaCopia.Corners.UpperLeft = CType(1, Short)
        btnInviaCopia.Corners.UpperRight = CType(1, Short)
        btnInviaCopia.DesignerSelected = False
        btnInviaCopia.DimFactorHover = -50S
        btnInviaCopia.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F)
        btnInviaCopia.ForeColor = Color.Black
        btnInviaCopia.Image = CType(resources.GetObject("btnInviaCopia.Image"), Image)
        btnInviaCopia.ImageIndex = 0
        btnInviaCopia.ImageSize = New Size(24, 24)
        btnInviaCopia.Location = New Point(446, 128)
        btnInviaCopia.Margin = New Padding(10, 3, 3, 3)
        btnInviaCopia.Name = "btnInviaCopia"
        btnInviaCopia.SideImageAlign = ContentAlignment.MiddleCenter
        btnInviaCopia.SideImageSize = New Size(24, 24)
        btnInviaCopia.Size = New Size(105, 45)
        btnInviaCopia.TabIndex = 299
        btnInviaCopia.TabStop = False
        btnInviaCopia.Text = "INVIA"
        btnInviaCopia.TextImageRelation = TextImageRelation.ImageBeforeText
        btnInviaCopia.TextMargin = New Padding(0)
        btnInviaCopia.TextShadow = Color.Transparent
        btnInviaCopia.TextShadowShow = False
        ' 
        ' GroupBoxReso
        ' 
        GroupBoxReso.Controls.Add(cmdReso)
        GroupBoxReso.Controls.Add(cmdAnnulla)
        GroupBoxReso.Controls.Add(Label7)
        GroupBoxReso.Controls.Add(txtPSW_INVIO_SCODIG2)
        GroupBoxReso.Controls.Add(txtImportoReso)
        GroupBoxReso.Controls.Add(Label10)
        GroupBoxReso.Controls.Add(Label9)
        GroupBoxReso.Controls.Add(cmdClose2)
        GroupBoxReso.Controls.Add(txtNumScontrinoPrec)
        GroupBoxReso.Location = New Point(5, 545)
        GroupBoxReso.Name = "GroupBoxReso"
        GroupBoxReso.Size = New Size(755, 229)
        GroupBoxReso.TabIndex = 298
        GroupBoxReso.TabStop = False
        GroupBoxReso.Text = "CREA SCONTRINO DI RESO"
        GroupBoxReso.Visible = False
        ' 
        ' cmdReso
        ' 
        cmdReso.BackgroundImageLayout = ImageLayout.None
        cmdReso.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems13.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems13.iPoint = New Single(2) {0F, 0.5F, 1F}
        cmdReso.ColorFillBlend = CBlendItems13
        cmdReso.ColorFillSolid = Color.Yellow
        cmdReso.Corners.All = CType(1, Short)
        cmdReso.Corners.LowerLeft = CType(1, Short)
        cmdReso.Corners.LowerRight = CType(1, Short)
        cmdReso.Corners.UpperLeft = CType(1, Short)
        cmdReso.Corners.UpperRight = CType(1, Short)
        cmdReso.DesignerSelected = False
        cmdReso.DimFactorHover = -50S
        cmdReso.FillType = CButtonLib.CButton.eFillType.Solid
        cmdReso.Font = New Font(Resources2.StringTable.GetString2(14926), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmdReso.ForeColor = Color.Black
        cmdReso.Image = CType(resources.GetObject("cmdReso.Image"), Image)
        cmdReso.ImageAlign = ContentAlignment.MiddleLeft
        cmdReso.ImageIndex = 0
        cmdReso.ImageSize = New Size(24, 24)
        cmdReso.Location = New Point(503, 135)
        cmdReso.Margin = New Padding(10, 3, 3, 3)
        cmdReso.Name = "cmdReso"
        cmdReso.SideImageAlign = ContentAlignment.MiddleCenter
        cmdReso.SideImageSize = New Size(24, 24)
        cmdReso.Size = New Size(208, 60)
        cmdReso.TabIndex = 299
        cmdReso.TabStop = False
        cmdReso.Text = "CREA SCONTRINO DI RESO"
        cmdReso.TextAlign = ContentAlignment.MiddleLeft
        cmdReso.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdReso.TextMargin = New Padding(0)
        cmdReso.TextShadow = Color.Transparent
        cmdReso.TextShadowShow = False
        ' 
        ' cmdAnnulla
        ' 
        cmdAnnulla.BackgroundImageLayout = ImageLayout.None
        cmdAnnulla.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems12.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems12.iPoint = New Single(2) {0F, 0.5F, 1F}
        cmdAnnulla.ColorFillBlend = CBlendItems12
        cmdAnnulla.ColorFillSolid = Color.Yellow
        cmdAnnulla.Corners.All = CType(1, Short)
        cmdAnnulla.Corners.LowerLeft = CType(1, Short)
        cmdAnnulla.Corners.LowerRight = CType(1, Short)
        cmdAnnulla.Corners.UpperLeft = CType(1, Short)
        cmdAnnulla.Corners.UpperRight = CType(1, Short)
        cmdAnnulla.DesignerSelected = False
        cmdAnnulla.DimFactorHover = -50S
        cmdAnnulla.FillType = CButtonLib.CButton.eFillType.Solid
        cmdAnnulla.Font = New Font(Resources2.StringTable.GetString2(14926), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmdAnnulla.ForeColor = Color.Black
        cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), Image)
        cmdAnnulla.ImageAlign = ContentAlignment.MiddleLeft
        cmdAnnulla.ImageIndex = 0
        cmdAnnulla.ImageSize = New Size(24, 24)
        cmdAnnulla.Location = New Point(503, 40)
        cmdAnnulla.Margin = New Padding(10, 3, 3, 3)
        cmdAnnulla.Name = "cmdAnnulla"
        cmdAnnulla.SideImageAlign = ContentAlignment.MiddleCenter
        cmdAnnulla.SideImageSize = New Size(24, 24)
        cmdAnnulla.Size = New Size(208, 60)
        cmdAnnulla.TabIndex = 312
        cmdAnnulla.TabStop = False
        cmdAnnulla.Text = "ANNULLA REGISTRAZIONE"
        cmdAnnulla.TextAlign = ContentAlignment.MiddleLeft
        cmdAnnulla.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdAnnulla.TextMargin = New Padding(0)
        cmdAnnulla.TextShadow = Color.Transparent
        cmdAnnulla.TextShadowShow = False
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Transparent
        Label7.Cursor = Cursors.Default
        Label7.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = SystemColors.ControlText
        Label7.Location = New Point(276, 36)
        Label7.Name = "Label7"
        Label7.RightToLeft = RightToLeft.No
        Label7.Size = New Size(199, 31)
        Label7.TabIndex = 311
        Label7.Text = "Pin Interfaccia ERP Service"
        Label7.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtPSW_INVIO_SCODIG2
        ' 
        txtPSW_INVIO_SCODIG2.BackColor = Color.LemonChiffon
        txtPSW_INVIO_SCODIG2.Font = New Font(Resources2.StringTable.GetString2(26478), 15.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtPSW_INVIO_SCODIG2.Location = New Point(278, 69)
        txtPSW_INVIO_SCODIG2.MaxLength = 20
        txtPSW_INVIO_SCODIG2.Name = "txtPSW_INVIO_SCODIG2"
        txtPSW_INVIO_SCODIG2.PasswordChar = "*"c
        txtPSW_INVIO_SCODIG2.Size = New Size(149, 31)
        txtPSW_INVIO_SCODIG2.TabIndex = 310
        ' 
        ' txtImportoReso
        ' 
        txtImportoReso.AllowEmptyDateTextValue = False
        txtImportoReso.AllowNegative = True
        txtImportoReso.AutoTab = False
        txtImportoReso.BorderColor = Color.Black
        txtImportoReso.BP = False
        txtImportoReso.CMcopy = Resources2.StringTable.GetString2(17820)
        txtImportoReso.CMcut = Resources2.StringTable.GetString2(17832)
        txtImportoReso.CMdel = Resources2.StringTable.GetString2(17842)
        txtImportoReso.CMpaste = Resources2.StringTable.GetString2(17852)
        txtImportoReso.CtlEnabled = True
        txtImportoReso.DecimalPlaces = 2
        txtImportoReso.DecimalSign = "."
        txtImportoReso.ErrorBeep = False
        txtImportoReso.Flash = False
        txtImportoReso.Font = New Font(Resources2.StringTable.GetString2(26478), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtImportoReso.InputType = mrTextbox.mrTextbox._IType.Numeric
        txtImportoReso.IsTextToBeSelected = False
        txtImportoReso.Location = New Point(278, 169)
        txtImportoReso.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        txtImportoReso.MaxLength = 16
        txtImportoReso.MaxNumber = 0L
        txtImportoReso.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        txtImportoReso.MinNumber = 0L
        txtImportoReso.mrAlignment = mrTextbox.mrTextbox.GlobalTypeAlign.NotSet
        txtImportoReso.mrAppearance = mrTextbox.mrTextbox._Appearance.NotSet
        txtImportoReso.mrBorderStyle = CType(2, mrTextbox.mrTextbox.GlobalTypeBorderStyle)
        txtImportoReso.mrTextType = CType(1, mrTextbox.mrTextbox._TType)
        txtImportoReso.Name = "txtImportoReso"
        txtImportoReso.NegativeAllowed = True
        txtImportoReso.NumericEmptyIsNotZero = False
        txtImportoReso.Range = False
        txtImportoReso.RangeMax = 0R
        txtImportoReso.RangeMin = 0R
        txtImportoReso.ShortcutsEnabled = False
        txtImportoReso.ShowCalendar = False
        txtImportoReso.Size = New Size(144, 26)
        txtImportoReso.TabIndex = 309
        txtImportoReso.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        txtImportoReso.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        txtImportoReso.ValidCharaters = ""
        txtImportoReso.Value = New Date(2024, 8, 27, 8, 45, 13, 193)
        txtImportoReso.WhatType = 1
        ' 
        ' Label10
        ' 
        Label10.BackColor = Color.Transparent
        Label10.Cursor = Cursors.Default
        Label10.Font = New Font(Resources2.StringTable.GetString2(14926), 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label10.ForeColor = SystemColors.ControlText
        Label10.Location = New Point(275, 145)
        Label10.Name = "Label10"
        Label10.RightToLeft = RightToLeft.No
        Label10.Size = New Size(180, 21)
        Label10.TabIndex = 308
        Label10.Text = "Importo Reso"
        Label10.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label9
        ' 
        Label9.BackColor = Color.Transparent
        Label9.Cursor = Cursors.Default
        Label9.Font = New Font(Resources2.StringTable.GetString2(14926), 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label9.ForeColor = SystemColors.ControlText
        Label9.Location = New Point(18, 36)
        Label9.Name = "Label9"
        Label9.RightToLeft = RightToLeft.No
        Label9.Size = New Size(243, 33)
        Label9.TabIndex = 302
        Label9.Text = "Scontrino che intende annullare o rendere"
        Label9.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmdClose2
        ' 
        cmdClose2.BackgroundImageLayout = ImageLayout.None
        cmdClose2.BorderColor = Color.FromArgb(CByte(64), CByte(64), CByte(64))
        CBlendItems10.iColor = New Color(2) {Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255)), Color.FromArgb(CByte(255), CByte(255), CByte(255))}
        CBlendItems10.iPoint = New Single(2) {0F, 0.5F, 1F}
        cmdClose2.ColorFillBlend = CBlendItems10
        cmdClose2.ColorFillSolid = Color.Black
        cmdClose2.Corners.All = CType(1, Short)
        cmdClose2.Corners.LowerLeft = CType(1, Short)
        cmdClose2.Corners.LowerRight = CType(1, Short)
        cmdClose2.Corners.UpperLeft = CType(1, Short)
        cmdClose2.Corners.UpperRight = CType(1, Short)
        cmdClose2.DesignerSelected = False
        cmdClose2.DimFactorHover = -50S
        cmdClose2.Font = New Font(Resources2.StringTable.GetString2(14926), 8.25F)
        cmdClose2.ForeColor = Color.Black
        cmdClose2.Image = CType(resources.GetObject("cmdClose2.Image"), Image)
        cmdClose2.ImageAlign = ContentAlignment.MiddleLeft
        cmdClose2.ImageIndex = 0
        cmdClose2.ImageSize = New Size(24, 24)
        cmdClose2.Location = New Point(22, 150)
        cmdClose2.Name = "cmdClose2"
        cmdClose2.SideImageSize = New Size(24, 24)
        cmdClose2.Size = New Size(116, 45)
        cmdClose2.TabIndex = 301
        cmdClose2.TabStop = False
        cmdClose2.Text = "CHIUDI"
        cmdClose2.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdClose2.TextMargin = New Padding(0)
        cmdClose2.TextShadow = Color.Transparent
        cmdClose2.TextShadowShow = False
        ' 
        ' txtNumScontrinoPrec
        ' 
        txtNumScontrinoPrec.BackColor = Color.White
        txtNumScontrinoPrec.Font = New Font(Resources2.StringTable.GetString2(26478), 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNumScontrinoPrec.Location = New Point(21, 73)
        txtNumScontrinoPrec.MaxLength = 50
        txtNumScontrinoPrec.Name = "txtNumScontrinoPrec"
        txtNumScontrinoPrec.Size = New Size(240, 26)
        txtNumScontrinoPrec.TabIndex = 297
        ' 
        ' DigitalReceiptForm
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.LightSteelBlue
        ClientSize = New Size(775, 789)
        Controls.Add(GroupBoxReso)
        Controls.Add(GroupBoxCopia)
        Controls.Add(gbScontrinoDigitale)
        Controls.Add(PictureBox1)
        Controls.Add(PictureBoxQRCODE)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Margin = New Padding(2)
        MaximizeBox = False
        MinimizeBox = False
        Name = "DigitalReceiptForm"
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterScreen
        CType(PictureBoxQRCODE, ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        gbScontrinoDigitale.ResumeLayout(False)
        gbScontrinoDigitale.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBoxCopia.ResumeLayout(False)
        GroupBoxCopia.PerformLayout()
        GroupBoxReso.ResumeLayout(False)
        GroupBoxReso.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
End Namespace
