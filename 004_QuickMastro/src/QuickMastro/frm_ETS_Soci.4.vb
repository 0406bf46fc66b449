' Registra saves the member shown on the form. It first copies every control into trimmed strings,
' then opens a chain of tables through BatchRunner, and all the writes happen only when every open
' succeeds. For a new record it finds or creates the ETSANA record and then the ETSSOC record,
' while an edit seeks the existing ETSSOC row by pubCodSoci. It then writes contact, enrolment and
' attachment fields to ETSSOC, refreshes ETSANA, replaces the note and writes the fee. Once every
' table is closed, it deletes superseded attachments and reports any attachment errors. Each
' sx_Replace writes to the current record of the most recently selected area, so the order of the
' selects and seeks decides which row is changed.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data

Namespace QuickMastro
Partial Public Class frm_ETS_Soci
    Inherits System.Windows.Forms.Form

    Private Function Registra() As String

        ' Every value is held as a string because every sx_Replace below stores the default-byte
        ' form of a string.
        Dim WK_COGNOME As String
        Dim WK_NOME As String
        Dim WK_CODFIS As String
        Dim WK_DATA_NASCITA As String
        Dim WK_COB As String
        Dim WK_SOB As String
        Dim WK_POB As String
        Dim WK_SESSO As String
        Dim WK_TELEFONO As String
        Dim WK_EMAIL As String
        Dim WK_INDIRIZZO As String
        Dim WK_PROVINCIA As String
        Dim WK_CAP As String
        Dim WK_CITTA As String
        Dim WK_STATO As String
        Dim WK_TESSERA As String
        Dim WK_TIPOLOGIA As String
        Dim WK_INIZIO_ISCRIZIONE As String
        Dim WK_FINE_ISCRIZIONE As String
        Dim WK_PROMEMORIA1 As String
        Dim WK_PROMEMORIA2 As String
        Dim WK_CODUCI As String
        Dim WK_CODFCI As String
        Dim WK_ERRORE As String
        Dim WK_CODFATTURANTE As String
        Dim WK_CAMPO1 As String
        Dim WK_CAMPO2 As String
        Dim WK_CAMPO3 As String
        Dim WK_CAMPO4 As String
        Dim WK_CAMPO5 As String
        Dim WK_CAMPO6 As String
        Dim WK_NUM_FIGLI As String

        WK_COGNOME = txtCognome.Text.Trim()
        WK_NOME = txtNome.Text.Trim()
        WK_CODFIS = txtCodiceFiscale.Text.Trim()
        WK_DATA_NASCITA = ""
        ' A picker value on or before 1 Jan 1900 means no birth date and leaves DTNASC blank.
        Dim vDtIniziale As New Date(1900, 1, 1)
        If DTP_DOB.Value > vDtIniziale Then
            ' Day and month get no padding, so 5 March 1990 becomes "5/3/1990".
            WK_DATA_NASCITA = DTP_DOB.Value.Day.ToString & "/" & DTP_DOB.Value.Month.ToString & "/" & DTP_DOB.Value.Year.ToString
        End If
        WK_COB = txtCOB.Text.Trim()
        WK_SOB = txtSOB.Text.Trim()
        WK_POB = txtPOB.Text.Trim()
        ' Sex is "F" unless the male option is checked.
        WK_SESSO = "F"
        If rbMaschio.Checked Then WK_SESSO = "M"
        WK_TELEFONO = txtTelefono.Text.Trim()
        WK_EMAIL = txtEmail.Text.Trim()
        WK_INDIRIZZO = txtIndirizzo.Text.Trim()
        WK_PROVINCIA = txtProvincia.Text.Trim()
        WK_CAP = txtCAP.Text.Trim()
        WK_CITTA = txtCitta.Text.Trim()
        WK_STATO = txtStato.Text.Trim()
        WK_TESSERA = txtTessera.Text.Trim()
        ' The padding and cut keep exactly three characters: "AB" becomes "AB " and "ORDINARIO"
        ' becomes "ORD".
        WK_TIPOLOGIA = (cmbTipologia.Text & "   ").Substring(0, 3)
        WK_INIZIO_ISCRIZIONE = DTP_InizioIscrizione.Value.Day.ToString & "/" & DTP_InizioIscrizione.Value.Month.ToString & "/" & DTP_InizioIscrizione.Value.Year.ToString
        WK_FINE_ISCRIZIONE = ""
        WK_FINE_ISCRIZIONE = DTP_FineIscrizione.Value.Day.ToString & "/" & DTP_FineIscrizione.Value.Month.ToString & "/" & DTP_FineIscrizione.Value.Year.ToString
        WK_PROMEMORIA1 = ""
        WK_PROMEMORIA2 = ""
        ' Reminder dates are stored only when their checkboxes are ticked and otherwise stay
        ' blank.
        If chkPromemoria1.Checked Then WK_PROMEMORIA1 = DTPAllegato1.Value.Day.ToString & "/" & DTPAllegato1.Value.Month.ToString & "/" & DTPAllegato1.Value.Year.ToString
        If chkPromemoria2.Checked Then WK_PROMEMORIA2 = DTPAllegato2.Value.Day.ToString & "/" & DTPAllegato2.Value.Month.ToString & "/" & DTPAllegato2.Value.Year.ToString
        WK_CODUCI = txtCodUCI.Text.Trim()
        WK_CODFCI = txtCodiceFCI.Text.Trim()
        ' This is the value returned when no write is reached, for example when a table fails to
        ' open. It is cleared only once the write path has run.
        WK_ERRORE = DSO_INIZIO_VALIDITA_DB
        WK_CODFATTURANTE = txtCodFatturante.Text.Trim()
        ' Rows 0 to 3 of the first column of the parents grid map to CAMPO1 to CAMPO4.
        WK_CAMPO1 = gridGenitori.TextMatrix(0, 0).Trim()
        WK_CAMPO2 = gridGenitori.TextMatrix(1, 0).Trim()
        WK_CAMPO3 = gridGenitori.TextMatrix(2, 0).Trim()
        WK_CAMPO4 = gridGenitori.TextMatrix(3, 0).Trim()
        WK_CAMPO5 = txtCAMPO1.Text.Trim()
        WK_CAMPO6 = txtCAMPO2.Text.Trim()
        ' NFIGLI is the children grid's row count, and it is written only when a new ETSANA record
        ' is appended.
        WK_NUM_FIGLI = gridFigli.RowCount.ToString

        ' When this first call fails, nothing is read or written, and the initial WK_ERRORE is
        ' returned.
        If BatchRunner.RunSecondaryTagSync(nome_Tabella_ETSANA, True) Then
            Dim wk_importo_quota_str As String

            Dim WK_CODANA As String = ""
            Dim wk_err_tmp1 As String = ""
            Dim wk_err_tmp2 As String = ""

            ' A comma is read as the decimal separator, so "€ 25,50" gives 25.5 and Str gives "
            ' 25.5". Text with no number gives 0.
            wk_importo_quota_str = Str(Val(txtQuota.Text.Replace("€", "").Replace(",", ".")))

            ' Each open must succeed before the next is tried. If any one fails, the whole save is
            ' skipped, but sx_CloseAll below still runs.
            If BatchRunner.OpenReportExtraColumnAATable(nome_Tabella_ETSANA, True) Then
                If BatchRunner.RunPrimaryTagSync(nome_Tabella_ETSANA, True) Then
                    If BatchRunner.OpenQuinaryTablePathTable(nome_Tabella_ETSANA, True) Then
                        If BatchRunner.OpenTertiaryTablePathTable(nome_Tabella_ETSANA, True) Then

                            ' A new fee code is drawn only when the amount is positive and either
                            ' no code exists yet or the renewal box is ticked.
                            If (chkAggScadQuota.Checked Or pubCodQuota = "") And Val(wk_importo_quota_str) > 0 Then
                                pubCodQuota = rll_ETS_AppendNewCodAbbonamento()
                            End If

                            Dim wk_esito As Boolean = False
                            Dim codsoc As String = ""
                            Dim wk_cod_AllegatoSoci As String = ""

                            'pubCodAna="" se è NUOVO, 
                            ' oppure è quello della famiglia solo se sto inserendo un figlio o un genitore
                            If pubCodAna <> "" Then WK_CODANA = pubCodAna

                            ' A new record reuses or creates the ETSANA entry, then reuses or
                            ' creates the matching ETSSOC entry.
                            If pubIsNewRecord Then

                                sx_Select(ARCHIVIO_ETSANA)
                                ' The lookup returns an existing anagraphic code, or an empty
                                ' string when none matches, in which case a new record is appended
                                ' below.
                                WK_CODANA = rll_ETSANA_SEEK_CODANA(WK_CODANA, WK_CODFIS, WK_COGNOME, WK_NOME, wk_cod_AllegatoSoci)
                                sx_SetOrder(sx_TagArea("CODANA"))

                                If WK_CODANA = "" Then
                                    'se sono qui WK_CODANA NON DOVREBBE MAI ESSERE VUOTO
                                    sx_Select(ARCHIVIO_ETSANA)
                                    ' Under the CODANA order set just above, the last record
                                    ' carries the highest code, so "41" yields Val 41 + 1 = 42,
                                    ' which is then formatted.
                                    sx_GoBottom()
                                    Dim WK_CODANA_TMP As String = sx_GetString("CODANA")
                                    WK_CODANA = (Val(WK_CODANA_TMP) + 1).ToString(FMT__Strings_And_Numbers)
                                    ' The appended blank record stays current, so the replaces
                                    ' that follow fill it.
                                    sx_AppendBlank()

                                    sx_Replace("CODANA", 1024, ByteConverter.ToDefaultBytes(WK_CODANA))
                                    sx_Replace("COGNOME", 1024, ByteConverter.ToDefaultBytes(WK_COGNOME))
                                    sx_Replace("NOME", 1024, ByteConverter.ToDefaultBytes(WK_NOME))
                                    sx_Replace("CODFIS", 1024, ByteConverter.ToDefaultBytes(WK_CODFIS))
                                    sx_Replace("DTNASC", 1024, ByteConverter.ToDefaultBytes(WK_DATA_NASCITA))
                                    sx_Replace("COMNA", 1024, ByteConverter.ToDefaultBytes(WK_COB))
                                    sx_Replace("SIGLA", 1024, ByteConverter.ToDefaultBytes(WK_SOB))
                                    sx_Replace("LUONA", 1024, ByteConverter.ToDefaultBytes(WK_POB))
                                    sx_Replace("SESSO", 1024, ByteConverter.ToDefaultBytes(WK_SESSO))
                                    sx_Replace("CODUCI", 1024, ByteConverter.ToDefaultBytes(WK_CODUCI))
                                    sx_Replace("CODFCI", 1024, ByteConverter.ToDefaultBytes(WK_CODFCI))
                                    sx_Replace("CAMPO1", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO1))
                                    sx_Replace("CAMPO2", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO2))
                                    sx_Replace("CAMPO3", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO3))
                                    sx_Replace("CAMPO4", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO4))
                                    sx_Replace("CAMPO5", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO5))
                                    sx_Replace("CAMPO6", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO6))
                                    sx_Replace("NFIGLI", 1024, ByteConverter.ToDefaultBytes(WK_NUM_FIGLI))
                                    sx_Replace("CODFAT", 1024, ByteConverter.ToDefaultBytes(WK_CODFATTURANTE))

                                End If

                                sx_Select(ARCHIVIO_ETSSOC)

                                sx_SetOrder(sx_TagArea("CODANA"))
                                ' An empty member table gives the first member code 1.
                                If sx_RecCount() = 0 Then
                                    'qui scopro di essere il PRIMO socio della struttura
                                    '----------------------------------------------------
                                    codsoc = (1).ToString(FMT__Strings_And_Numbers)
                                    sx_AppendBlank()
                                    sx_Replace("CODANA", 1024, ByteConverter.ToDefaultBytes(WK_CODANA))
                                    sx_Replace("CODSOC", 1024, ByteConverter.ToDefaultBytes(codsoc))
                                Else
                                    ' When a member row already exists for this anagraphic code,
                                    ' its CODSOC is reused and no second row is added.
                                    If sx_Seek(WK_CODANA) Then
                                        codsoc = sx_GetString("CODSOC")
                                    Else
                                        ' The order switches to CODSOC so that going to the bottom
                                        ' reads the highest member code, and the new code is that
                                        ' value plus one.
                                        sx_SetOrder(sx_TagArea("CODSOC"))
                                        sx_GoBottom()
                                        Dim WK_CODSOC As String
                                        WK_CODSOC = sx_GetString("CODSOC")
                                        codsoc = (Val(WK_CODSOC) + 1).ToString(FMT__Strings_And_Numbers)
                                        sx_AppendBlank()
                                        sx_Replace("CODANA", 1024, ByteConverter.ToDefaultBytes(WK_CODANA))
                                        sx_Replace("CODSOC", 1024, ByteConverter.ToDefaultBytes(codsoc))
                                    End If
                                End If
                                ' In every branch above, the ETSSOC record is left current for the
                                ' writes below.
                                wk_esito = True

                            Else
                                ' When editing, the member code comes from pubCodSoci. If the seek
                                ' fails, WK_ERRORE holds the message and every write below is
                                ' skipped.
                                codsoc = pubCodSoci
                                sx_Select(ARCHIVIO_ETSSOC)
                                sx_SetOrder(sx_TagArea("CODSOC"))
                                If sx_Seek(codsoc) Then
                                    wk_esito = True
                                Else
                                    WK_ERRORE = "IMPOSSIBILE TROVARE IL SOCIO CON CODICE = <" & codsoc
                                End If
                            End If

                            If wk_esito Then

                                ' When a file was chosen, it is stored under the folder "SOCI"
                                ' plus the anagraphic code. The returned name replaces
                                ' Attachment1Fallback, and any error text goes to wk_err_tmp1.
                                ' With no file chosen, the fallback keeps its earlier value.
                                If Attachment1FileName <> "" Then
                                    Attachment1Fallback = rll_ETS_CREA_ALLEGATO(Attachment1FileName, "SOCI" & WK_CODANA, wk_err_tmp1)
                                End If
                                If Attachment2FileName <> "" Then
                                    Attachment2Fallback = rll_ETS_CREA_ALLEGATO(Attachment2FileName, "WORD_SOCI" & WK_CODANA, wk_err_tmp2)
                                End If


                                ' This reselects ETSSOC so the following writes reach the member
                                ' record positioned above, whatever area the attachment calls left
                                ' selected.
                                sx_Select(ARCHIVIO_ETSSOC)

                                Dim wk_codquota As String = pubCodQuota
                                ' A zero amount stores a blank fee code, even when pubCodQuota is
                                ' set.
                                If Val(wk_importo_quota_str) = 0 Then wk_codquota = ""

                                sx_Replace("CODQUO", 1024, ByteConverter.ToDefaultBytes(wk_codquota))

                                sx_Replace("TELEFONO", 1024, ByteConverter.ToDefaultBytes(WK_TELEFONO))
                                sx_Replace("EMAIL", 1024, ByteConverter.ToDefaultBytes(WK_EMAIL))
                                sx_Replace("INDIRIZZO", 1024, ByteConverter.ToDefaultBytes(WK_INDIRIZZO))
                                sx_Replace("PROV", 1024, ByteConverter.ToDefaultBytes(WK_PROVINCIA))
                                sx_Replace("COMUNE", 1024, ByteConverter.ToDefaultBytes(WK_CITTA))
                                sx_Replace("CAP", 1024, ByteConverter.ToDefaultBytes(WK_CAP))
                                sx_Replace("STATO", 1024, ByteConverter.ToDefaultBytes(WK_STATO))
                                sx_Replace("DTINIZ", 1024, ByteConverter.ToDefaultBytes(WK_INIZIO_ISCRIZIONE))
                                sx_Replace("DTFINE", 1024, ByteConverter.ToDefaultBytes(WK_FINE_ISCRIZIONE))
                                sx_Replace("TESSERA", 1024, ByteConverter.ToDefaultBytes(WK_TESSERA))
                                sx_Replace("TIPOLOGI", 1024, ByteConverter.ToDefaultBytes(WK_TIPOLOGIA))
                                ' The stored attachment names are the ones compared after closing
                                ' to decide which old files to delete.
                                sx_Replace("CODALL", 1024, ByteConverter.ToDefaultBytes(Attachment1Fallback))
                                sx_Replace("CODALL2", 1024, ByteConverter.ToDefaultBytes(Attachment2Fallback))
                                sx_Replace("PRMEMORIA1", 1024, ByteConverter.ToDefaultBytes(WK_PROMEMORIA1))
                                sx_Replace("PRMEMORIA2", 1024, ByteConverter.ToDefaultBytes(WK_PROMEMORIA2))

                                'aggiorno la tabella anagrafica
                                '------------------------------
                                sx_Select(ARCHIVIO_ETSANA)
                                ' This update omits NFIGLI, so the children count is set only when
                                ' the record is created.
                                sx_SetOrder(sx_TagArea("CODANA"))
                                If sx_Seek(WK_CODANA) Then
                                    sx_Replace("DTNASC", 1024, ByteConverter.ToDefaultBytes(WK_DATA_NASCITA))
                                    sx_Replace("COMNA", 1024, ByteConverter.ToDefaultBytes(WK_COB))
                                    sx_Replace("SIGLA", 1024, ByteConverter.ToDefaultBytes(WK_SOB))
                                    sx_Replace("LUONA", 1024, ByteConverter.ToDefaultBytes(WK_POB))
                                    sx_Replace("SESSO", 1024, ByteConverter.ToDefaultBytes(WK_SESSO))
                                    sx_Replace("CODUCI", 1024, ByteConverter.ToDefaultBytes(WK_CODUCI))
                                    sx_Replace("CODFCI", 1024, ByteConverter.ToDefaultBytes(WK_CODFCI))
                                    sx_Replace("CAMPO1", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO1))
                                    sx_Replace("CAMPO2", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO2))
                                    sx_Replace("CAMPO3", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO3))
                                    sx_Replace("CAMPO4", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO4))
                                    sx_Replace("CAMPO5", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO5))
                                    sx_Replace("CAMPO6", 1024, ByteConverter.ToDefaultBytes(WK_CAMPO6))
                                    sx_Replace("CODFAT", 1024, ByteConverter.ToDefaultBytes(WK_CODFATTURANTE))
                                    ' Surname, name and fiscal code are rewritten only when the
                                    ' trimmed fiscal code is longer than 10 characters. The
                                    ' indexes are closed first, and the record stays positioned
                                    ' where the seek left it.
                                    If WK_CODFIS.Trim.Length > 10 Then
                                        sx_CloseIndexes()

                                        sx_Replace("COGNOME", 1024, ByteConverter.ToDefaultBytes(WK_COGNOME))
                                        sx_Replace("NOME", 1024, ByteConverter.ToDefaultBytes(WK_NOME))
                                        sx_Replace("CODFIS", 1024, ByteConverter.ToDefaultBytes(WK_CODFIS))
                                    End If
                                End If

                                'nota+
                                WK_ERRORE = ""
                                ' Only trailing blanks are removed, so leading spaces in the note
                                ' are kept.
                                Dim CE_NOTE As String = txtNote.Text.TrimEnd()
                                If CE_NOTE <> "" Then
                                    ' The key is CF_ETS_NOTA_SOCI followed by the member code.
                                    ' Deleting first leaves one note per member, and a blank note
                                    ' leaves any existing note untouched.
                                    Dim CE_CHIAVE As String = CF_ETS_NOTA_SOCI & codsoc
                                    rll_ETS_DELETE_NOTE(CE_CHIAVE)
                                    sx_Select(BatchRunner.Setting125)
                                    sx_AppendBlank()
                                    sx_Replace("CHIAVE", 1024, ByteConverter.ToDefaultBytes(CE_CHIAVE))
                                    sx_Replace("NOTA", 1024, ByteConverter.ToDefaultBytes(CE_NOTE))
                                    sx_Replace("TIPOPARAM", 1024, ByteConverter.ToDefaultBytes(CF_memo_enabled_letter))
                                End If

                                ' A fee is written whenever a fee code exists. The amount may then
                                ' be zero, and the full trimmed type text is passed instead of the
                                ' three-character form.
                                If pubCodQuota <> "" Then
                                    'nel caso di QUOTA DI SOCIO ho solo 1 quota.... sempre.... 
                                    Dim vValore As Double = Val(wk_importo_quota_str)
                                    Dim vScad As Date = DTP_ScadQuota.Value

                                    rll_ETS_ScriveQuotaIscrizione(pubCodQuota, WK_CODANA, ARCHIVIO_ETSABB, vValore, vScad, cmbTipologia.Text.Trim())
                                End If

                            End If

                        End If

                    End If

                End If

            End If
            ' This runs whether or not the opens above succeeded, so every table is closed before
            ' any attachment is deleted.
            sx_CloseAll()

            'ELIMINO IL VECCHIO ALLEGATO PERCHE AL POSTO DEL VECCHIO E' STATO GENERATO UN NUOVO ALLEGATO.....
            '------------------------------------------------------------------------------------------------
            If Attachment1Name <> "" And Attachment1Name <> Attachment1Fallback Then
                rll_ETS_CANCELLA_ALLEGATO("SOCI" & WK_CODANA & "\" & Attachment1Name)
            End If
            If Attachment2Name <> "" And Attachment2Name <> Attachment2Fallback Then
                rll_ETS_CANCELLA_ALLEGATO("WORD_SOCI" & WK_CODANA & "\" & Attachment2Name)
            End If
            ' Both attachment errors are shown together in a single message box.
            If wk_err_tmp1 <> "" Or wk_err_tmp2 <> "" Then
                MsgBox(wk_err_tmp1 & vbCrLf & vbCrLf & wk_err_tmp2, MsgBoxStyle.Exclamation, "SOCI")
            End If
        End If

        ' The result is empty after a completed save, the initial value when a table could not be
        ' opened, or the not-found message when editing a member whose code is missing.
        Return WK_ERRORE

    End Function

End Class
End Namespace
