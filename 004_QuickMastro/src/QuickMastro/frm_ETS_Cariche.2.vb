' Saves the charge form: it reads every input control, makes sure an anagraphic record exists in
' Setting126, finds or creates the matching card in Setting127, then writes contact, enrolment,
' attachment and reminder fields to it. Attachments are created from the templates held in the
' form fields, and the previous files are deleted afterwards when their paths change. An optional
' note is stored in Setting125 under a key built from the card number. The return value is empty
' once the writes finish; otherwise it carries an error text. Clicking Ricarica reloads the form
' through LoadData.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data.BatchRunner
Imports Resources2



Imports QuickMastro
Namespace QuickMastro
Partial Public Class frm_ETS_Cariche
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Current attachment paths. Registra writes them to FIELD_ID_W1 and FIELD_ID_W2. A new path
    ''' replaces a value only when the matching template is non-empty; otherwise the value already
    ''' held is written again.
    ''' </summary>
    Private _attachment1Path As String
    Private _attachment2Path As String
    ''' <summary>
    ''' Template sources for attachments. An empty value means no new attachment is created for that
    ''' slot on save.
    ''' </summary>
    Private _attachmentTemplate1 As String
    Private _attachmentTemplate2 As String
    ''' <summary>
    ''' Attachment names in place before this save. After the records are closed, each is deleted
    ''' when it is non-empty and differs from the new path.
    ''' </summary>
    Private _previousAttachment1 As String
    Private _previousAttachment2 As String


    ''' <summary>
    ''' Reloads the form contents through LoadData.
    ''' </summary>
    Private Sub Ricarica_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        LoadData()

    End Sub

    ' SALVA IL RECORD 
    Private Function Registra() As String

        Dim lcCognome As String = txtCognome.Text.Trim
        Dim lcNome As String = txtNome.Text.Trim
        Dim lcCodiceFiscale As String = txtCodiceFiscale.Text.Trim
        Dim lcDOB As String = txtDOB.Text.Trim
        Dim lcCOB As String = txtCOB.Text.Trim
        Dim lcSOB As String = txtSOB.Text.Trim
        Dim lcPOB As String = txtPOB.Text.Trim
        ' The sex code starts at one string-table value and switches to another only when
        ' rbMaschio is checked, so any other radio state keeps the default.
        Dim lcSesso As String
        lcSesso = StringTable.GetString2(330)
        If rbMaschio.Checked = True Then lcSesso = StringTable.GetString2(88)
        Dim lcTelefono As String = txtTelefono.Text.Trim
        Dim lcEmail As String = txtEmail.Text.Trim
        Dim lcIndirizzo As String = txtIndirizzo.Text.Trim
        Dim lcProvincia As String = txtProvincia.Text.Trim
        Dim lcCap As String = txtCAP.Text.Trim
        Dim lcCitta As String = txtCitta.Text.Trim
        Dim lcStato As String = txtStato.Text.Trim

        ' Padding before cutting always yields exactly three characters: "AB" becomes "AB ", an
        ' empty text gives three spaces, and a longer text keeps its first three letters.
        Dim lcTipologiaCarica As String = (cmbTipologia.Text & "   ").Substring(0, 3)

        ' The date is built by hand as two-digit day, two-digit month and four-digit year, so the
        ' result does not depend on the culture: day 5 and month 3 give "05/03/" followed by the
        ' year.
        Dim lcDataInizioIscr As String = DTP_InizioIscrizione.Value.Day.ToString("00") & "/" & DTP_InizioIscrizione.Value.Month.ToString("00") & "/" & DTP_InizioIscrizione.Value.Year.ToString("0000")
        Dim lcDataFineIscr As String = DTP_FineIscrizione.Value.Day.ToString("00") & "/" & DTP_FineIscrizione.Value.Month.ToString("00") & "/" & DTP_FineIscrizione.Value.Year.ToString("0000")

        Dim lcPromemoria1 As String = ""
        Dim lcPromemoria2 As String = ""
        ' Unchecked reminders leave an empty string, and that empty value is still written to
        ' FIELD_NOM1 and FIELD_NOM2 later, clearing any earlier reminder.
        If chkPromemoria1.Checked = True Then
            lcPromemoria1 = DTPAllegato1.Value.Day.ToString("00") & "/" & DTPAllegato1.Value.Month.ToString("00") & "/" & DTPAllegato1.Value.Year.ToString("0000")
        End If
        If chkPromemoria2.Checked = True Then
            lcPromemoria2 = DTPAllegato2.Value.Day.ToString("00") & "/" & DTPAllegato2.Value.Month.ToString("00") & "/" & DTPAllegato2.Value.Year.ToString("0000")
        End If

        Dim lc_CodUCI As String = Me.txtCodUCI.Text.Trim
        Dim lc_CodiceFCI As String = Me.txtCodiceFCI.Text.Trim

        ' The function returns this initial error text unchanged when any sync fails. It is
        ' replaced by an empty string only after all writes succeed, or by a card-not-found
        ' message.
        Dim pmError As String = StringTable.GetString2(157486)
        ' All three sync calls must return True, nested in this order, before any record is
        ' touched.
        If RunTertiaryTagSync(StringTable.GetString2(70), True) = True Then

            Dim lcErrAllegato1 As String = ""
            Dim lcErrAllegato2 As String = ""
            Dim lcCodAna As String = ""
            If RunSecondaryTagSync(StringTable.GetString2(70), True) = True Then
                If RunPrimaryTagSync(StringTable.GetString2(70), True) = True Then

                    sx_SetOrder(sx_TagArea("TAG1"))
                    Dim lcNewRec As Boolean = False
                    Dim lcNScheda As String = ""
                    Dim lcNumero As String = ""

                    ' A code already set in pubCodAna is used as the starting point for the
                    ' lookup.
                    If pubCodAna <> "" Then lcCodAna = pubCodAna
                    If pubIsNewRecord = True Then
                        sx_Select(Setting126)
                        ' The lookup returns an empty string when no match is found, which
                        ' triggers creation of a new anagraphic record below. TAG1 order is
                        ' applied again after the lookup.
                        lcCodAna = rll_ETSANA_SEEK_CODANA(lcCodAna, lcCodiceFiscale, lcCognome, lcNome, lcNumero)
                        sx_SetOrder(sx_TagArea("TAG1"))

                        If lcCodAna = "" Then
                            sx_Select(Setting126)
                            sx_GoBottom()
                            Dim lcUltimoCodAna As String = sx_GetString("FIELD_ID")
                            ' The new ID is the last record's ID plus one, before formatting: a
                            ' last ID of "41" gives 42. Val of an empty string gives 0, so the ID
                            ' becomes 1.
                            lcCodAna = (Val(lcUltimoCodAna) + 1).ToString(StringTable.GetString2(356452))

                            ' Only the identity fields are filled here. The same record is found
                            ' again further down and its birth, sex and code fields are rewritten
                            ' with the same values.
                            sx_AppendBlank()
                            sx_Replace("FIELD_ID", 1024, ByteConverter.ToDefaultBytes(lcCodAna))
                            sx_Replace("FIELD_NOM", 1024, ByteConverter.ToDefaultBytes(lcCognome))
                            sx_Replace("FIELD_NO2", 1024, ByteConverter.ToDefaultBytes(lcNome))
                            sx_Replace("FIELD_COF", 1024, ByteConverter.ToDefaultBytes(lcCodiceFiscale))
                            sx_Replace("FIELD_DNS", 1024, ByteConverter.ToDefaultBytes(lcDOB))
                            sx_Replace("FIELD_CNS", 1024, ByteConverter.ToDefaultBytes(lcCOB))
                            sx_Replace("FIELD_SNS", 1024, ByteConverter.ToDefaultBytes(lcSOB))
                            sx_Replace("FIELD_LNS", 1024, ByteConverter.ToDefaultBytes(lcPOB))
                            sx_Replace("FIELD_SES", 1024, ByteConverter.ToDefaultBytes(lcSesso))
                            sx_Replace("FIELD_COD", 1024, ByteConverter.ToDefaultBytes(lc_CodUCI))
                            sx_Replace(StringTable.GetString2(807658), 1024, ByteConverter.ToDefaultBytes(lc_CodiceFCI))
                        End If


                        sx_Select(Setting127)
                        sx_SetOrder(sx_TagArea("TAG1"))
                        ' The card number comes from one of three cases. An empty table starts at
                        ' 1. A card already linked to lcCodAna reuses its FIELD_NUM. Otherwise a
                        ' new card takes the highest number under the other tag plus one, so "7"
                        ' gives 8.
                        If sx_RecCount() = 0 Then
                            lcNScheda = 1.ToString(StringTable.GetString2(356452))
                            sx_AppendBlank()
                            sx_Replace("FIELD_ID", 1024, ByteConverter.ToDefaultBytes(lcCodAna))
                            sx_Replace("FIELD_NUM", 1024, ByteConverter.ToDefaultBytes(lcNScheda))
                        Else
                            If sx_Seek(lcCodAna) <> 0 Then
                                lcNScheda = sx_GetString("FIELD_NUM")
                            Else
                                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                                sx_GoBottom()
                                Dim lcNScheda_Prec As String = sx_GetString("FIELD_NUM")
                                lcNScheda = (Val(lcNScheda_Prec) + 1).ToString(StringTable.GetString2(356452))

                                sx_AppendBlank()
                                sx_Replace("FIELD_ID", 1024, ByteConverter.ToDefaultBytes(lcCodAna))
                                sx_Replace("FIELD_NUM", 1024, ByteConverter.ToDefaultBytes(lcNScheda))
                            End If
                        End If

                        lcNewRec = True
                    Else
                        ' For an existing record, the card is located by pubCODCARICA. If the seek
                        ' misses, the error text carries that number and no fields are written.
                        lcNScheda = pubCODCARICA
                        sx_Select(Setting127)
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                        If sx_Seek(lcNScheda) <> 0 Then
                            lcNewRec = True
                        Else
                            pmError = StringTable.GetString2(807672) & lcNScheda
                        End If
                    End If

                    ' lcNewRec is True whenever a card row is now current in Setting127, whether
                    ' it was just appended or found by seek.
                    If lcNewRec = True Then

                        '--- Gestione degli allegati
                        If _attachmentTemplate1 <> "" Then
                            ' Attachments are created before the field writes so that FIELD_ID_W1
                            ' and FIELD_ID_W2 receive the new paths. Any error text is kept in
                            ' lcErrAllegato1 and lcErrAllegato2 and shown at the end.
                            _attachment1Path = rll_ETS_CREA_ALLEGATO(_attachmentTemplate1, StringTable.GetString2(256366) & lcCodAna, lcErrAllegato1)
                        End If
                        If _attachmentTemplate2 <> "" Then
                            _attachment2Path = rll_ETS_CREA_ALLEGATO(_attachmentTemplate2, StringTable.GetString2(308424) & lcCodAna, lcErrAllegato2)
                        End If

                        ' Setting127 is selected again because the anagraphic steps may have left
                        ' another area current, and each sx_Replace writes to the current area.
                        sx_Select(Setting127)
                        sx_Replace("FIELD_TELL", 1024, ByteConverter.ToDefaultBytes(lcTelefono))
                        sx_Replace("FIELD_MAI", 1024, ByteConverter.ToDefaultBytes(lcEmail))
                        sx_Replace("FIELD_ADD", 1024, ByteConverter.ToDefaultBytes(lcIndirizzo))
                        sx_Replace("FIELD_PRO", 1024, ByteConverter.ToDefaultBytes(lcProvincia))
                        sx_Replace("FIELD_ZIP", 1024, ByteConverter.ToDefaultBytes(lcCap))
                        sx_Replace("FIELD_LOC", 1024, ByteConverter.ToDefaultBytes(lcCitta))
                        sx_Replace("FIELD_CTR", 1024, ByteConverter.ToDefaultBytes(lcStato))

                        sx_Replace("FIELD_DATA", 1024, ByteConverter.ToDefaultBytes(lcDataInizioIscr))
                        sx_Replace("FIELD_VDATA", 1024, ByteConverter.ToDefaultBytes(lcDataFineIscr))
                        sx_Replace("FIELD_TIPO", 1024, ByteConverter.ToDefaultBytes(lcTipologiaCarica))
                        sx_Replace("FIELD_ID_W1", 1024, ByteConverter.ToDefaultBytes(_attachment1Path))
                        sx_Replace("FIELD_ID_W2", 1024, ByteConverter.ToDefaultBytes(_attachment2Path))
                        sx_Replace("FIELD_NOM1", 1024, ByteConverter.ToDefaultBytes(lcPromemoria1))
                        sx_Replace("FIELD_NOM2", 1024, ByteConverter.ToDefaultBytes(lcPromemoria2))

                        sx_Select(Setting126)
                        sx_SetOrder(sx_TagArea("TAG1"))
                        If sx_Seek(lcCodAna) <> 0 Then
                            sx_Replace("FIELD_DNS", 1024, ByteConverter.ToDefaultBytes(lcDOB))
                            sx_Replace("FIELD_CNS", 1024, ByteConverter.ToDefaultBytes(lcCOB))
                            sx_Replace("FIELD_SNS", 1024, ByteConverter.ToDefaultBytes(lcSOB))
                            sx_Replace("FIELD_LNS", 1024, ByteConverter.ToDefaultBytes(lcPOB))
                            sx_Replace("FIELD_SES", 1024, ByteConverter.ToDefaultBytes(lcSesso))
                            sx_Replace("FIELD_COD", 1024, ByteConverter.ToDefaultBytes(lc_CodUCI))
                            sx_Replace(StringTable.GetString2(807658), 1024, ByteConverter.ToDefaultBytes(lc_CodiceFCI))

                            ' Surname, first name and fiscal code are rewritten only when the
                            ' fiscal code is longer than ten characters, and the indexes are
                            ' closed first. These are the same values the anagraphic lookup
                            ' searches by.
                            If lcCodiceFiscale.Trim.Length > 10 Then
                                sx_CloseIndexes()
                                sx_Replace("FIELD_NOM", 1024, ByteConverter.ToDefaultBytes(lcCognome))
                                sx_Replace("FIELD_NO2", 1024, ByteConverter.ToDefaultBytes(lcNome))
                                sx_Replace("FIELD_COF", 1024, ByteConverter.ToDefaultBytes(lcCodiceFiscale))
                            End If
                        End If

                        ' Clearing the error at this point tells the caller that the card and
                        ' anagraphic writes completed.
                        pmError = ""
                        ' TrimEnd keeps leading spaces in the note. A blank note leaves any stored
                        ' note untouched.
                        Dim lcNote As String = txtNote.Text.TrimEnd
                        If lcNote <> "" Then
                            ' The note key is "NOTE_QUICK" followed by the card number. It is
                            ' first passed to rll_ETS_DELETE_NOTE, and then a fresh Setting125 row
                            ' is appended under it.
                            Dim lcKey As String = "NOTE_QUICK" & lcNScheda
                            rll_ETS_DELETE_NOTE(lcKey)

                            sx_Select(Setting125)
                            sx_AppendBlank()
                            sx_Replace(StringTable.GetString2(801900), 1024, ByteConverter.ToDefaultBytes(lcKey))
                            sx_Replace("FIELD_NOT", 1024, ByteConverter.ToDefaultBytes(lcNote))
                            sx_Replace("FIELD_DATE", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                        End If
                    End If



                End If
            End If
            ' Closing runs whenever the first sync succeeded, even when the inner syncs failed.
            sx_CloseAll()

            ' The old file path is built from the same prefix and lcCodAna that were used for
            ' creation, plus a separator and the previous name.
            If _previousAttachment1 <> "" And _previousAttachment1 <> _attachment1Path Then rll_ETS_CANCELLA_ALLEGATO(StringTable.GetString2(256366) & lcCodAna & StringTable.GetString2(1308) & _previousAttachment1)
            If _previousAttachment2 <> "" And _previousAttachment2 <> _attachment2Path Then rll_ETS_CANCELLA_ALLEGATO(StringTable.GetString2(308424) & lcCodAna & StringTable.GetString2(1308) & _previousAttachment2)

            ' Both attachment errors are shown together in a single message box, joined by a
            ' string-table separator.
            If lcErrAllegato1 <> "" Or lcErrAllegato2 <> "" Then
                MsgBox(lcErrAllegato1 & StringTable.GetString2(2238) & lcErrAllegato2, MsgBoxStyle.Exclamation, StringTable.GetString2(801930))
            End If
        End If

        Return pmError
    End Function

End Class
End Namespace
