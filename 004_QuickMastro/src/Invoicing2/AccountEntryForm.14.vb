' Loads the account chosen by group, ledger and account number into the entry form and reshapes
' the form around it. A shared sx_ record cursor carries the data: each BatchRunner call opens a
' table, sx_Seek or sx_Go positions on a record, sx_GetString and sx_GetDouble copy fields into
' controls, and sx_Close or sx_CloseAll ends the read before the next table is used. The first
' read fills the fiscal fields and rewrites the three code boxes from the stored key. A second
' read fills the registry, payment and delivery fields, and only runs for subject types "C" and
' "G". SubjectType, AppState.CacheMinutes and the group digit decide which frames and controls are
' shown.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Math
Imports Apollo.ApolloAPI
Imports Data
Imports Formatting
Imports SessionState
Imports CodeValues
Imports QuickMastro

Namespace Invoicing2
    Partial Friend Class AccountEntryForm
        Inherits System.Windows.Forms.Form

        '--------------------------------------------------------------------------------------------------------------
        Private Sub LoadAccountDetails()
            '--------------------------------------------------------------------------------------------------------------
            chkAutoFattura.Visible = False
            '-----------------------------------------------
            'prende tutte le info per quel conto appena scelto
            '-----------------------------------------------
            Dim vv As String, piva As String, COL1 As String
            Dim conta As Integer
            Dim Blacklist As String, INFOCOMUNALI As String, PRESTAZIONE As String, maxprg As String, ppCodice As String, DESCRIZ As String
            Dim idx As Integer, esitoApertura As Integer
            Dim Coto As String
            Dim contaTrovati As Integer, contaRighe As Integer
            Dim Querypb As String, quale8 As String, COCEE_AVERE_ABB As String, COCEE_DARE_ABB As String, CEE_AVERE_COD As String, CEE_DARE_COD As String
            Dim CERCADACONTO As String, CoConto As String, Tx As String
            Dim APPOGGIO As String = ""

            ' Cleared on every load so that values from the previously shown account never
            ' survive; AgentCode and AttachmentPath are only filled again on the "C"/"G" path
            ' further down.
            AgentCode = ""
            AttachmentPath = ""
            AttachmentErased = False

            ' The search key joins the first character of the group, the first two of the ledger
            ' and the full account box: group "2", ledger "10" and account "0005" give "2100005".
            Tx = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
            CoConto = Tx & txtConto.Text

            CERCADACONTO = CoConto

            ' The sx_ calls below read from the table opened here until the sx_Close after the
            ' three code boxes are rewritten, or the one in the not-found exit.
            BatchRunner.OpenReportTertiaryTable("", True)

            ' A zero result means the key was not found: the cursor is closed, a warning shows the
            ' key and the current description, and the method returns before any control below is
            ' touched.
            If sx_Seek(CoConto) = 0 Then
                Call sx_Close()
                MsgBox("IL CONTO:" & CoConto & txtDescriConto.Text, MsgBoxStyle.Exclamation, "ATTENZIONE")
                Exit Sub
            End If

            ' From here CoConto holds the key stored in the found record, not the one typed, so
            ' the split back into the three code boxes uses the stored value.
            CoConto = sx_GetString("FFFF")

            txtDescriConto.Text = Trim(sx_GetString("D1_Descri"))

            Dim DA_GRUPPO As String = sx_GetString("D1_BestPrg").Trim()

            ' A record whose group type differs from the form's SubjectType only raises a warning;
            ' loading goes on with the record as found.
            If SubjectType <> "" AndAlso DA_GRUPPO <> SubjectType Then MsgBox("ERRORE PGM15 LIV. 2 " & SubjectType, MsgBoxStyle.Exclamation, "ATTENZIONE")

            Dim trovati As Short
            ' Both rates are rounded to two decimals before formatting, so a stored 12.345 is
            ' displayed with two decimal places.
            txtAliqAmm.Text = AmountFormatter.FormatDecimalPlaces(Round(sx_GetDouble("D1_IMAliq"), 2), 2)
            txtAliqInd.Text = AmountFormatter.FormatDecimalPlaces(Round(sx_GetDouble("D1_AliqInd"), 2), 2)
            txtCodFondo.Text = sx_GetString("D1_CodFondo")

            ' These two codes are kept in locals because the cursor is closed before they are
            ' looked up in the CEE tables further down.
            CEE_DARE_COD = sx_GetString("D1_CEE_DARE")
            CEE_AVERE_COD = sx_GetString("D1_CEE_AVERE")
            COCEE_DARE_ABB = sx_GetString("")
            COCEE_AVERE_ABB = sx_GetString("")
            txtAliqIndetraibile.Text = AmountFormatter.FormatDecimalPlaces(Round(sx_GetDouble("D1_IMAliqInd"), 2), 2)
            '---------------------------------------------
            txtCodSDS.Text = sx_GetString("D1_CODSDS")

            quale8 = sx_GetString("D1_SDSTabellaMainCodice").Trim

            '-----------------------------------------------
            frameCarattere.Visible = False
            ' The goods/services choice is shown for revenue-group accounts and group "5"; a
            ' stored "C" selects the goods option and any other value, including blank, selects
            ' services.
            If Mid(CoConto, 1, 1) = GruppoRicavi Or Mid(CoConto, 1, 1) = "5" Then
                frameCarattere.Visible = True
                If quale8 = "C" Then OptCessione.Checked = True Else optServizi.Checked = True
            End If

            ' The stored seven-character key is split by position: character 1 to the group,
            ' characters 2-3 to the ledger, characters 4-7 to the account.
            mskGruppo.Text = Mid(CoConto, 1, 1)
            mskMastro.Text = Mid(CoConto, 2, 2)
            txtConto.Text = Mid(CoConto, 4, 4)
            Call sx_Close()

            '-----------------------------------------
            'verifica se e' soggetto a ritenuta
            '-----------------------------------------
            FrameRitenuta.Visible = False
            _isElectronic = False

            ' In Visual Basic And binds tighter than Or, so this reads CacheMinutes = 4 Or
            ' (IsVisibleTotals And revenue group); with CacheMinutes 4 a group "5" account also
            ' reaches the inner test.
            If AppState.CacheMinutes = 4 Or AppState.IsVisibleTotals And Mid(CoConto, 1, 1) = GruppoRicavi Then
                If Mid(CoConto, 1, 1) = "5" Or Mid(CoConto, 1, 1) = GruppoRicavi Then
                    FrameRitenuta.Visible = True
                    If Mid(CoConto, 1, 1) = GruppoRicavi Then
                        chkSoggARitenuta.Text = "E' SOGGETTO A RITENUTA ? "
                    Else
                        chkSoggARitenuta.Text = "E' SOGGETTO A RITENUTA c/Fornitori? "
                    End If

                    ' Any fund code other than "00000" marks the account as withholding-subject,
                    ' setting both flags and ticking the box; "00000" clears all three.
                    If Trim(txtCodFondo.Text) <> "00000" Then
                        _isElectronic = True
                        _isEstimate = True
                        chkSoggARitenuta.CheckState = CheckState.Checked
                    Else
                        _isEstimate = False
                        _isElectronic = False
                        chkSoggARitenuta.CheckState = CheckState.Unchecked
                    End If
                End If
            End If

            '-----------------------------------------
            FrameAbbina.Visible = True

            ' Cost-group accounts have no credit-side CEE code, so its description, code box and
            ' picker button are hidden.
            If Mid(CoConto, 1, 1) = GruppoCosti Then
                txtCEE_AVERE.Visible = False : txtCEE_AVERE_COD.Visible = False : btnAvere_CEE_ORD.Visible = False
            Else
                txtCEE_AVERE.Visible = True : txtCEE_AVERE_COD.Visible = True : btnAvere_CEE_ORD.Visible = True
            End If

            If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            End If

            lblAbbinaMain.Visible = False : txtCoAbbiMain.Visible = False : txtDeskAbbiMain.Visible = False

            lblDeskCat.Text = "Questa pagina gestira' il conto"

            frameFdoAmm.Visible = False
            frameFiscale.Visible = True
            FrameAliqAmm.Visible = False

            frameFiscale.Visible = False

            ' The category label is set by SubjectType; only "R" and "B" also open the fiscal
            ' frames, and "B" adds the depreciation-fund frame.
            If SubjectType = "R" Then 'se RICAVI visualizza aliq amm e aliq ind
                lblDeskCat.Text = "Questa pagina gestirà il conto relativo a RICAVI"
                frameFiscale.Visible = True
                FrameAliqAmm.Visible = True
            End If

            If SubjectType = "B" Then 'se BENI visualizza aliq amm e aliq con fondo ammortamento
                lblDeskCat.Text = "Questa pagina gestirà il conto relativo a BENI"
                frameFiscale.Visible = True
                FrameAliqAmm.Visible = True
                frameFdoAmm.Visible = True
            End If

            If SubjectType = "D" Then lblDeskCat.Text = "Questa pagina gestirà il conto relativo a spese generali"
            If SubjectType = "S" Then lblDeskCat.Text = "Questa pagina gestirà il conto relativo a spese di struttura"
            If SubjectType = "X" Then lblDeskCat.Text = "Questa pagina gestirà il conto relativo a COSTI"

            If SubjectType = "C" Then lblDeskCat.Text = "Questa pagina gestirà il conto relativo a FORNITORI"

            If SubjectType = "G" Then
                lblDeskCat.Text = "Questa pagina gestirà il conto relativo a GENERICO lib."
                lblAbbinaMain.Visible = True : txtCoAbbiMain.Visible = True : txtDeskAbbiMain.Visible = True
                chkAutoFattura.Visible = True
            End If

            If SubjectType = "N" Then lblDeskCat.Text = "Questa pagina gestirà il conto relativo a NORMALE"

            ' The prefix is added after the type-specific text, so the final label always starts
            ' with this phrase whatever SubjectType set.
            lblDeskCat.Text = "Questa pagina gestirà il SOCIO" & lblDeskCat.Text

            ' With Val, groups 6, 7 and 8 skip the CEE lookups; every other group, including 5 and
            ' an empty box (value 0), runs them.
            If Val(mskGruppo.Text) <= 5 Or Val(mskGruppo.Text) > 8 Then
                Querypb = "GO_TABCODVALESTRA"
                contaRighe = 0
                contaTrovati = 0

                BatchRunner.RunOrderedCapture("", True)

                ' The record whose number equals the group digit supplies a table code that
                ' decides which CEE table is opened next: "S" and "D" use one table, anything else
                ' the other.
                sx_Go(Val(Mid(mskGruppo.Text, 1, 1)))
                _operatorCode = sx_GetString("D1_SDSTabellaCodice")
                Call sx_Close()

                If _operatorCode = "S" Or _operatorCode = "D" Then
                    BatchRunner.RunOrderedSetBatch("", True)
                Else
                    BatchRunner.OpenReportTextColumnTable("", True)
                End If

                'DARE
                If sx_Seek(CEE_DARE_COD) Then
                    txtCEE_DARE.Text = RTrim(sx_GetString("D1_DESCRI"))
                    txtCEE_DARE_COD.Text = sx_GetString("D1_CODICE")
                Else
                    txtCEE_DARE.Text = ""
                    txtCEE_DARE_COD.Text = ""
                End If
                'AVERE
                If sx_Seek(CEE_AVERE_COD) Then
                    txtCEE_AVERE.Text = RTrim(sx_GetString("D1_DESCRI"))
                    txtCEE_AVERE_COD.Text = sx_GetString("D1_CODICE")
                Else
                    txtCEE_AVERE.Text = ""
                    txtCEE_AVERE_COD.Text = ""
                End If

                ' The matched-code boxes are blanked first so that a code not found in either
                ' lookup below leaves them empty.
                txtCEE_DARE_ABB.Text = ""
                txtCEE_DARE_COD_ABB.Text = ""
                txtCEE_AVERE_ABB.Text = ""
                txtCEE_AVERE_COD_ABB.Text = ""

                ' For CacheMinutes 6 and 7 the matched codes are found by scanning records from
                ' number 1 instead of seeking by key.
                If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
                    Coto = AppState.ClientCode & AppState.ClientRegion & "1+000" & AppState.ButtonEditText & "000"
                    esitoApertura = BatchRunner.TryOpenUniqueFile(Coto, "", "D1_SDSTabellaCodice")
                    idx = 1
                    trovati = 0

                    ' The scan stops at end of file or as soon as two matches are counted; if the
                    ' debit code sits on record 3 and the credit code on record 9, the loop ends
                    ' after record 9.
                    Do While True
                        sx_Go(idx)
                        If sx_Eof() Then Exit Do

                        DESCRIZ = RTrim(sx_GetString("D1_DESCRI"))
                        ppCodice = Trim(sx_GetString("D1_CODICE"))

                        If ppCodice = Trim(COCEE_DARE_ABB) Then
                            txtCEE_DARE_ABB.Text = DESCRIZ
                            txtCEE_DARE_COD_ABB.Text = ppCodice
                            trovati = trovati + 1
                        End If
                        If ppCodice = Trim(COCEE_AVERE_ABB) Then
                            txtCEE_AVERE_ABB.Text = DESCRIZ
                            txtCEE_AVERE_COD_ABB.Text = ppCodice
                            trovati = trovati + 1
                        End If
                        ' One record equal to both codes counts twice, so the scan also stops
                        ' there.
                        If trovati = 2 Then Exit Do
                        idx = idx + 1
                    Loop
                    sx_Close()
                Else
                    If sx_Seek(COCEE_DARE_ABB) Then
                        txtCEE_DARE_ABB.Text = RTrim(sx_GetString("D1_DESCRI"))
                        txtCEE_DARE_COD_ABB.Text = sx_GetString("D1_CODICE")
                    End If
                    If sx_Seek(COCEE_AVERE_ABB) Then
                        txtCEE_AVERE_ABB.Text = RTrim(sx_GetString("D1_DESCRI"))
                        txtCEE_AVERE_COD_ABB.Text = sx_GetString("D1_CODICE")
                    End If
                End If

                ' Closes whatever the CEE lookups left open, including the table opened for the
                ' scan, before the next section reads again.
                sx_CloseAll()

            End If

            '------------------------------------------
            If mskGruppo.Text = "5" Then  'a vuoto e' irap crediti di imposta
                frameFiscale.Visible = True
                FrameAliqAmm.Visible = False
                txtAliqInd.TabStop = True : txtAliqAmm.TabStop = True
            Else
                If mskGruppo.Text = "2" And (SubjectType = "R" Or SubjectType = "B") Then 'se RICAVI o BENI
                    frameFiscale.Visible = True
                    FrameAliqAmm.Visible = True
                    txtAliqInd.TabStop = True
                    If SubjectType = "R" Then
                        frameFdoAmm.Visible = False
                    Else
                        frameFdoAmm.Visible = True
                    End If
                Else
                    frameFiscale.Visible = False
                End If

            End If

            LabelDeskAliqIndAuto.Text = "ALIQUOTA IND. di default al 100% (non e' indetraibile)"

            ' Only customers ("C") and "G" accounts read the full registry record; all other
            ' subject types take the Else branch, where the description becomes editable.
            If SubjectType = "C" Or SubjectType = "G" Then
                LabelDeskAliqIndAuto.Text = "ALIQUOTA IND. di default settata a QUESTO CONTO NORMALE E/O ABBINATO A GENERICO"
                txtContoAbbi.Visible = True : txtDescriAbbi.Visible = True : txtCodArtiPred.Visible = True : txtDeskArtiPred.Visible = True

                ' For "G" the preferred-article boxes are hidden, and when IsDuplicateFound is set
                ' the linked-account boxes give way to the self-invoice checkbox.
                If SubjectType = "G" Then
                    txtCodArtiPred.Visible = False : txtDeskArtiPred.Visible = False
                    If IsDuplicateFound = True Then

                        txtContoAbbi.Visible = False : txtDescriAbbi.Visible = False
                        chkAutoFattura.Visible = True
                    End If

                End If

                '-------------------
                'Leggi tutti i dati del conto
                '-------------------
                BatchRunner.RunOrderedPageBatch("", True)

                ' The account is looked up a second time in the table opened just above; the key
                ' used is the stored one taken from the first read.
                Call sx_Seek(CoConto)

                ' A missing registry record closes the cursor, restores the saved blacklist
                ' selection and warns only when the description is not the new-subaccount
                ' placeholder, then returns, so the agent and link frames at the end keep their
                ' previous state.
                If Not sx_Found() Then
                    Call sx_Close()
                    If cmbBlackList.Items.Count > 0 Then cmbBlackList.SelectedIndex = _blackListIndex
                    If Trim(txtDescriConto.Text) <> Trim("*** NUOVO SOTTOCONTO NON ANCORA DEFINITO ***") Then MsgBox("ATTENZIONE IL CONTO " & CoConto & txtDescriConto.Text, MsgBoxStyle.Exclamation, "ATTENZIONE")
                    Exit Sub
                End If

                txtPIVA.Text = Trim(sx_GetString("D1_C_IVA_BR"))
                txtIndirizzo.Text = Trim(sx_GetString("D1_IndiCliFor_BR"))
                txtNumCivico.Text = Trim(sx_GetString("P3_Numero"))
                txtCitta.Text = Trim(sx_GetString("D1_CittaCliFor_BR"))
                txtProv.Text = Trim(sx_GetString("D1_ProvCliFor_BR"))
                txtCap.Text = Trim(sx_GetString("D1_CapCliFor_BR"))

                maxprg = sx_GetString("D1_C_Soggetto")
                '-----------------------------------------------
                txtCodFiscale.Text = Trim(sx_GetString("D1_C_CODFISC_BR"))
                PRESTAZIONE = sx_GetString("D1_ImpRit")
                '-----------------------------------------
                txtContoAbbi.Text = sx_GetString("D1_Abbinato")
                txtCodArtiPred.Text = sx_GetString("D1_ARTPRE")
                '---------------------------------------------------
                txtSTATO.Text = sx_GetString("D1_C_STATO_BR").Trim()
                '------------------------
                txtProvNascita.Text = sx_GetString("D1_ProvNato_BR").Trim()
                '-----------------------------

                INFOCOMUNALI = sx_GetString("D1_C_COMUNE")

                ' The municipality field packs several values by position: characters 31-37 give
                ' the agent code and characters 1-7 the saved search text, so a field shorter than
                ' 31 characters leaves AgentCode empty.
                AgentCode = Trim(Mid(INFOCOMUNALI, 31, 7))
                _lastSearchText = Mid(INFOCOMUNALI, 1, 7)

                txtNatoA.Text = sx_GetString("D1_NatoA")
                '-----------------------
                txtNatoIl.Text = sx_GetString("P1_DateCre")

                '----------------
                txtEMAILPEC.Text = Trim(sx_GetString("D1_EMAIL_PEC"))
                txtEmail.Text = sx_GetString("D1_EMAIL_BR").Trim()
                txtFax.Text = sx_GetString("D1_Fax_BR")
                txtTelefono.Text = sx_GetString("D1_Telefono_BR")
                txtCellulare.Text = sx_GetString("D1_CellulareCliFor_BR")
                txtRagioneExtra.Text = Trim(sx_GetString("D1_RagsocExtra"))
                txtAnnotazioni.Text = Trim(sx_GetString("D1_Annotazi"))
                txtAnnotazioni2.Text = Trim(sx_GetString("D1_Anno2"))

                txtCodIVAPredf.Text = Trim(sx_GetString("D1_CODIVA")) 'codice iva
                txtCodCatastale.Text = Trim(sx_GetString("D1_CODFAX"))
                AttachmentPath = sx_GetString("OM35").Trim
                '-------

                If sx_GetString("D1_C_CasaStabilitaOrg") = "X" Then
                    CheckAnagraficaComune.CheckState = CheckState.Checked
                Else
                    CheckAnagraficaComune.CheckState = CheckState.Unchecked
                End If
                '--------------
                chkStabOrg.CheckState = CheckState.Unchecked
                chkRappFisc.CheckState = CheckState.Unchecked

                If sx_GetString("D1_123") = "X" Then chkStabOrg.CheckState = CheckState.Checked
                If sx_GetString("D1_124") = "X" Then chkRappFisc.CheckState = CheckState.Checked

                'Blacklist
                Blacklist = sx_GetString("D1_BancaCamera").Trim
                '-------------------------------------------

                cmbBlackList.SelectedIndex = 0
                ' The combo starts on its first entry and a blank country defaults to "ITA"; each
                ' item is compared on characters 3-5 of its text, and when no item matches the
                ' selection stays on entry 0.
                conta = 0
                If Blacklist = "" Then Blacklist = "ITA"
                Do While True
                    If conta >= cmbBlackList.Items.Count Then Exit Do

                    COL1 = Mid(cmbBlackList.Items(conta).ToString, 3, 3)
                    If COL1 = Blacklist Then cmbBlackList.SelectedIndex = conta : Exit Do
                    conta = conta + 1
                Loop
                ' The record number of the loaded account is kept in _rowCount.
                _rowCount = sx_RecNo()
                'Soggetto
                If maxprg = "G" Then
                    ' Subject code "G" selects the first entry; a positive number n selects entry
                    ' n-1, so "3" selects index 2; zero or non-numeric selects index 1, or index 0
                    ' when CacheMinutes is 7.
                    cmbTipoSoggetto.SelectedIndex = 0
                Else
                    If Val(maxprg) > 0 Then
                        cmbTipoSoggetto.SelectedIndex = Val(maxprg) - 1
                    Else
                        cmbTipoSoggetto.SelectedIndex = 1
                        If AppState.CacheMinutes = 7 Then cmbTipoSoggetto.SelectedIndex = 0
                    End If
                End If

                '-------------------------------------------------------------
                If PRESTAZIONE = "X" Then chkRitenuta.Checked = True Else chkRitenuta.Checked = False

                ' The company-name box starts as a copy of the account description read in the
                ' first lookup.
                txtRagione.Text = txtDescriConto.Text
                '------------------
                chkAutoFattura.CheckState = CheckState.Unchecked

                ' "G" accounts fill the supplier payment tab; the IBAN field goes through
                ' DataHelper.DecodeField before display, while the other fields are copied as
                ' stored.
                If SubjectType = "G" Then 'gruppo GENERICO LIB.
                    '-------------------------------
                    txtCodIVAInd.Text = sx_GetString("D1_CODSPE").TrimEnd
                    txtAliqIndetraIVA.Text = sx_GetString("D1_IMEsen").TrimEnd
                    piva = sx_GetString("D1_ScritFatt")

                    If piva = "X" Then chkAutoFattura.CheckState = CheckState.Checked

                    txtIBANForni.Text = DataHelper.DecodeField(sx_GetString("D_Iban"))
                    txtEBANForni.Text = sx_GetString("OM09")
                    txtCoAbbiMain.Text = sx_GetString("D1_Abbinato")
                    txtAliqRataForni1.Text = sx_GetString("D1_IMAliqInd")
                    txtAliqRataForni2.Text = sx_GetString("D1_IMAliq")
                    txtAliqRataForni3.Text = sx_GetString("D1_AliqInd")
                    txtAliqRataForni4.Text = sx_GetString("D1_CODFONDO")

                    cmbScadForni1.Text = sx_GetString("D1_IMMODCOD")
                    cmbScadForni2.Text = sx_GetString("D1_IMModCod")
                    cmbScadForni3.Text = sx_GetString("DEST_IM")
                    cmbScadForni4.Text = sx_GetString("D1_IMAliq")

                    txtRiferimento1.Text = sx_GetString("D1_NR18").Trim
                    txtRiferimento2.Text = sx_GetString("D1_DT18").Trim
                    txtForniIntesta.Text = sx_GetString("D1_INTEST CC").Trim
                    txtForniCC.Text = sx_GetString("D1_CC_CODICE").Trim
                    txtForniCIN.Text = sx_GetString("D1_C_CIN")
                    txtForniABI.Text = sx_GetString("D1_C_ABI")
                    txtForniCAB.Text = sx_GetString("D1_C_CAB")

                End If

                ' Customer fields are filled for "C" and for any account where IsDuplicateFound is
                ' set, so a "G" account with that flag fills both tabs from the same record.
                If SubjectType = "C" Or IsDuplicateFound Then
                    txtRifAmministraz.Text = sx_GetString("D1_RIFAMM").Trim
                    cmbFTECodDestinatario.Text = sx_GetString("D1_CodDest").Trim
                    vv = sx_GetString("D1_Split").Trim
                    If vv = "X" Then chkSplitPayment.CheckState = CheckState.Checked Else chkSplitPayment.CheckState = CheckState.Unchecked

                    txtAliqRata1.Text = sx_GetString("D1_IMAliqInd")
                    txtAliqRata2.Text = sx_GetString("D1_IMAliq")
                    txtAliqRata3.Text = sx_GetString("D1_AliqInd")
                    txtAliqRata4.Text = sx_GetString("D1_CODFONDO")

                    cmbScadenze1.Text = sx_GetString("D1_IMMODCOD")
                    cmbScadenze2.Text = sx_GetString("D1_IMModCod")
                    cmbScadenze3.Text = sx_GetString("DEST_IM")
                    cmbScadenze4.Text = sx_GetString("D1_IMAliq")

                    cmbListino.Text = sx_GetString("D1_PatrimoniEstremiDeliberaNomina").Trim
                    ' The price-list checkbox simply reflects whether a price list name is stored.
                    If cmbListino.Text = "" Then chkListino.CheckState = CheckState.Unchecked Else chkListino.CheckState = CheckState.Checked
                    cmbVettore.Text = sx_GetString("D1_Esito").Trim
                    cmbPagamento.Text = sx_GetString("D1_DataAnnullo").Trim
                    txtDestinatario1.Text = sx_GetString("D1_NR18").Trim
                    txtDestinatario2.Text = sx_GetString("D1_DT18").Trim
                    txtDestiIndi.Text = sx_GetString("D1_IND_DE").Trim
                    txtDestiCitta.Text = sx_GetString("D1_LOCALI").Trim
                    txtDestiProv.Text = sx_GetString("D1_Provin_De").Trim
                    txtDestiCap.Text = sx_GetString("D1_C_CAP").Trim
                    txtIBAN.Text = DataHelper.DecodeField(sx_GetString("D_Iban"))
                    txtEBAN.Text = sx_GetString("OM09")
                    txtIntestaCC.Text = sx_GetString("D1_INTEST CC").Trim
                    AccountNumberBox.Text = sx_GetString("D1_CC_CODICE").Trim
                    txtCIN.Text = sx_GetString("D1_C_CIN")
                    txtABI.Text = sx_GetString("D1_C_ABI")
                    txtCAB.Text = sx_GetString("D1_C_CAB")
                End If
                ' Every registry field has been copied by now, so the cursor can close before the
                ' linked-account lookups reopen a table.
                Call sx_Close()

                '--------------------------------------------------------------------------------------
                'ALLEGATO
                '--------------------------------------------------------------------------------------
                AttachmentPath2 = ""
                ' The show and erase buttons appear only when a non-blank attachment path was
                ' read.
                If Trim(AttachmentPath) = "" Then
                    cmdEraseAllegato.Visible = False
                    cmdShowAllegato.Visible = False
                Else
                    cmdEraseAllegato.Visible = True
                    cmdShowAllegato.Visible = True
                End If
                txtDeskAbbiMain.Text = "" : txtDescriAbbi.Text = ""

                ' The account table is reopened to turn the linked account codes into
                ' descriptions; a blank code skips the seek and a code not found leaves the
                ' description cleared just above.
                BatchRunner.OpenReportTertiaryTable("", True)

                If Trim(txtContoAbbi.Text) <> "" Then
                    sx_Seek(txtContoAbbi.Text)
                    If sx_Found Then txtDescriAbbi.Text = sx_GetString("D1_Descri").Trim
                End If

                If Trim(txtCoAbbiMain.Text) <> "" Then
                    sx_Seek(txtCoAbbiMain.Text)
                    If sx_Found Then txtDeskAbbiMain.Text = sx_GetString("D1_Descri").Trim
                End If

                Call sx_Close()

                ' Runs after the cursor is closed, once the preferred article code has been loaded
                ' into its box.
                LookupArticle(False)
            Else
                ' Subject types other than "C" and "G" get an editable, focused description and
                ' set _isReverseCharge.
                txtDescriConto.ReadOnly = False
                txtDescriConto.TabStop = True
                txtDescriConto.Focus()
                _isReverseCharge = True
            End If

            If SubjectType = "C" Or SubjectType = "G" Then

                txtRagione.Focus()
            End If
            ' Recipient rows are loaded only for customers, with the stored account key.
            If SubjectType = "C" Then LoadRecipients(CoConto)
            If SubjectType = "C" Or SubjectType = "G" Then

                ' The two checkboxes are set only on the "C"/"G" path, so organization details
                ' load only when that record had one of the flags set.
                If chkStabOrg.CheckState = CheckState.Checked Or chkRappFisc.CheckState = CheckState.Checked Then LoadOrganizationDetails(CoConto)

            End If

            ' CheckState value 1 is Checked and 2 is Indeterminate: without an agent code the box
            ' is ticked and editable; with one it shows Indeterminate and is locked.
            chkAgente.CheckState = CShort("1")
            chkAgente.Enabled = True
            If AgentCode <> "" Then
                chkAgente.CheckState = CShort("2")
                chkAgente.Enabled = False
            End If
            If SubjectType = "G" Then FrameAgente.Visible = True Else FrameAgente.Visible = False

            ' The link frame is shown below group 5 and above group 8; groups 5 to 8 hide it, even
            ' though group 5 ran the CEE lookups above.
            If Val(mskGruppo.Text) < 5 Or Val(mskGruppo.Text) > 8 Then
                FrameAbbina.Visible = True
            Else
                FrameAbbina.Visible = False
            End If

        End Sub
    End Class
End Namespace
