' This partial form class drives the editing screen for a tesserato and its subscriptions.
' Choosing a subscription code fills in the amount, the payment mode and the start and end dates.
' Clicks on the subscription grid can delete an entry or give it a shared expiry, and each change
' is followed by a grid reset and a reload. The fiscal code is both parsed into birth data and
' rebuilt from it, using the same dd/MM/yyyy date text. Most handlers read shared form state
' (pubCodAna, pubIsNewRecord and the subscription lists), so those must be set before the handlers
' run.
Imports Apollo.ApolloAPI
Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searched by code in UpdateSubscriptionFields and never null-checked there, so it must be
    ''' filled first; otherwise the exception reaches that method's handler and is shown in a
    ''' message box.
    ''' </summary>
    Private _subscriptionList2 As List(Of clsAbbonamenti)


    Private Sub UpdateSubscriptionFields()
        Try
            Dim data_inizio As Date = DTP_INI_NEWABB.Value
            ' Appending Space(3) keeps Substring from throwing on text shorter than three
            ' characters; for example "AB - X" gives "AB " and then "AB".
            Dim COD_ABB As String = (cmbListaAbbonamenti.Text & Space(3)).Substring(0, 3).Trim
            If COD_ABB <> "" Then
                ' Resets the payment mode before the search, so index 0 stays selected when no
                ' list entry names a mode.
                cmbModPagamento.SelectedIndex = 0
                For I = 0 To _subscriptionList2.Count - 1
                    ' This uses Contains, not equality, so the code "AB" also matches an entry
                    ' coded "ABC"; every match is applied in list order, and the last one wins for
                    ' each field it sets.
                    If _subscriptionList2(I).strCodice.Contains(COD_ABB) Then
                        txtTotaleNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(_subscriptionList2(I).dImporto, 2)
                        ' Only a positive numeric sIndice starts the search, which picks the first
                        ' payment item whose text starts with that index; if nothing matches, the
                        ' earlier selection of 0 stays.
                        Dim idxListino As Integer = Val(_subscriptionList2(I).sIndice)
                        If idxListino > 0 Then
                            idxListino = -1
                            For Z = 0 To cmbModPagamento.Items.Count - 1
                                If cmbModPagamento.Items(Z).ToString.StartsWith(_subscriptionList2(I).sIndice.Trim) Then
                                    idxListino = Z : Exit For
                                End If
                            Next
                            If idxListino > -1 Then cmbModPagamento.SelectedIndex = idxListino
                        End If
                        ' The fixed-period text is read as day at characters 0-1 and month at
                        ' characters 3-4. For a start of "01/09" and an end of "31/08", month 8 is
                        ' less than 9, so the range runs from 1 Sep of the current year to 31 Aug
                        ' of the next year. The year comes from Now, not from the chosen start
                        ' date.
                        If _subscriptionList2(I).sGGMMINI.Trim <> "" Then
                            Dim dd_ini As Integer = Val(_subscriptionList2(I).sGGMMINI.Substring(0, 2))
                            Dim MM_ini As Integer = Val(_subscriptionList2(I).sGGMMINI.Substring(3, 2))
                            Dim dd_end As Integer = Val(_subscriptionList2(I).sGGMMEND.Substring(0, 2))
                            Dim MM_end As Integer = Val(_subscriptionList2(I).sGGMMEND.Substring(3, 2))
                            Dim AA_end As Integer = Now.Year
                            If MM_end < MM_ini Then AA_end = Now.Year + 1
                            ' An impossible day or month, such as 30 in February, makes the
                            ' DateTime constructor throw; it is caught here and both pickers keep
                            ' their previous values.
                            Try
                                Dim data_ini As New DateTime(Now.Year, MM_ini, dd_ini)
                                Dim data_end As New DateTime(AA_end, MM_end, dd_end)
                                DTP_INI_NEWABB.Value = data_ini
                                DTP_END_NEWABB.Value = data_end
                            Catch ex As Exception

                            End Try
                        Else
                            ' Days is the default unit. The quarter marker is checked last, so it
                            ' wins if both markers appear in the text.
                            Dim UnitaMisura As String = pub_TimeUnitaMisuraGiorni
                            If _subscriptionList2(I).sGiorni.Contains(pub_TimeUnitaMisuraMesi) Then UnitaMisura = pub_TimeUnitaMisuraMesi
                            If _subscriptionList2(I).sGiorni.Contains(pub_TimeUnitaMisuraTrimestre) Then UnitaMisura = pub_TimeUnitaMisuraTrimestre
                            ' Val reads only the leading number; for example, 6 followed by the
                            ' quarter marker gives AddMonths(18). A zero or non-numeric value
                            ' leaves the end date unchanged.
                            Dim nGiorni As String = Val(_subscriptionList2(I).sGiorni)
                            If nGiorni > 0 Then
                                If UnitaMisura = pub_TimeUnitaMisuraGiorni Then DTP_END_NEWABB.Value = data_inizio.AddDays(nGiorni)
                                If UnitaMisura = pub_TimeUnitaMisuraMesi Then DTP_END_NEWABB.Value = data_inizio.AddMonths(nGiorni)
                                If UnitaMisura = pub_TimeUnitaMisuraTrimestre Then DTP_END_NEWABB.Value = data_inizio.AddMonths(nGiorni * 3)
                            End If
                        End If
                    End If
                Next
            Else
                txtTotaleNewAbb.Text = ""
                txtNoteNewAbb.Text = ""
                cmbModPagamento.SelectedIndex = -1
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, pub_prjName)
        End Try
    End Sub

    ''' <summary>
    ''' Handles two action columns on the subscription grid. Column 1 holds the subscription code,
    ''' column 2 its description and column 9 its expiry text.
    ''' </summary>
    Private Sub OnSubscriptionCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = _deleteColumnIndex Then
            Dim riposta As Integer = MsgBox("Vuoi eliminare quest'abbonamento:" & gridAbbonamenti.TextMatrix(e.RowIndex, 2), vbQuestion + vbYesNo, pub_prjName)
            If riposta = vbYes Then
                Dim CodAbb As String = gridAbbonamenti.TextMatrix(e.RowIndex, 1).Trim
                rll_ETS_CancellaAbbonamento(CodAbb, pubCodAna, Nothing)
                ' The grid is rebuilt after the delete, and rows are reloaded only for a record
                ' that is already saved and has a code.
                rll_ETS_SetGrigliaAbbonamenti(gridAbbonamenti, _deleteColumnIndex, _expiryColumnIndex)
                If Not pubIsNewRecord AndAlso pubCodAna <> "" Then
                    LoadAbbonamenti()
                End If
            End If
        End If

        If e.ColumnIndex = _expiryColumnIndex Then
            Using frmScade As New frm_ETS_AskScade
            frmScade.LabelRate.Text = "Quest'Abbonamento scadrà il " & gridAbbonamenti.TextMatrix(e.RowIndex, 9).Trim & " vuoi unificare la scadenza?"
            frmScade.ShowDialog()
            Dim dataScadenza As Date = frmScade.DTP_Scadenza.Value
            ' The dialog returns an empty pubRisposta to confirm. The chosen date is formatted as
            ' dd/MM/yyyy, so day 5 and month 3 become "05/03/" followed by the four-digit year.
            If frmScade.pubRisposta.Trim = "" Then
                Dim CodAbb As String = gridAbbonamenti.TextMatrix(e.RowIndex, 1).Trim
                Dim ScadenzaComune As String = dataScadenza.Day.ToString("00") & "/" & dataScadenza.Month.ToString("00") & "/" & dataScadenza.Year.ToString("0000")
                rll_ETS_UnificaScadenze(CodAbb, pubCodAna, ScadenzaComune)
                LoadAbbonamenti()
            End If
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Keeps only the ASCII digits 48 to 57 by blanking every other character and then removing the
    ''' spaces; for example "+39 333-12" becomes "3933312".
    ''' </summary>
    Private Sub SanitizeSmsNumber(sender As Object, e As EventArgs)
        Dim buffer As String = txtSMS.Text.Trim
        For I = 1 To buffer.Length
            Dim asc_char As Integer = Asc(Mid(buffer, I, 1))
            If asc_char < 48 Or asc_char > 57 Then Mid(buffer, I, 1) = " "
        Next
        txtSMS.Text = buffer.Replace(" ", "")
    End Sub

    ''' <summary>
    ''' Unchecking the authorization both locks the field and empties it, so no address list is kept
    ''' without consent.
    ''' </summary>
    Private Sub EmailAuthorizationChanged(sender As Object, e As EventArgs)
        If chkAutorizzaEMAIL.Checked Then
            txtEmailList.ReadOnly = False
        Else
            txtEmailList.ReadOnly = True
            txtEmailList.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the email handler: without the SMS consent the number is cleared and
    ''' cannot be edited.
    ''' </summary>
    Private Sub SmsAuthorizationChanged(sender As Object, e As EventArgs)
        If chkAutorizzaSMS.Checked Then
            txtSMS.ReadOnly = False
        Else
            txtSMS.ReadOnly = True
            txtSMS.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs only for new records and only when exactly 16 characters are present. TryReadEntry
    ''' fills the four ByRef strings, and nothing changes if it returns False.
    ''' </summary>
    Private Sub FillFromFiscalCode(sender As Object, e As EventArgs)
        If pubIsNewRecord AndAlso txtCodiceFiscale.Text.Length = 16 Then
            Dim pubCOB As String = ""
            Dim pubPOB As String = ""
            Dim pubTIT As String = ""
            Dim pubDOB As String = ""
            If AmountTools.AppHelpers.TryReadEntry(txtCodiceFiscale.Text, pubTIT, pubDOB, pubCOB, pubPOB) Then
                If pubDOB.Trim <> "" Then
                    ' Expects pubDOB as dd/MM/yyyy, with the year at characters 6-9, the month at
                    ' 3-4 and the day at 0-1.
                    DTP_DOB.Value = New Date(Val(pubDOB.Substring(6, 4)), Val(pubDOB.Substring(3, 2)), Val(pubDOB.Substring(0, 2)))
                Else
                    DTP_DOB.Value = New Date(1900, 1, 1)
                End If
                txtPOB.Text = pubPOB
                txtCOB.Text = pubCOB
                ' Any value other than "M" selects the female option.
                If pubTIT = "M" Then
                    rbMaschio.Checked = True
                Else
                    RBFemmina.Checked = True
                End If
                If pubCOB = "" And pubPOB = "" Then txtPOB.Text = "Nato all'estero"
            End If
        End If
    End Sub

    Private Sub PrintList(sender As Object, e As MouseEventArgs)
        ' Printing stops silently unless the AbilOpt05 licence check allows it.
        If Activation.LicenseChecks.IsFieldEditable(AbilOpt05, False) = False Then Exit Sub
        Dim grigiato As Boolean = False
        Dim inibito As Integer = 0
        Dim objPrintElenco As New ClassPrintGriglia(gridLista, grigiato, Nothing, inibito, "")
        objPrintElenco.prvDataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
        objPrintElenco.prvDataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(64, 64, 64)
        ' Hides the column only in the print object's grid. The header carries the form title and
        ' the footer carries today's date.
        objPrintElenco.prvDataGridView1.ColHidden(_hiddenColumnIndex) = True
        objPrintElenco.pubHeaderLeft = ""
        objPrintElenco.pubHeaderMiddle = Me.Text.Trim
        objPrintElenco.pubHeaderMiddle_Align = StringAlignment.Near
        objPrintElenco.pubFooterLeft = SessionState.AppState.PaddedSpacer
        objPrintElenco.pubFooterMiddle = Now.ToShortDateString
        objPrintElenco.Print(True)
    End Sub

    ''' <summary>
    ''' PendingNotice holds either a fixed "dd/MM" end or a number of days. With start month 10 and
    ''' notice "30/09", month 10 is not below 9, so the end falls on 30 Sep of the next year; an
    ''' equal month also rolls over. An empty notice gives one year minus one day.
    ''' </summary>
    Private Sub ComputeEndDate(sender As Object, e As EventArgs)
        If SessionState.AppState.PendingNotice <> "" Then
            If SessionState.AppState.PendingNotice.Contains("/") Then
                Dim giorno As Integer = CInt(SessionState.AppState.PendingNotice.Substring(0, 2))
                Dim mese As Integer = CInt(SessionState.AppState.PendingNotice.Substring(3, 2))
                Dim anno As Integer = DTP_InizioIscrizione.Value.Year
                If Not (DTP_InizioIscrizione.Value.Month < mese) Then anno = anno + 1
                DTP_FineIscrizione.Value = New Date(anno, mese, giorno)
            Else
                DTP_FineIscrizione.Value = DTP_InizioIscrizione.Value.AddDays(Val(SessionState.AppState.PendingNotice))
            End If
        Else
            DTP_FineIscrizione.Value = DTP_InizioIscrizione.Value.AddYears(1).AddDays(-1)
        End If
    End Sub

    Private Sub UpdateQuotaForType(sender As Object, e As EventArgs)
        ' Does nothing while the form is hidden. The due date is the registration start plus the
        ' entry's sGiorni days.
        If Me.Visible Then
            Dim idxListino As Integer = cmbTipologia.SelectedIndex
            If idxListino <= Me._subscriptionList.Count And idxListino >= 0 Then
                txtQuota.Text = Formatting.AmountFormatter.FormatDecimalPlaces(_subscriptionList(idxListino).dImporto, 2)
                Dim nGiorni As Integer = Val(_subscriptionList(idxListino).sGiorni)
                DTP_ScadQuota.Value = DTP_InizioIscrizione.Value.AddDays(nGiorni)
            End If
            ' Index 0 never ticks the update box, even with a positive quota.
            If idxListino > 0 And Val(txtQuota.Text) > 0 Then
                chkAggScadQuota.Checked = True
            Else
                chkAggScadQuota.Checked = False
            End If
        End If
    End Sub


    Private Sub DeleteIdRange(sender As Object, e As MouseEventArgs)
        ' Rejects an end ID of zero or a start above the end; both values are read with Val, so
        ' non-numeric text counts as 0.
        If Val(txtStartID.Text) > Val(txtEndID.Text) Or Val(txtEndID.Text) = 0 Then
            MsgBox("Valori di partenza maggiori a valori finali", vbCritical, pub_prjName)
            Exit Sub
        End If

        If MsgBox(" procedo ?", vbQuestion + vbYesNo + vbDefaultButton2, pub_prjName) = vbNo Then Exit Sub

        Dim startID As Integer = Val(txtStartID.Text)
        Dim endID As Integer = Val(txtEndID.Text)
        Dim NomeFilePDF As String = ""
        ' All three tables must open in turn before anything is deleted, and CloseAll runs
        ' whenever the first open succeeded.
        If Data.BatchRunner.OpenTertiaryTablePathTable("TES_ETS", True) Then
            If Data.BatchRunner.RunPrimaryTagSync("TES_ETS", True) Then
                If Data.BatchRunner.SyncThirdStream("TES_ETS", True) Then
                    For I = startID To endID
                        ' Codes are padded to eight digits, so 42 becomes "00000042".
                        Dim CodAna As String = I.ToString("00000000")
                        Dim FILE_BUFFER As String = ""
                        Dim FILE_CONTRATTO As String = ""
                        'domanda iscrizione del tesserato
                        sx_Select(Data.BatchRunner.Setting124)
                        sx_SetOrder(sx_TagArea("1"))
                        If sx_Seek(CodAna) Then
                            ' FILE_PDF serves both as the folder name for attachments and as the
                            ' key used to find payment rows.
                            NomeFilePDF = sx_GetString("FILE_PDF")
                            FILE_BUFFER = sx_GetString("NOME_FILE").TrimEnd
                            FILE_CONTRATTO = sx_GetString("FILE_CONTRAT").TrimEnd
                            sx_Delete()
                            sx_Pack()
                        End If
                        'Movimento Contabile associato all'iscrizione del tesserato
                        sx_Select(Data.BatchRunner.TertiaryTablePathArea)
                        ' Single quotes are doubled so that the value stays inside the SQL string
                        ' literal.
                        Dim commandtext As String = "SELECT * FROM " & pub_GetDBF("TES_ETS_PAY") & " WHERE CODICEANA='" & Replace(NomeFilePDF, "'", "''") & "'"
                        Dim Status As Integer = sx_Query("")
                        Status = sx_Query(commandtext)
                        Dim nRecno As Integer = sx_QueryRecCount()
                        If nRecno > 0 Then
                            ' Deletes each row in the result, then packs once after the loop.
                            Do Until sx_Eof()
                                sx_Delete()
                                sx_Skip(1)
                            Loop
                            sx_Pack()
                        End If

                        sx_Select(Data.BatchRunner.Setting125)
                        ' The note id is the quarter marker followed by the eight-digit code.
                        Dim idnota As String = pub_TimeUnitaMisuraTrimestre & CodAna
                        rll_ETS_DELETE_NOTE(idnota)
                        'end cancella note

                        If FILE_BUFFER <> "" AndAlso NomeFilePDF <> "" Then rll_ETS_CANCELLA_ALLEGATO(pub_DocumentPath & "\" & NomeFilePDF & "\" & FILE_BUFFER)
                        ' Each attachment is removed only when both its file name and the folder
                        ' name are present.
                        If FILE_CONTRATTO <> "" AndAlso NomeFilePDF <> "" Then rll_ETS_CANCELLA_ALLEGATO(pub_DocumentPath & "\" & NomeFilePDF & "\" & FILE_CONTRATTO)


                    Next
                    ' Shown after the loop whether or not any ID was found.
                    MsgBox("Abbonamenti cancellati", vbInformation, pub_prjName)
                End If
            End If
            sx_CloseAll()
        End If

    End Sub

    Private Sub FRAME_MouseDoubleClick(sender As Object, e As MouseEventArgs)
        ' Refuses when the fiscal code field is disabled or read-only, or when the country is set
        ' to anything other than ITALIA.
        If txtCodiceFiscale.Enabled = False Or txtCodiceFiscale.ReadOnly Then
            MsgBox("Accesso non autorizzato", vbCritical, pub_prjName)
            Exit Sub
        End If
        If txtStato.Text <> "" And txtStato.Text <> "ITALIA" Then
            MsgBox("Non compilabile se il tesserato è nato all'estero", vbCritical, pub_prjName)
            Exit Sub
        End If
        Dim psubCognome As String = txtCognome.Text.Trim.ToUpper
        Dim psubNome As String = txtNome.Text.Trim.ToUpper
        Dim pubCOB As String = txtCOB.Text.Trim.ToUpper
        Dim pubPOB As String = txtPOB.Text.Trim
        Dim psubTIT As String = "M"
        ' Builds the same dd/MM/yyyy text that FillFromFiscalCode parses.
        Dim pubDOB As String = DTP_DOB.Value.Day.ToString("00") & "/" & DTP_DOB.Value.Month.ToString("00") & "/" & DTP_DOB.Value.Year.ToString("0000")
        If RBFemmina.Checked Then psubTIT = "F"

        ' The birth municipality and province are both required, and so are the surname and the
        ' first name.
        If pubPOB = "" Or pubCOB = "" Then
            MsgBox("Compila la provincia di nascita", vbCritical, pub_prjName)
            Exit Sub
        End If

        If psubCognome = "" Or psubNome = "" Then
            MsgBox("Nome e cognome obbligatori", vbCritical, pub_prjName)
            Exit Sub
        End If
        Dim objCf As New ClassCodiceFiscale
        txtCodiceFiscale.Text = objCf.CreaCodiceFiscale(psubCognome, psubNome, psubTIT, pubDOB, pubCOB, pubPOB)
    End Sub

    Private Sub OnUnusedEvent(sender As Object, e As EventArgs)

    End Sub

    Private Sub ValidateBeforeSave(sender As Object, e As MouseEventArgs)
        ' The checks run in order: the pending list must not be empty, a payment mode must be
        ' chosen, and a new record must already have a code before SaveNewSubscription is called.
        If _pendingSubscriptions.Count = 0 Then
            MsgBox("Elenco abbonamenti e quote vuoto", vbExclamation, pub_prjName)
            Exit Sub
        End If
        If cmbModPagamento.Text.Trim = "" Then
            MsgBox("non è stata definita una modalità di pagamento", vbExclamation, pub_prjName)
            Exit Sub
        End If
        If pubIsNewRecord AndAlso pubCodAna = "" Then
            MsgBox("Salva prima il Tesserato", vbExclamation, pub_prjName)
            Exit Sub
        End If
        SaveNewSubscription()
    End Sub

End Class
End Namespace
