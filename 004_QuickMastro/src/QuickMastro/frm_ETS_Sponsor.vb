' Drives a Windows Forms screen for sponsor records kept through the Apollo table API.
' Double-clicking a grid row loads one sponsor, its linked registry person and its note into the
' detail tab, and the delete, open-attachment and save handlers then work from that loaded state.
' The fields pubCODSPONSOR, RegistryCode and the attachment name, path and selected-file pairs
' carry state between handlers, so ModificaRecord has to run before delete or opening a stored
' attachment can find the right record. Each database step first calls a BatchRunner sync method
' and touches the Apollo cursor only when that call returns True.
Imports Apollo
Imports Newtonsoft.Json
Imports Data
Imports AmountTools
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_ETS_Sponsor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ModificaRecord sets this to False; OnFiscalCodeLeave fills in birth data only while it is
    ''' True, and OnSaveClick requires a registry code only while it is True.
    ''' </summary>
    Public pubIsNewRecord As Boolean
    ''' <summary>
    ''' Sponsor code of the loaded record, set by ModificaRecord and used by OnDeleteClick both to
    ''' seek the row and to build the note key.
    ''' </summary>
    Public pubCODSPONSOR As String
    ''' <summary>
    ''' Grid column whose double-click opens a record; it is also hidden in printouts.
    ''' </summary>
    Dim _actionColumn As Integer
    ''' <summary>
    ''' Registry (person) code linked to the sponsor, taken from the sponsor row or from the search
    ''' dialog; an empty string means no person is linked.
    ''' </summary>
    Public RegistryCode As String

    ''' <summary>
    ''' Holds the stored attachment name once a record with an attachment is loaded; cancelling the
    ''' file dialog clears it.
    ''' </summary>
    Dim _attachment1Path As String
    Dim _attachment2Path As String

    ''' <summary>
    ''' Full path of a local file picked in the dialog; while non-empty it takes priority over the
    ''' stored attachment when opening.
    ''' </summary>
    Dim _selectedFile1 As String
    Dim _selectedFile2 As String

    ''' <summary>
    ''' Attachment name stored on the sponsor row; combined with KeySponsor, the registry code and
    ''' FINETTA, it forms the key used to open or delete the stored file.
    ''' </summary>
    Dim _attachment1Name As String
    Dim _attachment2Name As String

    ''' <summary>
    ''' Grid column offset used to find the sponsor code; the code is read from the column just to
    ''' its right.
    ''' </summary>
    Dim _keyColumn As Integer
    Dim pvtListaPagamenti As List(Of Mod_VARIE_ETS.clsAbbonamenti)

    Friend WithEvents DTP_FineIscrizione As mrTextbox.mrTextbox
    Friend WithEvents DTP_InizioIscrizione As mrTextbox.mrTextbox
    Public WithEvents gridLista As UC_FLEXGRID.UC_DataGridView

    ''' <summary>
    ''' Fills the form in three lookups: the sponsor row by strCodice, the registry row by the code
    ''' read from it, and the note by KeySponsor plus strCodice. The registry and note lookups run
    ''' only inside the first sync block.
    ''' </summary>
    Private Sub ModificaRecord(strCodice As String)
        pubIsNewRecord = False
        ResetForm()
        TabControlMenu.SelectedTab = TabPageMenuAnagrafica
        pubCODSPONSOR = strCodice
        Dim tCODANA As String = ""



        ' Every field read below runs only when this sync returns True; otherwise the form stays
        ' as ResetForm left it.
        If BatchRunner.RunQuinaryTagSync("", True) = True Then


            Apollo.ApolloAPI.sx_SetOrder(
                Apollo.ApolloAPI.sx_TagArea(TabellaSponsor))
            ' A zero result means no match. In that case tCODANA stays empty, and the later
            ' registry seek runs with an empty key.
            If (ApolloAPI.sx_Seek(strCodice) <> 0) Then

                tCODANA = ApolloAPI.sx_GetString(CampoCodAna)
                RegistryCode = tCODANA
                txtTelefono.Text = ApolloAPI.sx_GetString(CampoTelefono).TrimEnd(Nothing)
                txtEmail.Text = ApolloAPI.sx_GetString(CampoEMail).TrimEnd(Nothing)


                Dim TipologiaSponsor As String = ApolloAPI.sx_GetString(CampoTipo).TrimEnd(Nothing)
                txtIndirizzo.Text = ApolloAPI.sx_GetString(CampoIndirizzo).TrimEnd(Nothing)
                txtCitta.Text = ApolloAPI.sx_GetString(CampoCitta).TrimEnd(Nothing)
                txtProvincia.Text = ApolloAPI.sx_GetString(CampoProvincia).TrimEnd(Nothing)
                txtCAP.Text = ApolloAPI.sx_GetString(CampoCAP).TrimEnd(Nothing)
                txtStato.Text = ApolloAPI.sx_GetString(CampoNazione).TrimEnd(Nothing)


                Dim tINIZIOABBONAMENTO As String = ApolloAPI.sx_GetString(CampoINIZIOABBONAMENTO).TrimEnd(Nothing)
                Dim tFINEABBONAMENTO As String = ApolloAPI.sx_GetString(CampoFINEABBONAMENTO).TrimEnd(Nothing)
                ' Both membership dates are set even when the stored strings are empty, whereas
                ' the reminder dates below are set only when non-empty.
                DTP_InizioIscrizione.Value = AppHelpers.dmyDateFormat(tINIZIOABBONAMENTO, False)
                DTP_FineIscrizione.Value = AppHelpers.dmyDateFormat(tFINEABBONAMENTO, False)


                Dim tpromemoria1 As String = ApolloAPI.sx_GetString(CampoPRIMAAVVISO).TrimEnd(Nothing)
                Dim tpromemoria2 As String = ApolloAPI.sx_GetString(CampoSECONDAAVVISO).TrimEnd(Nothing)
                If tpromemoria1 <> "" Then
                    DTPAllegato1.Value = AppHelpers.dmyDateFormat(tpromemoria1, False)
                End If
                If tpromemoria2 <> "" Then
                    DTPAllegato2.Value = AppHelpers.dmyDateFormat(tpromemoria2, False)
                End If
                _attachment1Name = ApolloAPI.sx_GetString(CampoALLEGATO1).TrimEnd(Nothing)
                _attachment2Name = ApolloAPI.sx_GetString(CampoALLEGATO2).TrimEnd(Nothing)


                ' Matches the stored type against the first three characters of each combo item.
                ' For example, a stored type "ABC" selects an item whose text is "ABC -
                ' something", and the loop stops at the first match.
                If TipologiaSponsor.TrimEnd(Nothing) <> "" Then
                    Dim tResult As Integer = cmbTipologia.Items.Count - 1
                    For idxCombo As Integer = 0 To tResult
                        Dim tRows As String = cmbTipologia.Items.Item(idxCombo).ToString.Substring(0, 3)

                        If tRows = TipologiaSponsor Then

                            cmbTipologia.SelectedIndex = idxCombo
                            Exit For

                        End If


                    Next
                End If

            End If
            If BatchRunner.RunSecondaryTagSync("", True) = True Then

                ' Reads the person's details from the registry row. Any sex value other than "F"
                ' selects the male option.
                If ApolloAPI.sx_Seek(tCODANA) <> 0 Then

                    txtCognome.Text = ApolloAPI.sx_GetString(CampoCognome).TrimEnd(Nothing)
                    txtNome.Text = ApolloAPI.sx_GetString(CampoNome).TrimEnd(Nothing)
                    txtCodiceFiscale.Text = ApolloAPI.sx_GetString(CampoCodiceFiscale).TrimEnd(Nothing)
                    txtDOB.Text = ApolloAPI.sx_GetString(CampoDOB).TrimEnd(Nothing)
                    txtCOB.Text = ApolloAPI.sx_GetString(CampoLuogoNascita).TrimEnd(Nothing)
                    txtSOB.Text = ApolloAPI.sx_GetString(CampoPaeseNascita).TrimEnd(Nothing)
                    txtPOB.Text = ApolloAPI.sx_GetString(CampoProvinciaNascita).TrimEnd(Nothing)
                    If ApolloAPI.sx_GetString(CampoSesso).TrimEnd(Nothing) = "F" Then
                        RBFemmina.Checked = True
                    Else
                        rbMaschio.Checked = True
                    End If

                End If
            End If
            If BatchRunner.RunPrimaryTagSync("", True) = True Then
                ' Notes are keyed by KeySponsor followed by the sponsor code, the same key
                ' OnDeleteClick passes to the note delete.
                Dim codr As String = KeySponsor & strCodice

                Dim results As Integer
                Dim nRows As Integer
                Dim strWhere As String = _
                  "code='" & codr & "';"
                results = ApolloAPI.sx_Query(strWhere)
                nRows = ApolloAPI.sx_QueryRecCount
                If nRows > 0 Then
                    ' Reads the note text from field index 3 of the current record, and only when
                    ' the query matched at least one row.
                    Dim tNote As String = ApolloAPI.sx_GetString(3)
                    txtNote.Text = tNote

                End If
            End If

            ' Closes every open table together, so the nested sync blocks above leave nothing
            ' open.
            Apollo.ApolloAPI.sx_CloseAll()

        End If
        If pubIsNewRecord = False Then
            ' Payments are loaded only for a sponsor linked to a person.
            If RegistryCode <> "" Then LoadAbbonamenti()
        End If

        ' A stored attachment shows its open button, and the name is copied into the path field.
        If _attachment1Name <> "" Then
            btnShowAlleg1.Visible = True
            _attachment1Path = _attachment1Name
        End If
        If _attachment2Name <> "" Then
            btnShowAlleg2.Visible = True
            _attachment2Path = _attachment2Name
        End If
    End Sub

    Private Sub OnGridCellDoubleClick(
                                         sender As Object,
                                         e As DataGridViewCellEventArgs)
        ' Only double-clicks on a data row in the action column open a record; header clicks have
        ' a RowIndex of -1.
        If e.RowIndex >= 0 And e.ColumnIndex = _actionColumn Then
            Dim strCodice As String = gridLista.TextMatrix(e.RowIndex, _keyColumn + 1).Trim
            ModificaRecord(strCodice)
        End If

    End Sub
    Private Sub OnTabSelectedIndexChanged(sender As Object, e As EventArgs)
        ' Leaving the detail tab for any other tab calls the confirm handler with no sender or
        ' arguments, and the list tab then also reloads its data.
        If TabControlMenu.SelectedTab.Name <> TabPageMenuAnagrafica.Name Then
            cmdConferma_Click(Nothing, Nothing)
        End If
        If TabControlMenu.SelectedTab.Name = TabPageMenuSoci.Name Then
            LoadData()
        End If
        If TabControlMenu.SelectedTab.Name = TabPageMenuSoci.Name Then
            TabControlAdditional.SelectedTab = TabPageIndi
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, removes the sponsor row, its note and its stored attachments, then
    ''' calls the confirm handler.
    ''' </summary>
    Private Sub OnDeleteClick(sender As Object, e As MouseEventArgs)
        If MsgBox("Elimina Sponsor '" & txtCognome.Text.TrimEnd(Nothing) & " " &
                  txtNome.Text.TrimEnd(Nothing) & " " &
                  txtCodiceFiscale.Text.Trim, vbYesNo + vbInformation, msg_Avviso) = vbYes Then
            Dim tCODANA As String = ""
            If BatchRunner.RunQuinaryTagSync("", True) = True Then
                ApolloAPI.sx_SetOrder(
                        ApolloAPI.sx_TagArea(TabellaSponsor))
                ' Reads the registry code before deleting, because the attachment keys below are
                ' built from it. Delete is followed by Pack.
                If ApolloAPI.sx_Seek(pubCODSPONSOR) <> 0 Then
                    tCODANA = ApolloAPI.sx_GetString(CampoCodAna)
                    ApolloAPI.sx_Delete()
                    ApolloAPI.sx_Pack()
                End If
                ApolloAPI.sx_Close()


                If BatchRunner.RunPrimaryTagSync("", True) Then
                    Dim codr As String = KeySponsor & pubCODSPONSOR

                    Call rll_ETS_DELETE_NOTE(codr)
                    ApolloAPI.sx_Close()

                End If

                ' Stored attachments are deleted only when both a name and the registry code are
                ' known; a failed seek leaves tCODANA empty, and the files are then kept.
                If _attachment1Name <> "" AndAlso tCODANA <> "" Then rll_ETS_CANCELLA_ALLEGATO(
                   KeySponsor & tCODANA & FINETTA & _attachment1Name)
                If _attachment2Name <> "" AndAlso tCODANA <> "" Then rll_ETS_CANCELLA_ALLEGATO(
                   KeySponsor & tCODANA & FINETTA & _attachment2Name)
                MsgBox("Sponsor eliminato", vbInformation, msg_Avviso)
                cmdConferma_Click(Nothing, Nothing)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Setting Handled to True discards the key, so only the listed characters, letters, digits,
    ''' separators and punctuation reach the textbox.
    ''' </summary>
    Private Sub OnAllowedKeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = Not (e.KeyChar = ChrW(Keys.Return) Or
                e.KeyChar = ChrW(Keys.Back) Or
                             e.KeyChar = "$" Or
                            e.KeyChar = ChrW(Asc("a")) Or
                            e.KeyChar = "+" Or
                             e.KeyChar = "=" Or
                             e.KeyChar = "#" Or
                             e.KeyChar = "<" Or
                             e.KeyChar = ">" Or
                            e.KeyChar = ChrW(Asc("n")) Or
                            e.KeyChar = "&" Or
                            Char.IsSeparator(e.KeyChar) Or
                            Char.IsLetter(e.KeyChar) Or
                            Char.IsDigit(e.KeyChar) Or
                            Char.IsPunctuation(e.KeyChar)
)
    End Sub

    ''' <summary>
    ''' Looks up existing registry people by fiscal code through a modal dialog, requiring a
    ''' non-empty code first.
    ''' </summary>
    Private Sub OnSearchClick(sender As Object, e As MouseEventArgs)
        If txtCodiceFiscale.Text.Trim = "" Then
            MsgBox("Specificare un Codice Fiscale",
                                MsgBoxStyle.Exclamation, msg_Avviso)
        Else
            Dim frmListaAnag As New frm_ETS_LISTA_ANAGRAFICA
            frmListaAnag.pubCodFiscale = txtCodiceFiscale.Text.Trim
            frmListaAnag.pubCognome = ""
            frmListaAnag.pubNome = ""
            ' Before the dialog opens, it is primed with the fiscal code only, leaving surname and
            ' name blank.
            frmListaAnag.SetListaOmonimie()
            frmListaAnag.Text = "Seleziona Anagrafica..."
            frmListaAnag.ShowDialog()

            RegistryCode = frmListaAnag.pubRET_CODANA
            ' An empty returned code means nothing was chosen. The fields are then cleared and
            ' unlocked so a person can be typed in by hand.
            If RegistryCode <> "" Then
                txtCognome.Text = frmListaAnag.pubRET_COGNOME.Trim
                txtNome.Text = frmListaAnag.pubRET_NOME.Trim
                txtCodiceFiscale.Text = frmListaAnag.pubRET_CODFISCALE.Trim
                txtCOB.Text = frmListaAnag.pubRET_COB
                txtSOB.Text = frmListaAnag.pubRET_SOB
                txtPOB.Text = frmListaAnag.pubRET_POB
                txtDOB.Text = frmListaAnag.pubRET_DOB
                Dim tSesso As String = ""
                ' Sex is not returned by the dialog, so it is read from the registry row; a failed
                ' seek leaves it empty and selects male.
                If BatchRunner.RunSecondaryTagSync("", True) = True Then
                    If ApolloAPI.sx_Seek(RegistryCode) <> 0 Then
                        tSesso = ApolloAPI.sx_GetString(CampoSesso).TrimEnd(Nothing)
                    End If
                    ApolloAPI.sx_Close()
                End If
                If tSesso = "F" Then
                    RBFemmina.Checked = True
                Else
                    rbMaschio.Checked = True
                End If

                If txtSOB.Text.Trim = "" Then
                    txtSOB.Text = "ITALY"
                End If
                ' A person picked from the registry locks the identity fields so they stay
                ' consistent with RegistryCode.
                txtCognome.Enabled = False
                txtNome.Enabled = False
                txtCodiceFiscale.Enabled = False
            Else
                RegistryCode = ""
                txtCognome.Text = ""
                txtNome.Text = ""
                txtCodiceFiscale.Text = ""
                txtCOB.Text = ""
                txtSOB.Text = ""
                txtPOB.Text = ""
                txtDOB.Text = ""
                txtCognome.Enabled = True
                txtNome.Enabled = True
                txtCodiceFiscale.Enabled = True
            End If


        End If

    End Sub

    ''' <summary>
    ''' The end-date control is shown only while the withdrawal box is checked; the two reminder
    ''' handlers below follow the same pattern for their date pickers.
    ''' </summary>
    Private Sub OnWithdrawnCheckedChanged(sender As Object, e As EventArgs)
        If chkRecesso.Checked = True Then
            DTP_FineIscrizione.Visible = True
        Else
            DTP_FineIscrizione.Visible = False
        End If
    End Sub

    Private Sub OnReminder1CheckedChanged(sender As Object, e As EventArgs)
        If chkPromemoria1.Checked = True Then
            DTPAllegato1.Visible = True
        Else
            DTPAllegato1.Visible = False
        End If
    End Sub

    Private Sub OnReminder2CheckedChanged(sender As Object, e As EventArgs)
        If chkPromemoria2.Checked = True Then
            DTPAllegato2.Visible = True
        Else
            DTPAllegato2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Cancelling clears both the picked file and the stored path and hides the open button, even
    ''' when a stored attachment name is still set. Picking a file only records its local path here.
    ''' </summary>
    Private Sub OnSelectFile1Click(
                               sender As Object, e As MouseEventArgs)
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim result As DialogResult = fd.ShowDialog()
        _selectedFile1 = ""
        If result = System.Windows.Forms.DialogResult.OK Then
            _selectedFile1 = fd.FileName
        Else
            _attachment1Path = ""
        End If

        If _selectedFile1 <> "" Then
            btnShowAlleg1.Visible = True

        Else
            btnShowAlleg1.Visible = False
        End If

    End Sub
    Private Sub OnSelectFile2Click(
                               sender As Object, e As MouseEventArgs)
        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim result As DialogResult = fd.ShowDialog()
        _selectedFile2 = ""
        If result = System.Windows.Forms.DialogResult.OK Then
            _selectedFile2 = fd.FileName
        Else
            _attachment2Path = ""
        End If

        If _selectedFile2 <> "" Then
            btnShowAlleg2.Visible = True

        Else
            btnShowAlleg2.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' A freshly picked local file is opened with the flag True. Otherwise the stored attachment is
    ''' opened by its key built from RegistryCode, with the flag False.
    ''' </summary>
    Private Sub OnOpenFile1Click(
                                    sender As Object, e As MouseEventArgs)
        If _selectedFile1 <> "" Then
            rll_ETS_APRI_ALLEGATO(_selectedFile1, True)
        Else
            rll_ETS_APRI_ALLEGATO(KeySponsor & RegistryCode & _
                              FINETTA & _attachment1Name, False)
        End If

    End Sub
    Private Sub OnOpenFile2Click(
                                        sender As Object, e As MouseEventArgs)
        If _selectedFile2 <> "" Then
            rll_ETS_APRI_ALLEGATO(_selectedFile2, True)
        Else
            rll_ETS_APRI_ALLEGATO(KeySponsor & RegistryCode & _
                              FINETTA & _attachment2Name, False)
        End If

    End Sub
    ''' <summary>
    ''' Only for new records: a 16-character Italian fiscal code is decoded into birth date, birth
    ''' town, province and sex when TryReadEntry succeeds.
    ''' </summary>
    Private Sub OnFiscalCodeLeave(sender As Object, e As EventArgs)
        Dim pSesso, tComuneNascita, tProvinciaNascita, tDataNascita As String
        If pubIsNewRecord = True Then
            If txtCodiceFiscale.Text.Length = 16 Then
                If AppHelpers.TryReadEntry(txtCodiceFiscale.Text, pSesso, tDataNascita, tComuneNascita, tProvinciaNascita) Then
                    txtDOB.Text = tDataNascita
                    txtPOB.Text = tProvinciaNascita
                    txtCOB.Text = tComuneNascita
                    ' Any decoded sex other than "M" selects female.
                    If pSesso = "M" Then
                        rbMaschio.Checked = True
                    Else
                        RBFemmina.Checked = True
                    End If

                    ' When neither a birth town nor a province is decoded, "EST" is written into
                    ' the province field.
                    If tComuneNascita = "" And tProvinciaNascita = "" Then
                        txtPOB.Text = "EST"
                    End If
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints the list grid in portrait, with the action column hidden, the form title as the
    ''' header and today's date in the footer.
    ''' </summary>
    Private Sub OnPrintClick(
                                      sender As Object, e As MouseEventArgs)

        Dim pLandscape As Boolean = False
        Dim ncol As Integer = 0
        Dim P As New ClassPrintGriglia(gridLista, pLandscape, Nothing, ncol, "")

        P.prvDataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke

        P.prvDataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))

        ' The action column holds only the double-click target, so it is left out of the printout.
        P.prvDataGridView1.ColHidden(_actionColumn) = True

        P.pubHeaderLeft = ""
        P.pubHeaderMiddle = Me.Text.Trim
        P.pubHeaderMiddle_Align = StringAlignment.Near

        P.pubFooterLeft = AppState.PaddedSpacer
        P.pubFooterMiddle = Now.ToShortDateString
        P.Print(True)
    End Sub

    ''' <summary>
    ''' Checks three conditions in order and stops at the first that fails: at least one
    ''' subscription loaded, a rate selected, and, for a new record, a linked person. Only then is
    ''' SaveNewSubscription called.
    ''' </summary>
    Private Sub OnSaveClick(
                                 sender As Object, e As MouseEventArgs)

        If pvtListaPagamenti.Count = 0 Then
            MsgBox("Non esiste un Abbonamento per il Sponsor selezionato",
                                        MsgBoxStyle.Exclamation, msg_Avviso)
            Exit Sub
        End If
        If cmbModPagamento.Text.Trim = "" Then
            MsgBox("Devi Selezionare una Tariffa",
                                        MsgBoxStyle.Exclamation, msg_Avviso)
            Exit Sub
        End If
        If pubIsNewRecord = True And RegistryCode = "" Then
            MsgBox("Non esiste un Associato per il Sponsor selezionato",
                                        MsgBoxStyle.Exclamation, msg_Avviso)
            Exit Sub
        End If
        Call SaveNewSubscription()

    End Sub

End Class
End Namespace
