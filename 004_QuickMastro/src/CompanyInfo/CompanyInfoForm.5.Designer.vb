Namespace CompanyInfo
Partial Class CompanyInfoForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompanyInfoForm))
Dim FlexLeasing_DefaultCellStyle1 As DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Me.TipProvider = New System.Windows.Forms.ToolTip(Me._components)
Me.cmdOK = New System.Windows.Forms.Button
Me.cmdCancel = New System.Windows.Forms.Button
Me.SSTab1 = New System.Windows.Forms.TabControl
Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
Me.Frame6 = New System.Windows.Forms.GroupBox
Me.cmdPrint = New System.Windows.Forms.Button
Me.txtListaTabelle = New mrTextbox.mrTextbox
Me.chk_SocioUnico = New System.Windows.Forms.CheckBox
Me.chk_InLiquidaz = New System.Windows.Forms.CheckBox
Me.chkCapSocIntVers = New System.Windows.Forms.CheckBox
Me.Frame8 = New System.Windows.Forms.GroupBox
Me.chkCoordEsterno = New System.Windows.Forms.CheckBox
Me.chkAppartGruppo = New System.Windows.Forms.CheckBox
Me.txtDenomSocDirezione = New mrTextbox.mrTextbox
Me.txtDenomSocCapoGruppo = New mrTextbox.mrTextbox
Me.txtISOCapoGruppo = New mrTextbox.mrTextbox
Me._Label8_18 = New System.Windows.Forms.Label
Me._Label8_36 = New System.Windows.Forms.Label
Me._Label8_61 = New System.Windows.Forms.Label
Me.txtIntestazione1 = New mrTextbox.mrTextbox
Me.txtIntestazione2 = New mrTextbox.mrTextbox
Me.txtIntestazione3 = New mrTextbox.mrTextbox
Me.txtIntestazione4 = New mrTextbox.mrTextbox
Me.txtIntestazione5 = New mrTextbox.mrTextbox
Me.txtIntestazione6 = New mrTextbox.mrTextbox
Me.txtRappLegale2 = New mrTextbox.mrTextbox
Me.txtCapitaleSociale = New mrTextbox.mrTextbox
Me.txtFormaGiuridica = New mrTextbox.mrTextbox
Me.txtCodFiscale = New mrTextbox.mrTextbox
Me.txtPIVA = New mrTextbox.mrTextbox
Me.txtCCIAANum = New mrTextbox.mrTextbox
Me.txtREA = New mrTextbox.mrTextbox
Me.txtRegImprese = New mrTextbox.mrTextbox
Me.txtCodiceCIAA = New mrTextbox.mrTextbox
Me.txtIscrizAlboCoop = New mrTextbox.mrTextbox
Me.txtRappLegale1 = New mrTextbox.mrTextbox
Me.txtCodAttivita = New mrTextbox.mrTextbox
Me._Label8_33 = New System.Windows.Forms.Label
Me.LabelHELP = New System.Windows.Forms.Label
Me._Label8_0 = New System.Windows.Forms.Label
Me._Label8_16 = New System.Windows.Forms.Label
Me._Label8_15 = New System.Windows.Forms.Label
Me._Label8_60 = New System.Windows.Forms.Label
Me._Label8_62 = New System.Windows.Forms.Label
Me._Label8_63 = New System.Windows.Forms.Label
Me._Label8_4 = New System.Windows.Forms.Label
Me._Label8_5 = New System.Windows.Forms.Label
Me._Label8_73 = New System.Windows.Forms.Label
Me._Label8_24 = New System.Windows.Forms.Label
Me._Label8_31 = New System.Windows.Forms.Label
Me._Label8_99 = New System.Windows.Forms.Label
Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
Me.Frame1 = New System.Windows.Forms.GroupBox
Me.Frame4 = New System.Windows.Forms.GroupBox
Me.txtCompensoRevisore = New mrTextbox.mrTextbox
Me.txtCompensoAltriServ = New mrTextbox.mrTextbox
Me.txtTotaleRevisori = New mrTextbox.mrTextbox
Me.txtServiziConsulenza = New mrTextbox.mrTextbox
Me.txtAltriServiziDiversi = New mrTextbox.mrTextbox
Me._Label8_13 = New System.Windows.Forms.Label
Me._Label8_12 = New System.Windows.Forms.Label
Me._Label8_8 = New System.Windows.Forms.Label
Me._Label8_7 = New System.Windows.Forms.Label
Me._Label8_6 = New System.Windows.Forms.Label
Me.Frame3 = New System.Windows.Forms.GroupBox
Me.txtCompensoAmm = New mrTextbox.mrTextbox
Me.txtCompensoSindaci = New mrTextbox.mrTextbox
Me.txtTotaleCompensi = New mrTextbox.mrTextbox
Me._Label8_11 = New System.Windows.Forms.Label
Me._Label8_10 = New System.Windows.Forms.Label
Me._Label8_9 = New System.Windows.Forms.Label
Me.Frame2 = New System.Windows.Forms.GroupBox
Me.txtDirigenti = New mrTextbox.mrTextbox
Me.txtQuadri = New mrTextbox.mrTextbox
Me.txtImpiegati = New mrTextbox.mrTextbox
Me.txtOperai = New mrTextbox.mrTextbox
Me.txtAltridipendenti = New mrTextbox.mrTextbox
Me.txtTotDipendenti = New mrTextbox.mrTextbox
Me._Label8_23 = New System.Windows.Forms.Label
Me._Label8_22 = New System.Windows.Forms.Label
Me._Label8_21 = New System.Windows.Forms.Label
Me._Label8_3 = New System.Windows.Forms.Label
Me._Label8_2 = New System.Windows.Forms.Label
Me._Label8_1 = New System.Windows.Forms.Label
Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
Me.Frame5 = New System.Windows.Forms.GroupBox
Me.FlexLeasing = New UC_FLEXGRID.UC_DataGridView
Me.Label1 = New System.Windows.Forms.Label
Me.StatusBar1 = New System.Windows.Forms.StatusStrip
Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
Me.Label8 = New FormControls.ControlCollections.LabelCollection(Me._components)
Me.SSTab1.SuspendLayout()
Me._SSTab1_TabPage0.SuspendLayout()
Me.Frame6.SuspendLayout()
Me.Frame8.SuspendLayout()
Me._SSTab1_TabPage1.SuspendLayout()
Me.Frame1.SuspendLayout()
Me.Frame4.SuspendLayout()
Me.Frame3.SuspendLayout()
Me.Frame2.SuspendLayout()
Me._SSTab1_TabPage2.SuspendLayout()
Me.Frame5.SuspendLayout()
CType(Me.FlexLeasing, System.ComponentModel.ISupportInitialize).BeginInit()
Me.StatusBar1.SuspendLayout()
Me.SuspendLayout()
'
'cmdOK
'
Me.cmdOK.BackColor = System.Drawing.Color.White
Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
Me.cmdOK.Location = New System.Drawing.Point(808, 480)
Me.cmdOK.Name = "cmdOK"
Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdOK.Size = New System.Drawing.Size(138, 56)
Me.cmdOK.TabIndex = 44
Me.cmdOK.Text = "OK"
Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.TipProvider.SetToolTip(Me.cmdOK, "OK")
Me.cmdOK.UseVisualStyleBackColor = False
'
'cmdCancel
'
Me.cmdCancel.BackColor = System.Drawing.Color.White
Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
Me.cmdCancel.Location = New System.Drawing.Point(728, 480)
Me.cmdCancel.Name = "cmdCancel"
Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdCancel.Size = New System.Drawing.Size(57, 57)
Me.cmdCancel.TabIndex = 46
Me.cmdCancel.Text = "C&hiudi"
Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.TipProvider.SetToolTip(Me.cmdCancel, "Close")
Me.cmdCancel.UseVisualStyleBackColor = False
'
'SSTab1
'
Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
Me.SSTab1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.SSTab1.ItemSize = New System.Drawing.Size(42, 24)
Me.SSTab1.Location = New System.Drawing.Point(0, 0)
Me.SSTab1.Name = "SSTab1"
Me.SSTab1.SelectedIndex = 0
Me.SSTab1.Size = New System.Drawing.Size(953, 473)
Me.SSTab1.TabIndex = 28
'
'_SSTab1_TabPage0
'
Me._SSTab1_TabPage0.Controls.Add(Me.Frame6)
Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 28)
Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
Me._SSTab1_TabPage0.Size = New System.Drawing.Size(945, 441)
Me._SSTab1_TabPage0.TabIndex = 0
Me._SSTab1_TabPage0.Text = "Dati Azienda"
'
'Frame6
'
Me.Frame6.BackColor = System.Drawing.Color.Transparent
Me.Frame6.Controls.Add(Me.cmdPrint)
Me.Frame6.Controls.Add(Me.txtListaTabelle)
Me.Frame6.Controls.Add(Me.chk_SocioUnico)
Me.Frame6.Controls.Add(Me.chk_InLiquidaz)
Me.Frame6.Controls.Add(Me.chkCapSocIntVers)
Me.Frame6.Controls.Add(Me.Frame8)
Me.Frame6.Controls.Add(Me.txtIntestazione1)
Me.Frame6.Controls.Add(Me.txtIntestazione2)
Me.Frame6.Controls.Add(Me.txtIntestazione3)
Me.Frame6.Controls.Add(Me.txtIntestazione4)
Me.Frame6.Controls.Add(Me.txtIntestazione5)
Me.Frame6.Controls.Add(Me.txtIntestazione6)
Me.Frame6.Controls.Add(Me.txtRappLegale2)
Me.Frame6.Controls.Add(Me.txtCapitaleSociale)
Me.Frame6.Controls.Add(Me.txtFormaGiuridica)
Me.Frame6.Controls.Add(Me.txtCodFiscale)
Me.Frame6.Controls.Add(Me.txtPIVA)
Me.Frame6.Controls.Add(Me.txtCCIAANum)
Me.Frame6.Controls.Add(Me.txtREA)
Me.Frame6.Controls.Add(Me.txtRegImprese)
Me.Frame6.Controls.Add(Me.txtCodiceCIAA)
Me.Frame6.Controls.Add(Me.txtIscrizAlboCoop)
Me.Frame6.Controls.Add(Me.txtRappLegale1)
Me.Frame6.Controls.Add(Me.txtCodAttivita)
Me.Frame6.Controls.Add(Me._Label8_33)
Me.Frame6.Controls.Add(Me.LabelHELP)
Me.Frame6.Controls.Add(Me._Label8_0)
Me.Frame6.Controls.Add(Me._Label8_16)
Me.Frame6.Controls.Add(Me._Label8_15)
Me.Frame6.Controls.Add(Me._Label8_60)
Me.Frame6.Controls.Add(Me._Label8_62)
Me.Frame6.Controls.Add(Me._Label8_63)
Me.Frame6.Controls.Add(Me._Label8_4)
Me.Frame6.Controls.Add(Me._Label8_5)
Me.Frame6.Controls.Add(Me._Label8_73)
Me.Frame6.Controls.Add(Me._Label8_24)
Me.Frame6.Controls.Add(Me._Label8_31)
Me.Frame6.Controls.Add(Me._Label8_99)
Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame6.Location = New System.Drawing.Point(3, 2)
Me.Frame6.Name = "Frame6"
Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame6.Size = New System.Drawing.Size(947, 439)
Me.Frame6.TabIndex = 29
Me.Frame6.TabStop = False
'
'cmdPrint
'
Me.cmdPrint.BackColor = System.Drawing.Color.White
Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
Me.cmdPrint.Location = New System.Drawing.Point(464, 392)
Me.cmdPrint.Name = "cmdPrint"
Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdPrint.Size = New System.Drawing.Size(33, 30)
Me.cmdPrint.TabIndex = 21
Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.cmdPrint.UseVisualStyleBackColor = False
Me.cmdPrint.Visible = False
'
'txtListaTabelle
'
Me.txtListaTabelle.AcceptsReturn = True
Me.txtListaTabelle.AllowNegative = False
Me.txtListaTabelle.AutoTab = False
Me.txtListaTabelle.BackColor = System.Drawing.SystemColors.Window
Me.txtListaTabelle.BorderColor = System.Drawing.Color.Black
Me.txtListaTabelle.BP = False
Me.txtListaTabelle.CMcopy = "&H3"
Me.txtListaTabelle.CMcut = "&H2"
Me.txtListaTabelle.CMdel = "&HFFFF2E"
Me.txtListaTabelle.CMpaste = "&H16"
Me.txtListaTabelle.CtlEnabled = True
Me.txtListaTabelle.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtListaTabelle.DecimalPlaces = 0
Me.txtListaTabelle.DecimalSign = ","
Me.txtListaTabelle.ErrorBeep = False
Me.txtListaTabelle.Flash = False
Me.txtListaTabelle.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtListaTabelle.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtListaTabelle.IsTextToBeSelected = False
Me.txtListaTabelle.Location = New System.Drawing.Point(504, 360)
Me.txtListaTabelle.MaxLength = 0
Me.txtListaTabelle.MaxNumber = 0
Me.txtListaTabelle.MinNumber = 0
Me.txtListaTabelle.mrAlignment = 0
Me.txtListaTabelle.mrAppearance = 0
Me.txtListaTabelle.mrBorderStyle = 2
Me.txtListaTabelle.mrTextType = 0
Me.txtListaTabelle.Multiline = True
Me.txtListaTabelle.Name = "txtListaTabelle"
Me.txtListaTabelle.NegativeAllowed = False
Me.txtListaTabelle.Range = False
Me.txtListaTabelle.RangeMax = 0
Me.txtListaTabelle.RangeMin = 0
Me.txtListaTabelle.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtListaTabelle.ShortcutsEnabled = False
Me.txtListaTabelle.Size = New System.Drawing.Size(425, 65)
Me.txtListaTabelle.TabIndex = 20
Me.txtListaTabelle.Text = "&P1 = 0 ; L1 = 18 ; TC1 = 30 ; B1 = 30 ; L2 = 40 ; TC3 = 42 ;B2 = 43 ; B3 = 60 ; " & _
"BC1 = 44 ; L4 = 59 ; L5 = 45 ; L6 = 73 ; TC4 = 125 ; L7 = 76 ; B4 = 85&S=7&BT27&" & _
"CW04=15.187 mm;CW04=12.506 mm;CW01=10.001 mm;CW03=10.001 mm;CW02=3.811 mm;CW03=" & _
"1.628 mm;CW02=2.574 mm;CW03=10.631 mm;CW02=2.855 mm;CW06=22.173 mm;CW04=12.506 " & _
"mm;CW06=1.826 mm;CW06=11.193 mm;CW06=0.634 mm;CW02=4.339 mm;CW02=2.678 mm;CW03=" & _
"2.612 mm;CW02=3.303 mm;CW03=7.019 mm;CW02=2.215 mm;CW02=22.173 mm;CW02=1.190 mm" & _
";CW02=6.287 mm;CW03=5.022 mm;CW02=1.794 mm;CW02=2.278 mm;CW02=2.879 mm;CW04=0 mm" & _
";CW04=7.500 mm;CW04=11.726 mm;CW04=1.526 mm&M0=22.173;M1=8.805;M2=42.150;M3=44.3" & _
"63;M4=86.093;M5=96.822;M6=0.000;SB"
Me.txtListaTabelle.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtListaTabelle.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtListaTabelle.WhatType = 0
'
'chk_SocioUnico
'
Me.chk_SocioUnico.BackColor = System.Drawing.Color.Transparent
Me.chk_SocioUnico.Cursor = System.Windows.Forms.Cursors.Default
Me.chk_SocioUnico.ForeColor = System.Drawing.SystemColors.WindowText
Me.chk_SocioUnico.Location = New System.Drawing.Point(8, 184)
Me.chk_SocioUnico.Name = "chk_SocioUnico"
Me.chk_SocioUnico.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chk_SocioUnico.Size = New System.Drawing.Size(137, 17)
Me.chk_SocioUnico.TabIndex = 8
Me.chk_SocioUnico.Text = "Società a socio unico"
Me.chk_SocioUnico.UseVisualStyleBackColor = False
'
'chk_InLiquidaz
'
Me.chk_InLiquidaz.BackColor = System.Drawing.Color.Transparent
Me.chk_InLiquidaz.Cursor = System.Windows.Forms.Cursors.Default
Me.chk_InLiquidaz.ForeColor = System.Drawing.SystemColors.WindowText
Me.chk_InLiquidaz.Location = New System.Drawing.Point(152, 184)
Me.chk_InLiquidaz.Name = "chk_InLiquidaz"
Me.chk_InLiquidaz.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chk_InLiquidaz.Size = New System.Drawing.Size(177, 17)
Me.chk_InLiquidaz.TabIndex = 9
Me.chk_InLiquidaz.Text = "Società in liquidazione (DM 26/4/02)"
Me.chk_InLiquidaz.UseVisualStyleBackColor = False
'
'chkCapSocIntVers
'
Me.chkCapSocIntVers.BackColor = System.Drawing.Color.Transparent
Me.chkCapSocIntVers.Cursor = System.Windows.Forms.Cursors.Default
Me.chkCapSocIntVers.ForeColor = System.Drawing.SystemColors.WindowText
Me.chkCapSocIntVers.Location = New System.Drawing.Point(152, 225)
Me.chkCapSocIntVers.Name = "chkCapSocIntVers"
Me.chkCapSocIntVers.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkCapSocIntVers.Size = New System.Drawing.Size(233, 18)
Me.chkCapSocIntVers.TabIndex = 11
Me.chkCapSocIntVers.Text = "Capitale interamente versato"
Me.chkCapSocIntVers.UseVisualStyleBackColor = False
'
'Frame8
'
Me.Frame8.BackColor = System.Drawing.Color.Transparent
Me.Frame8.Controls.Add(Me.chkCoordEsterno)
Me.Frame8.Controls.Add(Me.chkAppartGruppo)
Me.Frame8.Controls.Add(Me.txtDenomSocDirezione)
Me.Frame8.Controls.Add(Me.txtDenomSocCapoGruppo)
Me.Frame8.Controls.Add(Me.txtISOCapoGruppo)
Me.Frame8.Controls.Add(Me._Label8_18)
Me.Frame8.Controls.Add(Me._Label8_36)
Me.Frame8.Controls.Add(Me._Label8_61)
Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame8.Location = New System.Drawing.Point(472, 80)
Me.Frame8.Name = "Frame8"
Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame8.Size = New System.Drawing.Size(369, 185)
Me.Frame8.TabIndex = 30
Me.Frame8.TabStop = False
'
'chkCoordEsterno
'
Me.chkCoordEsterno.BackColor = System.Drawing.Color.Transparent
Me.chkCoordEsterno.Cursor = System.Windows.Forms.Cursors.Default
Me.chkCoordEsterno.ForeColor = System.Drawing.SystemColors.WindowText
Me.chkCoordEsterno.Location = New System.Drawing.Point(8, 16)
Me.chkCoordEsterno.Name = "chkCoordEsterno"
Me.chkCoordEsterno.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkCoordEsterno.Size = New System.Drawing.Size(345, 15)
Me.chkCoordEsterno.TabIndex = 22
Me.chkCoordEsterno.Text = "Soggetto all'attività di direzione e coordinamento di soc. ita./umana"
Me.chkCoordEsterno.UseVisualStyleBackColor = False
'
'chkAppartGruppo
'
Me.chkAppartGruppo.BackColor = System.Drawing.Color.Transparent
Me.chkAppartGruppo.Cursor = System.Windows.Forms.Cursors.Default
Me.chkAppartGruppo.ForeColor = System.Drawing.SystemColors.WindowText
Me.chkAppartGruppo.Location = New System.Drawing.Point(8, 80)
Me.chkAppartGruppo.Name = "chkAppartGruppo"
Me.chkAppartGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkAppartGruppo.Size = New System.Drawing.Size(345, 23)
Me.chkAppartGruppo.TabIndex = 24
Me.chkAppartGruppo.Text = "Appartenente ad un gruppo assoggettato all'attività di dir.e co.ord.di società ita" & _
"./umana" & Global.Microsoft.VisualBasic.ChrW(10) & "estera"
Me.chkAppartGruppo.UseVisualStyleBackColor = False
'
'txtDenomSocDirezione
'
Me.txtDenomSocDirezione.AllowNegative = False
Me.txtDenomSocDirezione.AutoTab = False
Me.txtDenomSocDirezione.BorderColor = System.Drawing.Color.Black
Me.txtDenomSocDirezione.BP = False
Me.txtDenomSocDirezione.CMcopy = "&H3"
Me.txtDenomSocDirezione.CMcut = "&H2"
Me.txtDenomSocDirezione.CMdel = "&HFFFF2E"
Me.txtDenomSocDirezione.CMpaste = "&H16"
Me.txtDenomSocDirezione.CtlEnabled = True
Me.txtDenomSocDirezione.DecimalPlaces = 0
Me.txtDenomSocDirezione.DecimalSign = ","
Me.txtDenomSocDirezione.ErrorBeep = False
Me.txtDenomSocDirezione.Flash = False
Me.txtDenomSocDirezione.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtDenomSocDirezione.IsTextToBeSelected = False
Me.txtDenomSocDirezione.Location = New System.Drawing.Point(8, 53)
Me.txtDenomSocDirezione.MaxLength = 50
Me.txtDenomSocDirezione.MaxNumber = 0
Me.txtDenomSocDirezione.MinNumber = 0
Me.txtDenomSocDirezione.mrAlignment = 0
Me.txtDenomSocDirezione.mrAppearance = 0
Me.txtDenomSocDirezione.mrBorderStyle = 2
Me.txtDenomSocDirezione.mrTextType = 0
Me.txtDenomSocDirezione.Name = "txtDenomSocDirezione"
Me.txtDenomSocDirezione.NegativeAllowed = False
Me.txtDenomSocDirezione.Range = False
Me.txtDenomSocDirezione.RangeMax = 0
Me.txtDenomSocDirezione.RangeMin = 0
Me.txtDenomSocDirezione.ShortcutsEnabled = False
Me.txtDenomSocDirezione.Size = New System.Drawing.Size(345, 20)
Me.txtDenomSocDirezione.TabIndex = 23
Me.txtDenomSocDirezione.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtDenomSocDirezione.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtDenomSocDirezione.WhatType = 0
'
'txtDenomSocCapoGruppo
'
Me.txtDenomSocCapoGruppo.AllowNegative = False
Me.txtDenomSocCapoGruppo.AutoTab = False
Me.txtDenomSocCapoGruppo.BorderColor = System.Drawing.Color.Black
Me.txtDenomSocCapoGruppo.BP = False
Me.txtDenomSocCapoGruppo.CMcopy = "&H3"
Me.txtDenomSocCapoGruppo.CMcut = "&H2"
Me.txtDenomSocCapoGruppo.CMdel = "&HFFFF2E"
Me.txtDenomSocCapoGruppo.CMpaste = "&H16"
Me.txtDenomSocCapoGruppo.CtlEnabled = True
Me.txtDenomSocCapoGruppo.DecimalPlaces = 0
Me.txtDenomSocCapoGruppo.DecimalSign = ","
Me.txtDenomSocCapoGruppo.ErrorBeep = False
Me.txtDenomSocCapoGruppo.Flash = False
Me.txtDenomSocCapoGruppo.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtDenomSocCapoGruppo.IsTextToBeSelected = False
Me.txtDenomSocCapoGruppo.Location = New System.Drawing.Point(8, 117)
Me.txtDenomSocCapoGruppo.MaxLength = 50
Me.txtDenomSocCapoGruppo.MaxNumber = 0
Me.txtDenomSocCapoGruppo.MinNumber = 0
Me.txtDenomSocCapoGruppo.mrAlignment = 0
Me.txtDenomSocCapoGruppo.mrAppearance = 0
Me.txtDenomSocCapoGruppo.mrBorderStyle = 2
Me.txtDenomSocCapoGruppo.mrTextType = 0
Me.txtDenomSocCapoGruppo.Name = "txtDenomSocCapoGruppo"
Me.txtDenomSocCapoGruppo.NegativeAllowed = False
Me.txtDenomSocCapoGruppo.Range = False
Me.txtDenomSocCapoGruppo.RangeMax = 0
Me.txtDenomSocCapoGruppo.RangeMin = 0
Me.txtDenomSocCapoGruppo.ShortcutsEnabled = False
Me.txtDenomSocCapoGruppo.Size = New System.Drawing.Size(345, 20)
Me.txtDenomSocCapoGruppo.TabIndex = 25
Me.txtDenomSocCapoGruppo.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtDenomSocCapoGruppo.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtDenomSocCapoGruppo.WhatType = 0
'
'txtISOCapoGruppo
'
Me.txtISOCapoGruppo.AllowNegative = False
Me.txtISOCapoGruppo.AutoTab = False
Me.txtISOCapoGruppo.BorderColor = System.Drawing.Color.Black
Me.txtISOCapoGruppo.BP = False
Me.txtISOCapoGruppo.CMcopy = "&H3"
Me.txtISOCapoGruppo.CMcut = "&H2"
Me.txtISOCapoGruppo.CMdel = "&HFFFF2E"
Me.txtISOCapoGruppo.CMpaste = "&H16"
Me.txtISOCapoGruppo.CtlEnabled = True
Me.txtISOCapoGruppo.DecimalPlaces = 0
Me.txtISOCapoGruppo.DecimalSign = ","
Me.txtISOCapoGruppo.ErrorBeep = False
Me.txtISOCapoGruppo.Flash = False
Me.txtISOCapoGruppo.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtISOCapoGruppo.IsTextToBeSelected = False
Me.txtISOCapoGruppo.Location = New System.Drawing.Point(8, 157)
Me.txtISOCapoGruppo.MaxLength = 50
Me.txtISOCapoGruppo.MaxNumber = 0
Me.txtISOCapoGruppo.MinNumber = 0
Me.txtISOCapoGruppo.mrAlignment = 0
Me.txtISOCapoGruppo.mrAppearance = 0
Me.txtISOCapoGruppo.mrBorderStyle = 2
Me.txtISOCapoGruppo.mrTextType = 0
Me.txtISOCapoGruppo.Name = "txtISOCapoGruppo"
Me.txtISOCapoGruppo.NegativeAllowed = False
Me.txtISOCapoGruppo.Range = False
Me.txtISOCapoGruppo.RangeMax = 0
Me.txtISOCapoGruppo.RangeMin = 0
Me.txtISOCapoGruppo.ShortcutsEnabled = False
Me.txtISOCapoGruppo.Size = New System.Drawing.Size(33, 20)
Me.txtISOCapoGruppo.TabIndex = 26
Me.txtISOCapoGruppo.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtISOCapoGruppo.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtISOCapoGruppo.WhatType = 0
'
'_Label8_18
'
Me._Label8_18.BackColor = System.Drawing.Color.Transparent
Me._Label8_18.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_18.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_18, CType(18, Short))
Me._Label8_18.Location = New System.Drawing.Point(8, 40)
Me._Label8_18.Name = "_Label8_18"
Me._Label8_18.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_18.Size = New System.Drawing.Size(345, 17)
Me._Label8_18.TabIndex = 33
Me._Label8_18.Text = "Denominazione (o Ragione Sociale) della società o dell'ente capo del gruppo"
'
'_Label8_36
'
Me._Label8_36.BackColor = System.Drawing.Color.Transparent
Me._Label8_36.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_36.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_36, CType(36, Short))
Me._Label8_36.Location = New System.Drawing.Point(8, 104)
Me._Label8_36.Name = "_Label8_36"
Me._Label8_36.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_36.Size = New System.Drawing.Size(345, 17)
Me._Label8_36.TabIndex = 32
Me._Label8_36.Text = "Denominazione (o Ragione Sociale) del capogruppo"
'
'_Label8_61
'
Me._Label8_61.BackColor = System.Drawing.Color.Transparent
Me._Label8_61.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_61.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_61, CType(61, Short))
Me._Label8_61.Location = New System.Drawing.Point(8, 144)
Me._Label8_61.Name = "_Label8_61"
Me._Label8_61.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_61.Size = New System.Drawing.Size(129, 17)
Me._Label8_61.TabIndex = 31
Me._Label8_61.Text = "Codice ISO del paese"
'
'txtIntestazione1
'
Me.txtIntestazione1.AllowNegative = False
Me.txtIntestazione1.AutoTab = False
Me.txtIntestazione1.BorderColor = System.Drawing.Color.Black
Me.txtIntestazione1.BP = False
Me.txtIntestazione1.CMcopy = "&H3"
Me.txtIntestazione1.CMcut = "&H2"
Me.txtIntestazione1.CMdel = "&HFFFF2E"
Me.txtIntestazione1.CMpaste = "&H16"
Me.txtIntestazione1.CtlEnabled = True
Me.txtIntestazione1.DecimalPlaces = 0
Me.txtIntestazione1.DecimalSign = ","
Me.txtIntestazione1.ErrorBeep = False
Me.txtIntestazione1.Flash = False
Me.txtIntestazione1.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtIntestazione1.IsTextToBeSelected = False
Me.txtIntestazione1.Location = New System.Drawing.Point(8, 24)
Me.txtIntestazione1.MaxLength = 50
Me.txtIntestazione1.MaxNumber = 0
Me.txtIntestazione1.MinNumber = 0
Me.txtIntestazione1.mrAlignment = 0
Me.txtIntestazione1.mrAppearance = 0
Me.txtIntestazione1.mrBorderStyle = 2
Me.txtIntestazione1.mrTextType = 0
Me.txtIntestazione1.Name = "txtIntestazione1"
Me.txtIntestazione1.NegativeAllowed = False
Me.txtIntestazione1.Range = False
Me.txtIntestazione1.RangeMax = 0
Me.txtIntestazione1.RangeMin = 0
Me.txtIntestazione1.ShortcutsEnabled = False
Me.txtIntestazione1.Size = New System.Drawing.Size(441, 20)
Me.txtIntestazione1.TabIndex = 0
Me.txtIntestazione1.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtIntestazione1.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtIntestazione1.WhatType = 0
'
'txtIntestazione2
'
Me.txtIntestazione2.AllowNegative = False
Me.txtIntestazione2.AutoTab = False
Me.txtIntestazione2.BorderColor = System.Drawing.Color.Black
Me.txtIntestazione2.BP = False
Me.txtIntestazione2.CMcopy = "&H3"
Me.txtIntestazione2.CMcut = "&H2"
Me.txtIntestazione2.CMdel = "&HFFFF2E"
Me.txtIntestazione2.CMpaste = "&H16"
Me.txtIntestazione2.CtlEnabled = True
Me.txtIntestazione2.DecimalPlaces = 0
Me.txtIntestazione2.DecimalSign = ","
Me.txtIntestazione2.ErrorBeep = False
Me.txtIntestazione2.Flash = False
Me.txtIntestazione2.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtIntestazione2.IsTextToBeSelected = False
Me.txtIntestazione2.Location = New System.Drawing.Point(8, 48)
Me.txtIntestazione2.MaxLength = 50
Me.txtIntestazione2.MaxNumber = 0
Me.txtIntestazione2.MinNumber = 0
Me.txtIntestazione2.mrAlignment = 0
Me.txtIntestazione2.mrAppearance = 0
Me.txtIntestazione2.mrBorderStyle = 2
Me.txtIntestazione2.mrTextType = 0
Me.txtIntestazione2.Name = "txtIntestazione2"
Me.txtIntestazione2.NegativeAllowed = False
Me.txtIntestazione2.Range = False
Me.txtIntestazione2.RangeMax = 0
Me.txtIntestazione2.RangeMin = 0
Me.txtIntestazione2.ShortcutsEnabled = False
Me.txtIntestazione2.Size = New System.Drawing.Size(441, 20)
Me.txtIntestazione2.TabIndex = 1
Me.txtIntestazione2.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtIntestazione2.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtIntestazione2.WhatType = 0
'
'txtIntestazione3
'
Me.txtIntestazione3.AllowNegative = False
Me.txtIntestazione3.AutoTab = False
Me.txtIntestazione3.BorderColor = System.Drawing.Color.Black
Me.txtIntestazione3.BP = False
Me.txtIntestazione3.CMcopy = "&H3"
Me.txtIntestazione3.CMcut = "&H2"
Me.txtIntestazione3.CMdel = "&HFFFF2E"
Me.txtIntestazione3.CMpaste = "&H16"
Me.txtIntestazione3.CtlEnabled = True
Me.txtIntestazione3.DecimalPlaces = 0
Me.txtIntestazione3.DecimalSign = ","
Me.txtIntestazione3.ErrorBeep = False
Me.txtIntestazione3.Flash = False
Me.txtIntestazione3.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtIntestazione3.IsTextToBeSelected = False
Me.txtIntestazione3.Location = New System.Drawing.Point(8, 72)
Me.txtIntestazione3.MaxLength = 50
Me.txtIntestazione3.MaxNumber = 0
Me.txtIntestazione3.MinNumber = 0
Me.txtIntestazione3.mrAlignment = 0
Me.txtIntestazione3.mrAppearance = 0
Me.txtIntestazione3.mrBorderStyle = 2
Me.txtIntestazione3.mrTextType = 0
Me.txtIntestazione3.Name = "txtIntestazione3"
Me.txtIntestazione3.NegativeAllowed = False
Me.txtIntestazione3.Range = False
Me.txtIntestazione3.RangeMax = 0
Me.txtIntestazione3.RangeMin = 0
Me.txtIntestazione3.ShortcutsEnabled = False
Me.txtIntestazione3.Size = New System.Drawing.Size(441, 20)
Me.txtIntestazione3.TabIndex = 2
Me.txtIntestazione3.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtIntestazione3.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtIntestazione3.WhatType = 0
'
'txtIntestazione4
'
Me.txtIntestazione4.AllowNegative = False
Me.txtIntestazione4.AutoTab = False
Me.txtIntestazione4.BorderColor = System.Drawing.Color.Black
Me.txtIntestazione4.BP = False
Me.txtIntestazione4.CMcopy = "&H3"
Me.txtIntestazione4.CMcut = "&H2"
Me.txtIntestazione4.CMdel = "&HFFFF2E"
Me.txtIntestazione4.CMpaste = "&H16"
Me.txtIntestazione4.CtlEnabled = True
Me.txtIntestazione4.DecimalPlaces = 0
Me.txtIntestazione4.DecimalSign = ","
Me.txtIntestazione4.ErrorBeep = False
Me.txtIntestazione4.Flash = False
Me.txtIntestazione4.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtIntestazione4.IsTextToBeSelected = False
Me.txtIntestazione4.Location = New System.Drawing.Point(8, 96)
Me.txtIntestazione4.MaxLength = 50
Me.txtIntestazione4.MaxNumber = 0
Me.txtIntestazione4.MinNumber = 0
Me.txtIntestazione4.mrAlignment = 0
Me.txtIntestazione4.mrAppearance = 0
Me.txtIntestazione4.mrBorderStyle = 2
Me.txtIntestazione4.mrTextType = 0
Me.txtIntestazione4.Name = "txtIntestazione4"
Me.txtIntestazione4.NegativeAllowed = False
Me.txtIntestazione4.Range = False
Me.txtIntestazione4.RangeMax = 0
Me.txtIntestazione4.RangeMin = 0
Me.txtIntestazione4.ShortcutsEnabled = False
Me.txtIntestazione4.Size = New System.Drawing.Size(441, 20)
Me.txtIntestazione4.TabIndex = 3
Me.txtIntestazione4.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtIntestazione4.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtIntestazione4.WhatType = 0
'
'txtIntestazione5
'
Me.txtIntestazione5.AllowNegative = False
Me.txtIntestazione5.AutoTab = False
Me.txtIntestazione5.BorderColor = System.Drawing.Color.Black
Me.txtIntestazione5.BP = False
Me.txtIntestazione5.CMcopy = "&H3"
Me.txtIntestazione5.CMcut = "&H2"
Me.txtIntestazione5.CMdel = "&HFFFF2E"
Me.txtIntestazione5.CMpaste = "&H16"
Me.txtIntestazione5.CtlEnabled = True
Me.txtIntestazione5.DecimalPlaces = 0
Me.txtIntestazione5.DecimalSign = ","
Me.txtIntestazione5.ErrorBeep = False
Me.txtIntestazione5.Flash = False
Me.txtIntestazione5.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtIntestazione5.IsTextToBeSelected = False
Me.txtIntestazione5.Location = New System.Drawing.Point(8, 120)
Me.txtIntestazione5.MaxLength = 50
Me.txtIntestazione5.MaxNumber = 0
Me.txtIntestazione5.MinNumber = 0
Me.txtIntestazione5.mrAlignment = 0
Me.txtIntestazione5.mrAppearance = 0
Me.txtIntestazione5.mrBorderStyle = 2
Me.txtIntestazione5.mrTextType = 0
Me.txtIntestazione5.Name = "txtIntestazione5"
Me.txtIntestazione5.NegativeAllowed = False
Me.txtIntestazione5.Range = False
Me.txtIntestazione5.RangeMax = 0
Me.txtIntestazione5.RangeMin = 0
Me.txtIntestazione5.ShortcutsEnabled = False
Me.txtIntestazione5.Size = New System.Drawing.Size(441, 20)
Me.txtIntestazione5.TabIndex = 4
Me.txtIntestazione5.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtIntestazione5.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtIntestazione5.WhatType = 0
'
'txtIntestazione6
'
Me.txtIntestazione6.AllowNegative = False
Me.txtIntestazione6.AutoTab = False
Me.txtIntestazione6.BorderColor = System.Drawing.Color.Black
Me.txtIntestazione6.BP = False
Me.txtIntestazione6.CMcopy = "&H3"
Me.txtIntestazione6.CMcut = "&H2"
Me.txtIntestazione6.CMdel = "&HFFFF2E"
Me.txtIntestazione6.CMpaste = "&H16"
Me.txtIntestazione6.CtlEnabled = True
Me.txtIntestazione6.DecimalPlaces = 0
Me.txtIntestazione6.DecimalSign = ","
Me.txtIntestazione6.ErrorBeep = False
Me.txtIntestazione6.Flash = False
Me.txtIntestazione6.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtIntestazione6.IsTextToBeSelected = False
Me.txtIntestazione6.Location = New System.Drawing.Point(8, 144)
Me.txtIntestazione6.MaxLength = 50
Me.txtIntestazione6.MaxNumber = 0
Me.txtIntestazione6.MinNumber = 0
Me.txtIntestazione6.mrAlignment = 0
Me.txtIntestazione6.mrAppearance = 0
Me.txtIntestazione6.mrBorderStyle = 2
Me.txtIntestazione6.mrTextType = 0
Me.txtIntestazione6.Name = "txtIntestazione6"
Me.txtIntestazione6.NegativeAllowed = False
Me.txtIntestazione6.Range = False
Me.txtIntestazione6.RangeMax = 0
Me.txtIntestazione6.RangeMin = 0
Me.txtIntestazione6.ShortcutsEnabled = False
Me.txtIntestazione6.Size = New System.Drawing.Size(441, 20)
Me.txtIntestazione6.TabIndex = 5
Me.txtIntestazione6.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtIntestazione6.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtIntestazione6.WhatType = 0
'
'txtRappLegale2
'
Me.txtRappLegale2.AllowNegative = False
Me.txtRappLegale2.AutoTab = False
Me.txtRappLegale2.BorderColor = System.Drawing.Color.Black
Me.txtRappLegale2.BP = False
Me.txtRappLegale2.CMcopy = "&H3"
Me.txtRappLegale2.CMcut = "&H2"
Me.txtRappLegale2.CMdel = "&HFFFF2E"
Me.txtRappLegale2.CMpaste = "&H16"
Me.txtRappLegale2.CtlEnabled = True
Me.txtRappLegale2.DecimalPlaces = 0
Me.txtRappLegale2.DecimalSign = ","
Me.txtRappLegale2.ErrorBeep = False
Me.txtRappLegale2.Flash = False
Me.txtRappLegale2.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtRappLegale2.IsTextToBeSelected = False
Me.txtRappLegale2.Location = New System.Drawing.Point(472, 48)
Me.txtRappLegale2.MaxLength = 50
Me.txtRappLegale2.MaxNumber = 0
Me.txtRappLegale2.MinNumber = 0
Me.txtRappLegale2.mrAlignment = 0
Me.txtRappLegale2.mrAppearance = 0
Me.txtRappLegale2.mrBorderStyle = 2
Me.txtRappLegale2.mrTextType = 0
Me.txtRappLegale2.Name = "txtRappLegale2"
Me.txtRappLegale2.NegativeAllowed = False
Me.txtRappLegale2.Range = False
Me.txtRappLegale2.RangeMax = 0
Me.txtRappLegale2.RangeMin = 0
Me.txtRappLegale2.ShortcutsEnabled = False
Me.txtRappLegale2.Size = New System.Drawing.Size(281, 20)
Me.txtRappLegale2.TabIndex = 7
Me.txtRappLegale2.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtRappLegale2.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtRappLegale2.WhatType = 0
'
'txtCapitaleSociale
'
Me.txtCapitaleSociale.AllowNegative = False
Me.txtCapitaleSociale.AutoTab = False
Me.txtCapitaleSociale.BorderColor = System.Drawing.Color.Black
Me.txtCapitaleSociale.BP = False
Me.txtCapitaleSociale.CMcopy = "&H3"
Me.txtCapitaleSociale.CMcut = "&H2"
Me.txtCapitaleSociale.CMdel = "&HFFFF2E"
Me.txtCapitaleSociale.CMpaste = "&H16"
Me.txtCapitaleSociale.CtlEnabled = True
Me.txtCapitaleSociale.DecimalPlaces = 0
Me.txtCapitaleSociale.DecimalSign = ","
Me.txtCapitaleSociale.ErrorBeep = False
Me.txtCapitaleSociale.Flash = False
Me.txtCapitaleSociale.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCapitaleSociale.IsTextToBeSelected = False
Me.txtCapitaleSociale.Location = New System.Drawing.Point(8, 224)
Me.txtCapitaleSociale.MaxLength = 50
Me.txtCapitaleSociale.MaxNumber = 0
Me.txtCapitaleSociale.MinNumber = 0
Me.txtCapitaleSociale.mrAlignment = 0
Me.txtCapitaleSociale.mrAppearance = 0
Me.txtCapitaleSociale.mrBorderStyle = 2
Me.txtCapitaleSociale.mrTextType = 0
Me.txtCapitaleSociale.Name = "txtCapitaleSociale"
Me.txtCapitaleSociale.NegativeAllowed = False
Me.txtCapitaleSociale.Range = False
Me.txtCapitaleSociale.RangeMax = 0
Me.txtCapitaleSociale.RangeMin = 0
Me.txtCapitaleSociale.ShortcutsEnabled = False
Me.txtCapitaleSociale.Size = New System.Drawing.Size(137, 20)
Me.txtCapitaleSociale.TabIndex = 10
Me.txtCapitaleSociale.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCapitaleSociale.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCapitaleSociale.WhatType = 0
'
'txtFormaGiuridica
'
Me.txtFormaGiuridica.AllowNegative = False
Me.txtFormaGiuridica.AutoTab = False
Me.txtFormaGiuridica.BorderColor = System.Drawing.Color.Black
Me.txtFormaGiuridica.BP = False
Me.txtFormaGiuridica.CMcopy = "&H3"
Me.txtFormaGiuridica.CMcut = "&H2"
Me.txtFormaGiuridica.CMdel = "&HFFFF2E"
Me.txtFormaGiuridica.CMpaste = "&H16"
Me.txtFormaGiuridica.CtlEnabled = True
Me.txtFormaGiuridica.DecimalPlaces = 0
Me.txtFormaGiuridica.DecimalSign = ","
Me.txtFormaGiuridica.ErrorBeep = False
Me.txtFormaGiuridica.Flash = False
Me.txtFormaGiuridica.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtFormaGiuridica.IsTextToBeSelected = False
Me.txtFormaGiuridica.Location = New System.Drawing.Point(8, 280)
Me.txtFormaGiuridica.MaxLength = 50
Me.txtFormaGiuridica.MaxNumber = 0
Me.txtFormaGiuridica.MinNumber = 0
Me.txtFormaGiuridica.mrAlignment = 0
Me.txtFormaGiuridica.mrAppearance = 0
Me.txtFormaGiuridica.mrBorderStyle = 2
Me.txtFormaGiuridica.mrTextType = 0
Me.txtFormaGiuridica.Name = "txtFormaGiuridica"
Me.txtFormaGiuridica.NegativeAllowed = False
Me.txtFormaGiuridica.Range = False
Me.txtFormaGiuridica.RangeMax = 0
Me.txtFormaGiuridica.RangeMin = 0
Me.txtFormaGiuridica.ShortcutsEnabled = False
Me.txtFormaGiuridica.Size = New System.Drawing.Size(185, 20)
Me.txtFormaGiuridica.TabIndex = 12
Me.txtFormaGiuridica.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtFormaGiuridica.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtFormaGiuridica.WhatType = 0
'
'txtCodFiscale
'
Me.txtCodFiscale.AllowNegative = False
Me.txtCodFiscale.AutoTab = False
Me.txtCodFiscale.BorderColor = System.Drawing.Color.Black
Me.txtCodFiscale.BP = False
Me.txtCodFiscale.CMcopy = "&H3"
Me.txtCodFiscale.CMcut = "&H2"
Me.txtCodFiscale.CMdel = "&HFFFF2E"
Me.txtCodFiscale.CMpaste = "&H16"
Me.txtCodFiscale.CtlEnabled = True
Me.txtCodFiscale.DecimalPlaces = 0
Me.txtCodFiscale.DecimalSign = ","
Me.txtCodFiscale.ErrorBeep = False
Me.txtCodFiscale.Flash = False
Me.txtCodFiscale.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCodFiscale.IsTextToBeSelected = False
Me.txtCodFiscale.Location = New System.Drawing.Point(208, 280)
Me.txtCodFiscale.MaxLength = 50
Me.txtCodFiscale.MaxNumber = 0
Me.txtCodFiscale.MinNumber = 0
Me.txtCodFiscale.mrAlignment = 0
Me.txtCodFiscale.mrAppearance = 0
Me.txtCodFiscale.mrBorderStyle = 2
Me.txtCodFiscale.mrTextType = 0
Me.txtCodFiscale.Name = "txtCodFiscale"
Me.txtCodFiscale.NegativeAllowed = False
Me.txtCodFiscale.Range = False
Me.txtCodFiscale.RangeMax = 0
Me.txtCodFiscale.RangeMin = 0
Me.txtCodFiscale.ShortcutsEnabled = False
Me.txtCodFiscale.Size = New System.Drawing.Size(153, 20)
Me.txtCodFiscale.TabIndex = 13
Me.txtCodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCodFiscale.WhatType = 0
'
'txtPIVA
'
Me.txtPIVA.AllowNegative = False
Me.txtPIVA.AutoTab = False
Me.txtPIVA.BorderColor = System.Drawing.Color.Black
Me.txtPIVA.BP = False
Me.txtPIVA.CMcopy = "&H3"
Me.txtPIVA.CMcut = "&H2"
Me.txtPIVA.CMdel = "&HFFFF2E"
Me.txtPIVA.CMpaste = "&H16"
Me.txtPIVA.CtlEnabled = True
Me.txtPIVA.DecimalPlaces = 0
Me.txtPIVA.DecimalSign = ","
Me.txtPIVA.ErrorBeep = False
Me.txtPIVA.Flash = False
Me.txtPIVA.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtPIVA.IsTextToBeSelected = False
Me.txtPIVA.Location = New System.Drawing.Point(376, 280)
Me.txtPIVA.MaxLength = 50
Me.txtPIVA.MaxNumber = 0
Me.txtPIVA.MinNumber = 0
Me.txtPIVA.mrAlignment = 0
Me.txtPIVA.mrAppearance = 0
Me.txtPIVA.mrBorderStyle = 2
Me.txtPIVA.mrTextType = 0
Me.txtPIVA.Name = "txtPIVA"
Me.txtPIVA.NegativeAllowed = False
Me.txtPIVA.Range = False
Me.txtPIVA.RangeMax = 0
Me.txtPIVA.RangeMin = 0
Me.txtPIVA.ShortcutsEnabled = False
Me.txtPIVA.Size = New System.Drawing.Size(113, 20)
Me.txtPIVA.TabIndex = 14
Me.txtPIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtPIVA.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtPIVA.WhatType = 0
'
'txtCCIAANum
'
Me.txtCCIAANum.AllowNegative = False
Me.txtCCIAANum.AutoTab = False
Me.txtCCIAANum.BorderColor = System.Drawing.Color.Black
Me.txtCCIAANum.BP = False
Me.txtCCIAANum.CMcopy = "&H3"
Me.txtCCIAANum.CMcut = "&H2"
Me.txtCCIAANum.CMdel = "&HFFFF2E"
Me.txtCCIAANum.CMpaste = "&H16"
Me.txtCCIAANum.CtlEnabled = True
Me.txtCCIAANum.DecimalPlaces = 0
Me.txtCCIAANum.DecimalSign = ","
Me.txtCCIAANum.ErrorBeep = False
Me.txtCCIAANum.Flash = False
Me.txtCCIAANum.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCCIAANum.IsTextToBeSelected = False
Me.txtCCIAANum.Location = New System.Drawing.Point(360, 328)
Me.txtCCIAANum.MaxLength = 50
Me.txtCCIAANum.MaxNumber = 0
Me.txtCCIAANum.MinNumber = 0
Me.txtCCIAANum.mrAlignment = 0
Me.txtCCIAANum.mrAppearance = 0
Me.txtCCIAANum.mrBorderStyle = 2
Me.txtCCIAANum.mrTextType = 0
Me.txtCCIAANum.Name = "txtCCIAANum"
Me.txtCCIAANum.NegativeAllowed = False
Me.txtCCIAANum.Range = False
Me.txtCCIAANum.RangeMax = 0
Me.txtCCIAANum.RangeMin = 0
Me.txtCCIAANum.ShortcutsEnabled = False
Me.txtCCIAANum.Size = New System.Drawing.Size(106, 20)
Me.txtCCIAANum.TabIndex = 18
Me.txtCCIAANum.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCCIAANum.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCCIAANum.WhatType = 0
'
'txtREA
'
Me.txtREA.AllowNegative = False
Me.txtREA.AutoTab = False
Me.txtREA.BorderColor = System.Drawing.Color.Black
Me.txtREA.BP = False
Me.txtREA.CMcopy = "&H3"
Me.txtREA.CMcut = "&H2"
Me.txtREA.CMdel = "&HFFFF2E"
Me.txtREA.CMpaste = "&H16"
Me.txtREA.CtlEnabled = True
Me.txtREA.DecimalPlaces = 0
Me.txtREA.DecimalSign = ","
Me.txtREA.ErrorBeep = False
Me.txtREA.Flash = False
Me.txtREA.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtREA.IsTextToBeSelected = False
Me.txtREA.Location = New System.Drawing.Point(64, 328)
Me.txtREA.MaxLength = 50
Me.txtREA.MaxNumber = 0
Me.txtREA.MinNumber = 0
Me.txtREA.mrAlignment = 0
Me.txtREA.mrAppearance = 0
Me.txtREA.mrBorderStyle = 2
Me.txtREA.mrTextType = 0
Me.txtREA.Name = "txtREA"
Me.txtREA.NegativeAllowed = False
Me.txtREA.Range = False
Me.txtREA.RangeMax = 0
Me.txtREA.RangeMin = 0
Me.txtREA.ShortcutsEnabled = False
Me.txtREA.Size = New System.Drawing.Size(130, 20)
Me.txtREA.TabIndex = 16
Me.txtREA.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtREA.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtREA.WhatType = 0
'
'txtRegImprese
'
Me.txtRegImprese.AllowNegative = False
Me.txtRegImprese.AutoTab = False
Me.txtRegImprese.BorderColor = System.Drawing.Color.Black
Me.txtRegImprese.BP = False
Me.txtRegImprese.CMcopy = "&H3"
Me.txtRegImprese.CMcut = "&H2"
Me.txtRegImprese.CMdel = "&HFFFF2E"
Me.txtRegImprese.CMpaste = "&H16"
Me.txtRegImprese.CtlEnabled = True
Me.txtRegImprese.DecimalPlaces = 0
Me.txtRegImprese.DecimalSign = ","
Me.txtRegImprese.ErrorBeep = False
Me.txtRegImprese.Flash = False
Me.txtRegImprese.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtRegImprese.IsTextToBeSelected = False
Me.txtRegImprese.Location = New System.Drawing.Point(208, 328)
Me.txtRegImprese.MaxLength = 50
Me.txtRegImprese.MaxNumber = 0
Me.txtRegImprese.MinNumber = 0
Me.txtRegImprese.mrAlignment = 0
Me.txtRegImprese.mrAppearance = 0
Me.txtRegImprese.mrBorderStyle = 2
Me.txtRegImprese.mrTextType = 0
Me.txtRegImprese.Name = "txtRegImprese"
Me.txtRegImprese.NegativeAllowed = False
Me.txtRegImprese.Range = False
Me.txtRegImprese.RangeMax = 0
Me.txtRegImprese.RangeMin = 0
Me.txtRegImprese.ShortcutsEnabled = False
Me.txtRegImprese.Size = New System.Drawing.Size(130, 20)
Me.txtRegImprese.TabIndex = 17
Me.txtRegImprese.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtRegImprese.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtRegImprese.WhatType = 0
'
'txtCodiceCIAA
'
Me.txtCodiceCIAA.AllowNegative = False
Me.txtCodiceCIAA.AutoTab = False
Me.txtCodiceCIAA.BorderColor = System.Drawing.Color.Black
Me.txtCodiceCIAA.BP = False
Me.txtCodiceCIAA.CMcopy = "&H3"
Me.txtCodiceCIAA.CMcut = "&H2"
Me.txtCodiceCIAA.CMdel = "&HFFFF2E"
Me.txtCodiceCIAA.CMpaste = "&H16"
Me.txtCodiceCIAA.CtlEnabled = True
Me.txtCodiceCIAA.DecimalPlaces = 0
Me.txtCodiceCIAA.DecimalSign = ","
Me.txtCodiceCIAA.ErrorBeep = False
Me.txtCodiceCIAA.Flash = False
Me.txtCodiceCIAA.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCodiceCIAA.IsTextToBeSelected = False
Me.txtCodiceCIAA.Location = New System.Drawing.Point(16, 328)
Me.txtCodiceCIAA.MaxLength = 50
Me.txtCodiceCIAA.MaxNumber = 0
Me.txtCodiceCIAA.MinNumber = 0
Me.txtCodiceCIAA.mrAlignment = 0
Me.txtCodiceCIAA.mrAppearance = 0
Me.txtCodiceCIAA.mrBorderStyle = 2
Me.txtCodiceCIAA.mrTextType = 0
Me.txtCodiceCIAA.Name = "txtCodiceCIAA"
Me.txtCodiceCIAA.NegativeAllowed = False
Me.txtCodiceCIAA.Range = False
Me.txtCodiceCIAA.RangeMax = 0
Me.txtCodiceCIAA.RangeMin = 0
Me.txtCodiceCIAA.ShortcutsEnabled = False
Me.txtCodiceCIAA.Size = New System.Drawing.Size(33, 20)
Me.txtCodiceCIAA.TabIndex = 15
Me.txtCodiceCIAA.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCodiceCIAA.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCodiceCIAA.WhatType = 0
'
'txtIscrizAlboCoop
'
Me.txtIscrizAlboCoop.AllowNegative = False
Me.txtIscrizAlboCoop.AutoTab = False
Me.txtIscrizAlboCoop.BorderColor = System.Drawing.Color.Black
Me.txtIscrizAlboCoop.BP = False
Me.txtIscrizAlboCoop.CMcopy = "&H3"
Me.txtIscrizAlboCoop.CMcut = "&H2"
Me.txtIscrizAlboCoop.CMdel = "&HFFFF2E"
Me.txtIscrizAlboCoop.CMpaste = "&H16"
Me.txtIscrizAlboCoop.CtlEnabled = True
Me.txtIscrizAlboCoop.DecimalPlaces = 0
Me.txtIscrizAlboCoop.DecimalSign = ","
Me.txtIscrizAlboCoop.ErrorBeep = False
Me.txtIscrizAlboCoop.Flash = False
Me.txtIscrizAlboCoop.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtIscrizAlboCoop.IsTextToBeSelected = False
Me.txtIscrizAlboCoop.Location = New System.Drawing.Point(8, 376)
Me.txtIscrizAlboCoop.MaxLength = 50
Me.txtIscrizAlboCoop.MaxNumber = 0
Me.txtIscrizAlboCoop.MinNumber = 0
Me.txtIscrizAlboCoop.mrAlignment = 0
Me.txtIscrizAlboCoop.mrAppearance = 0
Me.txtIscrizAlboCoop.mrBorderStyle = 2
Me.txtIscrizAlboCoop.mrTextType = 0
Me.txtIscrizAlboCoop.Name = "txtIscrizAlboCoop"
Me.txtIscrizAlboCoop.NegativeAllowed = False
Me.txtIscrizAlboCoop.Range = False
Me.txtIscrizAlboCoop.RangeMax = 0
Me.txtIscrizAlboCoop.RangeMin = 0
Me.txtIscrizAlboCoop.ShortcutsEnabled = False
Me.txtIscrizAlboCoop.Size = New System.Drawing.Size(74, 20)
Me.txtIscrizAlboCoop.TabIndex = 19
Me.txtIscrizAlboCoop.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtIscrizAlboCoop.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtIscrizAlboCoop.WhatType = 0
'
'txtRappLegale1
'
Me.txtRappLegale1.AllowNegative = False
Me.txtRappLegale1.AutoTab = False
Me.txtRappLegale1.BorderColor = System.Drawing.Color.Black
Me.txtRappLegale1.BP = False
Me.txtRappLegale1.CMcopy = "&H3"
Me.txtRappLegale1.CMcut = "&H2"
Me.txtRappLegale1.CMdel = "&HFFFF2E"
Me.txtRappLegale1.CMpaste = "&H16"
Me.txtRappLegale1.CtlEnabled = True
Me.txtRappLegale1.DecimalPlaces = 0
Me.txtRappLegale1.DecimalSign = ","
Me.txtRappLegale1.ErrorBeep = False
Me.txtRappLegale1.Flash = False
Me.txtRappLegale1.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtRappLegale1.IsTextToBeSelected = False
Me.txtRappLegale1.Location = New System.Drawing.Point(472, 24)
Me.txtRappLegale1.MaxLength = 50
Me.txtRappLegale1.MaxNumber = 0
Me.txtRappLegale1.MinNumber = 0
Me.txtRappLegale1.mrAlignment = 0
Me.txtRappLegale1.mrAppearance = 0
Me.txtRappLegale1.mrBorderStyle = 2
Me.txtRappLegale1.mrTextType = 0
Me.txtRappLegale1.Name = "txtRappLegale1"
Me.txtRappLegale1.NegativeAllowed = False
Me.txtRappLegale1.Range = False
Me.txtRappLegale1.RangeMax = 0
Me.txtRappLegale1.RangeMin = 0
Me.txtRappLegale1.ShortcutsEnabled = False
Me.txtRappLegale1.Size = New System.Drawing.Size(281, 20)
Me.txtRappLegale1.TabIndex = 6
Me.txtRappLegale1.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtRappLegale1.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtRappLegale1.WhatType = 0
'
'txtCodAttivita
'
Me.txtCodAttivita.AllowNegative = False
Me.txtCodAttivita.AutoTab = False
Me.txtCodAttivita.BorderColor = System.Drawing.Color.Black
Me.txtCodAttivita.BP = False
Me.txtCodAttivita.CMcopy = "&H3"
Me.txtCodAttivita.CMcut = "&H2"
Me.txtCodAttivita.CMdel = "&HFFFF2E"
Me.txtCodAttivita.CMpaste = "&H16"
Me.txtCodAttivita.CtlEnabled = True
Me.txtCodAttivita.DecimalPlaces = 0
Me.txtCodAttivita.DecimalSign = ","
Me.txtCodAttivita.ErrorBeep = False
Me.txtCodAttivita.Flash = False
Me.txtCodAttivita.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCodAttivita.IsTextToBeSelected = False
Me.txtCodAttivita.Location = New System.Drawing.Point(176, 376)
Me.txtCodAttivita.MaxLength = 50
Me.txtCodAttivita.MaxNumber = 0
Me.txtCodAttivita.MinNumber = 0
Me.txtCodAttivita.mrAlignment = 0
Me.txtCodAttivita.mrAppearance = 0
Me.txtCodAttivita.mrBorderStyle = 2
Me.txtCodAttivita.mrTextType = 0
Me.txtCodAttivita.Name = "txtCodAttivita"
Me.txtCodAttivita.NegativeAllowed = False
Me.txtCodAttivita.Range = False
Me.txtCodAttivita.RangeMax = 0
Me.txtCodAttivita.RangeMin = 0
Me.txtCodAttivita.ShortcutsEnabled = False
Me.txtCodAttivita.Size = New System.Drawing.Size(66, 20)
Me.txtCodAttivita.TabIndex = 81
Me.txtCodAttivita.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCodAttivita.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCodAttivita.WhatType = 0
'
'_Label8_33
'
Me._Label8_33.BackColor = System.Drawing.Color.Transparent
Me._Label8_33.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_33.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_33, CType(33, Short))
Me._Label8_33.Location = New System.Drawing.Point(144, 360)
Me._Label8_33.Name = "_Label8_33"
Me._Label8_33.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_33.Size = New System.Drawing.Size(137, 17)
Me._Label8_33.TabIndex = 82
Me._Label8_33.Text = "Codice Attività  (Ateco)"
'
'LabelHELP
'
Me.LabelHELP.BackColor = System.Drawing.Color.Transparent
Me.LabelHELP.Cursor = System.Windows.Forms.Cursors.Default
Me.LabelHELP.ForeColor = System.Drawing.SystemColors.ControlText
Me.LabelHELP.Location = New System.Drawing.Point(8, 416)
Me.LabelHELP.Name = "LabelHELP"
Me.LabelHELP.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.LabelHELP.Size = New System.Drawing.Size(449, 17)
Me.LabelHELP.TabIndex = 48
Me.LabelHELP.Text = "HELP"
'
'_Label8_0
'
Me._Label8_0.BackColor = System.Drawing.Color.Transparent
Me._Label8_0.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_0.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_0, CType(0, Short))
Me._Label8_0.Location = New System.Drawing.Point(504, 344)
Me._Label8_0.Name = "_Label8_0"
Me._Label8_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_0.Size = New System.Drawing.Size(129, 17)
Me._Label8_0.TabIndex = 47
Me._Label8_0.Text = "Lista Tabelle disponibili"
'
'_Label8_16
'
Me._Label8_16.BackColor = System.Drawing.Color.Transparent
Me._Label8_16.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_16.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_16, CType(16, Short))
Me._Label8_16.Location = New System.Drawing.Point(8, 360)
Me._Label8_16.Name = "_Label8_16"
Me._Label8_16.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_16.Size = New System.Drawing.Size(121, 18)
Me._Label8_16.TabIndex = 45
Me._Label8_16.Text = "Codice CIAA / ADE"
'
'_Label8_15
'
Me._Label8_15.BackColor = System.Drawing.Color.Transparent
Me._Label8_15.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_15.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_15, CType(15, Short))
Me._Label8_15.Location = New System.Drawing.Point(360, 312)
Me._Label8_15.Name = "_Label8_15"
Me._Label8_15.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_15.Size = New System.Drawing.Size(129, 18)
Me._Label8_15.TabIndex = 43
Me._Label8_15.Text = "Num. CC I.A.A."
'
'_Label8_60
'
Me._Label8_60.BackColor = System.Drawing.Color.Transparent
Me._Label8_60.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_60.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_60, CType(60, Short))
Me._Label8_60.Location = New System.Drawing.Point(120, 312)
Me._Label8_60.Name = "_Label8_60"
Me._Label8_60.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_60.Size = New System.Drawing.Size(74, 18)
Me._Label8_60.TabIndex = 42
Me._Label8_60.Text = "Codice I.A.A."
'
'_Label8_62
'
Me._Label8_62.BackColor = System.Drawing.Color.Transparent
Me._Label8_62.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_62.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_62, CType(62, Short))
Me._Label8_62.Location = New System.Drawing.Point(208, 312)
Me._Label8_62.Name = "_Label8_62"
Me._Label8_62.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_62.Size = New System.Drawing.Size(145, 18)
Me._Label8_62.TabIndex = 41
Me._Label8_62.Text = "Reg.Imprese (Tribunale)"
'
'_Label8_63
'
Me._Label8_63.BackColor = System.Drawing.Color.Transparent
Me._Label8_63.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_63.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_63, CType(63, Short))
Me._Label8_63.Location = New System.Drawing.Point(8, 312)
Me._Label8_63.Name = "_Label8_63"
Me._Label8_63.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_63.Size = New System.Drawing.Size(114, 18)
Me._Label8_63.TabIndex = 40
Me._Label8_63.Text = "Numero REA"
'
'_Label8_4
'
Me._Label8_4.BackColor = System.Drawing.Color.Transparent
Me._Label8_4.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_4.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_4, CType(4, Short))
Me._Label8_4.Location = New System.Drawing.Point(208, 264)
Me._Label8_4.Name = "_Label8_4"
Me._Label8_4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_4.Size = New System.Drawing.Size(137, 17)
Me._Label8_4.TabIndex = 39
Me._Label8_4.Text = "Codice Fiscale"
'
'_Label8_5
'
Me._Label8_5.BackColor = System.Drawing.Color.Transparent
Me._Label8_5.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_5.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_5, CType(5, Short))
Me._Label8_5.Location = New System.Drawing.Point(376, 264)
Me._Label8_5.Name = "_Label8_5"
Me._Label8_5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_5.Size = New System.Drawing.Size(81, 17)
Me._Label8_5.TabIndex = 38
Me._Label8_5.Text = "Partita I.V.A."
'
'_Label8_73
'
Me._Label8_73.BackColor = System.Drawing.Color.Transparent
Me._Label8_73.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_73.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_73, CType(73, Short))
Me._Label8_73.Location = New System.Drawing.Point(8, 264)
Me._Label8_73.Name = "_Label8_73"
Me._Label8_73.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_73.Size = New System.Drawing.Size(154, 18)
Me._Label8_73.TabIndex = 37
Me._Label8_73.Text = "Forma Giuridica della Società"
'
'_Label8_24
'
Me._Label8_24.BackColor = System.Drawing.Color.Transparent
Me._Label8_24.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_24.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_24, CType(24, Short))
Me._Label8_24.Location = New System.Drawing.Point(472, 10)
Me._Label8_24.Name = "_Label8_24"
Me._Label8_24.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_24.Size = New System.Drawing.Size(281, 17)
Me._Label8_24.TabIndex = 36
Me._Label8_24.Text = "Rappresentanti a cura della ditta incaricata"
Me._Label8_24.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'_Label8_31
'
Me._Label8_31.BackColor = System.Drawing.Color.Transparent
Me._Label8_31.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_31.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_31, CType(31, Short))
Me._Label8_31.Location = New System.Drawing.Point(56, 10)
Me._Label8_31.Name = "_Label8_31"
Me._Label8_31.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_31.Size = New System.Drawing.Size(313, 17)
Me._Label8_31.TabIndex = 35
Me._Label8_31.Text = "Dati da inserire nell'intestazione"
Me._Label8_31.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'_Label8_99
'
Me._Label8_99.BackColor = System.Drawing.Color.Transparent
Me._Label8_99.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_99.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_99, CType(99, Short))
Me._Label8_99.Location = New System.Drawing.Point(8, 207)
Me._Label8_99.Name = "_Label8_99"
Me._Label8_99.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_99.Size = New System.Drawing.Size(281, 17)
Me._Label8_99.TabIndex = 34
Me._Label8_99.Text = "Capitale sociale interamente sottoscritto"
'
'_SSTab1_TabPage1
'
Me._SSTab1_TabPage1.Controls.Add(Me.Frame1)
Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 28)
Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
Me._SSTab1_TabPage1.Size = New System.Drawing.Size(945, 441)
Me._SSTab1_TabPage1.TabIndex = 1
Me._SSTab1_TabPage1.Text = "Forme Sociali"
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.Color.Transparent
Me.Frame1.Controls.Add(Me.Frame4)
Me.Frame1.Controls.Add(Me.Frame3)
Me.Frame1.Controls.Add(Me.Frame2)
Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame1.Location = New System.Drawing.Point(2, 3)
Me.Frame1.Name = "Frame1"
Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(947, 439)
Me.Frame1.TabIndex = 49
Me.Frame1.TabStop = False
'
'Frame4
'
Me.Frame4.BackColor = System.Drawing.Color.Transparent
Me.Frame4.Controls.Add(Me.txtCompensoRevisore)
Me.Frame4.Controls.Add(Me.txtCompensoAltriServ)
Me.Frame4.Controls.Add(Me.txtTotaleRevisori)
Me.Frame4.Controls.Add(Me.txtServiziConsulenza)
Me.Frame4.Controls.Add(Me.txtAltriServiziDiversi)
Me.Frame4.Controls.Add(Me._Label8_13)
Me.Frame4.Controls.Add(Me._Label8_12)
Me.Frame4.Controls.Add(Me._Label8_8)
Me.Frame4.Controls.Add(Me._Label8_7)
Me.Frame4.Controls.Add(Me._Label8_6)
Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame4.Location = New System.Drawing.Point(552, 24)
Me.Frame4.Name = "Frame4"
Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame4.Size = New System.Drawing.Size(385, 225)
Me.Frame4.TabIndex = 70
Me.Frame4.TabStop = False
Me.Frame4.Text = "Compensi al revisore legale o alla società di revisione"
'
'txtCompensoRevisore
'
Me.txtCompensoRevisore.AllowNegative = False
Me.txtCompensoRevisore.AutoTab = False
Me.txtCompensoRevisore.BorderColor = System.Drawing.Color.Black
Me.txtCompensoRevisore.BP = False
Me.txtCompensoRevisore.CMcopy = "&H3"
Me.txtCompensoRevisore.CMcut = "&H2"
Me.txtCompensoRevisore.CMdel = "&HFFFF2E"
Me.txtCompensoRevisore.CMpaste = "&H16"
Me.txtCompensoRevisore.CtlEnabled = True
Me.txtCompensoRevisore.DecimalPlaces = 0
Me.txtCompensoRevisore.DecimalSign = ","
Me.txtCompensoRevisore.ErrorBeep = False
Me.txtCompensoRevisore.Flash = False
Me.txtCompensoRevisore.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCompensoRevisore.IsTextToBeSelected = False
Me.txtCompensoRevisore.Location = New System.Drawing.Point(248, 24)
Me.txtCompensoRevisore.MaxLength = 50
Me.txtCompensoRevisore.MaxNumber = 0
Me.txtCompensoRevisore.MinNumber = 0
Me.txtCompensoRevisore.mrAlignment = 0
Me.txtCompensoRevisore.mrAppearance = 0
Me.txtCompensoRevisore.mrBorderStyle = 2
Me.txtCompensoRevisore.mrTextType = 0
Me.txtCompensoRevisore.Name = "txtCompensoRevisore"
Me.txtCompensoRevisore.NegativeAllowed = False
Me.txtCompensoRevisore.Range = False
Me.txtCompensoRevisore.RangeMax = 0
Me.txtCompensoRevisore.RangeMin = 0
Me.txtCompensoRevisore.ShortcutsEnabled = False
Me.txtCompensoRevisore.Size = New System.Drawing.Size(89, 20)
Me.txtCompensoRevisore.TabIndex = 71
Me.txtCompensoRevisore.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCompensoRevisore.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCompensoRevisore.WhatType = 0
'
'txtCompensoAltriServ
'
Me.txtCompensoAltriServ.AllowNegative = False
Me.txtCompensoAltriServ.AutoTab = False
Me.txtCompensoAltriServ.BorderColor = System.Drawing.Color.Black
Me.txtCompensoAltriServ.BP = False
Me.txtCompensoAltriServ.CMcopy = "&H3"
Me.txtCompensoAltriServ.CMcut = "&H2"
Me.txtCompensoAltriServ.CMdel = "&HFFFF2E"
Me.txtCompensoAltriServ.CMpaste = "&H16"
Me.txtCompensoAltriServ.CtlEnabled = True
Me.txtCompensoAltriServ.DecimalPlaces = 0
Me.txtCompensoAltriServ.DecimalSign = ","
Me.txtCompensoAltriServ.ErrorBeep = False
Me.txtCompensoAltriServ.Flash = False
Me.txtCompensoAltriServ.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCompensoAltriServ.IsTextToBeSelected = False
Me.txtCompensoAltriServ.Location = New System.Drawing.Point(248, 56)
Me.txtCompensoAltriServ.MaxLength = 50
Me.txtCompensoAltriServ.MaxNumber = 0
Me.txtCompensoAltriServ.MinNumber = 0
Me.txtCompensoAltriServ.mrAlignment = 0
Me.txtCompensoAltriServ.mrAppearance = 0
Me.txtCompensoAltriServ.mrBorderStyle = 2
Me.txtCompensoAltriServ.mrTextType = 0
Me.txtCompensoAltriServ.Name = "txtCompensoAltriServ"
Me.txtCompensoAltriServ.NegativeAllowed = False
Me.txtCompensoAltriServ.Range = False
Me.txtCompensoAltriServ.RangeMax = 0
Me.txtCompensoAltriServ.RangeMin = 0
Me.txtCompensoAltriServ.ShortcutsEnabled = False
Me.txtCompensoAltriServ.Size = New System.Drawing.Size(89, 20)
Me.txtCompensoAltriServ.TabIndex = 72
Me.txtCompensoAltriServ.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCompensoAltriServ.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCompensoAltriServ.WhatType = 0
'
'txtTotaleRevisori
'
Me.txtTotaleRevisori.AllowNegative = False
Me.txtTotaleRevisori.AutoTab = False
Me.txtTotaleRevisori.BorderColor = System.Drawing.Color.Black
Me.txtTotaleRevisori.BP = False
Me.txtTotaleRevisori.CMcopy = "&H3"
Me.txtTotaleRevisori.CMcut = "&H2"
Me.txtTotaleRevisori.CMdel = "&HFFFF2E"
Me.txtTotaleRevisori.CMpaste = "&H16"
Me.txtTotaleRevisori.CtlEnabled = True
Me.txtTotaleRevisori.DecimalPlaces = 0
Me.txtTotaleRevisori.DecimalSign = ","
Me.txtTotaleRevisori.ErrorBeep = False
Me.txtTotaleRevisori.Flash = False
Me.txtTotaleRevisori.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtTotaleRevisori.IsTextToBeSelected = False
Me.txtTotaleRevisori.Location = New System.Drawing.Point(248, 154)
Me.txtTotaleRevisori.MaxLength = 50
Me.txtTotaleRevisori.MaxNumber = 0
Me.txtTotaleRevisori.MinNumber = 0
Me.txtTotaleRevisori.mrAlignment = 0
Me.txtTotaleRevisori.mrAppearance = 0
Me.txtTotaleRevisori.mrBorderStyle = 2
Me.txtTotaleRevisori.mrTextType = 0
Me.txtTotaleRevisori.Name = "txtTotaleRevisori"
Me.txtTotaleRevisori.NegativeAllowed = False
Me.txtTotaleRevisori.Range = False
Me.txtTotaleRevisori.RangeMax = 0
Me.txtTotaleRevisori.RangeMin = 0
Me.txtTotaleRevisori.ShortcutsEnabled = False
Me.txtTotaleRevisori.Size = New System.Drawing.Size(89, 20)
Me.txtTotaleRevisori.TabIndex = 75
Me.txtTotaleRevisori.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtTotaleRevisori.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtTotaleRevisori.WhatType = 0
'
'txtServiziConsulenza
'
Me.txtServiziConsulenza.AllowNegative = False
Me.txtServiziConsulenza.AutoTab = False
Me.txtServiziConsulenza.BorderColor = System.Drawing.Color.Black
Me.txtServiziConsulenza.BP = False
Me.txtServiziConsulenza.CMcopy = "&H3"
Me.txtServiziConsulenza.CMcut = "&H2"
Me.txtServiziConsulenza.CMdel = "&HFFFF2E"
Me.txtServiziConsulenza.CMpaste = "&H16"
Me.txtServiziConsulenza.CtlEnabled = True
Me.txtServiziConsulenza.DecimalPlaces = 0
Me.txtServiziConsulenza.DecimalSign = ","
Me.txtServiziConsulenza.ErrorBeep = False
Me.txtServiziConsulenza.Flash = False
Me.txtServiziConsulenza.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtServiziConsulenza.IsTextToBeSelected = False
Me.txtServiziConsulenza.Location = New System.Drawing.Point(248, 88)
Me.txtServiziConsulenza.MaxLength = 50
Me.txtServiziConsulenza.MaxNumber = 0
Me.txtServiziConsulenza.MinNumber = 0
Me.txtServiziConsulenza.mrAlignment = 0
Me.txtServiziConsulenza.mrAppearance = 0
Me.txtServiziConsulenza.mrBorderStyle = 2
Me.txtServiziConsulenza.mrTextType = 0
Me.txtServiziConsulenza.Name = "txtServiziConsulenza"
Me.txtServiziConsulenza.NegativeAllowed = False
Me.txtServiziConsulenza.Range = False
Me.txtServiziConsulenza.RangeMax = 0
Me.txtServiziConsulenza.RangeMin = 0
Me.txtServiziConsulenza.ShortcutsEnabled = False
Me.txtServiziConsulenza.Size = New System.Drawing.Size(89, 20)
Me.txtServiziConsulenza.TabIndex = 73
Me.txtServiziConsulenza.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtServiziConsulenza.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtServiziConsulenza.WhatType = 0
'
'txtAltriServiziDiversi
'
Me.txtAltriServiziDiversi.AllowNegative = False
Me.txtAltriServiziDiversi.AutoTab = False
Me.txtAltriServiziDiversi.BorderColor = System.Drawing.Color.Black
Me.txtAltriServiziDiversi.BP = False
Me.txtAltriServiziDiversi.CMcopy = "&H3"
Me.txtAltriServiziDiversi.CMcut = "&H2"
Me.txtAltriServiziDiversi.CMdel = "&HFFFF2E"
Me.txtAltriServiziDiversi.CMpaste = "&H16"
Me.txtAltriServiziDiversi.CtlEnabled = True
Me.txtAltriServiziDiversi.DecimalPlaces = 0
Me.txtAltriServiziDiversi.DecimalSign = ","
Me.txtAltriServiziDiversi.ErrorBeep = False
Me.txtAltriServiziDiversi.Flash = False
Me.txtAltriServiziDiversi.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtAltriServiziDiversi.IsTextToBeSelected = False
Me.txtAltriServiziDiversi.Location = New System.Drawing.Point(248, 120)
Me.txtAltriServiziDiversi.MaxLength = 50
Me.txtAltriServiziDiversi.MaxNumber = 0
Me.txtAltriServiziDiversi.MinNumber = 0
Me.txtAltriServiziDiversi.mrAlignment = 0
Me.txtAltriServiziDiversi.mrAppearance = 0
Me.txtAltriServiziDiversi.mrBorderStyle = 2
Me.txtAltriServiziDiversi.mrTextType = 0
Me.txtAltriServiziDiversi.Name = "txtAltriServiziDiversi"
Me.txtAltriServiziDiversi.NegativeAllowed = False
Me.txtAltriServiziDiversi.Range = False
Me.txtAltriServiziDiversi.RangeMax = 0
Me.txtAltriServiziDiversi.RangeMin = 0
Me.txtAltriServiziDiversi.ShortcutsEnabled = False
Me.txtAltriServiziDiversi.Size = New System.Drawing.Size(89, 20)
Me.txtAltriServiziDiversi.TabIndex = 74
Me.txtAltriServiziDiversi.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtAltriServiziDiversi.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtAltriServiziDiversi.WhatType = 0
'
'_Label8_13
'
Me._Label8_13.BackColor = System.Drawing.Color.Transparent
Me._Label8_13.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_13.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_13, CType(13, Short))
Me._Label8_13.Location = New System.Drawing.Point(8, 123)
Me._Label8_13.Name = "_Label8_13"
Me._Label8_13.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_13.Size = New System.Drawing.Size(233, 17)
Me._Label8_13.TabIndex = 80
Me._Label8_13.Text = "Servizi diversi dalla revisione contabile"
Me._Label8_13.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_12
'
Me._Label8_12.BackColor = System.Drawing.Color.Transparent
Me._Label8_12.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_12.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_12, CType(12, Short))
Me._Label8_12.Location = New System.Drawing.Point(48, 91)
Me._Label8_12.Name = "_Label8_12"
Me._Label8_12.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_12.Size = New System.Drawing.Size(193, 17)
Me._Label8_12.TabIndex = 79
Me._Label8_12.Text = "Servizi di consulenza fiscale"
Me._Label8_12.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_8
'
Me._Label8_8.BackColor = System.Drawing.Color.Transparent
Me._Label8_8.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_8.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_8, CType(8, Short))
Me._Label8_8.Location = New System.Drawing.Point(8, 148)
Me._Label8_8.Name = "_Label8_8"
Me._Label8_8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_8.Size = New System.Drawing.Size(233, 33)
Me._Label8_8.TabIndex = 78
Me._Label8_8.Text = "Corrispettivo spettante al revisore per la revisione legale dei conti"
Me._Label8_8.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_7
'
Me._Label8_7.BackColor = System.Drawing.Color.Transparent
Me._Label8_7.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_7.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_7, CType(7, Short))
Me._Label8_7.Location = New System.Drawing.Point(48, 59)
Me._Label8_7.Name = "_Label8_7"
Me._Label8_7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_7.Size = New System.Drawing.Size(193, 17)
Me._Label8_7.TabIndex = 77
Me._Label8_7.Text = "Altri servizi resi da soggetti della rete"
Me._Label8_7.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_6
'
Me._Label8_6.BackColor = System.Drawing.Color.Transparent
Me._Label8_6.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_6.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_6, CType(6, Short))
Me._Label8_6.Location = New System.Drawing.Point(48, 27)
Me._Label8_6.Name = "_Label8_6"
Me._Label8_6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_6.Size = New System.Drawing.Size(193, 17)
Me._Label8_6.TabIndex = 76
Me._Label8_6.Text = "Altri servizi resi dallo stesso soggetto"
Me._Label8_6.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'Frame3
'
Me.Frame3.BackColor = System.Drawing.Color.Transparent
Me.Frame3.Controls.Add(Me.txtCompensoAmm)
Me.Frame3.Controls.Add(Me.txtCompensoSindaci)
Me.Frame3.Controls.Add(Me.txtTotaleCompensi)
Me.Frame3.Controls.Add(Me._Label8_11)
Me.Frame3.Controls.Add(Me._Label8_10)
Me.Frame3.Controls.Add(Me._Label8_9)
Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3.Location = New System.Drawing.Point(224, 24)
Me.Frame3.Name = "Frame3"
Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame3.Size = New System.Drawing.Size(313, 137)
Me.Frame3.TabIndex = 63
Me.Frame3.TabStop = False
Me.Frame3.Text = "Indicare i compensi spettanti agli amministratori, sindaci e revisori contabili"
'
'txtCompensoAmm
'
Me.txtCompensoAmm.AllowNegative = False
Me.txtCompensoAmm.AutoTab = False
Me.txtCompensoAmm.BorderColor = System.Drawing.Color.Black
Me.txtCompensoAmm.BP = False
Me.txtCompensoAmm.CMcopy = "&H3"
Me.txtCompensoAmm.CMcut = "&H2"
Me.txtCompensoAmm.CMdel = "&HFFFF2E"
Me.txtCompensoAmm.CMpaste = "&H16"
Me.txtCompensoAmm.CtlEnabled = True
Me.txtCompensoAmm.DecimalPlaces = 0
Me.txtCompensoAmm.DecimalSign = ","
Me.txtCompensoAmm.ErrorBeep = False
Me.txtCompensoAmm.Flash = False
Me.txtCompensoAmm.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCompensoAmm.IsTextToBeSelected = False
Me.txtCompensoAmm.Location = New System.Drawing.Point(200, 24)
Me.txtCompensoAmm.MaxLength = 50
Me.txtCompensoAmm.MaxNumber = 0
Me.txtCompensoAmm.MinNumber = 0
Me.txtCompensoAmm.mrAlignment = 0
Me.txtCompensoAmm.mrAppearance = 0
Me.txtCompensoAmm.mrBorderStyle = 2
Me.txtCompensoAmm.mrTextType = 0
Me.txtCompensoAmm.Name = "txtCompensoAmm"
Me.txtCompensoAmm.NegativeAllowed = False
Me.txtCompensoAmm.Range = False
Me.txtCompensoAmm.RangeMax = 0
Me.txtCompensoAmm.RangeMin = 0
Me.txtCompensoAmm.ShortcutsEnabled = False
Me.txtCompensoAmm.Size = New System.Drawing.Size(89, 20)
Me.txtCompensoAmm.TabIndex = 64
Me.txtCompensoAmm.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCompensoAmm.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCompensoAmm.WhatType = 0
'
'txtCompensoSindaci
'
Me.txtCompensoSindaci.AllowNegative = False
Me.txtCompensoSindaci.AutoTab = False
Me.txtCompensoSindaci.BorderColor = System.Drawing.Color.Black
Me.txtCompensoSindaci.BP = False
Me.txtCompensoSindaci.CMcopy = "&H3"
Me.txtCompensoSindaci.CMcut = "&H2"
Me.txtCompensoSindaci.CMdel = "&HFFFF2E"
Me.txtCompensoSindaci.CMpaste = "&H16"
Me.txtCompensoSindaci.CtlEnabled = True
Me.txtCompensoSindaci.DecimalPlaces = 0
Me.txtCompensoSindaci.DecimalSign = ","
Me.txtCompensoSindaci.ErrorBeep = False
Me.txtCompensoSindaci.Flash = False
Me.txtCompensoSindaci.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtCompensoSindaci.IsTextToBeSelected = False
Me.txtCompensoSindaci.Location = New System.Drawing.Point(200, 56)
Me.txtCompensoSindaci.MaxLength = 50
Me.txtCompensoSindaci.MaxNumber = 0
Me.txtCompensoSindaci.MinNumber = 0
Me.txtCompensoSindaci.mrAlignment = 0
Me.txtCompensoSindaci.mrAppearance = 0
Me.txtCompensoSindaci.mrBorderStyle = 2
Me.txtCompensoSindaci.mrTextType = 0
Me.txtCompensoSindaci.Name = "txtCompensoSindaci"
Me.txtCompensoSindaci.NegativeAllowed = False
Me.txtCompensoSindaci.Range = False
Me.txtCompensoSindaci.RangeMax = 0
Me.txtCompensoSindaci.RangeMin = 0
Me.txtCompensoSindaci.ShortcutsEnabled = False
Me.txtCompensoSindaci.Size = New System.Drawing.Size(89, 20)
Me.txtCompensoSindaci.TabIndex = 65
Me.txtCompensoSindaci.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtCompensoSindaci.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtCompensoSindaci.WhatType = 0
'
'txtTotaleCompensi
'
Me.txtTotaleCompensi.AllowNegative = False
Me.txtTotaleCompensi.AutoTab = False
Me.txtTotaleCompensi.BorderColor = System.Drawing.Color.Black
Me.txtTotaleCompensi.BP = False
Me.txtTotaleCompensi.CMcopy = "&H3"
Me.txtTotaleCompensi.CMcut = "&H2"
Me.txtTotaleCompensi.CMdel = "&HFFFF2E"
Me.txtTotaleCompensi.CMpaste = "&H16"
Me.txtTotaleCompensi.CtlEnabled = True
Me.txtTotaleCompensi.DecimalPlaces = 0
Me.txtTotaleCompensi.DecimalSign = ","
Me.txtTotaleCompensi.ErrorBeep = False
Me.txtTotaleCompensi.Flash = False
Me.txtTotaleCompensi.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtTotaleCompensi.IsTextToBeSelected = False
Me.txtTotaleCompensi.Location = New System.Drawing.Point(200, 88)
Me.txtTotaleCompensi.MaxLength = 50
Me.txtTotaleCompensi.MaxNumber = 0
Me.txtTotaleCompensi.MinNumber = 0
Me.txtTotaleCompensi.mrAlignment = 0
Me.txtTotaleCompensi.mrAppearance = 0
Me.txtTotaleCompensi.mrBorderStyle = 2
Me.txtTotaleCompensi.mrTextType = 0
Me.txtTotaleCompensi.Name = "txtTotaleCompensi"
Me.txtTotaleCompensi.NegativeAllowed = False
Me.txtTotaleCompensi.Range = False
Me.txtTotaleCompensi.RangeMax = 0
Me.txtTotaleCompensi.RangeMin = 0
Me.txtTotaleCompensi.ShortcutsEnabled = False
Me.txtTotaleCompensi.Size = New System.Drawing.Size(89, 20)
Me.txtTotaleCompensi.TabIndex = 66
Me.txtTotaleCompensi.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtTotaleCompensi.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtTotaleCompensi.WhatType = 0
'
'_Label8_11
'
Me._Label8_11.BackColor = System.Drawing.Color.Transparent
Me._Label8_11.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_11.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_11, CType(11, Short))
Me._Label8_11.Location = New System.Drawing.Point(40, 28)
Me._Label8_11.Name = "_Label8_11"
Me._Label8_11.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_11.Size = New System.Drawing.Size(153, 17)
Me._Label8_11.TabIndex = 69
Me._Label8_11.Text = "Amministratori"
Me._Label8_11.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_10
'
Me._Label8_10.BackColor = System.Drawing.Color.Transparent
Me._Label8_10.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_10.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_10, CType(10, Short))
Me._Label8_10.Location = New System.Drawing.Point(40, 60)
Me._Label8_10.Name = "_Label8_10"
Me._Label8_10.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_10.Size = New System.Drawing.Size(153, 17)
Me._Label8_10.TabIndex = 68
Me._Label8_10.Text = "Sindaci"
Me._Label8_10.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_9
'
Me._Label8_9.BackColor = System.Drawing.Color.Transparent
Me._Label8_9.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_9.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_9, CType(9, Short))
Me._Label8_9.Location = New System.Drawing.Point(104, 92)
Me._Label8_9.Name = "_Label8_9"
Me._Label8_9.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_9.Size = New System.Drawing.Size(89, 17)
Me._Label8_9.TabIndex = 67
Me._Label8_9.Text = "TOTALE"
Me._Label8_9.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'Frame2
'
Me.Frame2.BackColor = System.Drawing.Color.Transparent
Me.Frame2.Controls.Add(Me.txtDirigenti)
Me.Frame2.Controls.Add(Me.txtQuadri)
Me.Frame2.Controls.Add(Me.txtImpiegati)
Me.Frame2.Controls.Add(Me.txtOperai)
Me.Frame2.Controls.Add(Me.txtAltridipendenti)
Me.Frame2.Controls.Add(Me.txtTotDipendenti)
Me.Frame2.Controls.Add(Me._Label8_23)
Me.Frame2.Controls.Add(Me._Label8_22)
Me.Frame2.Controls.Add(Me._Label8_21)
Me.Frame2.Controls.Add(Me._Label8_3)
Me.Frame2.Controls.Add(Me._Label8_2)
Me.Frame2.Controls.Add(Me._Label8_1)
Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame2.Location = New System.Drawing.Point(16, 24)
Me.Frame2.Name = "Frame2"
Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame2.Size = New System.Drawing.Size(185, 233)
Me.Frame2.TabIndex = 50
Me.Frame2.TabStop = False
Me.Frame2.Text = "Numero medio dei dipendenti"
'
'txtDirigenti
'
Me.txtDirigenti.AllowNegative = False
Me.txtDirigenti.AutoTab = False
Me.txtDirigenti.BorderColor = System.Drawing.Color.Black
Me.txtDirigenti.BP = False
Me.txtDirigenti.CMcopy = "&H3"
Me.txtDirigenti.CMcut = "&H2"
Me.txtDirigenti.CMdel = "&HFFFF2E"
Me.txtDirigenti.CMpaste = "&H16"
Me.txtDirigenti.CtlEnabled = True
Me.txtDirigenti.DecimalPlaces = 0
Me.txtDirigenti.DecimalSign = ","
Me.txtDirigenti.ErrorBeep = False
Me.txtDirigenti.Flash = False
Me.txtDirigenti.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtDirigenti.IsTextToBeSelected = False
Me.txtDirigenti.Location = New System.Drawing.Point(104, 24)
Me.txtDirigenti.MaxLength = 50
Me.txtDirigenti.MaxNumber = 0
Me.txtDirigenti.MinNumber = 0
Me.txtDirigenti.mrAlignment = 0
Me.txtDirigenti.mrAppearance = 0
Me.txtDirigenti.mrBorderStyle = 2
Me.txtDirigenti.mrTextType = 0
Me.txtDirigenti.Name = "txtDirigenti"
Me.txtDirigenti.NegativeAllowed = False
Me.txtDirigenti.Range = False
Me.txtDirigenti.RangeMax = 0
Me.txtDirigenti.RangeMin = 0
Me.txtDirigenti.ShortcutsEnabled = False
Me.txtDirigenti.Size = New System.Drawing.Size(57, 20)
Me.txtDirigenti.TabIndex = 51
Me.txtDirigenti.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtDirigenti.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtDirigenti.WhatType = 0
'
'txtQuadri
'
Me.txtQuadri.AllowNegative = False
Me.txtQuadri.AutoTab = False
Me.txtQuadri.BorderColor = System.Drawing.Color.Black
Me.txtQuadri.BP = False
Me.txtQuadri.CMcopy = "&H3"
Me.txtQuadri.CMcut = "&H2"
Me.txtQuadri.CMdel = "&HFFFF2E"
Me.txtQuadri.CMpaste = "&H16"
Me.txtQuadri.CtlEnabled = True
Me.txtQuadri.DecimalPlaces = 0
Me.txtQuadri.DecimalSign = ","
Me.txtQuadri.ErrorBeep = False
Me.txtQuadri.Flash = False
Me.txtQuadri.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtQuadri.IsTextToBeSelected = False
Me.txtQuadri.Location = New System.Drawing.Point(104, 56)
Me.txtQuadri.MaxLength = 50
Me.txtQuadri.MaxNumber = 0
Me.txtQuadri.MinNumber = 0
Me.txtQuadri.mrAlignment = 0
Me.txtQuadri.mrAppearance = 0
Me.txtQuadri.mrBorderStyle = 2
Me.txtQuadri.mrTextType = 0
Me.txtQuadri.Name = "txtQuadri"
Me.txtQuadri.NegativeAllowed = False
Me.txtQuadri.Range = False
Me.txtQuadri.RangeMax = 0
Me.txtQuadri.RangeMin = 0
Me.txtQuadri.ShortcutsEnabled = False
Me.txtQuadri.Size = New System.Drawing.Size(57, 20)
Me.txtQuadri.TabIndex = 53
Me.txtQuadri.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtQuadri.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtQuadri.WhatType = 0
'
'txtImpiegati
'
Me.txtImpiegati.AllowNegative = False
Me.txtImpiegati.AutoTab = False
Me.txtImpiegati.BorderColor = System.Drawing.Color.Black
Me.txtImpiegati.BP = False
Me.txtImpiegati.CMcopy = "&H3"
Me.txtImpiegati.CMcut = "&H2"
Me.txtImpiegati.CMdel = "&HFFFF2E"
Me.txtImpiegati.CMpaste = "&H16"
Me.txtImpiegati.CtlEnabled = True
Me.txtImpiegati.DecimalPlaces = 0
Me.txtImpiegati.DecimalSign = ","
Me.txtImpiegati.ErrorBeep = False
Me.txtImpiegati.Flash = False
Me.txtImpiegati.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtImpiegati.IsTextToBeSelected = False
Me.txtImpiegati.Location = New System.Drawing.Point(104, 88)
Me.txtImpiegati.MaxLength = 50
Me.txtImpiegati.MaxNumber = 0
Me.txtImpiegati.MinNumber = 0
Me.txtImpiegati.mrAlignment = 0
Me.txtImpiegati.mrAppearance = 0
Me.txtImpiegati.mrBorderStyle = 2
Me.txtImpiegati.mrTextType = 0
Me.txtImpiegati.Name = "txtImpiegati"
Me.txtImpiegati.NegativeAllowed = False
Me.txtImpiegati.Range = False
Me.txtImpiegati.RangeMax = 0
Me.txtImpiegati.RangeMin = 0
Me.txtImpiegati.ShortcutsEnabled = False
Me.txtImpiegati.Size = New System.Drawing.Size(57, 20)
Me.txtImpiegati.TabIndex = 55
Me.txtImpiegati.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtImpiegati.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtImpiegati.WhatType = 0
'
'txtOperai
'
Me.txtOperai.AllowNegative = False
Me.txtOperai.AutoTab = False
Me.txtOperai.BorderColor = System.Drawing.Color.Black
Me.txtOperai.BP = False
Me.txtOperai.CMcopy = "&H3"
Me.txtOperai.CMcut = "&H2"
Me.txtOperai.CMdel = "&HFFFF2E"
Me.txtOperai.CMpaste = "&H16"
Me.txtOperai.CtlEnabled = True
Me.txtOperai.DecimalPlaces = 0
Me.txtOperai.DecimalSign = ","
Me.txtOperai.ErrorBeep = False
Me.txtOperai.Flash = False
Me.txtOperai.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtOperai.IsTextToBeSelected = False
Me.txtOperai.Location = New System.Drawing.Point(104, 120)
Me.txtOperai.MaxLength = 50
Me.txtOperai.MaxNumber = 0
Me.txtOperai.MinNumber = 0
Me.txtOperai.mrAlignment = 0
Me.txtOperai.mrAppearance = 0
Me.txtOperai.mrBorderStyle = 2
Me.txtOperai.mrTextType = 0
Me.txtOperai.Name = "txtOperai"
Me.txtOperai.NegativeAllowed = False
Me.txtOperai.Range = False
Me.txtOperai.RangeMax = 0
Me.txtOperai.RangeMin = 0
Me.txtOperai.ShortcutsEnabled = False
Me.txtOperai.Size = New System.Drawing.Size(57, 20)
Me.txtOperai.TabIndex = 57
Me.txtOperai.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtOperai.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtOperai.WhatType = 0
'
'txtAltridipendenti
'
Me.txtAltridipendenti.AllowNegative = False
Me.txtAltridipendenti.AutoTab = False
Me.txtAltridipendenti.BorderColor = System.Drawing.Color.Black
Me.txtAltridipendenti.BP = False
Me.txtAltridipendenti.CMcopy = "&H3"
Me.txtAltridipendenti.CMcut = "&H2"
Me.txtAltridipendenti.CMdel = "&HFFFF2E"
Me.txtAltridipendenti.CMpaste = "&H16"
Me.txtAltridipendenti.CtlEnabled = True
Me.txtAltridipendenti.DecimalPlaces = 0
Me.txtAltridipendenti.DecimalSign = ","
Me.txtAltridipendenti.ErrorBeep = False
Me.txtAltridipendenti.Flash = False
Me.txtAltridipendenti.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtAltridipendenti.IsTextToBeSelected = False
Me.txtAltridipendenti.Location = New System.Drawing.Point(104, 152)
Me.txtAltridipendenti.MaxLength = 50
Me.txtAltridipendenti.MaxNumber = 0
Me.txtAltridipendenti.MinNumber = 0
Me.txtAltridipendenti.mrAlignment = 0
Me.txtAltridipendenti.mrAppearance = 0
Me.txtAltridipendenti.mrBorderStyle = 2
Me.txtAltridipendenti.mrTextType = 0
Me.txtAltridipendenti.Name = "txtAltridipendenti"
Me.txtAltridipendenti.NegativeAllowed = False
Me.txtAltridipendenti.Range = False
Me.txtAltridipendenti.RangeMax = 0
Me.txtAltridipendenti.RangeMin = 0
Me.txtAltridipendenti.ShortcutsEnabled = False
Me.txtAltridipendenti.Size = New System.Drawing.Size(57, 20)
Me.txtAltridipendenti.TabIndex = 59
Me.txtAltridipendenti.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtAltridipendenti.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtAltridipendenti.WhatType = 0
'
'txtTotDipendenti
'
Me.txtTotDipendenti.AllowNegative = False
Me.txtTotDipendenti.AutoTab = False
Me.txtTotDipendenti.BorderColor = System.Drawing.Color.Black
Me.txtTotDipendenti.BP = False
Me.txtTotDipendenti.CMcopy = "&H3"
Me.txtTotDipendenti.CMcut = "&H2"
Me.txtTotDipendenti.CMdel = "&HFFFF2E"
Me.txtTotDipendenti.CMpaste = "&H16"
Me.txtTotDipendenti.CtlEnabled = True
Me.txtTotDipendenti.DecimalPlaces = 0
Me.txtTotDipendenti.DecimalSign = ","
Me.txtTotDipendenti.ErrorBeep = False
Me.txtTotDipendenti.Flash = False
Me.txtTotDipendenti.InputType = mrTextbox.mrTextbox._IType.MTastoNum
Me.txtTotDipendenti.IsTextToBeSelected = False
Me.txtTotDipendenti.Location = New System.Drawing.Point(104, 184)
Me.txtTotDipendenti.MaxLength = 50
Me.txtTotDipendenti.MaxNumber = 0
Me.txtTotDipendenti.MinNumber = 0
Me.txtTotDipendenti.mrAlignment = 0
Me.txtTotDipendenti.mrAppearance = 0
Me.txtTotDipendenti.mrBorderStyle = 2
Me.txtTotDipendenti.mrTextType = 0
Me.txtTotDipendenti.Name = "txtTotDipendenti"
Me.txtTotDipendenti.NegativeAllowed = False
Me.txtTotDipendenti.Range = False
Me.txtTotDipendenti.RangeMax = 0
Me.txtTotDipendenti.RangeMin = 0
Me.txtTotDipendenti.ShortcutsEnabled = False
Me.txtTotDipendenti.Size = New System.Drawing.Size(57, 20)
Me.txtTotDipendenti.TabIndex = 61
Me.txtTotDipendenti.TriangleColor = mrTextbox.mrTextbox._TriColor.sngRightRed
Me.txtTotDipendenti.TriPosition = mrTextbox.mrTextbox._TriPos.sglTopCenter
Me.txtTotDipendenti.WhatType = 0
'
'_Label8_23
'
Me._Label8_23.BackColor = System.Drawing.Color.Transparent
Me._Label8_23.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_23.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_23, CType(23, Short))
Me._Label8_23.Location = New System.Drawing.Point(8, 187)
Me._Label8_23.Name = "_Label8_23"
Me._Label8_23.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_23.Size = New System.Drawing.Size(89, 17)
Me._Label8_23.TabIndex = 62
Me._Label8_23.Text = "TOTALE"
Me._Label8_23.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_22
'
Me._Label8_22.BackColor = System.Drawing.Color.Transparent
Me._Label8_22.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_22.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_22, CType(22, Short))
Me._Label8_22.Location = New System.Drawing.Point(8, 155)
Me._Label8_22.Name = "_Label8_22"
Me._Label8_22.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_22.Size = New System.Drawing.Size(89, 17)
Me._Label8_22.TabIndex = 60
Me._Label8_22.Text = "Altri dipendenti"
Me._Label8_22.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_21
'
Me._Label8_21.BackColor = System.Drawing.Color.Transparent
Me._Label8_21.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_21.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_21, CType(21, Short))
Me._Label8_21.Location = New System.Drawing.Point(8, 123)
Me._Label8_21.Name = "_Label8_21"
Me._Label8_21.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_21.Size = New System.Drawing.Size(89, 17)
Me._Label8_21.TabIndex = 58
Me._Label8_21.Text = "Operai"
Me._Label8_21.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_3
'
Me._Label8_3.BackColor = System.Drawing.Color.Transparent
Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_3, CType(3, Short))
Me._Label8_3.Location = New System.Drawing.Point(8, 91)
Me._Label8_3.Name = "_Label8_3"
Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_3.Size = New System.Drawing.Size(89, 17)
Me._Label8_3.TabIndex = 56
Me._Label8_3.Text = "Impiegati"
Me._Label8_3.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_2
'
Me._Label8_2.BackColor = System.Drawing.Color.Transparent
Me._Label8_2.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_2, CType(2, Short))
Me._Label8_2.Location = New System.Drawing.Point(8, 59)
Me._Label8_2.Name = "_Label8_2"
Me._Label8_2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_2.Size = New System.Drawing.Size(89, 17)
Me._Label8_2.TabIndex = 54
Me._Label8_2.Text = "Quadri"
Me._Label8_2.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_Label8_1
'
Me._Label8_1.BackColor = System.Drawing.Color.Transparent
Me._Label8_1.Cursor = System.Windows.Forms.Cursors.Default
Me._Label8_1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.SetOrAppend(Me._Label8_1, CType(1, Short))
Me._Label8_1.Location = New System.Drawing.Point(8, 27)
Me._Label8_1.Name = "_Label8_1"
Me._Label8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._Label8_1.Size = New System.Drawing.Size(89, 17)
Me._Label8_1.TabIndex = 52
Me._Label8_1.Text = "Dirigenti"
Me._Label8_1.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'_SSTab1_TabPage2
'
Me._SSTab1_TabPage2.Controls.Add(Me.Frame5)
Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 28)
Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
Me._SSTab1_TabPage2.Size = New System.Drawing.Size(945, 441)
Me._SSTab1_TabPage2.TabIndex = 2
Me._SSTab1_TabPage2.Text = "Per cittadini, residenti in Italia, assunti all'estero"
'
'Frame5
'
Me.Frame5.BackColor = System.Drawing.Color.Transparent
Me.Frame5.Controls.Add(Me.FlexLeasing)
Me.Frame5.Controls.Add(Me.Label1)
Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame5.Location = New System.Drawing.Point(2, 3)
Me.Frame5.Name = "Frame5"
Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame5.Size = New System.Drawing.Size(947, 439)
Me.Frame5.TabIndex = 83
Me.Frame5.TabStop = False
'
'FlexLeasing
'
Me.FlexLeasing.AllowUserToAddRows = False
Me.FlexLeasing.AllowUserToDeleteRows = False
Me.FlexLeasing.AllowUserToResizeColumns = False
Me.FlexLeasing.AllowUserToResizeRows = False
Me.FlexLeasing.BackColorFixed = System.Drawing.SystemColors.Control
Me.FlexLeasing.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.FlexLeasing.CausesValidation = False
Me.FlexLeasing.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
Me.FlexLeasing.ClipSeparators = ""
Me.FlexLeasing.ColSel = 0
Me.FlexLeasing.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
Me.FlexLeasing.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
Me.FlexLeasing.DecimalSeparator = ","
Me.FlexLeasing.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
Me.FlexLeasing.EnableHeadersVisualStyles = False
Me.FlexLeasing.ExtendLastCol = False
Me.FlexLeasing.FixedCols = 0
Me.FlexLeasing.ForeColorFixed = System.Drawing.SystemColors.Control
Me.FlexLeasing.GrigliaColor = System.Drawing.Color.WhiteSmoke
Me.FlexLeasing.IsNewTable = False
Me.FlexLeasing.IsOnHeaderClick_AvvisoRiordina = False
Me.FlexLeasing.LeftCol = 0
Me.FlexLeasing.Location = New System.Drawing.Point(8, 34)
Me.FlexLeasing.Name = "FlexLeasing"
Me.FlexLeasing.NextCurrentCol = -1
Me.FlexLeasing.NextCurrentRow = -1
Me.FlexLeasing.OnEnterGoNextCol = True
Me.FlexLeasing.Row = 0
Me.FlexLeasing.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
FlexLeasing_DefaultCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
FlexLeasing_DefaultCellStyle1.BackColor = System.Drawing.SystemColors.Control
FlexLeasing_DefaultCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
FlexLeasing_DefaultCellStyle1.ForeColor = System.Drawing.SystemColors.Control
FlexLeasing_DefaultCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
FlexLeasing_DefaultCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
FlexLeasing_DefaultCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
Me.FlexLeasing.RowHeadersDefaultCellStyle = FlexLeasing_DefaultCellStyle1
Me.FlexLeasing.RowHeadersVisible = False
Me.FlexLeasing.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
Me.FlexLeasing.RowSel = 0
Me.FlexLeasing.ScrollTrack = True
Me.FlexLeasing.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
Me.FlexLeasing.SetGridStyle = 7
Me.FlexLeasing.ShowCellToolTips = False
Me.FlexLeasing.Size = New System.Drawing.Size(929, 397)
Me.FlexLeasing.StandardTab = True
Me.FlexLeasing.StopPaint = False
Me.FlexLeasing.TabIndex = 84
'
'Label1
'
Me.Label1.BackColor = System.Drawing.Color.Transparent
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Location = New System.Drawing.Point(16, 11)
Me.Label1.Name = "Label1"
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.Size = New System.Drawing.Size(625, 17)
Me.Label1.TabIndex = 85
Me.Label1.Text = "Beni utilizzati in godimento all'estero ma di proprietà di cittadini, residenti in" & _
" Italia, assunti all'estero"
'
'StatusBar1
'
Me.StatusBar1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
Me.StatusBar1.Location = New System.Drawing.Point(0, 548)
Me.StatusBar1.Name = "StatusBar1"
Me.StatusBar1.Size = New System.Drawing.Size(954, 22)
Me.StatusBar1.TabIndex = 27
'
'_StatusBar1_Panel1
'
Me._StatusBar1_Panel1.AutoSize = False
Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
Me._StatusBar1_Panel1.Text = "Esc = Uscita"
Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'_StatusBar1_Panel2
'
Me._StatusBar1_Panel2.AutoSize = False
Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'_StatusBar1_Panel3
'
Me._StatusBar1_Panel3.AutoSize = False
Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'_StatusBar1_Panel4
'
Me._StatusBar1_Panel4.AutoSize = False
Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
Me._StatusBar1_Panel4.Size = New System.Drawing.Size(124, 22)
Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'_StatusBar1_Panel5
'
Me._StatusBar1_Panel5.AutoSize = False
Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
Me._StatusBar1_Panel5.Size = New System.Drawing.Size(110, 22)
Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'_StatusBar1_Panel6
'
Me._StatusBar1_Panel6.AutoSize = False
Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'_StatusBar1_Panel7
'
Me._StatusBar1_Panel7.AutoSize = False
Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'CompanyInfoForm
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
Me.BackColor = System.Drawing.Color.WhiteSmoke
Me.ClientSize = New System.Drawing.Size(954, 570)
Me.Controls.Add(Me.SSTab1)
Me.Controls.Add(Me.cmdOK)
Me.Controls.Add(Me.cmdCancel)
Me.Controls.Add(Me.StatusBar1)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.Location = New System.Drawing.Point(3, 25)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "CompanyInfoForm"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Dati Azienda"
Me.SSTab1.ResumeLayout(False)
Me._SSTab1_TabPage0.ResumeLayout(False)
Me.Frame6.ResumeLayout(False)
Me.Frame6.PerformLayout()
Me.Frame8.ResumeLayout(False)
Me.Frame8.PerformLayout()
Me._SSTab1_TabPage1.ResumeLayout(False)
Me.Frame1.ResumeLayout(False)
Me.Frame4.ResumeLayout(False)
Me.Frame4.PerformLayout()
Me.Frame3.ResumeLayout(False)
Me.Frame3.PerformLayout()
Me.Frame2.ResumeLayout(False)
Me.Frame2.PerformLayout()
Me._SSTab1_TabPage2.ResumeLayout(False)
Me.Frame5.ResumeLayout(False)
CType(Me.FlexLeasing, System.ComponentModel.ISupportInitialize).EndInit()
Me.StatusBar1.ResumeLayout(False)
Me.StatusBar1.PerformLayout()
CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
#End Region 
End Class
End Namespace
