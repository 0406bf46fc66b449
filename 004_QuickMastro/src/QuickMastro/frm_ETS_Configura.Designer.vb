' A plain InitializeComponent for this form, whose designer was lost: it creates the controls the code
' declares (frm_ETS_CONFIGURA.vb) and puts each on the page its use shows, stacked top to bottom, and
' joins the handlers of frm_ETS_Configura.2/.3 to the controls they serve.
Namespace QuickMastro
Partial Class frm_ETS_Configura
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        TabControlMenu = New TabControl()
        TabPage1 = New TabPage()
        Label21 = New Label()
        txtIniAnno = New mrTextbox.mrTextbox()
        Label22 = New Label()
        txtFineAnno = New mrTextbox.mrTextbox()
        NumUD2 = New NumericUpDown()
        Label24 = New Label()
        NumUD1 = New NumericUpDown()
        Label23 = New Label()
        Label1 = New Label()
        txtIniTessere = New mrTextbox.mrTextbox()
        btnSalva = New CButtonLib.CButton()
        TabPage2 = New TabPage()
        Label3 = New Label()
        gridListaAbbonamenti = New UC_FLEXGRID.UC_DataGridView()
        TabPage3 = New TabPage()
        Label4 = New Label()
        gridIstruttori = New UC_FLEXGRID.UC_DataGridView()
        TabPage4 = New TabPage()
        Label7 = New Label()
        gridAltri = New UC_FLEXGRID.UC_DataGridView()
        Label6 = New Label()
        gridSponsor = New UC_FLEXGRID.UC_DataGridView()
        Label2 = New Label()
        gridProfessioni = New UC_FLEXGRID.UC_DataGridView()
        PB_Delete = New PictureBox()
        Label9 = New Label()
        gridModPagamento = New UC_FLEXGRID.UC_DataGridView()
        Label10 = New Label()
        TabPageConfigEmail = New TabPage()
        GB_EMAIL_SETTINGS = New GroupBox()
        chkRicevuta = New CheckBox()
        chkSmtpSSL = New CheckBox()
        Label18 = New Label()
        txtPassWordEmail = New mrTextbox.mrTextbox()
        Label17 = New Label()
        txtLoginEmail = New mrTextbox.mrTextbox()
        Label16 = New Label()
        txtPortaSMTP = New mrTextbox.mrTextbox()
        Label15 = New Label()
        txtSMTPSVR = New mrTextbox.mrTextbox()
        Label14 = New Label()
        txtEmailMittente = New mrTextbox.mrTextbox()
        GB_EMAIL_SCADE = New GroupBox()
        Label11 = New Label()
        Label26 = New Label()
        Label25 = New Label()
        Label20 = New Label()
        Label19 = New Label()
        GiorniScadenzeNUD = New NumericUpDown()
        Label27 = New Label()
        tabEmailPred = New TabControl()
        TabPage6 = New TabPage()
        gridEmail_1 = New UC_FLEXGRID.UC_DataGridView()
        Label13 = New Label()
        Label12 = New Label()
        txtOggEmail_1 = New mrTextbox.mrTextbox()
        TabPage7 = New TabPage()
        TabPage8 = New TabPage()
        TabPage9 = New TabPage()
        TabPage10 = New TabPage()
        gridEmail_2 = New UC_FLEXGRID.UC_DataGridView()
        Label28 = New Label()
        Label29 = New Label()
        txtOggEmail_2 = New mrTextbox.mrTextbox()
        gridEmail_3 = New UC_FLEXGRID.UC_DataGridView()
        Label30 = New Label()
        Label31 = New Label()
        txtOggEmail_3 = New mrTextbox.mrTextbox()
        gridEmail_4 = New UC_FLEXGRID.UC_DataGridView()
        Label32 = New Label()
        Label33 = New Label()
        txtOggEmail_4 = New mrTextbox.mrTextbox()
        gridEmail_5 = New UC_FLEXGRID.UC_DataGridView()
        Label34 = New Label()
        Label35 = New Label()
        txtOggEmail_5 = New mrTextbox.mrTextbox()
        Label37 = New Label()
        Label36 = New Label()
        txtDurataIscrizioneSoci = New mrTextbox.mrTextbox()
        Label38 = New Label()
        txtDurataIscrizioneTesserati = New mrTextbox.mrTextbox()
        GroupBox1 = New GroupBox()
        RB_ASD = New RadioButton()
        rb_ODV = New RadioButton()
        GroupBox3 = New GroupBox()
        GroupBox2 = New GroupBox()
        TabPageSociTes = New TabPage()
        Label8 = New Label()
        gridTesserati = New UC_FLEXGRID.UC_DataGridView()
        Label5 = New Label()
        gridSoci = New UC_FLEXGRID.UC_DataGridView()
        Label39 = New Label()
        GroupBox4 = New GroupBox()
        txtSerialeRic = New mrTextbox.mrTextbox()
        Label42 = New Label()
        Label43 = New Label()
        txtIniRicevute = New mrTextbox.mrTextbox()
        Label45 = New Label()
        Label40 = New Label()
        TabPage5 = New TabPage()
        txtHeadRicevuta4 = New mrTextbox.mrTextbox()
        txtHeadRicevuta3 = New mrTextbox.mrTextbox()
        txtHeadRicevuta2 = New mrTextbox.mrTextbox()
        Label41 = New Label()
        txtHeadRicevuta1 = New mrTextbox.mrTextbox()
        Label44 = New Label()
        gridCariche = New UC_FLEXGRID.UC_DataGridView()
        RB_APS = New RadioButton()
        txtCodIdUnivocoASD = New mrTextbox.mrTextbox()
        Label46 = New Label()
        RB_ONG = New RadioButton()
        Label47 = New Label()
        dgModelloRic = New UC_FLEXGRID.UC_DataGridView()
        cmdResetModRic = New CButtonLib.CButton()
        txtModRicSel = New mrTextbox.mrTextbox()
        btnSelImgModRic = New CButtonLib.CButton()
        btnExit = New CButtonLib.CButton()
        Dim stack = Sub(host As Control, items As Control())
                        Dim y As Integer = 20
                        For Each item In items
                            If TypeOf item Is TabPage Then
                                host.Controls.Add(item) : Continue For
                            End If
                            Dim tall As Boolean = TypeOf item Is DataGridView OrElse TypeOf item Is GroupBox OrElse TypeOf item Is TabControl
                            item.SetBounds(8, y, If(tall, 940, 300), If(tall, If(TypeOf item Is GroupBox, 200, 160), 22))
                            y += item.Height + 4
                            host.Controls.Add(item)
                        Next
                    End Sub
        stack(TabControlMenu, {TabPage1, TabPage2, TabPage3, TabPage4, TabPageConfigEmail, TabPageSociTes, TabPage5})
        stack(TabPage1, {Label21, txtIniAnno, Label22, txtFineAnno, NumUD2, Label24, NumUD1, Label23, Label1, txtIniTessere, Label37, Label36, txtDurataIscrizioneSoci, Label38, txtDurataIscrizioneTesserati, GroupBox1, GroupBox4, txtCodIdUnivocoASD, Label46})
        stack(TabPage2, {Label3, gridListaAbbonamenti, Label9, gridModPagamento, Label10})
        stack(TabPage3, {Label4, gridIstruttori, Label2, gridProfessioni, Label44, gridCariche})
        stack(TabPage4, {Label7, gridAltri, Label6, gridSponsor})
        stack(TabPageConfigEmail, {GB_EMAIL_SETTINGS, GB_EMAIL_SCADE})
        stack(GB_EMAIL_SETTINGS, {chkRicevuta, chkSmtpSSL, Label18, txtPassWordEmail, Label17, txtLoginEmail, Label16, txtPortaSMTP, Label15, txtSMTPSVR, Label14, txtEmailMittente})
        stack(GB_EMAIL_SCADE, {Label11, Label26, Label25, Label20, Label19, GiorniScadenzeNUD, Label27, tabEmailPred})
        stack(tabEmailPred, {TabPage6, TabPage7, TabPage8, TabPage9, TabPage10})
        stack(TabPage6, {gridEmail_1, Label13, Label12, txtOggEmail_1})
        stack(TabPage7, {gridEmail_2, Label28, Label29, txtOggEmail_2})
        stack(TabPage8, {gridEmail_3, Label30, Label31, txtOggEmail_3})
        stack(TabPage9, {gridEmail_4, Label32, Label33, txtOggEmail_4})
        stack(TabPage10, {gridEmail_5, Label34, Label35, txtOggEmail_5})
        stack(GroupBox1, {RB_ASD, rb_ODV, RB_APS, RB_ONG})
        stack(TabPage5, {GroupBox3, GroupBox2})
        stack(TabPageSociTes, {Label8, gridTesserati, Label5, gridSoci, Label39})
        stack(GroupBox4, {txtSerialeRic, Label42, Label43, txtIniRicevute, Label45, Label40})
        stack(GroupBox2, {txtHeadRicevuta4, txtHeadRicevuta3, txtHeadRicevuta2, Label41, txtHeadRicevuta1})
        stack(GroupBox3, {Label47, dgModelloRic, cmdResetModRic, txtModRicSel, btnSelImgModRic})
        stack(Me, {TabControlMenu, btnSalva, PB_Delete, btnExit})
        TabControlMenu.SetBounds(0, 0, 980, 560)
        btnSalva.Text = "Salva" : btnSalva.SetBounds(700, 566, 120, 28)
        btnExit.Text = "Esci" : btnExit.SetBounds(830, 566, 120, 28)
        PB_Delete.Visible = False
        ClientSize = New Size(980, 600)
        KeyPreview = True
        Name = "frm_ETS_Configura"
        AddHandler btnSalva.MouseClick, AddressOf OnSaveClicked
        AddHandler btnExit.MouseClick, AddressOf CloseFormClick
        AddHandler btnSelImgModRic.MouseClick, AddressOf BrowseFileClick
        AddHandler Me.KeyPress, AddressOf CloseOnEscapeKey
        AddHandler gridListaAbbonamenti.CellClick, AddressOf OnSubscriptionCellClick
        AddHandler gridListaAbbonamenti.CellBeginEdit, AddressOf OnSubscriptionCellBeginEdit
        AddHandler gridListaAbbonamenti.CellEndEdit, AddressOf OnSubscriptionCellEdited
        AddHandler gridListaAbbonamenti.CellValidated, AddressOf OnSubscriptionCellValidated
        AddHandler gridListaAbbonamenti.CellFormatting, AddressOf OnDateCellFormatting
        AddHandler gridProfessioni.CellClick, AddressOf OnProfessionCellClick
        AddHandler gridProfessioni.CellBeginEdit, AddressOf OnProfessionCellBeginEdit
        AddHandler gridIstruttori.CellClick, AddressOf OnInstructorCellClick
        AddHandler gridIstruttori.CellBeginEdit, AddressOf OnInstructorCellBeginEdit
        AddHandler gridSponsor.CellClick, AddressOf OnSponsorCellClick
        AddHandler gridSponsor.CellBeginEdit, AddressOf OnSponsorCellBeginEdit
        AddHandler gridAltri.CellClick, AddressOf OnOtherCellClick
        AddHandler gridAltri.CellBeginEdit, AddressOf OnOtherCellBeginEdit
        AddHandler gridCariche.CellClick, AddressOf OnChargeCellClick
        AddHandler gridCariche.CellBeginEdit, AddressOf OnChargeCellBeginEdit
        AddHandler gridModPagamento.CellClick, AddressOf OnPaymentCellClick
        AddHandler gridModPagamento.CellBeginEdit, AddressOf OnPaymentCellBeginEdit
        AddHandler gridModPagamento.CellEndEdit, AddressOf OnPaymentCellEdited
        AddHandler gridSoci.CellClick, AddressOf OnMemberCellClick
        AddHandler gridSoci.CellBeginEdit, AddressOf OnMemberCellBeginEdit
        AddHandler gridSoci.CellEndEdit, AddressOf OnMemberCellEdited
        AddHandler gridTesserati.CellClick, AddressOf OnCardholderCellClick
        AddHandler gridTesserati.CellBeginEdit, AddressOf OnCardholderCellBeginEdit
        AddHandler gridTesserati.CellEndEdit, AddressOf OnCardholderCellEdited
        AddHandler txtDurataIscrizioneSoci.Leave, AddressOf OnMemberDurationChanged
        AddHandler txtDurataIscrizioneTesserati.Leave, AddressOf OnCardholderDurationChanged
        AddHandler dgModelloRic.CellBeginEdit, AddressOf OnReceiptCellBeginEdit
        AddHandler dgModelloRic.CellEndEdit, AddressOf OnReceiptCellEdited
    End Sub
End Class
End Namespace
