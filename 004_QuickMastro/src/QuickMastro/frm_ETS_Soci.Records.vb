' The names of this form whose declarations were lost, and its routines written from Registra (which
' writes the member, membership, note and fee records these read back) and from their callers.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_Soci
    ' Message title, table areas and opener mode, code formats and key prefixes the routines use.
    Private ReadOnly Property KEY_AZIENDA As String = Resources2.StringTable.GetString2(1720)
    Private ReadOnly Property nome_Tabella_ETSANA As String = Resources2.StringTable.GetString2(70)
    ''' <summary>
    ''' Uses the same string-table key as nome_Tabella_ETSANA, so the two names always return the
    ''' same text.
    ''' </summary>
    Private ReadOnly Property CUR_DIR_FILEDATI As String = Resources2.StringTable.GetString2(70)
    Private ReadOnly Property DSO_INIZIO_VALIDITA_DB As String = Resources2.StringTable.GetString2(157486)
    Private ReadOnly Property CF_memo_enabled_letter As String = Resources2.StringTable.GetString2(360)
    ''' <summary>
    ''' Prefix of the note key: ModificaRecord looks a member's note up as this letter followed by
    ''' the membership code, so code 12 is read under "S12".
    ''' </summary>
    Private Const CF_ETS_NOTA_SOCI As String = "S"
    Private Const CNOTE_PREFIX As String = CF_ETS_NOTA_SOCI
    ''' <summary>
    ''' Nine-digit zero-padded code format: the number 12 formats as "000000012".
    ''' </summary>
    Private Const FMT__Strings_And_Numbers As String = "000000000"
    Private Const FMT_CODANA As String = FMT__Strings_And_Numbers
    ''' <summary>
    ''' Two-digit pad, so 5 formats as "05"; FMT_NUM0 below pads to four, so 42 formats as "0042".
    ''' </summary>
    Private Const FMT_ZERO As String = "00"
    Private Const FMT_NUM0 As String = "0000"
    Private Const KEY_ID_ANAGRAFICA As String = "CODANA"

    ''' <summary>
    ''' Work area selected after RunSecondaryTagSync has opened the person table.
    ''' </summary>
    Private ReadOnly Property ARCHIVIO_ETSANA As Integer
        Get
            Return Global.Data.BatchRunner.Setting126
        End Get
    End Property
    ''' <summary>
    ''' Work area selected after OpenReportExtraColumnAATable has opened the membership table.
    ''' </summary>
    Private ReadOnly Property ARCHIVIO_ETSSOC As Integer
        Get
            Return Global.Data.BatchRunner.ReportExtraColumnAAArea
        End Get
    End Property
    ''' <summary>Who wrote the fee record (its note).</summary>
    Private ReadOnly Property ARCHIVIO_ETSABB As String
        Get
            Return SessionState.AppState.DefaultUserName
        End Get
    End Property
    Private ReadOnly Property DIR_ETS As String
        Get
            Return Mod_VARIE_ETS.EtsAllegatiDir
        End Get
    End Property

    ''' <summary>The fee type chosen in cmbTipologia (its text starts with the type code).</summary>
    Private Function Finder(p As Mod_VARIE_ETS.clsAbbonamenti) As Boolean
        ' A type with a blank code never matches, because every text starts with an empty string;
        ' code "A1" matches a combo text such as "A1 Ordinario".
        Return p.strCodice.Trim <> "" AndAlso cmbTipologia.Text.StartsWith(p.strCodice.Trim)
    End Function

    Private Shared Function ToDate(text As String, fallback As Date) As Date
        ' Expects day/month/year text separated by slashes.
        Dim parts As String() = text.Trim.Split("/"c)
        Dim d As Date
        ' The parts are reordered to year-month-day and parsed with the invariant culture, so the
        ' result does not depend on the machine's regional settings; text without exactly three
        ' parts, or with an impossible day or month, falls through to the fallback.
        If parts.Length = 3 AndAlso Date.TryParse(parts(2) & "-" & parts(1) & "-" & parts(0), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return fallback
    End Function

    ''' <summary>Empties the detail tab for a new member.</summary>
    Private Sub ResetForm()
        ' Binds the fee-type list only the first time; later resets keep whatever list it already
        ' refers to.
        If pvtNOME_TIP_QUOTA Is Nothing Then pvtNOME_TIP_QUOTA = lListaAbbonamenti
        pubIsNewRecord = True
        ' Together with pubIsNewRecord, the emptied codes mark the tab as holding no stored
        ' member.
        pubCodAna = "" : pubCodSoci = "" : pubCodQuota = ""
        Attachment1FileName = "" : Attachment2FileName = "" : Attachment1Name = "" : Attachment2Name = ""
        Attachment1Fallback = "" : Attachment2Fallback = ""
        ' Re-enables every box as well, because ModificaRecord disables surname, name and tax code
        ' for a loaded member.
        For Each t As Control In {txtCognome, txtNome, txtCodiceFiscale, txtCOB, txtSOB, txtPOB, txtTelefono, txtEmail, txtIndirizzo,
                                  txtProvincia, txtCAP, txtCitta, txtStato, txtTessera, txtQuota, txtCodUCI, txtCodiceFCI, txtNote,
                                  txtCodFatturante, txtDeskFatturante, txtCAMPO1, txtCAMPO2}
            t.Text = ""
            t.Enabled = True
        Next
        ' Birth-date placeholder; ModificaRecord uses the same value as the fallback when the
        ' stored birth date cannot be parsed.
        DTP_DOB.Value = New Date(1900, 1, 1)
        DTP_InizioIscrizione.Value = Today
        ' The default membership runs for one year and ends the day before today's anniversary.
        DTP_FineIscrizione.Value = Today.AddYears(1).AddDays(-1)
        DTP_ScadQuota.Value = Today
        ' Setting SelectedIndex 0 on an empty combo would throw, so the selection is made only
        ' when it has items.
        If cmbTipologia.Items.Count > 0 Then cmbTipologia.SelectedIndex = 0
        chkAggScadQuota.Checked = False
        chkPromemoria1.Checked = False : chkPromemoria2.Checked = False
        DTPAllegato1.Visible = False : DTPAllegato2.Visible = False
        btnShowAlleg1.Visible = False : btnShowAlleg2.Visible = False
        rbMaschio.Checked = True
        ' Clears at most the first four columns of each parent row; Math.Min keeps a narrower grid
        ' in range.
        For r As Integer = 0 To gridGenitori.RowCount - 1
            For c As Integer = 0 To Math.Min(3, gridGenitori.ColumnCount - 1)
                gridGenitori.TextMatrix(r, c) = ""
            Next
        Next
        ' Child rows are removed entirely rather than blanked.
        gridFigli.RowCount = 0
        IsInitialized = False
    End Sub

    Private Sub AnnullaToolStripMenuItem_MouseDown(sender As Object, e As MouseEventArgs)
        ResetForm()
    End Sub

    ''' <summary>Loads member pubCodSoci = strCodice (membership, person, note, fee) into the detail tab.</summary>
    Private Sub ModificaRecord(strCodice As String)
        ' Resetting first makes fields absent from the stored records show defaults instead of the
        ' previously shown member.
        ResetForm()
        pubIsNewRecord = False
        pubCodSoci = strCodice
        ' The membership is read first because its CODANA and CODQUO drive the person and fee
        ' lookups below; each table is closed before the next one is opened.
        If Global.Data.BatchRunner.OpenReportExtraColumnAATable("", True) Then
            sx_Select(ARCHIVIO_ETSSOC)
            If FindRecord("CODSOC", strCodice) Then
                pubCodAna = sx_GetString("CODANA").Trim
                pubCodQuota = sx_GetString("CODQUO").Trim
                txtTelefono.Text = sx_GetString("TELEFONO").Trim
                txtEmail.Text = sx_GetString("EMAIL").Trim
                txtIndirizzo.Text = sx_GetString("INDIRIZZO").Trim
                txtProvincia.Text = sx_GetString("PROV").Trim
                txtCitta.Text = sx_GetString("COMUNE").Trim
                txtCAP.Text = sx_GetString("CAP").Trim
                txtStato.Text = sx_GetString("STATO").Trim
                DTP_InizioIscrizione.Value = ToDate(sx_GetString("DTINIZ"), Today)
                DTP_FineIscrizione.Value = ToDate(sx_GetString("DTFINE"), Today)
                txtTessera.Text = sx_GetString("TESSERA").Trim
                Dim tipo As String = sx_GetString("TIPOLOGI").Trim
                ' Starts at 1, so item 0 is never chosen; the first item whose text starts with
                ' the stored type code wins, and a blank type keeps the reset choice.
                For i As Integer = 1 To cmbTipologia.Items.Count - 1
                    If tipo <> "" AndAlso cmbTipologia.Items(i).ToString.StartsWith(tipo) Then cmbTipologia.SelectedIndex = i : Exit For
                Next
                ' The stored attachment names are also kept as fallbacks, and the view buttons
                ' appear only when a name is stored.
                Attachment1Name = sx_GetString("CODALL").Trim : Attachment1Fallback = Attachment1Name
                Attachment2Name = sx_GetString("CODALL2").Trim : Attachment2Fallback = Attachment2Name
                btnShowAlleg1.Visible = Attachment1Name <> "" : btnShowAlleg2.Visible = Attachment2Name <> ""
                Dim p1 As String = sx_GetString("PRMEMORIA1").Trim, p2 As String = sx_GetString("PRMEMORIA2").Trim
                ' A stored reminder date ticks its box; blank text leaves it unticked and, through
                ' ToDate's fallback, sets the picker to today.
                chkPromemoria1.Checked = p1 <> "" : DTPAllegato1.Value = ToDate(p1, Today)
                chkPromemoria2.Checked = p2 <> "" : DTPAllegato2.Value = ToDate(p2, Today)
            End If
            sx_Close()
        End If
        ' Skipped when no membership was found or the membership has no person code.
        If pubCodAna <> "" AndAlso Global.Data.BatchRunner.RunSecondaryTagSync("", True) Then
            sx_Select(ARCHIVIO_ETSANA)
            If FindRecord("CODANA", pubCodAna) Then
                txtCognome.Text = sx_GetString("COGNOME").Trim
                txtNome.Text = sx_GetString("NOME").Trim
                txtCodiceFiscale.Text = sx_GetString("CODFIS").Trim
                DTP_DOB.Value = ToDate(sx_GetString("DTNASC"), New Date(1900, 1, 1))
                txtCOB.Text = sx_GetString("COMNA").Trim
                txtSOB.Text = sx_GetString("SIGLA").Trim
                txtPOB.Text = sx_GetString("LUONA").Trim
                ' Any value other than "F" shows as male.
                If sx_GetString("SESSO").Trim = "F" Then RBFemmina.Checked = True Else rbMaschio.Checked = True
                txtCodUCI.Text = sx_GetString("CODUCI").Trim
                txtCodiceFCI.Text = sx_GetString("CODFCI").Trim
                ' Parent rows 0 to 3 take CAMPO1 to CAMPO4 into column 0, and fewer grid rows
                ' means fewer fields are read; CAMPO5 and CAMPO6 go to the two free boxes below.
                For r As Integer = 0 To Math.Min(3, gridGenitori.RowCount - 1)
                    gridGenitori.TextMatrix(r, 0) = sx_GetString("CAMPO" & (r + 1)).Trim
                Next
                txtCAMPO1.Text = sx_GetString("CAMPO5").Trim
                txtCAMPO2.Text = sx_GetString("CAMPO6").Trim
                txtCodFatturante.Text = sx_GetString("CODFAT").Trim
            End If
            sx_Close()
        End If
        If Global.Data.BatchRunner.RunPrimaryTagSync("", True) Then
            sx_Select(Global.Data.BatchRunner.Setting125)
            ' TrimEnd drops only trailing padding, so leading spaces of the note are kept.
            If FindRecord("CHIAVE", CF_ETS_NOTA_SOCI & strCodice) Then txtNote.Text = sx_GetString("NOTA").TrimEnd
            sx_Close()
        End If
        If pubCodQuota <> "" AndAlso Global.Data.BatchRunner.OpenTertiaryTablePathTable("", True) Then
            sx_Select(Global.Data.BatchRunner.TertiaryTablePathArea)
            If FindRecord(Resources2.StringTable.GetString2(802548), pubCodQuota) Then
                ' Val reads the leading number of the text, so non-numeric text shows as 0; the
                ' amount is shown with two decimals.
                txtQuota.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(Resources2.StringTable.GetString2(110704))), 2)
                DTP_ScadQuota.Value = ToDate(sx_GetString(Resources2.StringTable.GetString2(322466)), Today)
            End If
            sx_Close()
        End If
        ' A member picked from the register keeps its identity fields locked.
        txtCognome.Enabled = False : txtNome.Enabled = False : txtCodiceFiscale.Enabled = False
        ' Switches to the detail tab even when no membership was found for the code.
        TabControlMenu.SelectedTab = TabPageMenuAnagrafica
    End Sub

    ''' <summary>Moves to the first live record of the selected area whose field holds value.</summary>
    Private Shared Function FindRecord(field As String, value As String) As Boolean
        ' Scans the currently selected area from the top, skipping deleted records and comparing
        ' both sides trimmed, so "12 " equals "12"; on success the record pointer stays on the
        ' match for the caller's sx_GetString reads.
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() AndAlso sx_GetString(field).Trim = value.Trim Then Return True
            sx_Skip(1)
        Loop
        ' On failure the pointer is left at end of file, which is why LoadData guards its reads
        ' with this result.
        Return False
    End Function

    ''' <summary>
    ''' Fills the member list: each membership with its person, filtered by the text searched (surname,
    ''' name or tax code), the type chosen and, unless "Dimessi" is ticked, only memberships not ended.
    ''' </summary>
    Private Sub LoadData()
        gridLista.RowCount = 0
        Dim filtro As String = txtFiltroTesto.Text.Trim.ToUpper
        ' The type code is the first three characters of the filter text, trimmed, so "AB Adulti"
        ' gives "AB"; the padding avoids Substring failing on shorter text, and index 0 means no
        ' type filter.
        Dim tipo As String = If(cmbTipologiaFiltro.SelectedIndex > 0, (cmbTipologiaFiltro.Text & "   ").Substring(0, 3).Trim, "")
        If Not Global.Data.BatchRunner.OpenReportExtraColumnAATable("", True) Then Exit Sub
        ' If the person table cannot be opened, the already opened membership table is closed
        ' before leaving.
        If Not Global.Data.BatchRunner.RunSecondaryTagSync("", True) Then sx_Select(ARCHIVIO_ETSSOC) : sx_Close() : Exit Sub
        sx_Select(ARCHIVIO_ETSSOC)
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() Then
                Dim soc As String() = {sx_GetString("CODSOC").Trim, sx_GetString("CODANA").Trim, sx_GetString("TESSERA").Trim,
                    sx_GetString("COMUNE").Trim, sx_GetString("INDIRIZZO").Trim, sx_GetString("CAP").Trim, sx_GetString("STATO").Trim,
                    sx_GetString("DTINIZ").Trim, sx_GetString("DTFINE").Trim, sx_GetString("TIPOLOGI").Trim, sx_GetString("CODQUO").Trim}
                ' The membership record number is saved and restored after the person lookup, so
                ' sx_Skip continues from this membership.
                Dim recSoc As Integer = sx_RecNo()
                sx_Select(ARCHIVIO_ETSANA)
                Dim found As Boolean = FindRecord("CODANA", soc(1))
                ' A membership without a matching person is still listed, with blank name, tax
                ' code and sex.
                Dim cognome As String = If(found, sx_GetString("COGNOME").Trim, "")
                Dim nome As String = If(found, sx_GetString("NOME").Trim, "")
                Dim codfis As String = If(found, sx_GetString("CODFIS").Trim, "")
                Dim sesso As String = If(found, sx_GetString("SESSO").Trim, "")
                sx_Select(ARCHIVIO_ETSSOC)
                sx_Go(recSoc)
                ' An end date that cannot be parsed counts as Date.MaxValue, so such memberships
                ' always show as active.
                Dim attivo As Boolean = chkIncludiDimessi.Checked OrElse ToDate(soc(8), Date.MaxValue) >= Today
                ' The search text may occur anywhere in "surname name taxcode", and the match
                ' ignores case because both sides are uppercased.
                Dim testo As Boolean = filtro = "" OrElse (cognome & " " & nome & " " & codfis).ToUpper.Contains(filtro)
                If attivo AndAlso testo AndAlso (tipo = "" OrElse soc(9) = tipo) Then
                    Dim row As Integer = gridLista.RowCount
                    gridLista.RowCount = row + 1
                    ' Item 0 is a placeholder the loop skips, and values(c) goes to column c +
                    ' _listaDataFirstColumn, so the membership code soc(0) lands in column 2 +
                    ' _listaDataFirstColumn, the one gridLista_CellClick reads back.
                    Dim values As String() = {"", codfis, soc(0), soc(2), cognome, nome, codfis, sesso, soc(3), soc(4), soc(4), soc(5),
                                              soc(6), soc(7), soc(8), soc(9), soc(10)}
                    For c As Integer = 1 To values.Length - 1
                        gridLista.TextMatrix(row, c + _listaDataFirstColumn) = values(c)
                    Next
                End If
            End If
            sx_Skip(1)
        Loop
        ' Closes the membership area, which is still selected, and then the person area.
        sx_Close()
        sx_Select(ARCHIVIO_ETSANA)
        sx_Close()
    End Sub

    ''' <summary>
    ''' Keeps the handlers from being joined twice, which would make each one run twice for every
    ''' event.
    ''' </summary>
    Private _eventsJoined As Boolean

    ''' <summary>Joins the form's handlers, whose Handles clauses were lost, to their controls when it first loads.</summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        If Not _eventsJoined Then
            _eventsJoined = True
            AddHandler btnSalva.ClickButtonArea, AddressOf RegistraSocio_MouseClick
            AddHandler btnAnnulla.ClickButtonArea, AddressOf AnnullaToolStripMenuItem_MouseDown
            AddHandler btnExit.ClickButtonArea, AddressOf CloseButtonClick
            AddHandler btnStampa.ClickButtonArea, AddressOf OnPrintGridClick
            AddHandler btnFiltra.ClickButtonArea, Sub(s, a) LoadData()
            AddHandler cmdCercaCF.ClickButtonArea, AddressOf SearchPersonByFiscalCode
            AddHandler btnCreaCodFiscale.ClickButtonArea, AddressOf GenerateFiscalCode
            AddHandler btnCertificato1.ClickButtonArea, AddressOf OnBrowseAttachment1Click
            AddHandler btnCertificato2.ClickButtonArea, AddressOf OnBrowseAttachment2Click
            AddHandler btnShowAlleg1.ClickButtonArea, AddressOf OnOpenAttachment1Click
            AddHandler btnShowAlleg2.ClickButtonArea, AddressOf OnOpenAttachment2Click
            AddHandler btnDeleteRecords.ClickButtonArea, AddressOf DeleteIdRange
            AddHandler chkPromemoria1.CheckedChanged, AddressOf OnReminder1CheckedChanged
            AddHandler chkPromemoria2.CheckedChanged, AddressOf OnReminder2CheckedChanged
            AddHandler txtCodiceFiscale.Validated, AddressOf OnFiscalCodeValidated
            AddHandler cmbTipologia.SelectedIndexChanged, AddressOf UpdateQuotaFromSubscriptionType
            AddHandler DTP_ScadQuota.Validated, AddressOf EnsureDueDateNotBeforeStart
            AddHandler TabControlMenu.SelectedIndexChanged, AddressOf OnMenuTabChanged
            AddHandler TabControlMenu.Deselecting, AddressOf OnMenuTabDeselecting
            AddHandler Me.Activated, AddressOf OnFirstActivated
            AddHandler Me.KeyPress, AddressOf HideOnEscapeKey
        End If
        ' Calling the base last raises Load with every handler already joined.
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>The EDIT button of a list row opens that member.</summary>
    Private Sub gridLista_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridLista.CellClick
        ' Only clicks on the edit column of a data row open a member; header clicks arrive with
        ' row -1 and are ignored.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = HiddenColumnIndex Then ModificaRecord(gridLista.TextMatrix(e.RowIndex, 2 + _listaDataFirstColumn))
    End Sub
End Class
End Namespace
