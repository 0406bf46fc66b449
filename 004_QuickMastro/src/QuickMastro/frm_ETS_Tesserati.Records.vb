' The names of this form whose declarations were lost, and its routines written from Registra (which
' writes the card, member, note and fee records these read back) and from their callers.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    ' Message title, duration units as the configuration screen writes them ("3M" months, "2S" quarters,
    ' "9G" days), archive keys, formats and values the routines use.
    Private ReadOnly Property pub_prjName As String = Resources2.StringTable.GetString2(1720)
    Private Const pub_TimeUnitaMisuraGiorni As String = "G"
    Private Const pub_TimeUnitaMisuraMesi As String = "M"
    Private Const pub_TimeUnitaMisuraTrimestre As String = "S"
    Private Const CodArchivioTesseratiDB As String = "TESSERATI"
    ''' <summary>
    ''' Notes are keyed in the CODANA field as this prefix followed by the card code (see
    ''' ModificaRecord). It shares its value with the quarter unit, so changing either constant
    ''' changes the other.
    ''' </summary>
    Private Const CodArchivioTesseratiNoteDB As String = pub_TimeUnitaMisuraTrimestre ' the prefix DeleteIdRange deletes notes by
    Private Const PathSep As String = "\"
    ''' <summary>
    ''' Card numbers are zero-padded to eight digits. For example, a highest card of 41 gives
    ''' "00000042".
    ''' </summary>
    Private Const NumTesserePlacchettiFormat As String = "00000000"
    Private Const AnagClientiCodCliForFormat As String = "000000000"
    Private Const cnSEXO_M As String = "M"
    Private Const cnSEXO_F As String = "F"

    Private ReadOnly Property pub_DocumentPath As String
        Get
            Return Mod_VARIE_ETS.EtsAllegatiDir
        End Get
    End Property
    ''' <summary>The user writing notes and fees.</summary>
    Private ReadOnly Property DefaultsCODUTE As String
        Get
            Return SessionState.AppState.DefaultUserName
        End Get
    End Property
    ''' <summary>The permission printing asks for: the screen's own.</summary>
    Private ReadOnly Property AbilOpt05 As String
        Get
            Return Me.Text
        End Get
    End Property

    ''' <summary>The table a query names (the stand-in's tables are named by their path).</summary>
    Private Shared Function pub_GetDBF(table As String) As String
        Return table
    End Function

    Private _cataloghiLoaded As Boolean

    ''' <summary>Opens the note, member and card tables Registra writes.</summary>
    Private Sub OpenTables()
        Global.Data.BatchRunner.RunPrimaryTagSync(Resources2.StringTable.GetString2(70), True)
        Global.Data.BatchRunner.RunSecondaryTagSync(Resources2.StringTable.GetString2(70), True)
        Global.Data.BatchRunner.SyncThirdStream(Resources2.StringTable.GetString2(70), True)
    End Sub

    ''' <summary>
    ''' Scans the area selected before the call, from the top, skipping deleted records and
    ''' comparing trimmed values. On a match the cursor stays on that record for the reads that
    ''' follow. On a miss it ends at end of file, and False is returned.
    ''' </summary>
    Private Shared Function FindRecord(field As String, value As String) As Boolean
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() AndAlso sx_GetString(field).Trim = value.Trim Then Return True
            sx_Skip(1)
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Expects day/month/year separated by slashes and reorders the parts to year-month-day for an
    ''' invariant parse. Any text without exactly three parts, or that fails to parse, gives the
    ''' fallback.
    ''' </summary>
    Private Shared Function ToDate(text As String, fallback As Date) As Date
        Dim parts As String() = text.Trim.Split("/"c)
        Dim d As Date
        If parts.Length = 3 AndAlso Date.TryParse(parts(2) & "-" & parts(1) & "-" & parts(0), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return fallback
    End Function

    ''' <summary>The next card number: the highest in the card table (area Setting124) plus one.</summary>
    Private Function GetNextNumTessera() As String
        ' The current area is remembered and reselected after the scan, so the caller's selection
        ' is left as it was.
        Dim prev As Integer = sx_Select(Global.Data.BatchRunner.Setting124)
        Dim max As Double = 0
        sx_GoTop()
        Do Until sx_Eof()
            ' Val reads the leading number only, so a non-numeric code counts as 0. An empty table
            ' therefore yields "00000001".
            If Not sx_Deleted() Then max = Math.Max(max, Val(sx_GetString("TESS_CODTES")))
            sx_Skip(1)
        Loop
        sx_Select(prev)
        Return (max + 1).ToString(NumTesserePlacchettiFormat)
    End Function

    ''' <summary>
    ''' Loads once the catalogue lists of the detail tab: professions, subscriptions (with price,
    ''' duration, period and payment mode) and payment modes (with their instalment rule).
    ''' </summary>
    Private Sub LoadCataloghi()
        ' Set before the table opens, so a table that fails to open leaves the lists empty and the
        ' load is not attempted again.
        _cataloghiLoaded = True
        _subscriptionList2 = New List(Of clsAbbonamenti)
        _pendingSubscriptions = New List(Of clsAbbonamenti)
        ' A blank first entry stands for "none"; ResetForm selects it. The payment-mode combo gets
        ' no blank entry, which is why ResetForm sets it to -1.
        cmbListaAbbonamenti.Items.Clear() : cmbListaAbbonamenti.Items.Add("")
        cmbModPagamento.Items.Clear()
        cmbProfessione.Items.Clear() : cmbProfessione.Items.Add("")
        If Not Global.Data.BatchRunner.RunQuaternaryTagSync("", True) Then Exit Sub
        ' Reads the field named by string-table entry k from the current record, trimmed.
        Dim G As Func(Of Integer, String) = Function(k) sx_GetString(Resources2.StringTable.GetString2(k)).Trim
        Do Until sx_Eof()
            Dim kind As String = G(240000)
            Dim a As New clsAbbonamenti With {.strCodice = G(31266), .strDesk = G(31282), .dImporto = Val(G(28878)), .sGiorni = G(800060),
                .sIndice = G(800256), .sGGMMINI = G(800272), .sGGMMEND = G(800290)}
            Dim item As String = a.strCodice & " " & a.strDesk
            ' The three tests are independent, so one record can appear in more than one list.
            ' Item text is code, a space and description; ModificaRecord finds items again by that
            ' leading code.
            If kind.Contains(Resources2.StringTable.GetString2(254296)) Then _subscriptionList2.Add(a) : cmbListaAbbonamenti.Items.Add(item)
            If kind.Contains(Resources2.StringTable.GetString2(800084)) Then _pendingSubscriptions.Add(a) : cmbModPagamento.Items.Add(item)
            If kind.Contains(Resources2.StringTable.GetString2(562218)) Then cmbProfessione.Items.Add(item)
            sx_Skip(1)
        Loop
        sx_Close()
    End Sub

    ''' <summary>Empties the detail tab for a new card holder.</summary>
    Private Sub ResetForm()
        If Not _cataloghiLoaded Then LoadCataloghi()
        pubIsNewRecord = True
        ' Clearing the keys together with pubIsNewRecord makes the next save treat the form as a
        ' new card holder.
        pubCodAna = "" : pubCodTesserato = "" : pubCodQuota = ""
        _searchText = "" : _lastCode = "" : _lastDescription = "" : _lastType = "" : _lastSubscription = "" : _lastDate = ""
        For Each t As Control In {txtCognome, txtNome, txtCodiceFiscale, txtCOB, txtSOB, txtPOB, txtTelefono, txtEmail, txtIndirizzo,
                                  txtProvincia, txtCAP, txtCitta, txtStato, txtTessera, txtQuota, txtCodUCI, txtCodiceFCI, txtNote, txtSMS,
                                  txtEmailList, txtCodFatturante, txtDeskFatturante, txtCAMPO1, txtCAMPO2, txtTotaleNewAbb,
                                  txtSingolaRataNewAbb, txtNoteNewAbb}
            t.Text = ""
            t.Enabled = True
        Next
        ' The same placeholder ModificaRecord uses when the stored birth date is unreadable.
        DTP_DOB.Value = New Date(1900, 1, 1)
        DTP_InizioIscrizione.Value = Today
        ' End is start plus one year less one day; ModificaRecord derives the start back from the
        ' stored end with the reverse step.
        DTP_FineIscrizione.Value = Today.AddYears(1).AddDays(-1)
        DTP_CERTIFICATO.Value = Today
        DTP_ScadQuota.Value = Today
        DTP_INI_NEWABB.Value = Today
        DTP_END_NEWABB.Value = Today
        DTPAllegato1.Value = Today : DTPAllegato2.Value = Today
        For Each c As ComboBox In {cmbTipologia, cmbListaAbbonamenti, cmbProfessione}
            If c.Items.Count > 0 Then c.SelectedIndex = 0
        Next
        cmbModPagamento.SelectedIndex = -1
        For Each c As CheckBox In {chkAggScadQuota, chkPromemoria1, chkPromemoria2, chkAutorizzaSMS, chkAutorizzaEMAIL}
            c.Checked = False
        Next
        ' Both lists stay read-only until their authorization box is checked; ModificaRecord ties
        ' ReadOnly to the box the same way.
        txtSMS.ReadOnly = True : txtEmailList.ReadOnly = True
        rbMaschio.Checked = True
        btnRinnovaIscr.Visible = False
        For r As Integer = 0 To gridGenitori.RowCount - 1
            ' At most four columns are cleared, and the bound also guards a grid with fewer
            ' columns.
            For c As Integer = 0 To Math.Min(3, gridGenitori.ColumnCount - 1)
                gridGenitori.TextMatrix(r, c) = ""
            Next
        Next
        gridFigli.RowCount = 0
        gridAbbonamenti.RowCount = 0
    End Sub

    Private Sub txtTotaleNewAbb_TextChanged(sender As Object, e As EventArgs)
        RecalculateAmounts("")
    End Sub

    ''' <summary>Reloads the subscription grid of the card holder shown.</summary>
    Private Sub LoadAbbonamenti()
        rll_ETS_LoadAbbonamenti(gridAbbonamenti, pubCodAna)
    End Sub

    ''' <summary>Loads card codTessera (card, person, note, fee, subscriptions) into the detail tab.</summary>
    Private Sub ModificaRecord(codTessera As String)
        ' ResetForm sets pubIsNewRecord to True, so it must run before the flag is set back to
        ' False here.
        ResetForm()
        pubIsNewRecord = False
        pubCodTesserato = codTessera
        ' Each table is opened, selected, searched and closed in turn. When a table fails to open,
        ' its section is skipped and the reset values remain.
        If Global.Data.BatchRunner.SyncThirdStream("", True) Then
            sx_Select(Global.Data.BatchRunner.Setting124)
            If FindRecord("TESS_CODTES", codTessera) Then
                Dim S As Func(Of String, String) = Function(f) sx_GetString(f).Trim
                ' These two keys decide whether the person and fee sections below run at all.
                pubCodAna = S("CODANA") : pubCodQuota = S("TESS_CODQUOTA")
                txtTessera.Text = S("TESS_CODTES")
                ' Keep these field/control pairs exactly as they are: the field names do not match
                ' the controls they fill, and the pairing must stay in step with the code that
                ' writes the card.
                txtTelefono.Text = S("TESS_INFORMAZ") : txtEmail.Text = S("TESS_NOTE") : txtIndirizzo.Text = S("TESS_INDIR")
                txtProvincia.Text = S("TESS_PIVA") : txtCAP.Text = S("TESS_CIVICO") : txtCitta.Text = S("TESS_LOCAL") : txtStato.Text = S("TESS_CAP")
                ' The card keeps the end of the membership; it began a year less a day before (as ComputeEndDate sets it).
                DTP_FineIscrizione.Value = ToDate(S("TESS_DECORDAL"), DTP_FineIscrizione.Value)
                DTP_InizioIscrizione.Value = DTP_FineIscrizione.Value.AddYears(-1).AddDays(1)
                ' Starting at 1 skips the blank entry. The first item whose text begins with the
                ' stored code is selected.
                For i As Integer = 1 To cmbTipologia.Items.Count - 1
                    If S("TESS_CODABB") <> "" AndAlso cmbTipologia.Items(i).ToString.StartsWith(S("TESS_CODABB")) Then cmbTipologia.SelectedIndex = i : Exit For
                Next
                For i As Integer = 1 To cmbProfessione.Items.Count - 1
                    If S("TESS_PROFESSIONE") <> "" AndAlso cmbProfessione.Items(i).ToString.StartsWith(S("TESS_PROFESSIONE")) Then cmbProfessione.SelectedIndex = i : Exit For
                Next
                DTP_CERTIFICATO.Value = ToDate(S("TESS_DECRLSITA"), Today)
                _lastSubscription = S("TESS_DOCPDF") : _searchText = _lastSubscription
                _lastDate = S("TESS_DOCMOD") : _lastCode = _lastDate
                ' A reminder counts as set when its field is non-empty, and the same field
                ' supplies its date.
                chkPromemoria1.Checked = S("TESS_STAMPA1") <> "" : DTPAllegato1.Value = ToDate(S("TESS_STAMPA1"), Today)
                chkPromemoria2.Checked = S("TESS_STAMPA2") <> "" : DTPAllegato2.Value = ToDate(S("TESS_STAMPA2"), Today)
                ' An authorization counts as given when its list is non-empty, and only then is
                ' the list editable.
                chkAutorizzaEMAIL.Checked = S("TESS_UDF1") <> "" : txtEmailList.Text = S("TESS_UDF1") : txtEmailList.ReadOnly = Not chkAutorizzaEMAIL.Checked
                chkAutorizzaSMS.Checked = S("TESS_UDF2") <> "" : txtSMS.Text = S("TESS_UDF2") : txtSMS.ReadOnly = Not chkAutorizzaSMS.Checked
            End If
            sx_Close()
        End If
        If pubCodAna <> "" AndAlso Global.Data.BatchRunner.RunSecondaryTagSync("", True) Then
            sx_Select(Global.Data.BatchRunner.Setting126)
            If FindRecord("CODANA", pubCodAna) Then
                Dim S As Func(Of String, String) = Function(f) sx_GetString(f).Trim
                txtCognome.Text = S("ANCOG") : txtNome.Text = S("ANNOM") : txtCodiceFiscale.Text = S("ANCODFISC")
                DTP_DOB.Value = ToDate(S("ANDTNS"), New Date(1900, 1, 1))
                txtCOB.Text = S("ANLKNS") : txtSOB.Text = S("ANSUNS") : txtPOB.Text = S("ANPRNS")
                ' Any value other than the female code shows as male.
                If S("ANSESSO") = cnSEXO_F Then RBFemmina.Checked = True Else rbMaschio.Checked = True
                txtCodUCI.Text = S("ANTELF1") : txtCodiceFCI.Text = S("ANTELF2") : txtCodFatturante.Text = S("ANREFER1")
                Dim genitori As String() = {"ANMEMO11", "ANMEMO16", "ANMEMO17", "ANMEMO18"}
                ' The four parent fields fill column 0 of rows 0 to 3, limited by the rows the
                ' grid actually has.
                For r As Integer = 0 To 3
                    If r < gridGenitori.RowCount Then gridGenitori.TextMatrix(r, 0) = S(genitori(r))
                Next
                txtCAMPO1.Text = S("ANMEMO14") : txtCAMPO2.Text = S("ANMEMO15")
            End If
            sx_Close()
        End If
        If Global.Data.BatchRunner.RunPrimaryTagSync("", True) Then
            sx_Select(Global.Data.BatchRunner.Setting125)
            ' TrimEnd keeps any leading spaces of the note text.
            If FindRecord("CODANA", CodArchivioTesseratiNoteDB & codTessera) Then txtNote.Text = sx_GetString("AZIONE").TrimEnd
            sx_Close()
        End If
        If pubCodQuota <> "" AndAlso Global.Data.BatchRunner.OpenTertiaryTablePathTable("", True) Then
            sx_Select(Global.Data.BatchRunner.TertiaryTablePathArea)
            If FindRecord(Resources2.StringTable.GetString2(802548), pubCodQuota) Then
                ' The fee amount is shown with two decimals.
                txtQuota.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Val(sx_GetString(Resources2.StringTable.GetString2(110704))), 2)
                DTP_ScadQuota.Value = ToDate(sx_GetString(Resources2.StringTable.GetString2(322466)), Today)
            End If
            sx_Close()
        End If
        If pubCodAna <> "" Then LoadAbbonamenti()
        ' The renew button appears only for an existing card; ResetForm hides it for a new one.
        btnRinnovaIscr.Visible = True
        TabControlMenu.SelectedTab = TabPageMenuAnagrafica
    End Sub

    ''' <summary>
    ''' Fills the card-holder list: each card with its person, filtered by card type, by subscription
    ''' type held and by the end of membership falling between the two filter dates.
    ''' </summary>
    Private Sub LoadData()
        gridLista.RowCount = 0
        ' Index 0 means no filter. Otherwise the first three characters of the item, trimmed, are
        ' the code, and the padding keeps Substring valid on shorter text. For example, "AB
        ' Family" gives "AB".
        Dim tipo As String = If(cmbTipologiaFiltro.SelectedIndex > 0, (cmbTipologiaFiltro.Text & "   ").Substring(0, 3).Trim, "")
        Dim abb As String = If(cmbAbbonamentoFiltro.SelectedIndex > 0, (cmbAbbonamentoFiltro.Text & "   ").Substring(0, 3).Trim, "")
        ' Person codes holding the chosen subscription, gathered from the fee table before the
        ' card scan.
        Dim conAbb As New HashSet(Of String)
        If abb <> "" AndAlso Global.Data.BatchRunner.OpenTertiaryTablePathTable("", True) Then
            sx_Select(Global.Data.BatchRunner.TertiaryTablePathArea)
            sx_GoTop()
            Do Until sx_Eof()
                If sx_GetString(Resources2.StringTable.GetString2(802564)).Trim = abb Then conAbb.Add(sx_GetString(Resources2.StringTable.GetString2(772640)).Trim)
                sx_Skip(1)
            Loop
            sx_Close()
        End If
        If Not Global.Data.BatchRunner.SyncThirdStream("", True) Then Exit Sub
        ' If the person table cannot open, the card table that did open is closed before leaving.
        If Not Global.Data.BatchRunner.RunSecondaryTagSync("", True) Then sx_Select(Global.Data.BatchRunner.Setting124) : sx_Close() : Exit Sub
        sx_Select(Global.Data.BatchRunner.Setting124)
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() Then
                Dim S As Func(Of String, String) = Function(f) sx_GetString(f).Trim
                Dim card As String() = {S("TESS_CODTES"), S("CODANA"), S("TESS_CODABB"), S("TESS_DECORDAL"), S("TESS_INFORMAZ"), S("TESS_NOTE"),
                                        S("TESS_CIVICO"), S("TESS_INDIR"), S("TESS_LOCAL"), S("TESS_CAP"), S("TESS_CODQUOTA")}
                ' An unreadable end date becomes Date.MinValue, which falls before any filter
                ' start, so that card is never listed.
                Dim fine As Date = ToDate(card(3), Date.MinValue)
                If (tipo = "" OrElse card(2) = tipo) AndAlso (abb = "" OrElse conAbb.Contains(card(1))) AndAlso
                   fine >= DTP_FILTRO_INI.Value.Date AndAlso fine <= DTP_FILTRO_END.Value.Date Then
                    ' The card's record number is saved because the person lookup needs another
                    ' area. Reselecting the card area and going back to this record lets Skip
                    ' continue the scan from the right place.
                    Dim recCard As Integer = sx_RecNo()
                    sx_Select(Global.Data.BatchRunner.Setting126)
                    Dim found As Boolean = FindRecord("CODANA", card(1))
                    ' S reads whichever area is selected, so here it reads the person record
                    ' FindRecord just positioned. A person that is not found leaves the three
                    ' columns blank.
                    Dim person As String() = If(found, {S("ANCOG"), S("ANNOM"), S("ANCODFISC")}, {"", "", ""})
                    sx_Select(Global.Data.BatchRunner.Setting124)
                    sx_Go(recCard)
                    Dim row As Integer = gridLista.RowCount
                    gridLista.RowCount = row + 1
                    ' Values go from column 3 onward, so column 3 holds the card code
                    ' gridLista_CellClick reads. The empty slot leaves column 9 blank.
                    Dim values As String() = {card(0), card(1), card(2), person(0), person(1), person(2), "", card(3), card(4), card(5),
                                              card(6), card(7), card(8), card(9), card(10)}
                    For c As Integer = 0 To values.Length - 1
                        gridLista.TextMatrix(row, c + 3) = values(c)
                    Next
                End If
            End If
            sx_Skip(1)
        Loop
        sx_Close()
        ' The person area is reselected so it can be closed after the card area.
        sx_Select(Global.Data.BatchRunner.Setting126)
        sx_Close()
    End Sub

    ''' <summary>The edit button of a list row opens that card.</summary>
    Private Sub gridLista_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridLista.CellClick
        ' Header clicks (row -1) are ignored. Only the column stored in _hiddenColumnIndex opens a
        ' card.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = _hiddenColumnIndex Then ModificaRecord(gridLista.TextMatrix(e.RowIndex, 3))
    End Sub
End Class
End Namespace
