' Saves the member registration form. Registra copies the form controls into trimmed strings and
' day/month/year dates. It then writes them into three table areas chosen with sx_Select:
' Setting126 for the personal record, Setting124 for the card record and Setting125 for notes. For
' a new record it finds or appends the person and the card, and numbers each new one as the
' highest existing code plus one. For an existing record it goes on only if the stored card code
' is still found. Attachments are created before the writes, replaced files are deleted after
' sx_CloseAll, and the returned string is empty unless that card was missing.
Imports Apollo.ApolloAPI
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an error text, which is non-empty only when an existing card code can no longer be
    ''' found. It also updates pubCodTesserato, pubCodQuota, txtTessera and the attachment fields
    ''' _searchText and _lastCode as side effects.
    ''' </summary>
    Private Function Registra() As String
        Dim ErrMsg As String

        Dim Cognome As String
        Dim Nome As String
        Dim CodFisc As String
        Dim DOB As String
        Dim DataNasc As Date
        Dim COB As String
        Dim SOB As String
        Dim POB As String
        Dim Sesso As String
        Dim Telefono As String
        Dim Email As String
        Dim Indirizzo As String
        Dim Provincia As String
        Dim CAP As String
        Dim Citta As String
        Dim Stato As String
        Dim TipoAbbonamento As String
        Dim DecoDal As String
        Dim DecoAl As String
        Dim DecoCertif As String
        Dim TipoProf As String
        Dim CodProf As String
        Dim PromemoIscr1 As String
        Dim PromemoIscr2 As String
        Dim CodUCI As String
        Dim CodFCI As String
        Dim SMS As String
        Dim EMailList As String
        Dim IDFatturante As String
        Dim Genitore1 As String
        Dim Genitore2 As String
        Dim Genitore3 As String
        Dim Genitore4 As String
        Dim CAMPO1 As String
        Dim CAMPO2 As String
        Dim NumFigli As String


        ErrMsg = ""

        Cognome = txtCognome.Text.Trim
        Nome = txtNome.Text.Trim
        CodFisc = txtCodiceFiscale.Text.Trim
        ' Serves only as a threshold: a picker value at or before 1 January 1900 leaves the birth
        ' date as an empty string.
        DataNasc = #1/1/1900#
        DOB = ""
        If DTP_DOB.Value > DataNasc Then
            ' Dates are built without zero padding, so 5 March 2001 becomes "5/3/2001". Every
            ' other date string in this method follows the same pattern.
            DOB = DTP_DOB.Value.Day.ToString & "/" & DTP_DOB.Value.Month.ToString & "/" & DTP_DOB.Value.Year.ToString
        End If
        COB = txtCOB.Text.Trim
        SOB = txtSOB.Text.Trim
        POB = txtPOB.Text.Trim
        ' Sex defaults to the female constant unless the male radio button is checked.
        Sesso = cnSEXO_F
        If rbMaschio.Checked Then Sesso = cnSEXO_M
        Telefono = txtTelefono.Text.Trim
        Email = txtEmail.Text.Trim
        Indirizzo = txtIndirizzo.Text.Trim
        Provincia = txtProvincia.Text.Trim
        CAP = txtCAP.Text.Trim
        Citta = txtCitta.Text.Trim
        Stato = txtStato.Text.Trim
        ' Padding with spaces lets Substring(0, 3) work on short text. For example, "A" gives "A"
        ' followed by two spaces, and an empty combo gives three spaces.
        TipoAbbonamento = (cmbTipologia.Text & Space(100)).Substring(0, 3)
        DecoDal = DTP_InizioIscrizione.Value.Day.ToString & "/" & DTP_InizioIscrizione.Value.Month.ToString & "/" & DTP_InizioIscrizione.Value.Year.ToString
        DecoAl = DTP_FineIscrizione.Value.Day.ToString & "/" & DTP_FineIscrizione.Value.Month.ToString & "/" & DTP_FineIscrizione.Value.Year.ToString
        DecoCertif = DTP_CERTIFICATO.Value.Day.ToString & "/" & DTP_CERTIFICATO.Value.Month.ToString & "/" & DTP_CERTIFICATO.Value.Year.ToString
        TipoProf = (cmbProfessione.Text & Space(10))
        CodProf = TipoProf.Substring(0, 3)
        PromemoIscr1 = ""
        PromemoIscr2 = ""
        CodUCI = txtCodUCI.Text.Trim
        CodFCI = txtCodiceFCI.Text.Trim
        ' A reminder date is stored only when its checkbox is ticked; otherwise it stays empty.
        If chkPromemoria1.Checked Then PromemoIscr1 = DTPAllegato1.Value.Day.ToString & "/" & DTPAllegato1.Value.Month.ToString & "/" & DTPAllegato1.Value.Year.ToString
        If chkPromemoria2.Checked Then PromemoIscr2 = DTPAllegato2.Value.Day.ToString & "/" & DTPAllegato2.Value.Month.ToString & "/" & DTPAllegato2.Value.Year.ToString

        SMS = ""
        EMailList = ""

        ' The SMS and e-mail list values are kept only when the matching authorization box is
        ' checked, so unchecking a box clears the stored value.
        If chkAutorizzaSMS.Checked Then
            SMS = txtSMS.Text.Trim
        End If
        If chkAutorizzaEMAIL.Checked Then
            EMailList = txtEmailList.Text.Trim
        End If


        IDFatturante = txtCodFatturante.Text.Trim
        ' Column 0 of the first four grid rows holds the four parent entries.
        Genitore1 = gridGenitori.TextMatrix(0, 0).Trim
        Genitore2 = gridGenitori.TextMatrix(1, 0).Trim
        Genitore3 = gridGenitori.TextMatrix(2, 0).Trim
        Genitore4 = gridGenitori.TextMatrix(3, 0).Trim
        CAMPO1 = txtCAMPO1.Text.Trim
        CAMPO2 = txtCAMPO2.Text.Trim
        ' The count of children is written only when a new personal record is appended, not in the
        ' update further down.
        NumFigli = gridFigli.RowCount.ToString

        Dim ANA_CODANA As String = ""
        Dim MemoMsgDoc1 = ""
        Dim MemoMsgDoc2 = ""

        OpenTables()
        Call sx_Select(Data.BatchRunner.Setting125)

        If pubIsNewRecord Then
            ' A new card number is shown in the form before anything is written.
            txtTessera.Text = GetNextNumTessera()
        End If

        sx_SetOrder(sx_TagArea("ORD01"))

        Dim ErroreNuovoCodice As Boolean
        ErroreNuovoCodice = False

        Dim TESS_CODQUOTA As String
        Dim ANA_CODTESS As String


        TESS_CODQUOTA = ""
        ANA_CODTESS = ""

        ' A code passed in through pubCodAna seeds the personal-record lookup. When it is empty,
        ' ANA_CODANA stays empty until the lookup or numbering below sets it.
        If pubCodAna <> "" Then
            ANA_CODANA = pubCodAna
        End If

        ' A quota code is created when the renewal box is checked or none exists yet, but only for
        ' a positive amount. Val reads "0,50" as 0, so such an amount creates no code.
        If (chkAggScadQuota.Checked Or pubCodQuota = "") And Val(txtQuota.Text) > 0 Then
            pubCodQuota = rll_ETS_AppendNewCodAbbonamento()
        End If

        If pubIsNewRecord Then

            Call sx_Select(Data.BatchRunner.Setting126)

            ' Looks for an existing person by code, tax code and name. An empty result means a new
            ' personal record must be appended.
            ANA_CODANA = rll_ETSANA_SEEK_CODANA(ANA_CODANA, CodFisc, Cognome, Nome, ANA_CODTESS)

            sx_SetOrder(sx_TagArea("ORD01"))

            If ANA_CODANA = "" Then

                Call sx_Select(Data.BatchRunner.Setting126)

                sx_GoBottom()

                Dim CodCliForMax As String
                CodCliForMax = sx_GetString("CODANA")
                ' The new code is the code of the last record in ORD01 order plus one; for
                ' example, a last code of "41" gives 42, formatted with
                ' AnagClientiCodCliForFormat.
                ANA_CODANA = (Val(CodCliForMax) + 1).ToString(AnagClientiCodCliForFormat)

                ' The replaces that follow fill the blank record just appended to the personal
                ' area.
                sx_AppendBlank()
                sx_Replace("CODANA", 1024, ByteConverter.ToDefaultBytes(ANA_CODANA))
                sx_Replace("ANCOG", 1024, ByteConverter.ToDefaultBytes(Cognome))
                sx_Replace("ANNOM", 1024, ByteConverter.ToDefaultBytes(Nome))
                sx_Replace("ANCODFISC", 1024, ByteConverter.ToDefaultBytes(CodFisc))

                sx_Replace("ANDTNS", 1024, ByteConverter.ToDefaultBytes(DOB))
                sx_Replace("ANLKNS", 1024, ByteConverter.ToDefaultBytes(COB))
                sx_Replace("ANSUNS", 1024, ByteConverter.ToDefaultBytes(SOB))
                sx_Replace("ANPRNS", 1024, ByteConverter.ToDefaultBytes(POB))

                sx_Replace("ANSESSO", 1024, ByteConverter.ToDefaultBytes(Sesso))
                sx_Replace("ANTELF1", 1024, ByteConverter.ToDefaultBytes(CodUCI))
                sx_Replace("ANTELF2", 1024, ByteConverter.ToDefaultBytes(CodFCI))

                sx_Replace("ANMEMO11", 1024, ByteConverter.ToDefaultBytes(Genitore1))

                sx_Replace("ANMEMO16", 1024, ByteConverter.ToDefaultBytes(Genitore2))

                sx_Replace("ANMEMO17", 1024, ByteConverter.ToDefaultBytes(Genitore3))
                sx_Replace("ANMEMO18", 1024, ByteConverter.ToDefaultBytes(Genitore4))

                sx_Replace("ANMEMO14", 1024, ByteConverter.ToDefaultBytes(CAMPO1))

                sx_Replace("ANMEMO15", 1024, ByteConverter.ToDefaultBytes(CAMPO2))
                sx_Replace("ANMEMO13", 1024, ByteConverter.ToDefaultBytes(NumFigli))

                sx_Replace("ANREFER1", 1024, ByteConverter.ToDefaultBytes(IDFatturante))

            End If

            Call sx_Select(Data.BatchRunner.Setting124)

            sx_SetOrder(sx_TagArea("ORD01"))

            ' With no card records at all, the first card gets number 1 and no seek is tried.
            If sx_RecCount() = 0 Then

                ANA_CODTESS = (1).ToString(NumTesserePlacchettiFormat)

                sx_AppendBlank()
                sx_Replace("CODANA", 1024, ByteConverter.ToDefaultBytes(ANA_CODANA))
                sx_Replace("TESS_CODTES", 1024, ByteConverter.ToDefaultBytes(ANA_CODTESS))

            Else

                ' In ORD01 order the card area is searched by the person's code. A hit reuses that
                ' person's existing card number instead of creating another.
                If sx_Seek(ANA_CODANA) Then

                    ANA_CODTESS = sx_GetString("TESS_CODTES")

                Else

                    ' The "/CODANA" order is the one searched by card code further down. Its last
                    ' record supplies the highest card number, which is then incremented for the
                    ' new card.
                    sx_SetOrder(sx_TagArea("/CODANA"))

                    sx_GoBottom()

                    Dim TESS_CODTESMax As String
                    TESS_CODTESMax = sx_GetString("TESS_CODTES")
                    ANA_CODTESS = (Val(TESS_CODTESMax) + 1).ToString(NumTesserePlacchettiFormat)

                    sx_AppendBlank()
                    sx_Replace("CODANA", 1024, ByteConverter.ToDefaultBytes(ANA_CODANA))
                    sx_Replace("TESS_CODTES", 1024, ByteConverter.ToDefaultBytes(ANA_CODTESS))

                End If

            End If


            ' Keeps the card code in the form state so later saves take the existing-record path
            ' with this code.
            pubCodTesserato = ANA_CODTESS

            ' When this flag is True, the card, personal, note and quota writes below run.
            ErroreNuovoCodice = True


        Else

            ' An existing record is identified only by the card code saved earlier in
            ' pubCodTesserato.
            ANA_CODTESS = pubCodTesserato

            Call sx_Select(Data.BatchRunner.Setting124)

            sx_SetOrder(sx_TagArea("/CODANA"))

            ' A successful seek positions the card area on the record that the replaces below will
            ' overwrite.
            If sx_Seek(ANA_CODTESS) Then

                ErroreNuovoCodice = True

            Else

                ' If the card has vanished, the flag stays False, so no table is written and this
                ' message is returned to the caller.
                ErrMsg = "SARANNO AGGIORNATI LE INFORMAZIONI ANAGRAFICHE." & vbCrLf & vbCrLf & "Testserato non più esistente. Chiave:" & ANA_CODTESS

            End If

        End If

        If ErroreNuovoCodice Then

            If _lastDescription <> "" Then

                ' Each attachment is created under the folder built from CodArchivioTesseratiDB
                ' and the person's code. The returned name is kept for the TESS_DOCPDF and
                ' TESS_DOCMOD fields, and any warning comes back in MemoMsgDoc1 or MemoMsgDoc2.
                _searchText = rll_ETS_CREA_ALLEGATO(_lastDescription, CodArchivioTesseratiDB & ANA_CODANA, MemoMsgDoc1)

            End If

            If _lastType <> "" Then

                _lastCode = rll_ETS_CREA_ALLEGATO(_lastType, CodArchivioTesseratiDB & ANA_CODANA, MemoMsgDoc2)

            End If

            ' Reselecting the card area makes the replaces below act on whichever card record was
            ' last appended or found by seek above.
            Call sx_Select(Data.BatchRunner.Setting124)

            Dim SAV_TESS_CODQUOTA As String

            SAV_TESS_CODQUOTA = pubCodQuota
            ' An amount that Val reads as zero stores an empty quota code on the card, even if
            ' pubCodQuota is set.
            If Val(txtQuota.Text) = 0 Then
                SAV_TESS_CODQUOTA = ""
            End If

            sx_Replace("TESS_CODQUOTA", 1024, ByteConverter.ToDefaultBytes(SAV_TESS_CODQUOTA))
            sx_Replace("TESS_INFORMAZ", 1024, ByteConverter.ToDefaultBytes(Telefono))
            sx_Replace("TESS_NOTE", 1024, ByteConverter.ToDefaultBytes(Email))

            sx_Replace("TESS_INDIR", 1024, ByteConverter.ToDefaultBytes(Indirizzo))
            sx_Replace("TESS_PIVA", 1024, ByteConverter.ToDefaultBytes(Provincia))
            sx_Replace("TESS_CIVICO", 1024, ByteConverter.ToDefaultBytes(CAP))
            sx_Replace("TESS_LOCAL", 1024, ByteConverter.ToDefaultBytes(Citta))
            sx_Replace("TESS_CAP", 1024, ByteConverter.ToDefaultBytes(Stato))

            sx_Replace("TESS_DECORDAL", 1024, ByteConverter.ToDefaultBytes(DecoDal))
            sx_Replace("TESS_DECORDAL", 1024, ByteConverter.ToDefaultBytes(DecoAl))

            sx_Replace("TESS_CODTES", 1024, ByteConverter.ToDefaultBytes(ANA_CODTESS))
            sx_Replace("TESS_CODABB", 1024, ByteConverter.ToDefaultBytes(TipoAbbonamento))

            sx_Replace("TESS_PROFESSIONE", 1024, ByteConverter.ToDefaultBytes(CodProf))

            sx_Replace("TESS_DECRLSITA", 1024, ByteConverter.ToDefaultBytes(DecoCertif))

            sx_Replace("TESS_DOCPDF", 1024, ByteConverter.ToDefaultBytes(_searchText))
            sx_Replace("TESS_DOCMOD", 1024, ByteConverter.ToDefaultBytes(_lastCode))

            sx_Replace("TESS_STAMPA1", 1024, ByteConverter.ToDefaultBytes(PromemoIscr1))
            sx_Replace("TESS_STAMPA2", 1024, ByteConverter.ToDefaultBytes(PromemoIscr2))

            sx_Replace("TESS_UDF1", 1024, ByteConverter.ToDefaultBytes(EMailList))
            sx_Replace("TESS_UDF2", 1024, ByteConverter.ToDefaultBytes(SMS))

            Call sx_Select(Data.BatchRunner.Setting126)

            sx_SetOrder(sx_TagArea("ORD01"))

            ' The personal record is updated only if its code is found in ORD01 order; otherwise
            ' these fields are left untouched.
            If sx_Seek(ANA_CODANA) Then

                sx_Replace("ANDTNS", 1024, ByteConverter.ToDefaultBytes(DOB))
                sx_Replace("ANLKNS", 1024, ByteConverter.ToDefaultBytes(COB))
                sx_Replace("ANSUNS", 1024, ByteConverter.ToDefaultBytes(SOB))
                sx_Replace("ANPRNS", 1024, ByteConverter.ToDefaultBytes(POB))

                sx_Replace("ANSESSO", 1024, ByteConverter.ToDefaultBytes(Sesso))
                sx_Replace("ANTELF1", 1024, ByteConverter.ToDefaultBytes(CodUCI))
                sx_Replace("ANTELF2", 1024, ByteConverter.ToDefaultBytes(CodFCI))

                sx_Replace("ANREFER1", 1024, ByteConverter.ToDefaultBytes(IDFatturante))

                sx_Replace("ANMEMO11", 1024, ByteConverter.ToDefaultBytes(Genitore1))

                sx_Replace("ANMEMO16", 1024, ByteConverter.ToDefaultBytes(Genitore2))

                sx_Replace("ANMEMO17", 1024, ByteConverter.ToDefaultBytes(Genitore3))
                sx_Replace("ANMEMO18", 1024, ByteConverter.ToDefaultBytes(Genitore4))

                sx_Replace("ANMEMO14", 1024, ByteConverter.ToDefaultBytes(CAMPO1))

                sx_Replace("ANMEMO15", 1024, ByteConverter.ToDefaultBytes(CAMPO2))


                ' Surname, first name and tax code are overwritten only when the trimmed tax code
                ' is longer than 10 characters. The indexes are closed first.
                If CodFisc.Trim.Length > 10 Then

                    sx_CloseIndexes()

                    sx_Replace("ANCOG", 1024, ByteConverter.ToDefaultBytes(Cognome))
                    sx_Replace("ANNOM", 1024, ByteConverter.ToDefaultBytes(Nome))
                    sx_Replace("ANCODFISC", 1024, ByteConverter.ToDefaultBytes(CodFisc))

                End If

            End If


            ErrMsg = ""

            Dim SAV_NOTE As String

            ' Only trailing spaces are removed. An empty note skips both the delete and the
            ' append, so any earlier note is kept.
            SAV_NOTE = txtNote.Text.TrimEnd

            If SAV_NOTE <> "" Then

                Dim tmpCodNote As String
                tmpCodNote = CodArchivioTesseratiNoteDB & ANA_CODTESS
                ' The old note for this card is deleted first, so each card keeps a single note
                ' record, keyed by CodArchivioTesseratiNoteDB plus the card code.
                Call rll_ETS_DELETE_NOTE(tmpCodNote)

                Call sx_Select(Data.BatchRunner.Setting125)
                sx_AppendBlank()
                sx_Replace("CODANA", 1024, ByteConverter.ToDefaultBytes(tmpCodNote))
                sx_Replace("AZIONE", 1024, ByteConverter.ToDefaultBytes(SAV_NOTE))
                sx_Replace("NOMEFILE", 1024, ByteConverter.ToDefaultBytes(DefaultsCODUTE))

            End If

            If pubCodQuota <> "" Then
                ' The comma is turned into a dot because Val parses only a dot as the decimal
                ' separator: "12,50" becomes 12.5 rather than 12.
                Call rll_ETS_ScriveQuotaIscrizione(pubCodQuota,
                                                   ANA_CODANA,
                                                   DefaultsCODUTE,
                                                   Val(txtQuota.Text.Replace(",", ".")),
                                                   DTP_ScadQuota.Value,
                                                   cmbTipologia.Text.Trim)
            End If

        End If

        ' Every table area is closed before old attachment files are deleted and any message box
        ' is shown.
        sx_CloseAll()

        ' The previous file is deleted only when one existed and a different file name was
        ' produced in this save.
        If _lastSubscription <> "" And _lastSubscription <> _searchText Then
            'CANCELLO VECCHIO FILE
            Call rll_ETS_CANCELLA_ALLEGATO(CodArchivioTesseratiDB & ANA_CODANA & PathSep & _lastSubscription)
        End If


        If _lastDate <> "" And _lastDate <> _lastCode Then
            'CANCELLO VECCHIO FILE
            Call rll_ETS_CANCELLA_ALLEGATO(CodArchivioTesseratiDB & ANA_CODANA & PathSep & _lastDate)
        End If

        ' The attachment warnings, filled only by the attachment calls above, are shown together
        ' in a single exclamation box.
        If MemoMsgDoc1 <> "" Or MemoMsgDoc2 <> "" Then

            MsgBox(MemoMsgDoc1 & vbCrLf & vbCrLf & vbCrLf &
                   MemoMsgDoc2, MsgBoxStyle.Exclamation, "ATTENZIONE")

        End If

        ' The result is empty on success and after any save of a new record.
        Return ErrMsg

    End Function

End Class

End Namespace
