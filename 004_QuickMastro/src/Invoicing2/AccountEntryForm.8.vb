' Creates or updates a chart-of-accounts sub-account from the form's fields, and for customers
' ("C") or suppliers ("P") also writes their master data record. SaveJournalEntries first builds a
' three-character group/mastro prefix and finds a free code under it in the tertiary table. It
' then fills that record and, for C/P, a second record keyed by the same code. Optionally it
' creates a linked service sub-fund record, saves attachments, recipients and agent links. When
' duplication is ticked it swaps C and P, re-points the form to the duplication mastro and jumps
' back to startdup to save a mirrored second account.
#Region "Imports"

Imports System.Math
Imports Apollo.ApolloAPI
Imports ApolloFormatting.ByteConverter

#End Region

Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub SaveJournalEntries()

        Dim lgCatOK As Boolean
        Dim lgProSeek As Boolean
        Dim cSottoConto As String
        Dim cBlackList As String
        Dim cConto As String
        Dim lgAdd As Boolean = False
        Dim cSeqCo As String
        Dim cRagiCo As String
        Dim cMasCo As String
        Dim cSerPC As String
        Dim cCodFPC As String
        Dim cRagioneV As String
        Dim cSichiamo As String
        Dim cSeqSotto As String
        Dim cMastroDup As String
        Dim cContoDup As String
        Dim lgFirstDup As Boolean
        Dim cNewSeq As String
        Dim cTipoSogg As String
        Dim cCoservSN As String
        Dim cDatap As String
        Dim xdum As String
        Dim cFTECodDestinatario As String
        Dim appris As String

        ' AgentCode is cleared on every save and only gets a fresh progressive number when the
        ' agent box is ticked; it is set before startdup, so a duplicated second pass reuses the
        ' same number.
        AgentCode = ""

        If chkAgente.CheckState = CheckState.Checked Then AgentCode = DatabaseAccess.LedgerDatabase.NextProgressiveNumber()

        ' These three values are initialised above the startdup label so the GoTo loop does not
        ' reset them; lgFirstDup and cContoDup are how the second pass knows it is the duplicate.
        cCoservSN = Space(3)
        lgFirstDup = True
        cContoDup = "<NODUP>"

startdup:

        ' The prefix is one group character plus two mastro characters, padded with spaces, e.g.
        ' group "4" and mastro "1" give "41 ", while mastro "10" gives "410".
        cSeqCo = Mid(mskGruppo.Text, 1, 1) + Mid(mskMastro.Text + "  ", 1, 2)

        cConto = cSeqCo + txtConto.Text

        cSeqSotto = cConto

        ' Customers and suppliers take their description from the company-name box, while every
        ' other subject type uses the plain account description.
        If SubjectType = "C" Or SubjectType = "P" Then
            cRagioneV = txtRagione.Text
        Else
            cRagioneV = txtDescriConto.Text
        End If

        ' When a customer or supplier has no fund code, the sub-fund prefix is read from field "e"
        ' of the record keyed by the account prefix, falling back to the prefix itself if that is
        ' blank; only a Yes answer sets lgAdd, which drives the sub-fund block further down.
        If SubjectType = "C" Or SubjectType = "P" Then
            If Trim(txtCodFondo.Text) = "" Then
                cCoservSN = cSeqCo
                Call Data.BatchRunner.OpenReportOutputTextTable("", True)
                Call sx_Seek(cSeqCo)
                If sx_Found() <> 0 Then cCoservSN = sx_GetString("e").Trim
                Call sx_Close()
                If Trim(cCoservSN) = "" Then
                    cCoservSN = cSeqCo
                Else
                End If
                If QuickMastro.MsgBoxOverrides.MsgBox("Sotto fondo Servizio vuoto!" + vbCrLf + "Richiesta Gestione Ins-Mod Sotto_Fondo " + cCoservSN + "?", MsgBoxStyle.YesNo, "QuickMastro") = MsgBoxResult.Yes Then
                    lgAdd = True
                Else
                End If
            End If
        End If

        ' From here the current table is the tertiary one; the later sx_Select on
        ' ReportTertiaryTableArea returns to it after the C/P table is used.
        Call Data.BatchRunner.OpenReportTertiaryTable("S", True)

        ' AllocateNextCode gives the starting candidate; the loop then probes forward, appending a
        ' blank record at the first missing code or reusing an existing record whose "x" field
        ' holds the "<VUOTO>" marker.
        cSeqSotto = AllocateNextCode(cSeqCo)

        Do
            If sx_Seek(cSeqSotto) = 0 Then
                sx_AppendBlank()
                Exit Do
            End If

            appris = sx_GetString("x").Trim

            If appris = "<VUOTO>" Then
                Exit Do
            End If

            ' The four characters after the prefix are the numeric suffix, e.g. "4100012" passes
            ' "0012" to IncrementNumber; a result whose Val is -1 closes every table and abandons
            ' the save without any message.
            xdum = Mid(cSeqSotto, 4, 4)
            cNewSeq = Formatting.AmountFormatter.IncrementNumber(xdum, False)
            If Val(cNewSeq) = -1 Then
                Call sx_CloseAll()
                Exit Sub
            End If
            cSeqSotto = cSeqCo + cNewSeq
        Loop

        ' Characters 1-2, 4-5 and 7-10 of the session date-time text are joined with their
        ' separators removed, e.g. "AB/CD/EFGH hh:mm" becomes "ABCDEFGH".
        cDatap = Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) + Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) + Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

        Call sx_Replace("w", 1024, ToDefaultBytes(cSeqSotto))

        Call sx_Replace("x", 1024, ToDefaultBytes(UCase(cRagioneV)))

        Call sx_Replace("b", 1024, ToDefaultBytes(""))

        Call sx_Replace("f", 1024, ToDefaultBytes(""))

        Call sx_Replace("B", 1024, ToDefaultBytes(""))

        Call sx_Replace("C", 1024, ToDefaultBytes(""))

        Call sx_Replace("y", 1024, ToDefaultBytes(SubjectType))

        Call sx_Replace("do", 1024, ToDefaultBytes(cDatap))

        ' Rates are normalised, parsed with Val, rounded to two decimals and turned back to text
        ' with Str, which adds a leading space for positive values, e.g. "22.456" is stored as "
        ' 22.46".
        Call sx_Replace("Aliq", 1024, ToDefaultBytes(Str(Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqAmm.Text)), 2))))

        Call sx_Replace("AliInd", 1024, ToDefaultBytes(Str(Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqInd.Text)), 2))))

        Call sx_Replace("CEE_DARE_COD", 1024, ToDefaultBytes(txtCEE_DARE_COD.Text))
        Call sx_Replace("CEE_AVERE_COD", 1024, ToDefaultBytes(txtCEE_AVERE_COD.Text))
        Call sx_Replace("CEE_DARE_COD_ABB", 1024, ToDefaultBytes(txtCEE_DARE_COD_ABB.Text))
        Call sx_Replace("CEE_AVERE_COD_ABB", 1024, ToDefaultBytes(txtCEE_AVERE_COD_ABB.Text))

        Call sx_Replace("AliInde", 1024, ToDefaultBytes(Str(Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqIndetraibile.Text)), 2))))

        Call sx_Replace("CodSDS", 1024, ToDefaultBytes(txtCodSDS.Text))

        ' The "Carattere" field is written only while its frame is shown; otherwise the record
        ' keeps whatever value it already had.
        If frameCarattere.Visible = True Then
            If OptCessione.Checked = True Then
                Call sx_Replace("Carattere", 1024, ToDefaultBytes("C"))
            Else
                Call sx_Replace("Carattere", 1024, ToDefaultBytes("S"))
            End If
        End If

        ' And binds tighter than Or, so this holds when CacheMinutes is 4, or when IsVisibleTotals
        ' is set and the code starts with "2"; the inner test then limits the withholding flag to
        ' codes starting with "4" or "2".
        If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.IsVisibleTotals And Mid(cSeqSotto, 1, 1) = "2" Then
            If Mid(cSeqSotto, 1, 1) = "4" Or Mid(cSeqSotto, 1, 1) = "2" Then
                If chkSoggARitenuta.CheckState = CheckState.Checked Then
                    Call sx_Replace("e", 1024, ToDefaultBytes("S"))
                Else
                    Call sx_Replace("e", 1024, ToDefaultBytes("N"))
                End If
            End If
        End If

        ' Customers and suppliers also get a master data record in a second table, keyed by the
        ' same code as the sub-account, found or appended the same way.
        If SubjectType = "C" Or SubjectType = "P" Then

            ' The attachment label combines the account code with the session client note; it is
            ' both stored in "DescrAgente" and used as the target name when attachments are copied
            ' after the tables are closed.
            AttachmentLabel = cSeqSotto + "-" + SessionState.AppState.ClientNote

            ' Only the first character of the trimmed subject-type combo text is stored.
            cTipoSogg = Mid(Trim(cmbTipoSoggetto.Text), 1, 1)
            Call Data.BatchRunner.RunOrderedPageBatch("S", True)
            If sx_Seek(cSeqSotto) = 0 Then
                sx_AppendBlank()
            End If

            Call sx_Replace("d", 1024, ToDefaultBytes(cSeqSotto))
            Call sx_Replace("ii", 1024, ToDefaultBytes(cRagioneV))
            Call sx_Replace("l", 1024, ToDefaultBytes(txtPIVA.Text))
            Call sx_Replace("p", 1024, ToDefaultBytes(txtIndirizzo.Text))
            Call sx_Replace("civico", 1024, ToDefaultBytes(txtNumCivico.Text))
            Call sx_Replace("m", 1024, ToDefaultBytes(txtCitta.Text))
            Call sx_Replace("o", 1024, ToDefaultBytes(txtProv.Text))
            Call sx_Replace("n", 1024, ToDefaultBytes(txtCap.Text))
            Call sx_Replace("pc", 1024, ToDefaultBytes(cTipoSogg))
            Call sx_Replace("sx", 1024, ToDefaultBytes(txtCodFiscale.Text))

            If chkRitenuta.Checked = True Then
                Call sx_Replace("agec", 1024, ToDefaultBytes("S"))
            Else
                Call sx_Replace("agec", 1024, ToDefaultBytes("N"))
            End If

            Call sx_Replace("o", 1024, ToDefaultBytes(txtContoAbbi.Text))
            Call sx_Replace("i", 1024, ToDefaultBytes(txtCodArtiPred.Text))

            cSichiamo = Space(50)
            ' The agent code is placed after 30 leading spaces, so it always starts at character
            ' 31 of the stored text; an empty AgentCode leaves just the 30 spaces.
            cRagiCo = Mid(cSichiamo, 1, 30) + AgentCode
            Call sx_Replace("j", 1024, ToDefaultBytes(cRagiCo))
            Call sx_Replace("q", 1024, ToDefaultBytes(UCase(txtSTATO.Text)))
            Call sx_Replace("ragprovincia", 1024, ToDefaultBytes(UCase(txtProvNascita.Text)))
            Call sx_Replace("a", 1024, ToDefaultBytes(UCase(txtNatoA.Text)))
            Call sx_Replace("b", 1024, ToDefaultBytes(UCase(txtNatoIl.Text)))
            Call sx_Replace("r", 1024, ToDefaultBytes(txtEmail.Text))
            Call sx_Replace("t", 1024, ToDefaultBytes(txtFax.Text))
            Call sx_Replace("s", 1024, ToDefaultBytes(txtTelefono.Text))
            Call sx_Replace("mo", 1024, ToDefaultBytes(txtCellulare.Text))
            Call sx_Replace("ragsoc", 1024, ToDefaultBytes(UCase(txtRagioneExtra.Text)))
            Call sx_Replace("Note", 1024, ToDefaultBytes(Trim(txtAnnotazioni.Text)))
            Call sx_Replace("Note2", 1024, ToDefaultBytes(Trim(txtAnnotazioni2.Text)))
            Call sx_Replace("bb", 1024, ToDefaultBytes(Trim(txtEMAILPEC.Text)))
            Call sx_Replace("cc", 1024, ToDefaultBytes(Trim(txtCodCatastale.Text)))
            ' Each check box is stored as a one-character "S" or "N" flag.
            If CheckAnagraficaComune.CheckState = CheckState.Checked Then
                Call sx_Replace("AnagraficaComune", 1024, ToDefaultBytes(CStr("S")))
            Else
                Call sx_Replace("AnagraficaComune", 1024, ToDefaultBytes(CStr("N")))
            End If
            If chkStabOrg.CheckState = CheckState.Checked Then
                Call sx_Replace("StabOrg", 1024, ToDefaultBytes(CStr("S")))
            Else
                Call sx_Replace("StabOrg", 1024, ToDefaultBytes(CStr("N")))
            End If

            If chkRappFisc.CheckState = CheckState.Checked Then
                Call sx_Replace("RappFisc", 1024, ToDefaultBytes(CStr("S")))
            Else
                Call sx_Replace("RappFisc", 1024, ToDefaultBytes(CStr("N")))
            End If

            ' The attachment label is blanked only when there is no new attachment path and the
            ' erase flag is set; in every other case the label is written.
            If Trim(AttachmentPath2) = "" And AttachmentErased = True Then
                Call sx_Replace("DescrAgente", 1024, ToDefaultBytes(""))
            Else
                Call sx_Replace("DescrAgente", 1024, ToDefaultBytes(AttachmentLabel))
            End If

            ' An empty default VAT code box leaves the stored value untouched instead of clearing
            ' it.
            If Trim(txtCodIVAPredf.Text) <> "" Then
                Call sx_Replace("ivapre", 1024, ToDefaultBytes(Trim(txtCodIVAPredf.Text)))
            End If

            ' Characters 3 to 5 of the blacklist combo text are kept, padded with six spaces so an
            ' empty combo stores three spaces, e.g. "1-ABC text" gives "ABC".
            cBlackList = Mid(cmbBlackList.Text + Space(6), 3, 3)
            Call sx_Replace("ClaBlk", 1024, ToDefaultBytes(cBlackList))

            ' Supplier bank details are written here; the IBAN goes through EncodeField before
            ' storage while the second bank field is stored as typed.
            If SubjectType = "P" Then
                Call sx_Replace("o", 1024, ToDefaultBytes(txtCoAbbiMain.Text))
                Call sx_Replace("optout", 1024, ToDefaultBytes(CodeValues.DataHelper.EncodeField(txtIBANForni.Text)))
                Call sx_Replace("eoptout", 1024, ToDefaultBytes(txtEBANForni.Text))
            End If

            ' Customers, and any subject when IsDuplicateFound is set, take the customer set of
            ' billing, payment, delivery and bank fields; all others fall to the supplier set in
            ' the Else branch.
            If SubjectType = "C" Or IsDuplicateFound = True Then
                'RIFERIMENTO AMMINISTRAZIONE (FATTURA PA)
                Call sx_Replace("RifAmm", 1024, ToDefaultBytes(UCase(txtRifAmministraz.Text)))

                'DESTINATARIO CODICE UFFICIO (FTE)
                Call sx_Replace("FteCodDest", 1024, ToDefaultBytes(UCase(cmbFTECodDestinatario.Text)))

                ' The "FatturaPA" field carries the split payment flag for customers, while in the
                ' supplier branch the same field carries the self-invoice flag.
                cFTECodDestinatario = "N"
                If chkSplitPayment.CheckState = CheckState.Checked Then cFTECodDestinatario = "S"
                Call sx_Replace("FatturaPA", 1024, ToDefaultBytes(cFTECodDestinatario))

                Call sx_Replace("optout", 1024, ToDefaultBytes(CodeValues.DataHelper.EncodeField(txtIBAN.Text)))
                Call sx_Replace("eoptout", 1024, ToDefaultBytes(txtEBAN.Text))

                Call sx_Replace("AliqRata1", 1024, ToDefaultBytes(txtAliqRata1.Text))
                Call sx_Replace("AliqRata2", 1024, ToDefaultBytes(txtAliqRata2.Text))
                Call sx_Replace("AliqRata3", 1024, ToDefaultBytes(txtAliqRata3.Text))
                Call sx_Replace("AliqRata4", 1024, ToDefaultBytes(txtAliqRata4.Text))
                Call sx_Replace("ScadRata1", 1024, ToDefaultBytes(cmbScadenze1.Text))
                Call sx_Replace("ScadRata2", 1024, ToDefaultBytes(cmbScadenze2.Text))
                Call sx_Replace("ScadRata3", 1024, ToDefaultBytes(cmbScadenze3.Text))
                Call sx_Replace("ScadRata4", 1024, ToDefaultBytes(cmbScadenze4.Text))

                ' With the price list box unticked "N" is stored; otherwise the chosen list text
                ' is saved.
                If chkListino.CheckState = CheckState.Unchecked Then
                    Call sx_Replace("Listino", 1024, ToDefaultBytes("N"))
                Else
                    Call sx_Replace("Listino", 1024, ToDefaultBytes(cmbListino.Text))
                End If

                Call sx_Replace("punto", 1024, ToDefaultBytes(cmbVettore.Text))
                Call sx_Replace("codpagam", 1024, ToDefaultBytes(cmbPagamento.Text))

                Call sx_Replace("Desti1", 1024, ToDefaultBytes(txtDestinatario1.Text))
                Call sx_Replace("Desti2", 1024, ToDefaultBytes(txtDestinatario2.Text))
                Call sx_Replace("DestiIndi", 1024, ToDefaultBytes(txtDestiIndi.Text))
                Call sx_Replace("DestiCitta", 1024, ToDefaultBytes(txtDestiCitta.Text))
                Call sx_Replace("DestiProv", 1024, ToDefaultBytes(txtDestiProv.Text))
                Call sx_Replace("DestiCap", 1024, ToDefaultBytes(txtDestiCap.Text))
                Call sx_Replace("NumeroCarata", 1024, ToDefaultBytes(UCase(AccountNumberBox.Text)))
                Call sx_Replace("CIN", 1024, ToDefaultBytes(txtCIN.Text))
                Call sx_Replace("ABI", 1024, ToDefaultBytes(txtABI.Text))
                Call sx_Replace("CAB", 1024, ToDefaultBytes(txtCAB.Text))
                Call sx_Replace("IntestaCarata", 1024, ToDefaultBytes(UCase(txtIntestaCC.Text)))

            Else

                Dim cFtePA As String
                cFtePA = "N"
                If chkAutoFattura.CheckState = CheckState.Checked Then cFtePA = "S"
                Call sx_Replace("FatturaPA", 1024, ToDefaultBytes(cFtePA))

                Call sx_Replace("AliqRata1", 1024, ToDefaultBytes(txtAliqRataForni1.Text))
                Call sx_Replace("AliqRata2", 1024, ToDefaultBytes(txtAliqRataForni2.Text))
                Call sx_Replace("AliqRata3", 1024, ToDefaultBytes(txtAliqRataForni3.Text))
                Call sx_Replace("AliqRata4", 1024, ToDefaultBytes(txtAliqRataForni4.Text))
                Call sx_Replace("ScadRata1", 1024, ToDefaultBytes(cmbScadForni1.Text))
                Call sx_Replace("ScadRata2", 1024, ToDefaultBytes(cmbScadForni2.Text))
                Call sx_Replace("ScadRata3", 1024, ToDefaultBytes(cmbScadForni3.Text))
                Call sx_Replace("ScadRata4", 1024, ToDefaultBytes(cmbScadForni4.Text))

                Call sx_Replace("Desti1", 1024, ToDefaultBytes(txtRiferimento1.Text)) ' fisico campo non spostare
                Call sx_Replace("Desti2", 1024, ToDefaultBytes(txtRiferimento2.Text)) ' fisico campo non spostare

                Call sx_Replace("NumeroCarata", 1024, ToDefaultBytes(UCase(txtForniCC.Text)))
                Call sx_Replace("CIN", 1024, ToDefaultBytes(txtForniCIN.Text))
                Call sx_Replace("ABI", 1024, ToDefaultBytes(txtForniABI.Text))
                Call sx_Replace("CAB", 1024, ToDefaultBytes(txtForniCAB.Text))
                Call sx_Replace("IntestaCarata", 1024, ToDefaultBytes(UCase(txtForniIntesta.Text)))

            End If

            ' Only the master data table is closed, so the tertiary table opened earlier stays
            ' available for the sub-fund block.
            Call sx_Close()
        End If


        Call sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

        ' The sub-fund path scans records from the sub-fund prefix while their first three
        ' characters still match, remembering the last code and stopping early at the first
        ' "<VUOTO>" record to reuse it.
        If lgAdd = True Then

            lgProSeek = False
            cNewSeq = "001"

            cSottoConto = cCoservSN + cNewSeq


            If sx_Seek(cCoservSN) <> 0 Then
                While Not sx_Eof()
                    cMasCo = sx_GetString("w")
                    cSerPC = sx_GetString("x").Trim

                    If Mid(cMasCo, 1, 3) <> Mid(cSottoConto, 1, 3) Then
                        Exit While
                    End If

                    cSottoConto = cMasCo

                    If cSerPC = "<VUOTO>" Then
                        lgProSeek = True
                        Exit While
                    End If

                    Call sx_Skip(1)
                End While
            End If

            ' A reused "<VUOTO>" record keeps its own suffix; otherwise the last suffix seen is
            ' incremented, e.g. when nothing matches, cSottoConto stays prefix plus "001", so
            ' "001" is what gets incremented.
            cNewSeq = Mid(cSottoConto, 4, 4)

            If lgProSeek = False Then
                xdum = Mid(cSottoConto, 4, 4)
                cNewSeq = Formatting.AmountFormatter.IncrementNumber(xdum, False)
            End If

            ' A failed increment closes all tables, clears the form and puts the cursor back on
            ' the group field, so nothing more is saved.
            If Val(cNewSeq) = -1 Then
                Call sx_CloseAll()
                Call ResetForm()
                mskGruppo.Focus()
                Exit Sub
            End If

            cCodFPC = cCoservSN + cNewSeq

            ' The sub-fund code must be absent or hold the "<VUOTO>" marker; any other existing
            ' record aborts the save with an error message.
            If sx_Seek(cCodFPC) = 0 Then
                Call sx_AppendBlank()
            Else
                appris = sx_GetString("x").Trim
                If appris <> "<VUOTO>" Then
                    Call sx_CloseAll()
                    Call QuickMastro.MsgBoxOverrides.MsgBox("Inserimento anagrafica: problema con il codice", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "QuickMastro")
                    Exit Sub
                End If
            End If

            cSichiamo = "Anagrafica sotto fondo servizio " + UCase(cRagioneV)

            Call sx_Replace("w", 1024, ToDefaultBytes(cCodFPC))
            Call sx_Replace("x", 1024, ToDefaultBytes(cSichiamo))
            Call sx_Replace("b", 1024, ToDefaultBytes(""))
            Call sx_Replace("f", 1024, ToDefaultBytes(""))
            Call sx_Replace("B", 1024, ToDefaultBytes(""))
            Call sx_Replace("C", 1024, ToDefaultBytes(""))
            Call sx_Replace("y", 1024, ToDefaultBytes(SubjectType))
            Call sx_Replace("do", 1024, ToDefaultBytes(cDatap))
            Call sx_Replace("Aliq", 1024, ToDefaultBytes(""))
            Call sx_Replace("AliInd", 1024, ToDefaultBytes(""))
            Call sx_Replace("CEE_DARE_COD", 1024, ToDefaultBytes(txtCEE_DARE_COD.Text))
            Call sx_Replace("CEE_AVERE_COD", 1024, ToDefaultBytes(txtCEE_AVERE_COD.Text))
            Call sx_Replace("CEE_DARE_COD_ABB", 1024, ToDefaultBytes(txtCEE_DARE_COD_ABB.Text))
            Call sx_Replace("CEE_AVERE_COD_ABB", 1024, ToDefaultBytes(txtCEE_AVERE_COD_ABB.Text))

            ' The main sub-account is looked up again so its "e" field can point to the new
            ' sub-fund code before the commit.
            If sx_Seek(cSeqSotto) <> 0 Then
                Call sx_Replace("e", 1024, ToDefaultBytes(cCodFPC))
            End If
            Call sx_Commit()
        End If

        ' All tables are closed before the follow-up saves, which work from cSeqSotto and the form
        ' values rather than from open records.
        Call sx_CloseAll()

        If CheckAnagraficaComune.Checked = True Then
            lgCatOK = LegacyDbSync.DatabaseMaintenance.SaveRecord(cSeqSotto, "")
        End If

        ' Attachments are copied only when a path is set, using the label built for customers and
        ' suppliers.
        If Trim(AttachmentPath2) <> "" Then
            AmountTools.AppHelpers.CopyFiles(AttachmentPath2, AttachmentLabel)

        End If

        If SubjectType = "C" Then SaveRecipients(cSeqSotto)

        ' A separate recipient record is saved for customers or suppliers when either the
        ' permanent establishment or the fiscal representative box is ticked.
        If SubjectType = "C" Or SubjectType = "P" Then
            If chkStabOrg.CheckState = CheckState.Checked Or chkRappFisc.CheckState = CheckState.Checked Then
                SaveRecipientRecord(cSeqSotto)
            End If
        End If

        ' On the first pass with duplication ticked, the first account's code and description are
        ' kept in the session fields. The subject type is then swapped between C and P and the
        ' counter-account fields are cleared. A three-character duplication mastro re-points the
        ' form, copies its CEE codes from the parallel arrays at the first matching index from 0
        ' to 100, and jumps back to startdup.
        If SubjectType = "C" Or SubjectType = "P" Then
            If lgFirstDup = True And chkDuplica.CheckState = CheckState.Checked Then
                'start dup
                Env_SottContoSK = cSeqSotto
                CurrentDescription = cRagioneV
                cContoDup = cConto
                lgFirstDup = False
                cMastroDup = cmbMastroDuplicazione.Text
                If SubjectType = "C" Then
                    SubjectType = "P"
                    txtContoAbbi.Text = ""
                    txtDescriAbbi.Text = ""
                    txtCoAbbiMain.Text = ""
                Else
                    SubjectType = "C"
                    txtContoAbbi.Text = ""
                    txtDescriAbbi.Text = ""
                End If
                If Len(Trim(Mid(cMastroDup + Space(3), 1, 3))) = 3 Then
                    mskGruppo.Text = Mid(cMastroDup, 1, 1)
                    mskMastro.Text = Mid(cMastroDup, 2, 2)
                    txtConto.Text = ""
                    Dim jjj As Integer
                    For jjj = 0 To 100
                        If Mid(cMastroDup + Space(3), 1, 3) = _fiscalCodeList(jjj) Then
                            txtCEE_DARE_COD.Text = ArFieldsConti(jjj)
                            txtCEE_AVERE_COD.Text = _recipientCodes(jjj)
                            txtCEE_DARE_COD_ABB.Text = ArFieldsMastriAbbr(jjj)
                            txtCEE_AVERE_COD_ABB.Text = _attachmentPaths(jjj)
                            Exit For
                        End If
                    Next
                    GoTo startdup
                End If
            Else
                ' After a duplicate pass the first account's code, typed code and description are
                ' restored, so the agent link, message and session fields below refer to the first
                ' account.
                If cContoDup <> "<NODUP>" Then
                    cConto = cContoDup
                    cSeqSotto = Env_SottContoSK
                    cRagioneV = CurrentDescription
                End If
            End If
        End If

        If chkAgente.CheckState = CheckState.Checked And AgentCode <> "" Then
            DatabaseAccess.LedgerDatabase.UpdateRecordByKey(AgentCode, cSeqSotto)
        End If

        ' Outside edit mode "1", a saved code that differs numerically from the typed one is
        ' reported as a new account; an equal one gets the internal records updated message.
        If EditMode <> "1" Then
            If Val(cConto) <> Val(cSeqSotto) Then
                QuickMastro.MsgBoxOverrides.MsgBox("Aggiunto conto: " + cSeqSotto, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickMastro")
            Else
                QuickMastro.MsgBoxOverrides.MsgBox("Anagrafiche interne aggiornate", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickMastro")
            End If
        End If

        ' The saved code and description are left in these fields for other parts of the form once
        ' the fields are reset.
        Env_SottContoSK = cSeqSotto
        CurrentDescription = cRagioneV

        Call ResetForm()
        mskGruppo.Focus()
        Exit Sub

    End Sub

End Class
End Namespace
