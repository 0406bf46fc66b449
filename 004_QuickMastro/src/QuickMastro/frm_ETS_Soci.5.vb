' Handles the events of the member-registry form. They pick an existing person through the homonym
' list, derive birth data from a 16-character fiscal code or build a code from the personal
' fields, choose and open two attachments, and fill enrollment and quota dates. Handlers that fill
' dates or quotas check pubIsNewRecord first, so existing records are not changed by them. A bulk
' handler deletes records, notes and attachment files across a range of IDs. The tab handlers
' share PreviousTabName to decide when leaving the registry tab needs confirmation.
Imports System.Windows.Forms
Imports System.Drawing
Imports QuickMASTRO.Mod_VARIE
Imports System.IO
Imports Apollo.ApolloAPI
Imports MigraDoc.Rendering
Imports Font = MigraDoc.DocumentObjectModel.Font
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports GemBox.Spreadsheet
Imports Data
Imports AmountTools
Imports Formatting
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_ETS_Soci
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subscription types searched by UpdateQuotaFromSubscriptionType to fill the quota amount and
    ''' due date. It is read without a null check, so it must be filled before that handler runs
    ''' while the form is visible.
    ''' </summary>
    Dim pvtNOME_TIP_QUOTA As List(Of clsAbbonamenti)

    Friend WithEvents DTP_ScadQuota As mrTextbox.mrTextbox


    ''' <summary>
    ''' Opens the homonym list filtered only by fiscal code and sets pubCodAna from the pick. A pick
    ''' copies the person's data in and locks name and code. No pick clears every personal field and
    ''' unlocks them.
    ''' </summary>
    Private Sub SearchPersonByFiscalCode(sender As Object, e As MouseEventArgs)
        If txtCodiceFiscale.Text.Trim = "" Then
            MsgBox("Codice fiscale vuoto!", MsgBoxStyle.Exclamation, KEY_AZIENDA)
        Else
            Dim lista As New frm_ETS_LISTA_ANAGRAFICA
            lista.pubCodFiscale = txtCodiceFiscale.Text.Trim
            lista.pubCognome = ""
            lista.pubNome = ""
            ' The filters must be set before SetListaOmonimie so the list is built from them.
            lista.SetListaOmonimie()
            lista.Text = "Anagrafica omonimie"
            lista.ShowDialog()
            pubCodAna = lista.pubRET_CODANA
            If pubCodAna <> "" Then
                txtCognome.Text = lista.pubRET_COGNOME.Trim
                txtNome.Text = lista.pubRET_NOME.Trim
                txtCodiceFiscale.Text = lista.pubRET_CODFISCALE.Trim
                txtCOB.Text = lista.pubRET_COB
                txtSOB.Text = lista.pubRET_SOB
                txtPOB.Text = lista.pubRET_POB

                ' The returned date is read as dd/MM/yyyy by position. For example, "07/03/1985"
                ' gives year 1985, month 3 and day 7.
                Dim dob As String = lista.pubRET_DOB.Trim
                If dob <> "" Then
                    DTP_DOB.Value = New Date(Val(dob.Substring(6, 4)), Val(dob.Substring(3, 2)), Val(dob.Substring(0, 2)))
                Else
                    ' 1 January 1900 stands for an unknown birth date, here and in the clearing
                    ' branch.
                    DTP_DOB.Value = New Date(1900, 1, 1)
                End If

                Dim tSesso As String = ""
                ' Sex is read only when the sync call succeeds and CODANA is found. Any value
                ' other than "F", including an empty one, selects male.
                If Global.Data.BatchRunner.RunSecondaryTagSync("", True) Then
                    sx_Select(ARCHIVIO_ETSANA)
                    If FindRecord("CODANA", pubCodAna) Then tSesso = sx_GetString("SESSO").Trim
                    sx_Close()
                End If
                If tSesso = "F" Then
                    RBFemmina.Checked = True
                Else
                    rbMaschio.Checked = True
                End If

                If txtSOB.Text.Trim = "" Then txtSOB.Text = "Italia"

                ' Locking these fields keeps them tied to the chosen pubCodAna. GenerateFiscalCode
                ' refuses to run while the code field is disabled.
                txtCognome.Enabled = False
                txtNome.Enabled = False
                txtCodiceFiscale.Enabled = False


            Else
                pubCodAna = ""
                txtCognome.Text = ""
                txtNome.Text = ""
                txtCodiceFiscale.Text = ""
                txtCOB.Text = ""
                txtSOB.Text = ""
                txtPOB.Text = ""
                DTP_DOB.Value = New Date(1900, 1, 1)
                txtCognome.Enabled = True
                txtNome.Enabled = True
                txtCodiceFiscale.Enabled = True


            End If
        End If
    End Sub

    Private Sub OnReminder1CheckedChanged(sender As Object, e As EventArgs)
        If chkPromemoria1.Checked Then
            DTPAllegato1.Visible = True
        Else
            DTPAllegato1.Visible = False
        End If
    End Sub

    Private Sub OnReminder2CheckedChanged(sender As Object, e As EventArgs)
        If chkPromemoria2.Checked Then
            DTPAllegato2.Visible = True
        Else
            DTPAllegato2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Attachment1FileName is cleared before the dialog result is checked. Cancelling therefore
    ''' also drops an earlier choice and hides the show button.
    ''' </summary>
    Private Sub OnBrowseAttachment1Click(sender As Object, e As MouseEventArgs)
        Dim File As New OpenFileDialog
        Dim res As DialogResult
        res = File.ShowDialog()
        Attachment1FileName = ""
        If res = DialogResult.OK Then
            Attachment1FileName = File.FileName
        Else
            Attachment1Fallback = ""
        End If

        If Attachment1FileName <> "" Then
            btnShowAlleg1.Visible = True
        Else
            btnShowAlleg1.Visible = False
        End If
    End Sub

    Private Sub OnBrowseAttachment2Click(sender As Object, e As MouseEventArgs)
        Dim File As New OpenFileDialog
        Dim res As DialogResult
        res = File.ShowDialog()
        Attachment2FileName = ""
        If res = DialogResult.OK Then
            Attachment2FileName = File.FileName
        Else
            Attachment2Fallback = ""
        End If

        If Attachment2FileName <> "" Then
            btnShowAlleg2.Visible = True
        Else
            btnShowAlleg2.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' A file chosen in this session takes priority and is opened with True. Otherwise the stored
    ''' file under DIR_ETS\pubCodAna\Attachment1Name is opened with False.
    ''' </summary>
    Private Sub OnOpenAttachment1Click(sender As Object, e As MouseEventArgs)
        If Attachment1FileName <> "" Then
            rll_ETS_APRI_ALLEGATO(Attachment1FileName, True)
        Else
            rll_ETS_APRI_ALLEGATO(DIR_ETS & "\" & pubCodAna & "\" & Attachment1Name, False)
        End If

    End Sub

    Private Sub OnOpenAttachment2Click(sender As Object, e As MouseEventArgs)
        If Attachment2FileName <> "" Then
            rll_ETS_APRI_ALLEGATO(Attachment2FileName, True)
        Else
            rll_ETS_APRI_ALLEGATO(DIR_ETS & "\" & pubCodAna & "\" & Attachment2Name, False)
        End If

    End Sub

    ''' <summary>
    ''' Runs only for new records whose code has exactly 16 characters. TryReadEntry fills the four
    ''' strings, which are used only when it returns True.
    ''' </summary>
    Private Sub OnFiscalCodeValidated(sender As Object, e As EventArgs)
        If pubIsNewRecord Then
            If txtCodiceFiscale.Text.Length = 16 Then
                Dim COB As String = ""
                Dim POB As String = ""
                Dim SEX As String = ""
                Dim DOB As String = ""
                If AppHelpers.TryReadEntry(txtCodiceFiscale.Text, SEX, DOB, COB, POB) Then
                    If DOB.Trim <> "" Then
                        ' Same dd/MM/yyyy positional parse as in SearchPersonByFiscalCode.
                        DTP_DOB.Value = New Date(Val(DOB.Substring(6, 4)), Val(DOB.Substring(3, 2)), Val(DOB.Substring(0, 2)))
                    Else
                        DTP_DOB.Value = New Date(1900, 1, 1)
                    End If

                    txtPOB.Text = POB
                    txtCOB.Text = COB
                    ' Any value other than "MASCHIO", including an empty one, selects female.
                    If SEX = "MASCHIO" Then
                        rbMaschio.Checked = True
                    Else
                        RBFemmina.Checked = True
                    End If

                    ' "Italia" is written only when both province and place came back empty.
                    If COB = "" And POB = "" Then
                        txtPOB.Text = "Italia"
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints gridLista with a header. The handler exits at once if the license check reports the
    ''' feature as not editable.
    ''' </summary>
    Private Sub OnPrintGridClick(sender As Object, e As MouseEventArgs)

        '----------> Verifica di sicurezza
        If Activation.LicenseChecks.IsFieldEditable("Stampa griglia", False) = False Then Exit Sub

        Dim header As Boolean
        header = True

        Dim Stampa As New ClassPrintGriglia(gridLista, header, Nothing, 0, "")
        Stampa.prvDataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
        Stampa.prvDataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(64, 64, 64)

        ' The column is hidden only in the print copy's grid.
        Stampa.prvDataGridView1.ColHidden(HiddenColumnIndex) = True

        Stampa.pubHeaderLeft = ""
        Stampa.pubHeaderMiddle = Text.Trim
        Stampa.pubHeaderMiddle_Align = StringAlignment.Near
        Stampa.pubFooterLeft = AppState.PaddedSpacer
        Stampa.pubFooterMiddle = Now.ToShortDateString
        Stampa.Print(True)

    End Sub

    ''' <summary>
    ''' The Activated event fires each time the form gains focus, so IsInitialized limits the
    ''' default end date to the first activation.
    ''' </summary>
    Private Sub OnFirstActivated(sender As Object, e As EventArgs)
        If IsInitialized = False Then
            IsInitialized = True
            '---------> associazione automatica data scadenza
            If pubIsNewRecord Then
                ' If Giro_MEMO contains "/", it is read as dd/MM in the start year: start
                ' 10/03/2024 with "31/12" gives 31/12/2024. Otherwise it is a count of days: "30"
                ' gives 09/04/2024. If it is empty, the end is one year minus a day: 09/03/2025.
                If AppState.Giro_MEMO <> "" Then
                    If AppState.Giro_MEMO.Contains("/") Then
                        Dim start_giorno, start_mese As Integer
                        start_giorno = AppState.Giro_MEMO.Substring(0, 2)
                        start_mese = AppState.Giro_MEMO.Substring(3, 2)
                        DTP_FineIscrizione.Value = New Date(DTP_InizioIscrizione.Value.Year, start_mese, start_giorno)

                    Else
                        DTP_FineIscrizione.Value = DTP_InizioIscrizione.Value.AddDays(Val(AppState.Giro_MEMO))
                    End If
                Else
                    DTP_FineIscrizione.Value = DTP_InizioIscrizione.Value.AddYears(1).AddDays(-1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while the form is hidden. For new records, the type found by Finder sets the
    ''' quota amount and the due date.
    ''' </summary>
    Private Sub UpdateQuotaFromSubscriptionType(sender As Object, e As EventArgs)
        If Me.Visible Then
            Dim index As Integer = cmbTipologia.SelectedIndex
            If pvtNOME_TIP_QUOTA.Count >= index And index >= 0 And pubIsNewRecord Then
                Dim foundIndex As Integer
                foundIndex = pvtNOME_TIP_QUOTA.FindIndex(AddressOf Finder)
                If foundIndex >= 0 Then
                    ' The amount is formatted to two decimals. The due date is the start date plus
                    ' sGiorni days, so "365" with a start of 01/01/2024 gives 31/12/2024.
                    txtQuota.Text = AmountFormatter.FormatDecimalPlaces(pvtNOME_TIP_QUOTA(foundIndex).dImporto, 2)
                    Dim giorni As Integer = Val(pvtNOME_TIP_QUOTA(foundIndex).sGiorni)
                    DTP_ScadQuota.Value = DTP_InizioIscrizione.Value.AddDays(giorni)
                End If
            End If

            ' The update-due-date box is ticked only when an entry after the first is selected and
            ' the quota is positive. This check applies to existing records too.
            If index > 0 And Val(txtQuota.Text) > 0 Then
                chkAggScadQuota.Checked = True
            Else
                chkAggScadQuota.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' For each ID in the range, this deletes the extra-column record, its note and both attachment
    ''' files.
    ''' </summary>
    Private Sub DeleteIdRange(sender As Object, e As MouseEventArgs)
        ' Val turns non-numeric text into 0. An empty or non-numeric end is therefore rejected,
        ' and so is a start greater than the end.
        If Val(txtStartID.Text) > Val(txtEndID.Text) Or Val(txtEndID.Text) = 0 Then
            MsgBox("Intervallo IDAnagrafica non trovato/valido!", MsgBoxStyle.Critical, KEY_AZIENDA)
            Exit Sub
        End If
        ' An alarm path shorter than seven characters is treated as not configured.
        If Len(AppState.PATH_ALARM) < 7 Then
            MsgBox("Configurazione directory inesistente. Verificare la gestione allarmi nella configurazione ditta.", MsgBoxStyle.Critical, KEY_AZIENDA)
            Exit Sub
        End If

        ' DefaultButton2 makes No the default answer.
        If MsgBox("Si e' sicuri di voler cancellare gli allegati nell'intervallo ID selezionato?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, KEY_AZIENDA) = MsgBoxResult.No Then Exit Sub

        Dim start As Integer = Val(txtStartID.Text)
        Dim quant As Integer = Val(txtEndID.Text)
        Dim CodAna As String = ""

        If BatchRunner.RunPrimaryTagSync(CUR_DIR_FILEDATI, True) = True Then

            If BatchRunner.OpenReportExtraColumnAATable(CUR_DIR_FILEDATI, True) Then
                For i = start To quant
                    ' The numeric ID is formatted with FMT_CODANA to build the seek key.
                    Dim SearchID As String = i.ToString(FMT_CODANA)
                    Dim Allegato1 As String = ""
                    Dim Allegato2 As String = ""

                    sx_Select(BatchRunner.ReportExtraColumnAAArea)
                    sx_SetOrder(sx_TagArea(KEY_ID_ANAGRAFICA))
                    If sx_Seek(SearchID) Then
                        CodAna = sx_GetString("CODANA")
                        Allegato1 = sx_GetString("DOC1").TrimEnd
                        Allegato2 = sx_GetString("DOC2").TrimEnd
                        ' Each match is deleted and packed inside the loop, one ID at a time.
                        sx_Delete()
                        sx_Pack()
                    End If


                    ' The note is deleted by CNOTE_PREFIX plus the ID, whether or not a record was
                    ' found for that ID.
                    sx_Select(BatchRunner.Setting125)
                    Dim chiave_note As String = CNOTE_PREFIX & SearchID
                    rll_ETS_DELETE_NOTE(chiave_note)


                    ' A file is deleted only when both the stored file name and CodAna are
                    ' non-empty.
                    If Allegato1 <> "" AndAlso CodAna <> "" Then
                        rll_ETS_CANCELLA_ALLEGATO(DIR_ETS & "\" & CodAna & "\" & Allegato1)
                    End If
                    If Allegato2 <> "" AndAlso CodAna <> "" Then
                        rll_ETS_CANCELLA_ALLEGATO(DIR_ETS & "\" & CodAna & "\" & Allegato2)
                    End If
                Next
            End If


            ' Runs whenever the primary sync succeeded, so the message appears even if the
            ' extra-column table did not open.
            sx_CloseAll()
            MsgBox("Allegati cancellati!", MsgBoxStyle.Information, KEY_AZIENDA)
        End If

    End Sub

    ''' <summary>
    ''' Builds the fiscal code from name, sex, birth date and birthplace. It works only when the
    ''' field is editable and the nationality is empty or "Italia".
    ''' </summary>
    Private Sub GenerateFiscalCode(sender As Object, e As MouseEventArgs)
        If txtCodiceFiscale.Enabled = False Or txtCodiceFiscale.ReadOnly Then
            MsgBox("La cancellazione del codice fiscale non e' possibile perche' non si tratta di un anagrafica codificata. Verificare il ""Modulo ETS"" e la lista anagrafica.", MsgBoxStyle.Critical, KEY_AZIENDA)
            Exit Sub
        End If

        If txtStato.Text <> "" And txtStato.Text <> "Italia" Then
            MsgBox("Il cod.fiscale non puo' essere calcolato automaticamente per nazioni estere. Impostare la nazionalita' ""Italia"" per utilizzare la funzionalita'!", MsgBoxStyle.Critical, KEY_AZIENDA)
            Exit Sub
        Else
            Dim lname As String = txtCognome.Text.Trim.ToUpper
            Dim fname As String = txtNome.Text.Trim.ToUpper
            Dim cob As String = txtCOB.Text.Trim.ToUpper
            Dim pob As String = txtPOB.Text.Trim

            Dim sex As String = "MASCHIO"
            ' The date is passed as day/month/year, with day and month in FMT_ZERO format and the
            ' year in FMT_NUM0 format.
            Dim dob As String = DTP_DOB.Value.Day.ToString(FMT_ZERO) & "/" & DTP_DOB.Value.Month.ToString(FMT_ZERO) & "/" & DTP_DOB.Value.Year.ToString(FMT_NUM0)
            If RBFemmina.Checked Then
                sex = "FEMMINA"
            End If

            ' Birthplace and its abbreviation are checked before the names, so a form missing both
            ' shows only the birthplace message.
            If pob = "" Or cob = "" Then
                MsgBox("Indicare luogo DI NASCITA e SIGLA per la determinazione del cod.fiscale!", MsgBoxStyle.Critical, KEY_AZIENDA)
                Exit Sub
            End If

            If lname = "" Or fname = "" Then
                MsgBox("Indicare NOME e COGNOME per determinizione del CodFiscale!", MsgBoxStyle.Critical, KEY_AZIENDA)
                Exit Sub
            End If

            Dim CodFiscale As New ClassCodiceFiscale
            txtCodiceFiscale.Text = CodFiscale.CreaCodiceFiscale(lname, fname, sex, dob, cob, pob)
        End If


    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, so the instance and its field values stay available.
    ''' </summary>
    Private Sub CloseButtonClick(sender As Object, e As MouseEventArgs)
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Character 27 is Escape, which hides the form like the close button.
    ''' </summary>
    Private Sub HideOnEscapeKey(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ChrW(27) Then
            Me.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' For new records, a due date earlier than the start is moved up to the start date.
    ''' </summary>
    Private Sub EnsureDueDateNotBeforeStart(sender As Object, e As EventArgs)
        If DTP_ScadQuota.Value < DTP_InizioIscrizione.Value And pubIsNewRecord Then
            DTP_ScadQuota.Value = DTP_InizioIscrizione.Value
        End If
    End Sub

    ''' <summary>
    ''' Records the new tab for OnMenuTabDeselecting. Any tab other than the registry runs the
    ''' cancel-edit handler. The members tab reloads data and opens TabPageIndi.
    ''' </summary>
    Private Sub OnMenuTabChanged(sender As Object, e As EventArgs)
        PreviousTabName = TabControlMenu.SelectedTab.Name
        If TabControlMenu.SelectedTab.Name <> TabPageMenuAnagrafica.Name Then
            AnnullaToolStripMenuItem_MouseDown(Nothing, Nothing)
        End If
        If TabControlMenu.SelectedTab.Name = TabPageMenuSoci.Name Then
            LoadData()
        End If
        If TabControlMenu.SelectedTab.Name = TabPageMenuSoci.Name Then
            TabControlAdditional.SelectedTab = TabPageIndi
        End If
    End Sub

    ''' <summary>
    ''' e.TabPage is the tab being left. When it is the registry tab and a surname or name is typed,
    ''' answering No keeps the user on it. Answering Yes lets the change go ahead without saving in
    ''' this handler.
    ''' </summary>
    Private Sub OnMenuTabDeselecting(sender As Object, e As TabControlCancelEventArgs)


        If PreviousTabName <> "" Then
            If PreviousTabName = TabPageMenuAnagrafica.Name And TabPageMenuAnagrafica.Name = e.TabPage.Name Then
                If txtCognome.Text.Trim <> "" Or txtNome.Text.Trim <> "" Then
                    If MsgBox("Anagrafica non salvata, salvare prima le modifiche al Modulo ETS?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, KEY_AZIENDA) = MsgBoxResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If

    End Sub
End Class
End Namespace
