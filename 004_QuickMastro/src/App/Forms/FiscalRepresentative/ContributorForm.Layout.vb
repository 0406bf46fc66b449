' InitializeComponent creates every control the form's code uses, then nests them with Place from
' the innermost containers outward, so each frame already holds its children before it is placed
' itself. The status strip is added to the form directly, after Place.
Imports System.Windows.Forms

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    ' The designer code of this form is lost: the controls the code uses, created and placed plainly.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        HelpTips = New ToolTip(_components)
        lblScartati = New Label
        lblNonSelezionati = New Label
        lblSelezionati = New Label
        FrameRiepilogoRicerca = New GroupBox
        cmdDeselAll = New Button
        cmdSelAll = New Button
        cmbMese = New ComboBox
        cmdTrim4 = New Button
        cmdTrim3 = New Button
        cmdTrim2 = New Button
        cmdTrim1 = New Button
        chkFTOrdinarie = New CheckBox
        chkNoCAPErr = New CheckBox
        NoTaxCodeWithVatCheckBox = New CheckBox
        chkProvErr = New CheckBox
        DteCheckBox = New CheckBox
        cmdSecSemetre = New Button
        cmdPrimoSem = New Button
        chkDatoAssente = New CheckBox
        cmdAnnullamento = New Button
        chkSoggResidentiIT = New CheckBox
        OptionDTR = New RadioButton
        OptionDTE = New RadioButton
        chkEmptyCodFiscale = New CheckBox
        chkPIVANoValid = New CheckBox
        chkSelNote = New CheckBox
        CheckFAI = New CheckBox
        CheckFAE = New CheckBox
        cmdElabora = New Button
        CheckFARC = New CheckBox
        mskData2 = New mrTextbox.mrTextbox
        mskData1 = New mrTextbox.mrTextbox
        lblTesto2 = New Label
        lblTesto = New Label
        ImageButton = New PictureBox
        FrameLoad = New GroupBox
        ExportXlsButton = New Button
        btnStampa = New Button
        cmdAliqIVA = New Button
        btnUscita = New Button
        FrameBottoni = New GroupBox
        FlexSource = New UC_FLEXGRID.UC_DataGridView
        LabelELABORA = New Label
        FrameTabella1 = New Panel
        _SSTab1_TabPage0 = New TabPage
        Label10 = New Label
        Frame6 = New GroupBox
        FlexVariazioni = New UC_FLEXGRID.UC_DataGridView
        FrameTabella2 = New Panel
        _SSTab1_TabPage1 = New TabPage
        FlexPassive = New UC_FLEXGRID.UC_DataGridView
        Label25 = New Label
        FramePassive = New Panel
        Label26 = New Label
        _SSTab1_TabPage2 = New TabPage
        Label29 = New Label
        Frame10 = New GroupBox
        Flex_NV_Passive = New UC_FLEXGRID.UC_DataGridView
        _SSTab1_TabPage3 = New TabPage
        FlexScarti = New UC_FLEXGRID.UC_DataGridView
        lblElaborazioneScartati = New Label
        Frame7 = New GroupBox
        cmdImportDocInElencoFT = New Button
        Frame5 = New GroupBox
        _SSTab1_TabPage4 = New TabPage
        flexDati = New UC_FLEXGRID.UC_DataGridView
        flexProv = New UC_FLEXGRID.UC_DataGridView
        FlexGridRiepilogo = New UC_FLEXGRID.UC_DataGridView
        _SSTab1_TabPage5 = New TabPage
        cmdAprePath = New Button
        chkNoSezDetraibile = New CheckBox
        HelpButton = New Button
        chkIncludeSezioneDichiarante = New CheckBox
        txtCognomeSoggCom = New mrTextbox.mrTextbox
        txtNomeSoggCom = New mrTextbox.mrTextbox
        txtRagioneSocialeSoggCom = New mrTextbox.mrTextbox
        txtCodFiscaleSoggCom = New mrTextbox.mrTextbox
        txtCodCaricaSoggCom = New mrTextbox.mrTextbox
        Label24 = New Label
        Label23 = New Label
        Label22 = New Label
        Label21 = New Label
        Label15 = New Label
        Frame3 = New GroupBox
        txtRappFisc_Cognome = New mrTextbox.mrTextbox
        txtRappFisc_Nome = New mrTextbox.mrTextbox
        txtRappFisc_RagioneSoc = New mrTextbox.mrTextbox
        txtRappFisc_IDCodice = New mrTextbox.mrTextbox
        txtRappFisc_CodicePaese = New mrTextbox.mrTextbox
        Label19 = New Label
        Label18 = New Label
        Label16 = New Label
        Label7 = New Label
        Label6 = New Label
        Frame9 = New GroupBox
        txtStabOrg_NumCivico = New mrTextbox.mrTextbox
        txtStabOrg_Indirizzo = New mrTextbox.mrTextbox
        txtStabOrg_Comune = New mrTextbox.mrTextbox
        txtStabOrg_CAP = New mrTextbox.mrTextbox
        txtStabOrg_Prov = New mrTextbox.mrTextbox
        txtStabOrg_Nazione = New mrTextbox.mrTextbox
        _Label8_11 = New Label
        Label1 = New Label
        _Label8_16 = New Label
        _Label8_15 = New Label
        _Label8_14 = New Label
        _Label8_13 = New Label
        Frame4 = New GroupBox
        txtAnnoRiferimento = New mrTextbox.mrTextbox
        txt_DatiTrasm_Progressivo = New mrTextbox.mrTextbox
        txtURLFile = New mrTextbox.mrTextbox
        _Label8_1 = New Label
        Label13 = New Label
        Frame8 = New GroupBox
        txtCognomeContrib = New mrTextbox.mrTextbox
        txtNomeContrib = New mrTextbox.mrTextbox
        txtDenominazioneContrib = New mrTextbox.mrTextbox
        txtCodFiscaleContrib = New mrTextbox.mrTextbox
        txtPartitaIVAContrib = New mrTextbox.mrTextbox
        txt_CodicePaeseContrib = New mrTextbox.mrTextbox
        txt_CedPre_NumCivico = New mrTextbox.mrTextbox
        txt_CedPre_Indirizzo = New mrTextbox.mrTextbox
        txt_CedPre_Comune = New mrTextbox.mrTextbox
        txt_CedPre_CAP = New mrTextbox.mrTextbox
        txt_CedPre_Prov = New mrTextbox.mrTextbox
        txt_CedPre_Nazione = New mrTextbox.mrTextbox
        _Label8_12 = New Label
        _Label8_10 = New Label
        _Label8_9 = New Label
        _Label8_8 = New Label
        _Label8_0 = New Label
        Label50 = New Label
        Label3 = New Label
        Label72 = New Label
        Label4 = New Label
        Label12 = New Label
        lblRagione = New Label
        Label2 = New Label
        FrameAnagrafica = New GroupBox
        cmdFileEntratel = New Button
        _LabelInfoIntermediario_2 = New Label
        Frame2 = New Panel
        _SSTab1_TabPage6 = New TabPage
        chkAnnullaTuttoFile = New CheckBox
        cmdCreaXML_ANN = New Button
        txtIdFile = New mrTextbox.mrTextbox
        lblTipoContenutoXML = New Label
        lblCodFiscaleANN = New Label
        Label11 = New Label
        Label9 = New Label
        Label5 = New Label
        FrameIdFile = New GroupBox
        flexANN = New UC_FLEXGRID.UC_DataGridView
        _SSTab1_TabPage7 = New TabPage
        SSTab1 = New TabControl
        _StatusBar1_Panel1 = New ToolStripStatusLabel
        _StatusBar1_Panel2 = New ToolStripStatusLabel
        _StatusBar1_Panel3 = New ToolStripStatusLabel
        _StatusBar1_Panel4 = New ToolStripStatusLabel
        _StatusBar1_Panel5 = New ToolStripStatusLabel
        _StatusBar1_Panel6 = New ToolStripStatusLabel
        _StatusBar1_Panel7 = New ToolStripStatusLabel
        _StatusBar1_Panel8 = New ToolStripStatusLabel
        StatusBar1 = New StatusStrip
        ProgressBar = New ProgressBar
        labeltop = New Label
        labelfondo = New Label
        FrameBarra = New GroupBox
        Label8 = New FormControls.ControlCollections.LabelCollection
        LabelInfoIntermediario = New FormControls.ControlCollections.LabelCollection
        _StatusBar1_Panel9 = New ToolStripStatusLabel
        SSTab1.TabPages.AddRange({_SSTab1_TabPage0, _SSTab1_TabPage1, _SSTab1_TabPage2, _SSTab1_TabPage3, _SSTab1_TabPage4, _SSTab1_TabPage5, _SSTab1_TabPage6, _SSTab1_TabPage7})
        StatusBar1.Items.AddRange({_StatusBar1_Panel1, _StatusBar1_Panel2, _StatusBar1_Panel3, _StatusBar1_Panel4, _StatusBar1_Panel5, _StatusBar1_Panel6, _StatusBar1_Panel7, _StatusBar1_Panel8, _StatusBar1_Panel9})
        Place(FrameRiepilogoRicerca, lblSelezionati, lblNonSelezionati, lblScartati)
        Place(FrameLoad, lblTesto, mskData1, lblTesto2, mskData2, cmbMese, cmdTrim1, cmdTrim2, cmdTrim3, cmdTrim4, cmdPrimoSem, cmdSecSemetre, OptionDTE, OptionDTR, CheckFAE, CheckFAI, CheckFARC, chkSelNote, chkFTOrdinarie, DteCheckBox, chkSoggResidentiIT, chkEmptyCodFiscale, chkPIVANoValid, NoTaxCodeWithVatCheckBox, chkProvErr, chkNoCAPErr, chkDatoAssente, cmdSelAll, cmdDeselAll, ImageButton)
        cmbMese.Visible = False ' LoadDefaults shows it for monthly companies only
        Place(FrameBottoni, cmdElabora, cmdAnnullamento, btnStampa, ExportXlsButton, cmdAliqIVA, cmdFileEntratel, cmdAprePath, HelpButton, btnUscita)
        Place(FrameBarra, labeltop, ProgressBar, labelfondo)
        Place(FrameTabella1, FlexSource) : Place(_SSTab1_TabPage0, FrameTabella1)
        Place(Frame6, Label10) : Place(FrameTabella2, FlexVariazioni) : Place(_SSTab1_TabPage1, Frame6, FrameTabella2)
        Place(FramePassive, Label25, Label26, FlexPassive) : Place(_SSTab1_TabPage2, FramePassive)
        Place(Frame10, Label29, Flex_NV_Passive) : Place(_SSTab1_TabPage3, Frame10)
        Place(Frame7, lblElaborazioneScartati, cmdImportDocInElencoFT) : Place(Frame5, FlexScarti) : Place(_SSTab1_TabPage4, Frame7, Frame5)
        Place(_SSTab1_TabPage5, FlexGridRiepilogo, flexDati, flexProv)
        Place(Frame3, Label15, txtCodFiscaleSoggCom, Label21, txtCodCaricaSoggCom, Label22, txtCognomeSoggCom, Label23, txtNomeSoggCom, Label24, txtRagioneSocialeSoggCom, chkIncludeSezioneDichiarante, chkNoSezDetraibile)
        Place(Frame9, Label6, txtRappFisc_IDCodice, Label7, txtRappFisc_CodicePaese, Label16, txtRappFisc_Cognome, Label18, txtRappFisc_Nome, Label19, txtRappFisc_RagioneSoc)
        Place(Frame4, Label1, txtStabOrg_Indirizzo, _Label8_11, txtStabOrg_NumCivico, _Label8_13, txtStabOrg_CAP, _Label8_14, txtStabOrg_Comune, _Label8_15, txtStabOrg_Prov, _Label8_16, txtStabOrg_Nazione)
        Place(Frame8, Label13, txtAnnoRiferimento, _Label8_1, txt_DatiTrasm_Progressivo, Label3, txtURLFile)
        Place(FrameAnagrafica, Label50, txtCodFiscaleContrib, Label72, txtPartitaIVAContrib, Label4, txt_CodicePaeseContrib, Label12, txtCognomeContrib, Label2, txtNomeContrib, lblRagione, txtDenominazioneContrib, _Label8_0, txt_CedPre_Indirizzo, _Label8_8, txt_CedPre_NumCivico, _Label8_9, txt_CedPre_CAP, _Label8_10, txt_CedPre_Comune, _Label8_12, txt_CedPre_Prov, txt_CedPre_Nazione)
        Place(Frame2, _LabelInfoIntermediario_2)
        Place(_SSTab1_TabPage6, FrameAnagrafica, Frame8, Frame3, Frame9, Frame4, Frame2)
        Place(FrameIdFile, Label5, txtIdFile, Label9, lblTipoContenutoXML, Label11, lblCodFiscaleANN, chkAnnullaTuttoFile, cmdCreaXML_ANN)
        Place(_SSTab1_TabPage7, FrameIdFile, flexANN)
        Me.ClientSize = New System.Drawing.Size(1200, 760)
        Place(Me, FrameLoad, FrameRiepilogoRicerca, LabelELABORA, FrameBottoni, SSTab1, FrameBarra)
        Me.Controls.Add(StatusBar1)
    End Sub

    ''' <summary>Adds the controls to the container left to right, wrapping at its width; a grid or
    ''' tab control takes the whole width.</summary>
    Private Sub Place(ByVal container As Control, ByVal ParamArray items() As Control)
        Dim x As Integer = 4, y As Integer = 16, rowH As Integer = 0
        ' A freshly created container still has its default width (200 or less), so its children
        ' are laid out against 1180 instead.
        Dim w As Integer = If(container.Width > 200, container.Width, 1180)
        For Each c As Control In items
            If TypeOf c Is DataGridView OrElse TypeOf c Is TabControl Then c.Size = New System.Drawing.Size(w - 12, 360)
            If TypeOf c Is GroupBox OrElse TypeOf c Is Panel Then c.Size = New System.Drawing.Size(Math.Min(w - 12, Math.Max(c.Width, 560)), Math.Max(c.Height, 120))
            ' The x > 4 test stops an item wider than the whole row from wrapping when it is
            ' already first on its row.
            If x + c.Width > w AndAlso x > 4 Then x = 4 : y += rowH + 4 : rowH = 0
            c.Location = New System.Drawing.Point(x, y)
            container.Controls.Add(c)
            x += c.Width + 4 : rowH = Math.Max(rowH, c.Height)
        Next
    End Sub
End Class
End Namespace
