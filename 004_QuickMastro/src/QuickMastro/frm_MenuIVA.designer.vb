Namespace QuickMastro
Partial Class frm_MenuIVA
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form. 
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MenuIVA))
        Me.btnRescontoPeriodico = New CButtonLib.CButton()
        Me.btnResocontoAnnuale = New CButtonLib.CButton()
        Me.btnVersamentiIVA = New CButtonLib.CButton()
        Me.cmdRiepilogoIVA = New CButtonLib.CButton()
        Me.btnLibroInventari = New CButtonLib.CButton()
        Me.btnLibroGiornale = New CButtonLib.CButton()
        Me.btnLibroMastro = New CButtonLib.CButton()
        Me.cmdFattureIncPgPendenti = New CButtonLib.CButton()
        Me.btnCronRegIncPag = New CButtonLib.CButton()
        Me.cmdLibroCespiti = New CButtonLib.CButton()
        Me.btnRegVendite1 = New CButtonLib.CButton()
        Me.btnRegAcquisti = New CButtonLib.CButton()
        Me.btnRegCorrispettivi = New CButtonLib.CButton()
        Me.btnRegIvaDifferita = New CButtonLib.CButton()
        Me.btnEsterometro = New CButtonLib.CButton()
        Me.btnF24 = New CButtonLib.CButton()
        Me.btnInversioneContabile = New CButtonLib.CButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GB_REGIVAORD = New System.Windows.Forms.GroupBox()
        Me.btnAnnotazioni = New CButtonLib.CButton()
        Me.GroupBoxIVA = New System.Windows.Forms.GroupBox()
        Me.btnPlafondIVA = New CButtonLib.CButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GB_SEMPLIFICATA = New System.Windows.Forms.GroupBox()
        Me.btnRegCorrispettivi_Semp = New CButtonLib.CButton()
        Me.btnRegVendite_Semp_1 = New CButtonLib.CButton()
        Me.btnRegAcquisti_Semp = New CButtonLib.CButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GB_REGIVAORD.SuspendLayout()
        Me.GroupBoxIVA.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GB_SEMPLIFICATA.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRescontoPeriodico
        '
        Me.btnRescontoPeriodico.BackColor = System.Drawing.Color.Transparent
        Me.btnRescontoPeriodico.BorderColor = System.Drawing.Color.Silver
        Me.btnRescontoPeriodico.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRescontoPeriodico.Corners.All = CType(3, UInteger)
        Me.btnRescontoPeriodico.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRescontoPeriodico.Corners.LowerRight = CType(3, UInteger)
        Me.btnRescontoPeriodico.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRescontoPeriodico.Corners.UpperRight = CType(3, UInteger)
        Me.btnRescontoPeriodico.DesignerSelected = False
        Me.btnRescontoPeriodico.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRescontoPeriodico.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRescontoPeriodico.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRescontoPeriodico.ImageIndex = 0
        Me.btnRescontoPeriodico.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRescontoPeriodico.Location = New System.Drawing.Point(16, 20)
        Me.btnRescontoPeriodico.Name = "btnRescontoPeriodico"
        Me.btnRescontoPeriodico.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRescontoPeriodico.SideImage = CType(resources.GetObject("btnRescontoPeriodico.SideImage"), System.Drawing.Image)
        Me.btnRescontoPeriodico.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRescontoPeriodico.Size = New System.Drawing.Size(144, 50)
        Me.btnRescontoPeriodico.TabIndex = 42
        Me.btnRescontoPeriodico.Text = "Risconto Imm."
        Me.btnRescontoPeriodico.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRescontoPeriodico.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRescontoPeriodico.TextShadow = System.Drawing.Color.Black
        Me.btnRescontoPeriodico.TextShadowShow = False
        '
        'btnResocontoAnnuale
        '
        Me.btnResocontoAnnuale.BackColor = System.Drawing.Color.Transparent
        Me.btnResocontoAnnuale.BorderColor = System.Drawing.Color.Silver
        Me.btnResocontoAnnuale.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnResocontoAnnuale.Corners.All = CType(3, UInteger)
        Me.btnResocontoAnnuale.Corners.LowerLeft = CType(3, UInteger)
        Me.btnResocontoAnnuale.Corners.LowerRight = CType(3, UInteger)
        Me.btnResocontoAnnuale.Corners.UpperLeft = CType(3, UInteger)
        Me.btnResocontoAnnuale.Corners.UpperRight = CType(3, UInteger)
        Me.btnResocontoAnnuale.DesignerSelected = False
        Me.btnResocontoAnnuale.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnResocontoAnnuale.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResocontoAnnuale.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResocontoAnnuale.ImageIndex = 0
        Me.btnResocontoAnnuale.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnResocontoAnnuale.Location = New System.Drawing.Point(174, 20)
        Me.btnResocontoAnnuale.Name = "btnResocontoAnnuale"
        Me.btnResocontoAnnuale.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnResocontoAnnuale.SideImage = CType(resources.GetObject("btnResocontoAnnuale.SideImage"), System.Drawing.Image)
        Me.btnResocontoAnnuale.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnResocontoAnnuale.Size = New System.Drawing.Size(166, 50)
        Me.btnResocontoAnnuale.TabIndex = 43
        Me.btnResocontoAnnuale.Text = "Risconto Annuale"
        Me.btnResocontoAnnuale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResocontoAnnuale.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnResocontoAnnuale.TextShadow = System.Drawing.Color.Black
        Me.btnResocontoAnnuale.TextShadowShow = False
        '
        'btnVersamentiIVA
        '
        Me.btnVersamentiIVA.BackColor = System.Drawing.Color.Transparent
        Me.btnVersamentiIVA.BorderColor = System.Drawing.Color.Silver
        Me.btnVersamentiIVA.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnVersamentiIVA.Corners.All = CType(3, UInteger)
        Me.btnVersamentiIVA.Corners.LowerLeft = CType(3, UInteger)
        Me.btnVersamentiIVA.Corners.LowerRight = CType(3, UInteger)
        Me.btnVersamentiIVA.Corners.UpperLeft = CType(3, UInteger)
        Me.btnVersamentiIVA.Corners.UpperRight = CType(3, UInteger)
        Me.btnVersamentiIVA.DesignerSelected = False
        Me.btnVersamentiIVA.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnVersamentiIVA.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVersamentiIVA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVersamentiIVA.ImageIndex = 0
        Me.btnVersamentiIVA.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnVersamentiIVA.Location = New System.Drawing.Point(16, 80)
        Me.btnVersamentiIVA.Name = "btnVersamentiIVA"
        Me.btnVersamentiIVA.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnVersamentiIVA.SideImage = CType(resources.GetObject("btnVersamentiIVA.SideImage"), System.Drawing.Image)
        Me.btnVersamentiIVA.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnVersamentiIVA.Size = New System.Drawing.Size(144, 50)
        Me.btnVersamentiIVA.TabIndex = 45
        Me.btnVersamentiIVA.Text = "Versamenti IVA"
        Me.btnVersamentiIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVersamentiIVA.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnVersamentiIVA.TextShadow = System.Drawing.Color.Black
        Me.btnVersamentiIVA.TextShadowShow = False
        '
        'cmdRiepilogoIVA
        '
        Me.cmdRiepilogoIVA.BackColor = System.Drawing.Color.Transparent
        Me.cmdRiepilogoIVA.BorderColor = System.Drawing.Color.Silver
        Me.cmdRiepilogoIVA.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.cmdRiepilogoIVA.Corners.All = CType(3, UInteger)
        Me.cmdRiepilogoIVA.Corners.LowerLeft = CType(3, UInteger)
        Me.cmdRiepilogoIVA.Corners.LowerRight = CType(3, UInteger)
        Me.cmdRiepilogoIVA.Corners.UpperLeft = CType(3, UInteger)
        Me.cmdRiepilogoIVA.Corners.UpperRight = CType(3, UInteger)
        Me.cmdRiepilogoIVA.DesignerSelected = False
        Me.cmdRiepilogoIVA.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdRiepilogoIVA.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRiepilogoIVA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRiepilogoIVA.ImageIndex = 0
        Me.cmdRiepilogoIVA.ImageSize = New System.Drawing.Size(48, 32)
        Me.cmdRiepilogoIVA.Location = New System.Drawing.Point(16, 139)
        Me.cmdRiepilogoIVA.Name = "cmdRiepilogoIVA"
        Me.cmdRiepilogoIVA.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.cmdRiepilogoIVA.SideImage = CType(resources.GetObject("cmdRiepilogoIVA.SideImage"), System.Drawing.Image)
        Me.cmdRiepilogoIVA.SideImageSize = New System.Drawing.Size(40, 32)
        Me.cmdRiepilogoIVA.Size = New System.Drawing.Size(144, 50)
        Me.cmdRiepilogoIVA.TabIndex = 44
        Me.cmdRiepilogoIVA.Text = "Riepilogo IVA"
        Me.cmdRiepilogoIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRiepilogoIVA.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.cmdRiepilogoIVA.TextShadow = System.Drawing.Color.Black
        Me.cmdRiepilogoIVA.TextShadowShow = False
        '
        'btnLibroInventari
        '
        Me.btnLibroInventari.BorderColor = System.Drawing.Color.Silver
        Me.btnLibroInventari.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnLibroInventari.Corners.All = CType(3, UInteger)
        Me.btnLibroInventari.Corners.LowerLeft = CType(3, UInteger)
        Me.btnLibroInventari.Corners.LowerRight = CType(3, UInteger)
        Me.btnLibroInventari.Corners.UpperLeft = CType(3, UInteger)
        Me.btnLibroInventari.Corners.UpperRight = CType(3, UInteger)
        Me.btnLibroInventari.DesignerSelected = False
        Me.btnLibroInventari.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnLibroInventari.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLibroInventari.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLibroInventari.ImageIndex = 0
        Me.btnLibroInventari.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnLibroInventari.Location = New System.Drawing.Point(16, 78)
        Me.btnLibroInventari.Name = "btnLibroInventari"
        Me.btnLibroInventari.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnLibroInventari.SideImage = CType(resources.GetObject("btnLibroInventari.SideImage"), System.Drawing.Image)
        Me.btnLibroInventari.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnLibroInventari.Size = New System.Drawing.Size(144, 50)
        Me.btnLibroInventari.TabIndex = 44
        Me.btnLibroInventari.Text = "Lib. Inventario"
        Me.btnLibroInventari.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLibroInventari.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnLibroInventari.TextShadow = System.Drawing.Color.Black
        Me.btnLibroInventari.TextShadowShow = False
        '
        'btnLibroGiornale
        '
        Me.btnLibroGiornale.BorderColor = System.Drawing.Color.Silver
        Me.btnLibroGiornale.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnLibroGiornale.Corners.All = CType(3, UInteger)
        Me.btnLibroGiornale.Corners.LowerLeft = CType(3, UInteger)
        Me.btnLibroGiornale.Corners.LowerRight = CType(3, UInteger)
        Me.btnLibroGiornale.Corners.UpperLeft = CType(3, UInteger)
        Me.btnLibroGiornale.Corners.UpperRight = CType(3, UInteger)
        Me.btnLibroGiornale.DesignerSelected = False
        Me.btnLibroGiornale.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnLibroGiornale.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLibroGiornale.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLibroGiornale.ImageIndex = 0
        Me.btnLibroGiornale.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnLibroGiornale.Location = New System.Drawing.Point(16, 20)
        Me.btnLibroGiornale.Name = "btnLibroGiornale"
        Me.btnLibroGiornale.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnLibroGiornale.SideImage = CType(resources.GetObject("btnLibroGiornale.SideImage"), System.Drawing.Image)
        Me.btnLibroGiornale.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnLibroGiornale.Size = New System.Drawing.Size(144, 50)
        Me.btnLibroGiornale.TabIndex = 42
        Me.btnLibroGiornale.Text = "Lib. Giornale"
        Me.btnLibroGiornale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLibroGiornale.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnLibroGiornale.TextShadow = System.Drawing.Color.Black
        Me.btnLibroGiornale.TextShadowShow = False
        '
        'btnLibroMastro
        '
        Me.btnLibroMastro.BorderColor = System.Drawing.Color.Silver
        Me.btnLibroMastro.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnLibroMastro.Corners.All = CType(3, UInteger)
        Me.btnLibroMastro.Corners.LowerLeft = CType(3, UInteger)
        Me.btnLibroMastro.Corners.LowerRight = CType(3, UInteger)
        Me.btnLibroMastro.Corners.UpperLeft = CType(3, UInteger)
        Me.btnLibroMastro.Corners.UpperRight = CType(3, UInteger)
        Me.btnLibroMastro.DesignerSelected = False
        Me.btnLibroMastro.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnLibroMastro.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLibroMastro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLibroMastro.ImageIndex = 0
        Me.btnLibroMastro.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnLibroMastro.Location = New System.Drawing.Point(176, 20)
        Me.btnLibroMastro.Name = "btnLibroMastro"
        Me.btnLibroMastro.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnLibroMastro.SideImage = CType(resources.GetObject("btnLibroMastro.SideImage"), System.Drawing.Image)
        Me.btnLibroMastro.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnLibroMastro.Size = New System.Drawing.Size(164, 50)
        Me.btnLibroMastro.TabIndex = 43
        Me.btnLibroMastro.Text = "Lib. Mastro"
        Me.btnLibroMastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLibroMastro.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnLibroMastro.TextShadow = System.Drawing.Color.Black
        Me.btnLibroMastro.TextShadowShow = False
        '
        'cmdFattureIncPgPendenti
        '
        Me.cmdFattureIncPgPendenti.BorderColor = System.Drawing.Color.Silver
        Me.cmdFattureIncPgPendenti.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.cmdFattureIncPgPendenti.Corners.All = CType(3, UInteger)
        Me.cmdFattureIncPgPendenti.Corners.LowerLeft = CType(3, UInteger)
        Me.cmdFattureIncPgPendenti.Corners.LowerRight = CType(3, UInteger)
        Me.cmdFattureIncPgPendenti.Corners.UpperLeft = CType(3, UInteger)
        Me.cmdFattureIncPgPendenti.Corners.UpperRight = CType(3, UInteger)
        Me.cmdFattureIncPgPendenti.DesignerSelected = False
        Me.cmdFattureIncPgPendenti.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdFattureIncPgPendenti.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFattureIncPgPendenti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFattureIncPgPendenti.ImageIndex = 0
        Me.cmdFattureIncPgPendenti.ImageSize = New System.Drawing.Size(48, 32)
        Me.cmdFattureIncPgPendenti.Location = New System.Drawing.Point(419, 20)
        Me.cmdFattureIncPgPendenti.Name = "cmdFattureIncPgPendenti"
        Me.cmdFattureIncPgPendenti.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.cmdFattureIncPgPendenti.SideImage = CType(resources.GetObject("cmdFattureIncPgPendenti.SideImage"), System.Drawing.Image)
        Me.cmdFattureIncPgPendenti.SideImageSize = New System.Drawing.Size(40, 32)
        Me.cmdFattureIncPgPendenti.Size = New System.Drawing.Size(167, 50)
        Me.cmdFattureIncPgPendenti.TabIndex = 61
        Me.cmdFattureIncPgPendenti.Text = "Fatture Ricev.da Pagare"
        Me.cmdFattureIncPgPendenti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFattureIncPgPendenti.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.cmdFattureIncPgPendenti.TextShadow = System.Drawing.Color.Black
        Me.cmdFattureIncPgPendenti.TextShadowShow = False
        '
        'btnCronRegIncPag
        '
        Me.btnCronRegIncPag.BorderColor = System.Drawing.Color.Silver
        Me.btnCronRegIncPag.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnCronRegIncPag.Corners.All = CType(3, UInteger)
        Me.btnCronRegIncPag.Corners.LowerLeft = CType(3, UInteger)
        Me.btnCronRegIncPag.Corners.LowerRight = CType(3, UInteger)
        Me.btnCronRegIncPag.Corners.UpperLeft = CType(3, UInteger)
        Me.btnCronRegIncPag.Corners.UpperRight = CType(3, UInteger)
        Me.btnCronRegIncPag.DesignerSelected = False
        Me.btnCronRegIncPag.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnCronRegIncPag.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCronRegIncPag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCronRegIncPag.ImageIndex = 0
        Me.btnCronRegIncPag.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnCronRegIncPag.Location = New System.Drawing.Point(419, 78)
        Me.btnCronRegIncPag.Name = "btnCronRegIncPag"
        Me.btnCronRegIncPag.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnCronRegIncPag.SideImage = CType(resources.GetObject("btnCronRegIncPag.SideImage"), System.Drawing.Image)
        Me.btnCronRegIncPag.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnCronRegIncPag.Size = New System.Drawing.Size(167, 50)
        Me.btnCronRegIncPag.TabIndex = 60
        Me.btnCronRegIncPag.Text = "Conciliazione Fatture"
        Me.btnCronRegIncPag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCronRegIncPag.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnCronRegIncPag.TextShadow = System.Drawing.Color.Black
        Me.btnCronRegIncPag.TextShadowShow = False
        '
        'cmdLibroCespiti
        '
        Me.cmdLibroCespiti.BorderColor = System.Drawing.Color.Silver
        Me.cmdLibroCespiti.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.cmdLibroCespiti.Corners.All = CType(3, UInteger)
        Me.cmdLibroCespiti.Corners.LowerLeft = CType(3, UInteger)
        Me.cmdLibroCespiti.Corners.LowerRight = CType(3, UInteger)
        Me.cmdLibroCespiti.Corners.UpperLeft = CType(3, UInteger)
        Me.cmdLibroCespiti.Corners.UpperRight = CType(3, UInteger)
        Me.cmdLibroCespiti.DesignerSelected = False
        Me.cmdLibroCespiti.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdLibroCespiti.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLibroCespiti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdLibroCespiti.ImageIndex = 0
        Me.cmdLibroCespiti.ImageSize = New System.Drawing.Size(48, 32)
        Me.cmdLibroCespiti.Location = New System.Drawing.Point(176, 78)
        Me.cmdLibroCespiti.Name = "cmdLibroCespiti"
        Me.cmdLibroCespiti.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.cmdLibroCespiti.SideImage = CType(resources.GetObject("cmdLibroCespiti.SideImage"), System.Drawing.Image)
        Me.cmdLibroCespiti.SideImageSize = New System.Drawing.Size(40, 32)
        Me.cmdLibroCespiti.Size = New System.Drawing.Size(164, 50)
        Me.cmdLibroCespiti.TabIndex = 45
        Me.cmdLibroCespiti.Text = "Libro Cespiti"
        Me.cmdLibroCespiti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdLibroCespiti.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.cmdLibroCespiti.TextShadow = System.Drawing.Color.Black
        Me.cmdLibroCespiti.TextShadowShow = False
        '
        'btnRegVendite1
        '
        Me.btnRegVendite1.BorderColor = System.Drawing.Color.Silver
        Me.btnRegVendite1.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRegVendite1.Corners.All = CType(3, UInteger)
        Me.btnRegVendite1.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRegVendite1.Corners.LowerRight = CType(3, UInteger)
        Me.btnRegVendite1.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRegVendite1.Corners.UpperRight = CType(3, UInteger)
        Me.btnRegVendite1.DesignerSelected = False
        Me.btnRegVendite1.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegVendite1.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegVendite1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegVendite1.ImageIndex = 0
        Me.btnRegVendite1.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRegVendite1.Location = New System.Drawing.Point(16, 20)
        Me.btnRegVendite1.Name = "btnRegVendite1"
        Me.btnRegVendite1.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRegVendite1.SideImage = CType(resources.GetObject("btnRegVendite1.SideImage"), System.Drawing.Image)
        Me.btnRegVendite1.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRegVendite1.Size = New System.Drawing.Size(144, 50)
        Me.btnRegVendite1.TabIndex = 42
        Me.btnRegVendite1.Text = "Reg.Vendite"
        Me.btnRegVendite1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegVendite1.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRegVendite1.TextShadow = System.Drawing.Color.Black
        Me.btnRegVendite1.TextShadowShow = False
        '
        'btnRegAcquisti
        '
        Me.btnRegAcquisti.BorderColor = System.Drawing.Color.Silver
        Me.btnRegAcquisti.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRegAcquisti.Corners.All = CType(3, UInteger)
        Me.btnRegAcquisti.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRegAcquisti.Corners.LowerRight = CType(3, UInteger)
        Me.btnRegAcquisti.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRegAcquisti.Corners.UpperRight = CType(3, UInteger)
        Me.btnRegAcquisti.DesignerSelected = False
        Me.btnRegAcquisti.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegAcquisti.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegAcquisti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegAcquisti.ImageIndex = 0
        Me.btnRegAcquisti.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRegAcquisti.Location = New System.Drawing.Point(176, 20)
        Me.btnRegAcquisti.Name = "btnRegAcquisti"
        Me.btnRegAcquisti.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRegAcquisti.SideImage = CType(resources.GetObject("btnRegAcquisti.SideImage"), System.Drawing.Image)
        Me.btnRegAcquisti.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRegAcquisti.Size = New System.Drawing.Size(164, 50)
        Me.btnRegAcquisti.TabIndex = 57
        Me.btnRegAcquisti.Text = "Reg.Acquisti Prev."
        Me.btnRegAcquisti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegAcquisti.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRegAcquisti.TextShadow = System.Drawing.Color.Black
        Me.btnRegAcquisti.TextShadowShow = False
        '
        'btnRegCorrispettivi
        '
        Me.btnRegCorrispettivi.BorderColor = System.Drawing.Color.Silver
        Me.btnRegCorrispettivi.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRegCorrispettivi.Corners.All = CType(3, UInteger)
        Me.btnRegCorrispettivi.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRegCorrispettivi.Corners.LowerRight = CType(3, UInteger)
        Me.btnRegCorrispettivi.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRegCorrispettivi.Corners.UpperRight = CType(3, UInteger)
        Me.btnRegCorrispettivi.DesignerSelected = False
        Me.btnRegCorrispettivi.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegCorrispettivi.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegCorrispettivi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegCorrispettivi.ImageIndex = 0
        Me.btnRegCorrispettivi.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRegCorrispettivi.Location = New System.Drawing.Point(16, 79)
        Me.btnRegCorrispettivi.Name = "btnRegCorrispettivi"
        Me.btnRegCorrispettivi.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRegCorrispettivi.SideImage = CType(resources.GetObject("btnRegCorrispettivi.SideImage"), System.Drawing.Image)
        Me.btnRegCorrispettivi.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRegCorrispettivi.Size = New System.Drawing.Size(144, 50)
        Me.btnRegCorrispettivi.TabIndex = 61
        Me.btnRegCorrispettivi.Text = "Reg.Corrispettivi"
        Me.btnRegCorrispettivi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegCorrispettivi.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRegCorrispettivi.TextShadow = System.Drawing.Color.Black
        Me.btnRegCorrispettivi.TextShadowShow = False
        '
        'btnRegIvaDifferita
        '
        Me.btnRegIvaDifferita.BorderColor = System.Drawing.Color.Silver
        Me.btnRegIvaDifferita.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRegIvaDifferita.Corners.All = CType(3, UInteger)
        Me.btnRegIvaDifferita.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRegIvaDifferita.Corners.LowerRight = CType(3, UInteger)
        Me.btnRegIvaDifferita.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRegIvaDifferita.Corners.UpperRight = CType(3, UInteger)
        Me.btnRegIvaDifferita.DesignerSelected = False
        Me.btnRegIvaDifferita.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegIvaDifferita.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegIvaDifferita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegIvaDifferita.ImageIndex = 0
        Me.btnRegIvaDifferita.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRegIvaDifferita.Location = New System.Drawing.Point(176, 79)
        Me.btnRegIvaDifferita.Name = "btnRegIvaDifferita"
        Me.btnRegIvaDifferita.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRegIvaDifferita.SideImage = CType(resources.GetObject("btnRegIvaDifferita.SideImage"), System.Drawing.Image)
        Me.btnRegIvaDifferita.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRegIvaDifferita.Size = New System.Drawing.Size(164, 50)
        Me.btnRegIvaDifferita.TabIndex = 59
        Me.btnRegIvaDifferita.Text = "Reg.IVA Differita"
        Me.btnRegIvaDifferita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegIvaDifferita.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRegIvaDifferita.TextShadow = System.Drawing.Color.Black
        Me.btnRegIvaDifferita.TextShadowShow = False
        '
        'btnEsterometro
        '
        Me.btnEsterometro.BackColor = System.Drawing.Color.Transparent
        Me.btnEsterometro.BorderColor = System.Drawing.Color.Silver
        Me.btnEsterometro.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnEsterometro.Corners.All = CType(3, UInteger)
        Me.btnEsterometro.Corners.LowerLeft = CType(3, UInteger)
        Me.btnEsterometro.Corners.LowerRight = CType(3, UInteger)
        Me.btnEsterometro.Corners.UpperLeft = CType(3, UInteger)
        Me.btnEsterometro.Corners.UpperRight = CType(3, UInteger)
        Me.btnEsterometro.DesignerSelected = False
        Me.btnEsterometro.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnEsterometro.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEsterometro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEsterometro.ImageIndex = 0
        Me.btnEsterometro.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnEsterometro.Location = New System.Drawing.Point(18, 80)
        Me.btnEsterometro.Name = "btnEsterometro"
        Me.btnEsterometro.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnEsterometro.SideImage = CType(resources.GetObject("btnEsterometro.SideImage"), System.Drawing.Image)
        Me.btnEsterometro.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnEsterometro.Size = New System.Drawing.Size(142, 50)
        Me.btnEsterometro.TabIndex = 44
        Me.btnEsterometro.Text = "Esterometro"
        Me.btnEsterometro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEsterometro.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnEsterometro.TextShadow = System.Drawing.Color.Black
        Me.btnEsterometro.TextShadowShow = False
        '
        'btnF24
        '
        Me.btnF24.BackColor = System.Drawing.Color.Transparent
        Me.btnF24.BorderColor = System.Drawing.Color.Silver
        Me.btnF24.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnF24.Corners.All = CType(3, UInteger)
        Me.btnF24.Corners.LowerLeft = CType(3, UInteger)
        Me.btnF24.Corners.LowerRight = CType(3, UInteger)
        Me.btnF24.Corners.UpperLeft = CType(3, UInteger)
        Me.btnF24.Corners.UpperRight = CType(3, UInteger)
        Me.btnF24.DesignerSelected = False
        Me.btnF24.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnF24.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF24.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF24.ImageIndex = 0
        Me.btnF24.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnF24.Location = New System.Drawing.Point(176, 80)
        Me.btnF24.Name = "btnF24"
        Me.btnF24.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnF24.SideImage = CType(resources.GetObject("btnF24.SideImage"), System.Drawing.Image)
        Me.btnF24.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnF24.Size = New System.Drawing.Size(164, 50)
        Me.btnF24.TabIndex = 42
        Me.btnF24.Text = "F24"
        Me.btnF24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF24.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnF24.TextShadow = System.Drawing.Color.Black
        Me.btnF24.TextShadowShow = False
        '
        'btnInversioneContabile
        '
        Me.btnInversioneContabile.BackColor = System.Drawing.Color.Transparent
        Me.btnInversioneContabile.BorderColor = System.Drawing.Color.Silver
        Me.btnInversioneContabile.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnInversioneContabile.Corners.All = CType(3, UInteger)
        Me.btnInversioneContabile.Corners.LowerLeft = CType(3, UInteger)
        Me.btnInversioneContabile.Corners.LowerRight = CType(3, UInteger)
        Me.btnInversioneContabile.Corners.UpperLeft = CType(3, UInteger)
        Me.btnInversioneContabile.Corners.UpperRight = CType(3, UInteger)
        Me.btnInversioneContabile.DesignerSelected = True
        Me.btnInversioneContabile.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnInversioneContabile.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 8.0!)
        Me.btnInversioneContabile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInversioneContabile.ImageIndex = 0
        Me.btnInversioneContabile.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnInversioneContabile.Location = New System.Drawing.Point(18, 20)
        Me.btnInversioneContabile.Name = "btnInversioneContabile"
        Me.btnInversioneContabile.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnInversioneContabile.SideImage = CType(resources.GetObject("btnInversioneContabile.SideImage"), System.Drawing.Image)
        Me.btnInversioneContabile.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnInversioneContabile.Size = New System.Drawing.Size(142, 50)
        Me.btnInversioneContabile.TabIndex = 43
        Me.btnInversioneContabile.Text = "Inversione Contabile"
        Me.btnInversioneContabile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInversioneContabile.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnInversioneContabile.TextShadow = System.Drawing.Color.Black
        Me.btnInversioneContabile.TextShadowShow = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(700, 640)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(300, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 46
        Me.PictureBox1.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox6.Controls.Add(Me.btnEsterometro)
        Me.GroupBox6.Controls.Add(Me.btnInversioneContabile)
        Me.GroupBox6.Controls.Add(Me.btnF24)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox6.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox6.Location = New System.Drawing.Point(422, 175)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(353, 142)
        Me.GroupBox6.TabIndex = 52
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "ALTRE OPERAZIONI"
        '
        'GB_REGIVAORD
        '
        Me.GB_REGIVAORD.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GB_REGIVAORD.Controls.Add(Me.btnAnnotazioni)
        Me.GB_REGIVAORD.Controls.Add(Me.btnRegCorrispettivi)
        Me.GB_REGIVAORD.Controls.Add(Me.btnRegVendite1)
        Me.GB_REGIVAORD.Controls.Add(Me.btnRegIvaDifferita)
        Me.GB_REGIVAORD.Controls.Add(Me.btnRegAcquisti)
        Me.GB_REGIVAORD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GB_REGIVAORD.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_REGIVAORD.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GB_REGIVAORD.Location = New System.Drawing.Point(21, 406)
        Me.GB_REGIVAORD.Name = "GB_REGIVAORD"
        Me.GB_REGIVAORD.Size = New System.Drawing.Size(536, 142)
        Me.GB_REGIVAORD.TabIndex = 53
        Me.GB_REGIVAORD.TabStop = False
        Me.GB_REGIVAORD.Text = "REGISTRI IVA ORDINARIA"
        '
        'btnAnnotazioni
        '
        Me.btnAnnotazioni.BorderColor = System.Drawing.Color.Silver
        Me.btnAnnotazioni.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnAnnotazioni.Corners.All = CType(3, UInteger)
        Me.btnAnnotazioni.Corners.LowerLeft = CType(3, UInteger)
        Me.btnAnnotazioni.Corners.LowerRight = CType(3, UInteger)
        Me.btnAnnotazioni.Corners.UpperLeft = CType(3, UInteger)
        Me.btnAnnotazioni.Corners.UpperRight = CType(3, UInteger)
        Me.btnAnnotazioni.DesignerSelected = False
        Me.btnAnnotazioni.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnAnnotazioni.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnotazioni.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnotazioni.ImageIndex = 0
        Me.btnAnnotazioni.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnAnnotazioni.Location = New System.Drawing.Point(357, 21)
        Me.btnAnnotazioni.Name = "btnAnnotazioni"
        Me.btnAnnotazioni.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnAnnotazioni.SideImage = CType(resources.GetObject("btnAnnotazioni.SideImage"), System.Drawing.Image)
        Me.btnAnnotazioni.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnAnnotazioni.Size = New System.Drawing.Size(164, 50)
        Me.btnAnnotazioni.TabIndex = 62
        Me.btnAnnotazioni.Text = "Annotazioni"
        Me.btnAnnotazioni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnotazioni.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnAnnotazioni.TextShadow = System.Drawing.Color.Black
        Me.btnAnnotazioni.TextShadowShow = False
        '
        'GroupBoxIVA
        '
        Me.GroupBoxIVA.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxIVA.Controls.Add(Me.btnPlafondIVA)
        Me.GroupBoxIVA.Controls.Add(Me.btnVersamentiIVA)
        Me.GroupBoxIVA.Controls.Add(Me.btnRescontoPeriodico)
        Me.GroupBoxIVA.Controls.Add(Me.cmdRiepilogoIVA)
        Me.GroupBoxIVA.Controls.Add(Me.btnResocontoAnnuale)
        Me.GroupBoxIVA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxIVA.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBoxIVA.Location = New System.Drawing.Point(21, 175)
        Me.GroupBoxIVA.Name = "GroupBoxIVA"
        Me.GroupBoxIVA.Size = New System.Drawing.Size(354, 211)
        Me.GroupBoxIVA.TabIndex = 53
        Me.GroupBoxIVA.TabStop = False
        Me.GroupBoxIVA.Text = "IVA"
        '
        'btnPlafondIVA
        '
        Me.btnPlafondIVA.BackColor = System.Drawing.Color.Transparent
        Me.btnPlafondIVA.BorderColor = System.Drawing.Color.Silver
        Me.btnPlafondIVA.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnPlafondIVA.Corners.All = CType(3, UInteger)
        Me.btnPlafondIVA.Corners.LowerLeft = CType(3, UInteger)
        Me.btnPlafondIVA.Corners.LowerRight = CType(3, UInteger)
        Me.btnPlafondIVA.Corners.UpperLeft = CType(3, UInteger)
        Me.btnPlafondIVA.Corners.UpperRight = CType(3, UInteger)
        Me.btnPlafondIVA.DesignerSelected = False
        Me.btnPlafondIVA.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnPlafondIVA.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlafondIVA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlafondIVA.ImageIndex = 0
        Me.btnPlafondIVA.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnPlafondIVA.Location = New System.Drawing.Point(174, 80)
        Me.btnPlafondIVA.Name = "btnPlafondIVA"
        Me.btnPlafondIVA.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnPlafondIVA.SideImage = CType(resources.GetObject("btnPlafondIVA.SideImage"), System.Drawing.Image)
        Me.btnPlafondIVA.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnPlafondIVA.Size = New System.Drawing.Size(166, 50)
        Me.btnPlafondIVA.TabIndex = 46
        Me.btnPlafondIVA.Text = "Plafond IVA"
        Me.btnPlafondIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlafondIVA.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnPlafondIVA.TextShadow = System.Drawing.Color.Black
        Me.btnPlafondIVA.TextShadowShow = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.cmdLibroCespiti)
        Me.GroupBox1.Controls.Add(Me.cmdFattureIncPgPendenti)
        Me.GroupBox1.Controls.Add(Me.btnLibroInventari)
        Me.GroupBox1.Controls.Add(Me.btnCronRegIncPag)
        Me.GroupBox1.Controls.Add(Me.btnLibroGiornale)
        Me.GroupBox1.Controls.Add(Me.btnLibroMastro)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(21, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(754, 141)
        Me.GroupBox1.TabIndex = 53
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "LIBRI CONTABILI/CESPITI"
        '
        'GB_SEMPLIFICATA
        '
        Me.GB_SEMPLIFICATA.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GB_SEMPLIFICATA.Controls.Add(Me.btnRegCorrispettivi_Semp)
        Me.GB_SEMPLIFICATA.Controls.Add(Me.btnRegVendite_Semp_1)
        Me.GB_SEMPLIFICATA.Controls.Add(Me.btnRegAcquisti_Semp)
        Me.GB_SEMPLIFICATA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GB_SEMPLIFICATA.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_SEMPLIFICATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GB_SEMPLIFICATA.Location = New System.Drawing.Point(579, 406)
        Me.GB_SEMPLIFICATA.Name = "GB_SEMPLIFICATA"
        Me.GB_SEMPLIFICATA.Size = New System.Drawing.Size(350, 142)
        Me.GB_SEMPLIFICATA.TabIndex = 54
        Me.GB_SEMPLIFICATA.TabStop = False
        Me.GB_SEMPLIFICATA.Text = "REGISTRI IVA SEMPLIFICATA"
        Me.GB_SEMPLIFICATA.Visible = False
        '
        'btnRegCorrispettivi_Semp
        '
        Me.btnRegCorrispettivi_Semp.BorderColor = System.Drawing.Color.Silver
        Me.btnRegCorrispettivi_Semp.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRegCorrispettivi_Semp.Corners.All = CType(3, UInteger)
        Me.btnRegCorrispettivi_Semp.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRegCorrispettivi_Semp.Corners.LowerRight = CType(3, UInteger)
        Me.btnRegCorrispettivi_Semp.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRegCorrispettivi_Semp.Corners.UpperRight = CType(3, UInteger)
        Me.btnRegCorrispettivi_Semp.DesignerSelected = False
        Me.btnRegCorrispettivi_Semp.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegCorrispettivi_Semp.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegCorrispettivi_Semp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegCorrispettivi_Semp.ImageIndex = 0
        Me.btnRegCorrispettivi_Semp.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRegCorrispettivi_Semp.Location = New System.Drawing.Point(16, 79)
        Me.btnRegCorrispettivi_Semp.Name = "btnRegCorrispettivi_Semp"
        Me.btnRegCorrispettivi_Semp.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRegCorrispettivi_Semp.SideImage = CType(resources.GetObject("btnRegCorrispettivi_Semp.SideImage"), System.Drawing.Image)
        Me.btnRegCorrispettivi_Semp.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRegCorrispettivi_Semp.Size = New System.Drawing.Size(144, 50)
        Me.btnRegCorrispettivi_Semp.TabIndex = 61
        Me.btnRegCorrispettivi_Semp.Text = "Reg.Corrispettivi"
        Me.btnRegCorrispettivi_Semp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegCorrispettivi_Semp.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRegCorrispettivi_Semp.TextShadow = System.Drawing.Color.Black
        Me.btnRegCorrispettivi_Semp.TextShadowShow = False
        '
        'btnRegVendite_Semp_1
        '
        Me.btnRegVendite_Semp_1.BorderColor = System.Drawing.Color.Silver
        Me.btnRegVendite_Semp_1.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRegVendite_Semp_1.Corners.All = CType(3, UInteger)
        Me.btnRegVendite_Semp_1.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRegVendite_Semp_1.Corners.LowerRight = CType(3, UInteger)
        Me.btnRegVendite_Semp_1.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRegVendite_Semp_1.Corners.UpperRight = CType(3, UInteger)
        Me.btnRegVendite_Semp_1.DesignerSelected = False
        Me.btnRegVendite_Semp_1.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegVendite_Semp_1.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegVendite_Semp_1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegVendite_Semp_1.ImageIndex = 0
        Me.btnRegVendite_Semp_1.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRegVendite_Semp_1.Location = New System.Drawing.Point(16, 20)
        Me.btnRegVendite_Semp_1.Name = "btnRegVendite_Semp_1"
        Me.btnRegVendite_Semp_1.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRegVendite_Semp_1.SideImage = CType(resources.GetObject("btnRegVendite_Semp_1.SideImage"), System.Drawing.Image)
        Me.btnRegVendite_Semp_1.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRegVendite_Semp_1.Size = New System.Drawing.Size(144, 50)
        Me.btnRegVendite_Semp_1.TabIndex = 42
        Me.btnRegVendite_Semp_1.Text = "Reg.Vendite"
        Me.btnRegVendite_Semp_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegVendite_Semp_1.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRegVendite_Semp_1.TextShadow = System.Drawing.Color.Black
        Me.btnRegVendite_Semp_1.TextShadowShow = False
        '
        'btnRegAcquisti_Semp
        '
        Me.btnRegAcquisti_Semp.BorderColor = System.Drawing.Color.Silver
        Me.btnRegAcquisti_Semp.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnRegAcquisti_Semp.Corners.All = CType(3, UInteger)
        Me.btnRegAcquisti_Semp.Corners.LowerLeft = CType(3, UInteger)
        Me.btnRegAcquisti_Semp.Corners.LowerRight = CType(3, UInteger)
        Me.btnRegAcquisti_Semp.Corners.UpperLeft = CType(3, UInteger)
        Me.btnRegAcquisti_Semp.Corners.UpperRight = CType(3, UInteger)
        Me.btnRegAcquisti_Semp.DesignerSelected = False
        Me.btnRegAcquisti_Semp.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRegAcquisti_Semp.Font = New System.Drawing.Font(ChrW(77) & "oonl" & ChrW(56), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegAcquisti_Semp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegAcquisti_Semp.ImageIndex = 0
        Me.btnRegAcquisti_Semp.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRegAcquisti_Semp.Location = New System.Drawing.Point(176, 20)
        Me.btnRegAcquisti_Semp.Name = "btnRegAcquisti_Semp"
        Me.btnRegAcquisti_Semp.ShowFocus = CButtonLib.CButton.eFocus.Border
        Me.btnRegAcquisti_Semp.SideImage = CType(resources.GetObject("btnRegAcquisti_Semp.SideImage"), System.Drawing.Image)
        Me.btnRegAcquisti_Semp.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRegAcquisti_Semp.Size = New System.Drawing.Size(164, 50)
        Me.btnRegAcquisti_Semp.TabIndex = 57
        Me.btnRegAcquisti_Semp.Text = "Reg.Acquisti Prev."
        Me.btnRegAcquisti_Semp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegAcquisti_Semp.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRegAcquisti_Semp.TextShadow = System.Drawing.Color.Black
        Me.btnRegAcquisti_Semp.TextShadowShow = False
        '
        'frm_MenuIVA
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.GB_SEMPLIFICATA)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GB_REGIVAORD)
        Me.Controls.Add(Me.GroupBoxIVA)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_MenuIVA"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Menu"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GB_REGIVAORD.ResumeLayout(False)
        Me.GroupBoxIVA.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GB_SEMPLIFICATA.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
