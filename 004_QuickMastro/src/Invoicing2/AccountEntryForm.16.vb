' Saves the account shown on the form back to the ledger data. It builds an account key from the
' group, master and account boxes, and the key must already exist in the first table it opens. It
' then rewrites that record's base fields from the form. For two subject types it opens a second
' table, where it updates the matching record or appends a blank one, and fills registry, bank,
' payment and delivery fields; which controls feed those fields depends on the subject type and on
' IsDuplicateFound. After the tables are closed, fixed follow-up steps run in order: attachment
' copy, recipient saves, an optional pass that zeroes a numeric field on matching rows, a
' shared-registry save and an agent update.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Invoicing2
Partial Friend Class AccountEntryForm
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Takes all input from form controls and form-level fields such as SubjectType, AgentCode, the
	''' attachment paths, _isEstimate, _lastSearchText and IsDuplicateFound, and returns nothing.
	''' The only early exit is a missing account key in the first table, and then no record is
	''' written.
	''' </summary>
	Private Sub ExportInvoiceToLedger()
        ' AgentCode is settled before the key lookup, so a progressive number is drawn even on a
        ' run that later exits on a missing key. An agent that already has a code keeps it, and
        ' only a blank code gets a new number.
        If chkAgente.CheckState = System.Windows.Forms.CheckState.Checked Then
            If Trim(AgentCode) = "" Then AgentCode = DatabaseAccess.LedgerDatabase.NextProgressiveNumber()
        Else
            ' Clearing the code when the agent box is unticked leaves the agent slot of the
            ' combined search field blank and skips the agent update near the end.
            AgentCode = ""
        End If

        Dim sAppoC As String
        Dim newFIigliSiC, ControlCod As String
        Dim AA_Daplicare As String

        ' The key prefix is one character of the group mask plus two of the master mask, with the
        ' account box appended. For example, group "4", master "12" and account "0005" give
        ' "4120005". The rename pass below compares only seven characters against this key.
        sAppoC = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        ControlCod = sAppoC & txtConto.Text
        newFIigliSiC = ControlCod


        '-- Prende la descrizione descrittiva
        If SubjectType = "C" Or SubjectType = "O" Then
            ' From here on sAppoC holds the account description. It comes from the company-name
            ' box for subject types "C" and "O" and from the account-description box otherwise,
            ' and both tables receive it.
            sAppoC = txtRagione.Text
        Else
            sAppoC = txtDescriConto.Text
        End If

        '---- Cerca il conto se e' stato scelto un codice gia' esistente
        Data.BatchRunner.OpenReportTertiaryTable(Resources2.StringTable.GetString2(70), True)
        ' A zero from sx_Found means the key is absent. This step only edits an existing account
        ' and never creates one in this table.
        sx_Seek(ControlCod)
        If sx_Found() = 0 Then
            ' The table is closed before the message so the early exit does not leave it open.
            sx_Close()
            MsgBoxOverrides.MsgBox("ERRORE! Operazione terminata non trovato il codice " & ControlCod, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Sub
        Else

            ' sAppo3 is assigned only inside the second-table step and is read by the
            ' shared-registry save near the end.
            Dim sAppo3 As String
            Dim sAppoB As String

            '-- Modifica del 09/09/2016
            Dim sCodFisc As String = Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

            ' sCodFisc, built just above, joins characters 1-2, 4-5 and 7-10 of the current
            ' date-time text, so text shaped "AB/CD/EFGH ..." becomes "ABCDEFGH". sAppoB keeps the
            ' first character of the trimmed subject-type combo. It is stored at the registry step
            ' and then reused for the combined search and agent field.
            sAppoB = Mid(Trim(cmbTipoSoggetto.Text), 1, 1)

            '-- Dati Base
            sx_Replace(Resources2.StringTable.GetString2(127532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ControlCod)) 'Codice
            sx_Replace(Resources2.StringTable.GetString2(44606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(sAppoC))) 'Descrizione Conto
            sx_Replace(Resources2.StringTable.GetString2(127542), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SubjectType)) 'Gestione
            sx_Replace(Resources2.StringTable.GetString2(529100), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCodFisc))
            ' Val returns 0 for empty text and stops at the first character it cannot read, so an
            ' empty rate box stores 0. The value is rounded to two decimals, so 22.456 becomes
            ' 22.46.
            sx_PutDouble(Resources2.StringTable.GetString2(127594), System.Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqAmm.Text)), 2))
            sx_PutDouble(Resources2.StringTable.GetString2(127614), System.Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqInd.Text)), 2))
            sx_Replace(Resources2.StringTable.GetString2(131136), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD.Text))
            sx_Replace(Resources2.StringTable.GetString2(131148), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD.Text))
            sx_Replace(Resources2.StringTable.GetString2(254324), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD_ABB.Text))
            sx_Replace(Resources2.StringTable.GetString2(254346), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD_ABB.Text))
            ' The fund-code field gets txtCodFondo here, but the rename block below overwrites it
            ' with one of two fixed strings when the key qualifies.
            sx_Replace(Resources2.StringTable.GetString2(44948), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodFondo.Text))
            sx_PutDouble(Resources2.StringTable.GetString2(132046), System.Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqIndetraibile.Text)), 2))
            sx_Replace(Resources2.StringTable.GetString2(132070), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodSDS.Text))


            '-- Modifica del 23/03/2015
            If frameCarattere.Visible = True Then
                ' This field is written only while frameCarattere is visible. Otherwise the value
                ' already stored in the existing record is left unchanged.
                If OptCessione.Checked = True Then
                    sx_Replace(Resources2.StringTable.GetString2(386382), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(58)))
                Else
                    sx_Replace(Resources2.StringTable.GetString2(386382), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                End If

            End If

            '---- ++++ Rinomina Codice Conto
            Dim bRenameCod As Boolean = False

            ' And binds tighter than Or, so this passes when CacheMinutes is 4 on its own, or when
            ' IsVisibleTotals is set together with the key's first character equal to the second
            ' prefix string tested on the next line. The inner test then limits both cases to keys
            ' starting with one of those two prefixes.
            If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.IsVisibleTotals = True And Mid(ControlCod, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                If Mid(ControlCod, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(ControlCod, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                    ' bRenameCod ends True when the withholding box and _isEstimate disagree: the
                    ' box is ticked with _isEstimate False, or unticked with _isEstimate True. In
                    ' both branches the fund-code field is replaced by a fixed string.
                    If chkSoggARitenuta.CheckState = System.Windows.Forms.CheckState.Checked Then
                        If _isEstimate = False Then
                            bRenameCod = True
                        End If

                        sx_Replace(Resources2.StringTable.GetString2(44948), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                    Else
                        If _isEstimate = True Then bRenameCod = True

                        sx_Replace(Resources2.StringTable.GetString2(44948), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(44978)))

                    End If
                End If

            End If

            ' The report work area is selected and closed before the second table is opened by
            ' RunOrderedPageBatch.
            sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            'Chiude tutti gli indici aperti
            sx_Close()


            ' Only these two subject types get the second-table update and the attachment
            ' handling. For any other type sAppo3 stays unassigned and AttachmentLabel keeps its
            ' earlier value.
            If SubjectType = Resources2.StringTable.GetString2(58) Or SubjectType = Resources2.StringTable.GetString2(330) Then
                '-- Modifica 31/12/2012
                If Trim(AttachmentPath) = "" And Dir(AttachmentPath2, FileAttribute.Normal) <> "" And Trim(AttachmentPath2) <> "" Then
                    ' A generated name is used only when no AttachmentPath is set yet and
                    ' AttachmentPath2 is non-blank and Dir finds a file there. The name is the
                    ' account key, a fixed separator string and ClientNote. Otherwise the existing
                    ' AttachmentPath becomes the label.
                    AttachmentLabel = ControlCod & Resources2.StringTable.GetString2(1308) & SessionState.AppState.ClientNote
                Else
                    AttachmentLabel = AttachmentPath
                End If


                Dim sConAbbuonoAttiva As String
                ' sConAbbuonoAttiva is a flag string that takes one fixed value when chkRitenuta
                ' is ticked and another when it is not.
                If chkRitenuta.Checked = True Then
                    sConAbbuonoAttiva = Resources2.StringTable.GetString2(106)
                Else
                    sConAbbuonoAttiva = Resources2.StringTable.GetString2(360)
                End If


                Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True)
                '-- Recupera il record letto con seek, viene fato qui il seek perche' potrebbe
                '-- trovare un codice file diverso appena sotto elencato (debitori/creditori varii gerarchia)
                If sx_Seek(ControlCod) = 0 Then
                    ' A zero seek result means the key is missing here, so a blank record is
                    ' appended and the writes below fill it, leaving sAppo3 empty. Otherwise
                    ' sAppo3 takes the current value of one field for the shared-registry save.
                    sAppo3 = ""
                    sx_AppendBlank()
                Else
                    sAppo3 = sx_GetString(Resources2.StringTable.GetString2(602782))
                End If

                '----- Chiude tutti gli indici che sono su aziende.. tb_schesg (km_schesg, ks_schesg, jk_schesg)
                '--- Per non bloccare la ricorda nel aggiorna dati
                sx_CloseIndexes()

                ' Each write from here targets the record found or appended above. The key goes
                ' first, so an appended blank record receives its code.
                sx_Replace(Resources2.StringTable.GetString2(103644), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ControlCod))
                sx_Replace(Resources2.StringTable.GetString2(31548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sAppoC))
                sx_Replace(Resources2.StringTable.GetString2(31592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPIVA.Text))
                sx_Replace(Resources2.StringTable.GetString2(31608), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtIndirizzo.Text)))
                sx_Replace(Resources2.StringTable.GetString2(94020), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNumCivico.Text))
                sx_Replace(Resources2.StringTable.GetString2(31624), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCitta.Text)))
                sx_Replace(Resources2.StringTable.GetString2(31632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtProv.Text)))
                sx_Replace(Resources2.StringTable.GetString2(31616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCap.Text))
                ' At this point sAppoB still holds the first character of the subject-type combo.
                sx_Replace(Resources2.StringTable.GetString2(94174), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sAppoB))
                sx_Replace(Resources2.StringTable.GetString2(31600), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodFiscale.Text)))
                sx_Replace(Resources2.StringTable.GetString2(94182), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sConAbbuonoAttiva))
                sx_Replace(Resources2.StringTable.GetString2(31566), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtContoAbbi.Text))
                sx_Replace(Resources2.StringTable.GetString2(93992), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodArtiPred.Text))

                ' _lastSearchText is padded and cut to exactly seven characters, followed by 50
                ' spaces. Taking 30 characters and appending AgentCode puts the agent code at
                ' position 31. For "ABC" and agent "12", sAppoB is "ABC", 27 spaces, "12", then 50
                ' spaces.
                newFIigliSiC = Mid(_lastSearchText & Space(7), 1, 7) & Space(50)

                sAppoB = Mid(newFIigliSiC, 1, 30) & AgentCode & Space(50)
                sx_Replace(Resources2.StringTable.GetString2(94010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sAppoB))
                sx_Replace(Resources2.StringTable.GetString2(31582), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtSTATO.Text)))
                sx_Replace(Resources2.StringTable.GetString2(299542), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtProvNascita.Text)))
                sx_Replace(Resources2.StringTable.GetString2(132088), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtNatoA.Text)))
                sx_Replace(Resources2.StringTable.GetString2(132102), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtNatoIl.Text)))
                sx_Replace(Resources2.StringTable.GetString2(132338), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtEMAILPEC.Text)))
                sx_Replace(Resources2.StringTable.GetString2(132118), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtEmail.Text))
                sx_Replace(Resources2.StringTable.GetString2(132132), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFax.Text))
                sx_Replace(Resources2.StringTable.GetString2(132142), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtTelefono.Text))
                sx_Replace(Resources2.StringTable.GetString2(132162), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCellulare.Text))
                sx_Replace(Resources2.StringTable.GetString2(132184), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRagioneExtra.Text)))

                sx_Replace(Resources2.StringTable.GetString2(94138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtAnnotazioni.Text)))
                sx_Replace(Resources2.StringTable.GetString2(94156), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtAnnotazioni2.Text)))
                sx_Replace(Resources2.StringTable.GetString2(94280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodIVAPredf.Text)))
                sx_Replace(Resources2.StringTable.GetString2(299586), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodCatastale.Text)))

                If CheckAnagraficaComune.CheckState = System.Windows.Forms.CheckState.Checked Then
                    sx_Replace(Resources2.StringTable.GetString2(425522), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                Else
                    sx_Replace(Resources2.StringTable.GetString2(425522), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                End If

                If Trim(AttachmentPath2) = "" And AttachmentErased Then
                    sx_Replace(Resources2.StringTable.GetString2(93970), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("")) 'Studio associato
                Else
                    sx_Replace(Resources2.StringTable.GetString2(93970), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AttachmentLabel)) 'Studio associato
                End If

                If chkStabOrg.CheckState = System.Windows.Forms.CheckState.Checked Then
                    sx_Replace(Resources2.StringTable.GetString2(386578), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                Else
                    sx_Replace(Resources2.StringTable.GetString2(386578), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                End If


                If chkRappFisc.CheckState = System.Windows.Forms.CheckState.Checked Then
                    sx_Replace(Resources2.StringTable.GetString2(386596), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                Else
                    sx_Replace(Resources2.StringTable.GetString2(386596), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                End If

                Dim CodCatEsteta As String
                ' The black-list combo text is padded with six spaces and characters 3 to 5 are
                ' taken, so the stored code always has three characters. For example, "01XYZ desc"
                ' gives "XYZ" and an empty combo gives three spaces.
                CodCatEsteta = Mid(cmbBlackList.Text & Space(6), 3, 3)
                sx_Replace(Resources2.StringTable.GetString2(386616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodCatEsteta))


                '-----------------------------
                If SubjectType = Resources2.StringTable.GetString2(330) Then
                    '--- Aggiornamneto su tu_conti
                    sx_Replace(Resources2.StringTable.GetString2(31566), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCoAbbiMain.Text))
                    ' For this subject type, txtCoAbbiMain replaces the value written earlier from
                    ' txtContoAbbi, and the IBAN text passes through EncodeField before storing.
                    ' If IsDuplicateFound is also set, the block further down rewrites both IBAN
                    ' fields from the other boxes.
                    sx_Replace(Resources2.StringTable.GetString2(9258), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeField(txtIBANForni.Text)))
                    sx_Replace(Resources2.StringTable.GetString2(85588), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtEBANForni.Text))

                    '--- Aggiornamento su tu_clforn
                    If Trim(txtCodIVAInd.Text) <> "" Then
                        ' The rate is tied to the code: both are written when a code is entered
                        ' and both are blanked when it is empty.
                        sx_Replace(Resources2.StringTable.GetString2(655808), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodIVAInd.Text))
                        sx_Replace(Resources2.StringTable.GetString2(655830), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtAliqIndetraIVA.Text)))
                    Else
                        sx_Replace(Resources2.StringTable.GetString2(655808), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        sx_Replace(Resources2.StringTable.GetString2(655830), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))

                    End If
                End If


                '-----------------------------
                '--- Modifica del 30/06/2017
                '--- se sto trasformando il codice in fattura elettronica


                If SubjectType = Resources2.StringTable.GetString2(58) Or IsDuplicateFound = True Then
                    '--- Aggiornamneto su tu_clforn

                    sx_Replace(Resources2.StringTable.GetString2(94250), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRifAmministraz.Text)))
                    ' This branch runs for the other subject type, or for either type when
                    ' IsDuplicateFound is set. It fills the IBAN, instalment rates, due dates,
                    ' price list, carrier, payment, delivery and bank fields from the first set of
                    ' controls.
                    sx_Replace(Resources2.StringTable.GetString2(94270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(cmbFTECodDestinatario.Text)))
                    Dim sSplitPayment As String
                    ' The split-payment flag starts as one fixed string and switches to another
                    ' only when chkSplitPayment is ticked.
                    sSplitPayment = Resources2.StringTable.GetString2(360)
                    If chkSplitPayment.CheckState = System.Windows.Forms.CheckState.Checked Then sSplitPayment = Resources2.StringTable.GetString2(106)
                    sx_Replace(Resources2.StringTable.GetString2(94230), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sSplitPayment))

                    '--- Aggiornamneto su tu_conti
                    sx_Replace(Resources2.StringTable.GetString2(9258), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeField(txtIBAN.Text)))
                    sx_Replace(Resources2.StringTable.GetString2(85588), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtEBAN.Text))

                    sx_Replace(Resources2.StringTable.GetString2(132194), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRata1.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132216), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRata2.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132238), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRata3.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132260), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRata4.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132282), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadenze1.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132296), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadenze2.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132310), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadenze3.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132324), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadenze4.Text))


                    ' With chkListino unticked a fixed string is stored, so any selection left in
                    ' cmbListino is ignored.
                    If chkListino.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                        sx_Replace(Resources2.StringTable.GetString2(31530), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                    Else
                        sx_Replace(Resources2.StringTable.GetString2(31530), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbListino.Text))
                    End If

                    sx_Replace(Resources2.StringTable.GetString2(85936), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbVettore.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94300), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                    sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestinatario1.Text))
                    sx_Replace(Resources2.StringTable.GetString2(91198), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestinatario2.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94042), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestiIndi.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94084), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestiCitta.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestiProv.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94064), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestiCap.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94212), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(AccountNumberBox.Text)))
                    sx_Replace(Resources2.StringTable.GetString2(85458), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCIN.Text))
                    sx_Replace(Resources2.StringTable.GetString2(9270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtABI.Text))
                    sx_Replace(Resources2.StringTable.GetString2(9280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCAB.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94190), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtIntestaCC.Text)))

                Else
                    '---- Modifica del 02/09/2016
                    '---- aggiornado tu_clforn anche se sto creando un nuod codice da zero e non converto

                    Dim sSplitPayment As String
                    ' This branch fills the same instalment, reference and bank fields from the
                    ' second set of controls. It also writes a separate flag that switches to the
                    ' ticked value only when chkAutoFattura is ticked.
                    sSplitPayment = Resources2.StringTable.GetString2(480)
                    If chkAutoFattura.CheckState = System.Windows.Forms.CheckState.Checked Then sSplitPayment = Resources2.StringTable.GetString2(106)
                    sx_Replace(Resources2.StringTable.GetString2(649460), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sSplitPayment))



                    sx_Replace(Resources2.StringTable.GetString2(132194), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRataForni1.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132216), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRataForni2.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132238), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRataForni3.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132260), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRataForni4.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132282), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadForni1.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132296), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadForni2.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132310), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadForni3.Text))
                    sx_Replace(Resources2.StringTable.GetString2(132324), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbScadForni4.Text))

                    sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiferimento1.Text))
                    sx_Replace(Resources2.StringTable.GetString2(91198), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiferimento2.Text))

                    'TU - conti
                    sx_Replace(Resources2.StringTable.GetString2(94212), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtForniCC.Text)))
                    sx_Replace(Resources2.StringTable.GetString2(85458), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtForniCIN.Text))
                    sx_Replace(Resources2.StringTable.GetString2(9270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtForniABI.Text))
                    sx_Replace(Resources2.StringTable.GetString2(9280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtForniCAB.Text))
                    sx_Replace(Resources2.StringTable.GetString2(94190), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtForniIntesta.Text)))

                End If

                ' The second table is closed before RunProcess and the attachment copy run.
                sx_Close()

                Connections.LicenseVerifier.RunProcess(SessionState.AppState.WebsiteUrl, False, False, False)

                If Trim(AttachmentLabel) <> "" Then
                    ' And binds before Or, so the copy runs when AttachmentPath2 is non-blank, or
                    ' when it is blank and AttachmentErased is set. A blank AttachmentLabel skips
                    ' the copy entirely.
                    If Trim(AttachmentPath2) = "" And AttachmentErased Or Trim(AttachmentPath2) <> "" Then
                        AmountTools.AppHelpers.CopyFiles(AttachmentPath2, AttachmentLabel)
                    End If
                End If

            End If

            If SubjectType = Resources2.StringTable.GetString2(58) Then
                ' Recipient saves run after the tables are closed and receive only the account
                ' key.
                SaveRecipients(ControlCod)
            End If

            If SubjectType = Resources2.StringTable.GetString2(58) Or SubjectType = Resources2.StringTable.GetString2(330) Then
                If chkStabOrg.CheckState = System.Windows.Forms.CheckState.Checked Or chkRappFisc.CheckState = System.Windows.Forms.CheckState.Checked Then

                    ' SaveRecipientRecord runs for both subject types whenever chkStabOrg or
                    ' chkRappFisc is ticked.
                    SaveRecipientRecord(ControlCod)
                End If
            End If


            If bRenameCod Then
                ' The rename pass walks the table opened by RunBankSequence until Eof. sx_Skip(1)
                ' runs on every row, matched or not, which is what lets the loop reach the end.
                Data.BatchRunner.RunBankSequence(Resources2.StringTable.GetString2(70), True)

                Do While sx_Eof() = 0
                    ' Only the first seven characters of the trimmed value are compared. A row
                    ' matches key "4120005" when its value begins with it, and a key longer than
                    ' seven characters never matches.
                    AA_Daplicare = sx_GetString(Resources2.StringTable.GetString2(522882)).Trim
                    '-- se e' lo stesso  movimento da aggiornare aggiorno il codice file clifor
                    If Mid(AA_Daplicare, 1, 7) = ControlCod Then
                        ' Round(0, 2) is simply 0. Each matching row gets this numeric field
                        ' zeroed and is committed one row at a time.
                        sx_PutDouble(Resources2.StringTable.GetString2(30032), System.Math.Round(0, 2))
                        sx_Commit()
                    End If
                    sx_Skip(1)

                Loop
                sx_Close()
            End If

            If Me.CheckAnagraficaComune.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' sAppo3 carries the value read at the second lookup. It is empty for a newly
                ' appended record and unassigned when the subject-type branch did not run.
                Dim bSaved As Boolean = LegacyDbSync.DatabaseMaintenance.SaveRecord(ControlCod, sAppo3)
            End If


            'nel caso di Agente ha caricato un nuovo codice va veificato se il cliente in conto movimenti di secondo gruppo
            '-- se lo trova lo sovrascriva con il codice agente
            If chkAgente.CheckState = System.Windows.Forms.CheckState.Checked And AgentCode <> "" Then
                ' This runs only for agent accounts that have a code, which is either the code
                ' kept or the code drawn at the top of the method. That code and the account key
                ' are passed to UpdateRecordByKey.
                DatabaseAccess.LedgerDatabase.UpdateRecordByKey(AgentCode, ControlCod)
            End If


            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(655918), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            ' The confirmation and ResetForm run only on this path, after every save step. The
            ' missing-key exit leaves the form as it was.
            ResetForm()

        End If

    End Sub
End Class
End Namespace
