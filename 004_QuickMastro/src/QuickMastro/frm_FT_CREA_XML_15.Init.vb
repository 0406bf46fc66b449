' The e-invoice creation screen's lost designer part: a plain InitializeComponent that creates every control
' the form declares (its WithEvents fields), puts the input controls on the tab page their names belong to,
' each after a label naming it, and joins the handlers whose Handles clauses were lost to their controls;
' the plain buttons (exit, attach/remove file, new/editable progressive, add rows) get their one-line jobs.

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    ''' <summary>
    ''' Builds every declared control and joins every handler in InitializeComponent, so all fields
    ''' exist before a caller touches the form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        CommonDialogOpen = New OpenFileDialog()
        Dim made As List(Of Control) = Invoicing8.FormLayoutBuilder.MakeDeclaredControls(Me)
        ' Column counts: one past the highest column the screen's code reads or writes in each grid.
        For Each g In New(UC_FLEXGRID.UC_DataGridView, Integer)() {(flexLinee, 23), (flexScadenze, 21), (flexIVA, 8), (flexDatiRitenute, 4),
                (flexScontoMagg, 3), (flexDDT, 3), (flexOrdAcq, 7), (flexContratto, 7), (flexConvenzione, 7), (FlexRicezione, 7), (FlexCollegate, 7)}
            g.Item1.ColumCount = g.Item2
        Next
        ' Code lists of the e-invoice format; the screen matches an entry by its first four characters
        ' and keeps entry 0 blank.
        For Each l In New(ComboBox, String)() {(cmb_TipoDocumento, "TD01 TD02 TD03 TD04 TD05 TD06 TD07 TD08 TD09 TD16 TD17 TD18 TD19 TD20 TD21 TD22 TD23 TD24 TD25 TD26 TD27 TD28"),
                (cmb_DatiTrasm_RegimeFiscale, "RF01 RF02 RF04 RF05 RF06 RF07 RF08 RF09 RF10 RF11 RF12 RF13 RF14 RF15 RF16 RF17 RF18 RF19"),
                (cmb_DatiPag_CondPagamento, "TP01 TP02 TP03"), (cmb_DatiGen_TipoCassaPrev, String.Join(" ", Enumerable.Range(1, 22).Select(Function(n) "TC" & n.ToString("00"))))}
            l.Item1.Items.Add("")
            l.Item1.Items.AddRange(l.Item2.Split(" "c))
        Next
        ' Code tables the loaders read: withholding types (TipoRitenuta, split on "|"), payment reasons
        ' (CausalePagamento, matched by prefix) and payment methods (ModalitaPagamento, on their first four
        ' characters); entry 0 of the two arrays blank, as in the lists.
        _textValue0 = "RT01|RT02|RT03|RT04|RT05|RT06"
        _textArray3 = "|A|B|C|D|E|G|H|I|L|L1|M|M1|M2|N|O|O1|P|Q|R|S|T|U|V|V1|V2|W|X|Y|Z|ZO".Split("|"c)
        _textArray1 = ("|" & String.Join("|", Enumerable.Range(1, 23).Select(Function(n) "MP" & n.ToString("00")))).Split("|"c)
        ssTabFatture.Dock = DockStyle.Fill
        Dim pages As TabPage() = {_ssTabFatture_TabPage0, tabINTESTAZIONE, tabDATI_GENERALI, tabDatiBeniServizi, _ssTabFatture_Pagamento, _ssTabFatture_DatiOrdContratti, _ssTabFatture_Trasporto}
        Dim flows As New Dictionary(Of TabPage, FlowLayoutPanel)
        For Each p In pages
            p.Text = p.Name.Replace("_ssTabFatture_", "")
            flows(p) = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
            p.Controls.Add(flows(p))
            ssTabFatture.TabPages.Add(p)
        Next
        Dim commands As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        For Each c In made
            If TypeOf c Is Label OrElse TypeOf c Is GroupBox OrElse TypeOf c Is Panel OrElse TypeOf c Is TabPage OrElse TypeOf c Is TabControl Then Continue For
            Dim target As Control = flows(PageOf(c.Name, pages))
            If TypeOf c Is ButtonBase AndAlso Not TypeOf c Is CheckBox AndAlso Not TypeOf c Is RadioButton AndAlso PageOf(c.Name, pages) Is _ssTabFatture_TabPage0 Then target = commands
            If TypeOf c Is DataGridView Then c.Size = New Size(900, 180) Else target.Controls.Add(New Label With {.Text = c.Name, .AutoSize = True})
            If TypeOf c Is ButtonBase Then c.Text = c.Name : c.AutoSize = True
            target.Controls.Add(c)
        Next
        Controls.Add(ssTabFatture)
        Controls.Add(commands)
        ClientSize = New Size(1000, 700)
        Text = "XML"

        AddHandler cmdCreaXML.ClickButtonArea, AddressOf OnGenerateClick
        AddHandler btnCreaFornitura.ClickButtonArea, AddressOf OnGenerateAndCreateClick
        AddHandler cmdCreaXML_MANUALE.ClickButtonArea, AddressOf ExportXmlFile
        AddHandler cmdAddRigaScadenze.ClickButtonArea, AddressOf AddScadenzaHeader
        AddHandler cmdSbloccaNumDoc.ClickButtonArea, AddressOf EnableNumDoc
        AddHandler cmdShowAllegato.ClickButtonArea, AddressOf SaveAttachmentClick
        AddHandler cmdLinkShow.ClickButtonArea, AddressOf LoadUrlFileClick
        AddHandler btnAggiungiScontrino.ClickButtonArea, AddressOf ApplyDefaultLineCodes
        AddHandler cmdEXIT.ClickButtonArea, Sub(s, e) Close()
        AddHandler cmdAllegaFile.ClickButtonArea, Sub(s, e)
                                                      If CommonDialogOpen.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                                                      _fileBytes = IO.File.ReadAllBytes(CommonDialogOpen.FileName)
                                                      txt_Allegato_NomeFile.Text = IO.Path.GetFileName(CommonDialogOpen.FileName)
                                                  End Sub
        AddHandler cmdRemoveAllegato.ClickButtonArea, Sub(s, e) ClearAfterSave()
        AddHandler cmdStabOrgCESSIONARIO.ClickButtonArea, Sub(s, e)
                                                              SaveCessionarioToExtracess()
                                                              frm_FT_EXTRACESS_XML.ShowDialog(Me)
                                                              LoadCessionarioFromExtracess()
                                                          End Sub
        AddHandler cmdNewProg.ClickButtonArea, Sub(s, e) txt_DatiTrasm_Progressivo.Text = ElectronicInvoiceImport.InvoiceUtilities.ConvertToKeyCode(AmountTools.AppHelpers.NextProgressiveNumber())
        AddHandler cmdModProgFT.ClickButtonArea, Sub(s, e) txt_DatiTrasm_Progressivo.ReadOnly = False
        AddHandler cmdAddRighe.ClickButtonArea, Sub(s, e) flexLinee.AddItem("", -1)
        AddHandler CmdAddRigheDDT.ClickButtonArea, Sub(s, e) flexDDT.AddItem("", -1)
        AddHandler cmdAddRigaRIT.ClickButtonArea, Sub(s, e) flexDatiRitenute.AddItem("", -1)
        For Each v In New(Control, System.ComponentModel.CancelEventHandler)() {
                (txt_CedPre_CodFiscale, AddressOf UpperCaseCodFiscale), (txt_CedPre_CognomeContrib, AddressOf UpperCaseCognome),
                (txt_CedPre_Comune, AddressOf UpperCaseComune), (txt_CedPre_DenominazContrib, AddressOf UpperCaseDenominazione),
                (txt_CedPre_IdPaese, AddressOf UpperCaseIdPaese), (txt_CedPre_Indirizzo, AddressOf UpperCaseIndirizzo),
                (txt_CedPre_Nazione, AddressOf UpperCaseNazione), (txt_CedPre_NomeContrib, AddressOf UpperCaseNome),
                (txt_CedPre_CapitaleSociale, AddressOf ValidateCapitaleSociale), (txt_CedPre_Prov, AddressOf ValidateCedentePreProv),
                (txt_CedPre_ProvREA, AddressOf ValidateCedentePreProvRea), (txt_Cess_CodFiscale, AddressOf ValidateCessCodiceFiscale),
                (txt_Cess_CodPaese, AddressOf ValidateCessCodicePaese), (txt_Cess_Cognome, AddressOf ValidateCessCognome),
                (txt_Cess_Comune, AddressOf ValidateCessComune), (txt_Cess_Denominaz, AddressOf ValidateCessDenominazione),
                (txt_Cess_Indirizzo, AddressOf ValidateCessIndirizzo), (txt_Cess_Nazione, AddressOf ValidateCessNazione),
                (txt_Cess_Nome, AddressOf ValidateCessNome), (txt_Cess_Prov, AddressOf ValidateCessProvincia),
                (txt_DatiGen_AliqContrib, AddressOf FormatDatiGenAliqContrib), (txt_DatiGen_AliqIVACon, AddressOf LookupAliquotaIva),
                (txt_DatiGen_Arrotonda, AddressOf FormatDatiGenArrotonda), (txt_DatiGen_Causale, AddressOf ValidateDatiGenCausale),
                (txt_DatiGen_DataDoc, AddressOf FormatDataDocumento), (txt_DatiGen_DataFTPrinc, AddressOf FormatDataFTPrincipale),
                (txt_DatiGen_ImpBollo, AddressOf FormatDatiGenImpBollo), (txt_DatiGen_ImpContrib, AddressOf FormatDatiGenImpContrib),
                (txt_DatiGen_ImponibContrib, AddressOf FormatDatiGenImponibContrib), (txt_DatiGen_RifFaseSAL, AddressOf FormatDatiGenRifFaseSAL),
                (txt_DatiGen_Totale, AddressOf FormatDatiGenTotale), (txt_DatiVeicoli_DataImm, AddressOf FormatDataImmatricolazione),
                (txt_DatiVeicoli_TotPercorso, AddressOf FormatTotPercorso), (txt_DatiTrasm_CodicePaese, AddressOf ValidateDatiTrasmCodicePaese),
                (txt_DatiGen_NumDoc, AddressOf ValidateDocNumber), (txt_DatiTrasm_Progressivo, AddressOf OnTransmissionProgressiveChanged),
                (cmb_DatiTrasm_CodUfficioAmm, AddressOf ValidateOnFormClosingAgain)}
            AddHandler v.Item1.Validating, v.Item2
        Next
        AddHandler FormClosing, AddressOf ValidateOnFormClosing
        AddHandler Shown, AddressOf HideImportButton
        AddHandler flexDatiRitenute.CellEndEdit, AddressOf ValidateRitenuteCell
        AddHandler flexLinee.CellEndEdit, AddressOf LinesCellEdited
        AddHandler FlexRicezione.CellEndEdit, AddressOf ReceiptCellEdited
        AddHandler flexOrdAcq.CellEndEdit, AddressOf PurchaseOrderCellEdited
        AddHandler flexScontoMagg.CellEndEdit, AddressOf DiscountCellEdited
        AddHandler flexScadenze.CellValidating, AddressOf ValidateDueDateCell
        AddHandler cmb_TipoDocumento.SelectedIndexChanged, AddressOf OnTipoDocumentoChanged
        AddHandler cmb_DatiTrasm_RegimeFiscale.SelectedIndexChanged, AddressOf OnRegimeFiscaleChanged
        AddHandler cmb_DatiTrasm_CodUfficioAmm.SelectedIndexChanged, AddressOf CheckOfficeCodeWarning
        AddHandler chkAccorpaDescrizioni.CheckedChanged, AddressOf ExportToSpreadsheet
        AddHandler RB_CodContoArticoliInXML.CheckedChanged, AddressOf ExportToSpreadsheet
        AddHandler RB_CodArticoliInXML.CheckedChanged, AddressOf ExportToSpreadsheet
    End Sub

    ''' <summary>The tab page a control belongs on, by the part of the invoice its name tells.</summary>
    Private Function PageOf(name As String, pages As TabPage()) As TabPage
        ' Lowercasing first means every pattern below must stay lowercase; e.g. "txt_Cess_Nome"
        ' becomes "txt_cess_nome" and matches "*cess*".
        Dim n As String = name.ToLowerInvariant()
        ' Tests run top to bottom and the first match wins, so a name holding both "cess" and
        ' "ddt" goes to pages(1), not pages(5).
        If n Like "*cedpre*" OrElse n Like "*cess*" OrElse n Like "*rappresentante*" OrElse n Like "*stabile*" OrElse n Like "*sogg*emitt*" OrElse n Like "btnricerca*" OrElse n Like "cmdstab*" Then Return pages(1)
        If n Like "*ordacq*" OrElse n Like "*contratto*" OrElse n Like "*convenzione*" OrElse n Like "*ricezione*" OrElse n Like "*collegate*" OrElse n Like "*ddt*" Then Return pages(5)
        If n Like "*datigen*" OrElse n Like "*tipodocumento*" OrElse n Like "*bollo*" OrElse n Like "*ritenute*" OrElse n Like "*rigarit*" OrElse n Like "*scontomagg*" OrElse n Like "*annotazioni*" OrElse n Like "*rettific*" OrElse n Like "*veicoli*" Then Return pages(2)
        ' Patterns without wildcards, such as "flexiva", match only that exact name.
        If n Like "*linee*" OrElse n Like "flexiva" OrElse n Like "cmdaddrighe" OrElse n Like "cmdaliqiva" OrElse n Like "*scontrino*" OrElse n Like "rb_*" OrElse n Like "*accorpa*" Then Return pages(3)
        If n Like "*scadenze*" OrElse n Like "*datipag*" OrElse n Like "*allegat*" Then Return pages(4)
        If n Like "*trasporto*" Then Return pages(6)
        ' Unmatched names land on pages(0); InitializeComponent moves that page's plain buttons to
        ' the bottom command bar.
        Return pages(0)
    End Function
End Class
End Namespace
