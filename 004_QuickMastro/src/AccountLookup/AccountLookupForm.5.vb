Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports PdfSharp.Pdf
Imports PdfSharp
Imports PdfSharp.Drawing
Imports System.Xml.Serialization
Imports System.Drawing.Drawing2D
Imports Apollo

Namespace AccountLookup
Partial Friend Class AccountLookupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns "" on every path except one: the direct lookup accepted a record, the grid stayed
    ''' empty, and `mode` equals a particular string-table value; then it returns the resolved
    ''' `CurrentCode`. Two other `mode` values force the grid to be rebuilt even after a direct
    ''' match. The default "0" takes neither of those forced branches unless the string table maps
    ''' to it.
    ''' </summary>
    Public Function LookupItemCode(Optional mode As String = "0") As String
        ' `FilterByStatus` also restricts the rows added to the grid further down, to those whose
        ' loader value equals one string-table value.
        If FilterByStatus Then Me.Text = Resources2.StringTable.GetString2(1111794)
        ' The checkbox is re-synced from `ShowFreeRecords` on every call, and both visibility
        ' tests below read the checkbox rather than the property.
        If ShowFreeRecords Then chkRecordLiberi.Checked = True Else chkRecordLiberi.Checked = False
        ' Counted before the suspension check, so suspended calls are counted too.
        _rowCount = _rowCount + 1

        ' The early return happens before any table is opened and before `_attivitaDone` is set,
        ' so nothing needs closing or resetting.
        If IsSuspended Then Return ""
        _elapsedTicks = -1
        ' VB `Or` evaluates both sides. An empty action code inherits the last one stored in the
        ' session; if none is stored, the current empty value is saved instead.
        If ActionCode Is Nothing Or ActionCode = "" Then
            If SessionState.AppState.LastActionCode IsNot Nothing Then
                ActionCode = SessionState.AppState.LastActionCode
            Else
                SessionState.AppState.LastActionCode = ActionCode
            End If
        End If

        If _filterDescription = "" And SessionState.AppState.LastAccountType <> "" Then
            _filterDescription = SessionState.AppState.LastAccountType
        End If

        ' Many locals are declared together and set to "" below, so the `Mid`, `Trim` and
        ' concatenation calls later always work on strings. This matters most for fields a branch
        ' leaves unread, which then go into the grid row as empty columns.
        Dim result, daRicevere, etichetta, tmpRiferimento, tmpTipoMovimento, secondoTipoAzione, primoTipoAzione, tmpServizioEsteso, tmpRiferimentoEsteso, tmpScadenza, tmpDataAggiornamento, tmpNumeroDocumento, tmpNumeroFattura, tmpDareAvere, tmpValLoader, tmpCodServizio, PartiteFromTransEsteso, CodeFromTransEsteso, tipoRiga, DescrizioneRigo, tb As String
        Dim riga As Integer
        Dim add, tmpNumeroEsteso, tmpNumeroProtocollo, tmpDescServizio, tmpCodSottoServizio, tmpCodSottoConto, BarraDefTemp, Mastro, Conto, descrizioneTrovata, tmpTipoSottoConto, tmpCodice, tmpControPartita, tmpCodiceSottoConto12, tmpCodiceRicerca, tipoTrovato, contoTrovato, Numcontoo As String
        Dim numcontotemp As Integer
        Dim tmpDescrizioneMovimento, k1, tmpMastro, codiceCombo As String
        Dim combotmp As Double
        Dim tipoCombo, tmpDescrizioneConto As String
        Dim visibile As Boolean
        Dim tipoCliFor As String
        Dim tmpControlloTastoInvio As Boolean = False
        Dim Prefix As String
        Dim rowIndex As Long
        Dim pageOffset As Integer

        result = ""
        daRicevere = ""
        etichetta = ""
        tmpRiferimento = ""
        tmpTipoMovimento = ""
        secondoTipoAzione = ""
        primoTipoAzione = ""
        tmpServizioEsteso = ""
        tmpRiferimentoEsteso = ""
        tmpScadenza = ""
        tmpDataAggiornamento = ""
        tmpNumeroDocumento = ""
        tmpNumeroFattura = ""
        tmpDareAvere = ""
        tmpValLoader = ""
        tmpCodServizio = ""
        PartiteFromTransEsteso = ""
        CodeFromTransEsteso = ""
        tipoRiga = ""
        DescrizioneRigo = ""
        tb = ""
        add = ""
        tmpNumeroEsteso = ""
        tmpNumeroProtocollo = ""
        tmpDescServizio = ""
        tmpCodSottoServizio = ""
        tmpCodSottoConto = ""
        BarraDefTemp = ""
        Mastro = ""
        Conto = ""
        descrizioneTrovata = ""
        tmpTipoSottoConto = ""
        tmpCodice = ""
        tmpControPartita = ""
        tmpCodiceSottoConto12 = ""
        tmpCodiceRicerca = ""
        tipoTrovato = ""
        contoTrovato = ""
        Numcontoo = ""
        tmpDescrizioneMovimento = ""
        k1 = ""
        tmpMastro = ""
        codiceCombo = ""
        tipoCombo = ""
        tmpDescrizioneConto = ""
        Prefix = ""
        tipoCliFor = ""
        ' Column visibility is applied before the combo and grid are rebuilt.
        ApplyColumnVisibility()
        ' Restricted mode lists only master accounts that pass the prefix filters. The `Else`
        ' branch lists every account after a fixed first entry and can restore the previous
        ' selection.
        If Not SessionState.AppState.ShowAllAccounts Then
            ' In city mode the restricted branch leaves the combo's existing items untouched.
            If Not _isCityMode Then
                comboMastro.Items.Clear()
                ' The report output table is opened and walked from the top until Eof. Each row
                ' gives a code, a description and a type letter, read by field names held in the
                ' string table.
                Data.BatchRunner.OpenReportOutputTextTable("", True)
                ApolloAPI.sx_GoTop()
                While ApolloAPI.sx_Eof() = 0
                    Prefix = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                    tmpDescrizioneConto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)).Trim
                    tipoCombo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050))

                    ' Each filter is compared with the same number of leading characters of the
                    ' code. For example, `AccountPrefix1` = "12" and code "123" gives
                    ' `Mid("123",1,2)` = "12", which matches. A filter of length 0 compares ""
                    ' with "", so it matches every code.
                    If SessionState.AppState.AccountPrefix1 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix1)) Or SessionState.AppState.AccountPrefix2 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix2)) Or SessionState.AppState.AccountPrefix3 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix3)) Or SessionState.AppState.AccountPrefix4 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix4)) Or SessionState.AppState.AccountPrefix5 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix5)) Or SessionState.AppState.AccountPrefix6 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix6)) Or SessionState.AppState.AccountPrefix7 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix7)) Or SessionState.AppState.AccountPrefix8 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix8)) Then
                        ' `And` binds tighter than `Or`. The test is therefore (action code is one
                        ' of five values AND the row's type appears inside the action code) OR the
                        ' action code is empty. An empty action code lists every row that passed
                        ' the prefix test.
                        If (ActionCode = Resources2.StringTable.GetString2(330) Or ActionCode = Resources2.StringTable.GetString2(58) Or ActionCode = Resources2.StringTable.GetString2(82) Or ActionCode = Resources2.StringTable.GetString2(602974) Or ActionCode = Resources2.StringTable.GetString2(505516)) And InStr(1, ActionCode, tipoCombo) > 0 Or ActionCode = "" Then
                            ' Items are fixed-width: code, two spaces, the description padded or
                            ' cut to exactly 30 characters, two spaces, then the type.
                            comboMastro.Items.Add(Prefix & Space(2) & Mid(tmpDescrizioneConto & Space(30), 1, 30) & Space(2) & tipoCombo)
                        End If
                    End If

                    ' The skip must stay inside the loop whether or not the row was added, or the
                    ' Eof test would never change.
                    ApolloAPI.sx_Skip(1)
                End While
                ApolloAPI.sx_Close()
            End If

            ' Selects the first item only when nothing is selected, so an existing selection
            ' survives the rebuild.
            If comboMastro.Items.Count > 0 Then If comboMastro.SelectedIndex = -1 Then comboMastro.SelectedIndex = 0
        Else
            ' The old index is kept before `Clear` resets it, so city mode can restore the same
            ' position. This assumes the table returns rows in the same order as before.
            combotmp = comboMastro.SelectedIndex
            comboMastro.Items.Clear()
            ' The first item is assembled from three string-table values in the same
            ' code/description/type layout, so index 0 is this fixed entry rather than a table
            ' row.
            comboMastro.Items.Add(Resources2.StringTable.GetString2(36966) & Space(2) & Resources2.StringTable.GetString2(79002) & Space(2) & Resources2.StringTable.GetString2(480))
            Data.BatchRunner.OpenReportOutputTextTable("", True)
            ApolloAPI.sx_GoTop()
            While ApolloAPI.sx_Eof() = 0
                codiceCombo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                tmpDescrizioneConto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)).Trim
                tipoCombo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050))

                comboMastro.Items.Add(codiceCombo & Space(2) & Mid(tmpDescrizioneConto & Space(30), 1, 30) & Space(2) & tipoCombo)
                ApolloAPI.sx_Skip(1)
            End While
            ApolloAPI.sx_Close()
            ' If nothing was selected before, `combotmp` is -1 and restoring it leaves the combo
            ' with no selection.
            If _isCityMode Then comboMastro.SelectedIndex = combotmp Else comboMastro.SelectedIndex = 0
        End If

        _attivitaDone = True
        ' Empties the grid, so rows from an earlier lookup never mix with this one.
        flexConti.RowCount = 0
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)

        ' `Val` of an empty or non-numeric filter is 0, so this fires when no numeric prefix is
        ' configured. For the listed action codes, `ShowAllAccounts` is then switched on in the
        ' session, where it stays for later calls. The combo above was already built in restricted
        ' mode for this call.
        If Val(SessionState.AppState.AccountPrefix1) = 0 And Val(SessionState.AppState.AccountPrefix2) = 0 And Val(SessionState.AppState.AccountPrefix3) = 0 And Val(SessionState.AppState.AccountPrefix4) = 0 And Val(SessionState.AppState.AccountPrefix5) = 0 And Val(SessionState.AppState.AccountPrefix6) = 0 And Val(SessionState.AppState.AccountPrefix7) = 0 And Val(SessionState.AppState.AccountPrefix8) = 0 Then
            If ActionCode = Resources2.StringTable.GetString2(330) Or ActionCode = Resources2.StringTable.GetString2(58) Or ActionCode = Resources2.StringTable.GetString2(61580) Or ActionCode = Resources2.StringTable.GetString2(602974) Or ActionCode = Resources2.StringTable.GetString2(505516) Then SessionState.AppState.ShowAllAccounts = True
        End If

        ' `tmpMastro` holds the typed code for the marker tests. `codiceIniziale` keeps the
        ' original text for the later branch decisions, because the searches below overwrite
        ' `CurrentCode`.
        tmpMastro = Trim(SessionState.AppState.CurrentCode)

        Dim codiceIniziale As String = Trim(SessionState.AppState.CurrentCode)

        ' `k1` starts as 20 spaces. The description search leaves the last index key it read in
        ' `k1`, and the grid positioning reuses that key later.
        k1 = Space(20)
        Dim SottoContoFromDescrizione As Boolean = False
        Dim SottoContoFromDescrizioneEsteso As Boolean = False

        'cerco il sottoconto in base alla descrizione completa
        If Len(tmpMastro) > 0 And Mid(tmpMastro, 1, 1) = Resources2.StringTable.GetString2(584) Then

            ' The first character is a marker and the rest is search text. For a typed value of
            ' six characters, `Mid(..., 2, 5)` takes characters 2 to 6.
            SottoContoFromDescrizioneEsteso = True
            tmpDescrizioneMovimento = Mid(tmpMastro & Space(20), 2, Len(tmpMastro) - 1)
            ' Runs only when the ordered table opens (returns True); the index is then switched to
            ' a description tag.
            If Data.BatchRunner.RunOrderedPageBatch("", True) Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
                SessionState.AppState.CurrentCode = ""
                ' Shrinking-prefix search: the whole text is tried, then one character less each
                ' time, until a seek hits. For "ROSSI" it tries "ROSSI", "ROSS", "ROS" and so on.
                ' `Exit For` ends the search after the first hit even if no allowed account
                ' follows.
                For numcontotemp = Len(tmpDescrizioneMovimento) To 1 Step -1
                    Numcontoo = Mid(tmpDescrizioneMovimento, 1, numcontotemp)
                    If ApolloAPI.sx_Seek(Numcontoo) Then
                        ' Walks the rows sharing the matched key prefix and stops when the key no
                        ' longer starts with it. `CurrentCode` keeps the last code seen. The walk
                        ' stops early at the first row whose 3-character type equals a filter
                        ' exactly, or at any row when `ShowAllAccounts` is on.
                        While ApolloAPI.sx_Eof() = 0
                            contoTrovato = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
                            tipoTrovato = Mid(contoTrovato & Space(7), 1, 3)
                            k1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)).Trim
                            If Mid(k1, 1, numcontotemp) <> Numcontoo Then Exit While
                            SessionState.AppState.CurrentCode = contoTrovato
                            If SessionState.AppState.ShowAllAccounts Or SessionState.AppState.AccountPrefix1 = tipoTrovato Or SessionState.AppState.AccountPrefix2 = tipoTrovato Or SessionState.AppState.AccountPrefix3 = tipoTrovato Or SessionState.AppState.AccountPrefix4 = tipoTrovato Or SessionState.AppState.AccountPrefix5 = tipoTrovato Or SessionState.AppState.AccountPrefix6 = tipoTrovato Or SessionState.AppState.AccountPrefix7 = tipoTrovato Or SessionState.AppState.AccountPrefix8 = tipoTrovato Then
                                Exit While
                            End If
                            ApolloAPI.sx_Skip(1)
                        End While
                        Exit For
                    End If
                Next
                ApolloAPI.sx_Close()
                SessionState.AppState.CurrentCode = SessionState.AppState.CurrentCode & Resources2.StringTable.GetString2(480)
            End If
        End If

        'cerco il sottoconto in base al relativo codice cliente o fornitore o del sistema o vettore o dest. merce
        If Len(tmpMastro) > 0 And Mid(tmpMastro, 1, 1) = Resources2.StringTable.GetString2(17202) Then
            ' Same shrinking-prefix walk as the description search, but on a different tag and key
            ' field, and with the search text upper-cased. The last key read is kept in
            ' `tmpCodiceSottoConto12` for positioning the grid.
            SottoContoFromDescrizione = True

            tmpCodiceRicerca = UCase(Mid(tmpMastro & Space(20), 2, Len(tmpMastro) - 1))
            Data.BatchRunner.RunOrderedPageBatch("", True)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(265860)))
            SessionState.AppState.CurrentCode = ""
            For numcontotemp = Len(tmpCodiceRicerca) To 1 Step -1
                Numcontoo = Mid(tmpCodiceRicerca, 1, numcontotemp)
                If ApolloAPI.sx_Seek(Numcontoo) Then
                    While ApolloAPI.sx_Eof() = 0
                        contoTrovato = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
                        tipoTrovato = Mid(contoTrovato & Space(7), 1, 3)
                        tmpCodiceSottoConto12 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)).Trim
                        If Mid(tmpCodiceSottoConto12, 1, numcontotemp) <> Numcontoo Then Exit While
                        SessionState.AppState.CurrentCode = contoTrovato
                        If SessionState.AppState.ShowAllAccounts Or SessionState.AppState.AccountPrefix1 = tipoTrovato Or SessionState.AppState.AccountPrefix2 = tipoTrovato Or SessionState.AppState.AccountPrefix3 = tipoTrovato Or SessionState.AppState.AccountPrefix4 = tipoTrovato Or SessionState.AppState.AccountPrefix5 = tipoTrovato Or SessionState.AppState.AccountPrefix6 = tipoTrovato Or SessionState.AppState.AccountPrefix7 = tipoTrovato Or SessionState.AppState.AccountPrefix8 = tipoTrovato Then Exit While
                        ApolloAPI.sx_Skip(1)
                    End While
                    Exit For
                End If
            Next
            ApolloAPI.sx_Close()
            SessionState.AppState.CurrentCode = SessionState.AppState.CurrentCode & Resources2.StringTable.GetString2(480)
        End If

        Dim SottoContoFromDescrizioneCompleta As Boolean
        SottoContoFromDescrizioneCompleta = False

        If Len(tmpMastro) > 0 And Mid(tmpMastro, 1, 1) = Resources2.StringTable.GetString2(1474) Then

            ' `Replace` removes every occurrence of the marker from the code, not just the leading
            ' one.
            SottoContoFromDescrizioneCompleta = True

            SessionState.AppState.CurrentCode = Replace(SessionState.AppState.CurrentCode, Resources2.StringTable.GetString2(1474), "")

        End If

        tmpControPartita = ""
        ' The tertiary table holds the accounts themselves; the direct lookup and the grid loop
        ' both read from it.
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        tmpCodice = Trim(SessionState.AppState.CurrentCode)

        ' A direct lookup needs three things: a valid reference; a trimmed code in canonical
        ' number form; and no marker search. On the second point, "0012" gives `CStr(Val)` = "12"
        ' and fails, "12A" fails, and "1234567" passes.
        If Formatting.AmountFormatter.IsValidReference(SessionState.AppState.CurrentCode) And tmpCodice = CStr(Val(tmpCodice)) And Not SottoContoFromDescrizioneEsteso And Not SottoContoFromDescrizione And Not SottoContoFromDescrizioneCompleta Then
            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            If ApolloAPI.sx_Seek(SessionState.AppState.CurrentCode) And Len(Trim(SessionState.AppState.CurrentCode)) = 7 Then

                Prefix = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532))
                tmpTipoSottoConto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))

                descrizioneTrovata = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                If ActionCode = Resources2.StringTable.GetString2(82) And ActionCode <> tmpTipoSottoConto And Not SessionState.AppState.ShowAllAccounts Then
                    tmpControlloTastoInvio = True
                End If
                Dim attivo As Boolean = True
                ' A record whose description equals a fixed placeholder string counts as inactive
                ' unless the free-records box is ticked.
                If chkRecordLiberi.Checked = False And Trim(descrizioneTrovata) = Trim(Resources2.StringTable.GetString2(127722)) Then
                    attivo = False
                End If

                If Not attivo Then
                    tmpControlloTastoInvio = True
                Else
                    ' Precedence makes this (`ShowAllAccounts` AND `AccountPrefix2` differs from a
                    ' given string-table value) OR any filter matches the code's leading
                    ' characters.
                    If SessionState.AppState.ShowAllAccounts And SessionState.AppState.AccountPrefix2 <> Resources2.StringTable.GetString2(408) Or SessionState.AppState.AccountPrefix1 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix1)) Or SessionState.AppState.AccountPrefix2 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix2)) Or SessionState.AppState.AccountPrefix3 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix3)) Or SessionState.AppState.AccountPrefix4 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix4)) Or SessionState.AppState.AccountPrefix5 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix5)) Or SessionState.AppState.AccountPrefix6 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix6)) Or SessionState.AppState.AccountPrefix7 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix7)) Or SessionState.AppState.AccountPrefix8 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix8)) Then
                        If (ActionCode = Resources2.StringTable.GetString2(330) Or ActionCode = Resources2.StringTable.GetString2(58)) And ActionCode <> tmpTipoSottoConto Then

                        Else

                            ' The record is accepted: with the flag cleared, no grid is built
                            ' unless `mode` forces one, so the code can be returned directly.
                            tmpControlloTastoInvio = False

                            _pageIndex = ApolloAPI.sx_RecNo()

                            Dim tmpImportoDareltoFind As String
                            Dim tmpImportoAvereltoFind As String
                            Dim tmpPoolSaldiInizialiStored As String
                            Dim tmpTotalePartiteStored As String

                            tmpImportoDareltoFind = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127554))
                            tmpImportoAvereltoFind = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127564))
                            tmpPoolSaldiInizialiStored = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127574))
                            tmpTotalePartiteStored = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127584))

                            ' Book balance = debit + opening balance − (credit + partite total).
                            ' For example, 100 + 50 − (30 + 20) = 100. `Val` turns empty or
                            ' non-numeric fields into 0.
                            Dim TotaleSaldoContabile As Double = Val(tmpImportoDareltoFind) + Val(tmpPoolSaldiInizialiStored) - (Val(tmpImportoAvereltoFind) + Val(tmpTotalePartiteStored))
                            SessionState.AppState.CurrentLot = Format(TotaleSaldoContabile, Resources2.StringTable.GetString2(127652))

                            SessionState.AppState.CurrentDescription = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                            ' `CurrentCode` becomes the record's stored code field (the same field
                            ' read into `Prefix`), replacing the typed text.
                            SessionState.AppState.CurrentCode = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532))

                            ' `Str` adds a leading space for non-negative numbers: `Str(5)` is "
                            ' 5". The two session values keep that space, while the service code
                            ' below is trimmed.
                            SessionState.AppState.CurrentPrice = Str(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127594)))
                            SessionState.AppState.CurrentBarcode = Str(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127614)))

                            tmpCodServizio = Trim(Str(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(132046))))

                            ' The service code is kept only for codes starting with one particular
                            ' character, and only when it differs from a given string-table value;
                            ' otherwise it is cleared.
                            If Mid(SessionState.AppState.CurrentCode, 1, 1) <> Resources2.StringTable.GetString2(46092) Or tmpCodServizio = Resources2.StringTable.GetString2(1580) Then tmpCodServizio = ""
                            SessionState.AppState.CurrentService = tmpCodServizio
                            SessionState.AppState.LastAccountType = tmpTipoSottoConto

                            ' Precedence makes this `CacheMinutes` = 4 OR (`IsVisibleTotals` AND
                            ' the code starts with a given character). The sub-service is then
                            ' read only for codes starting with one of two characters.
                            If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.IsVisibleTotals And Mid(Prefix, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                                If Mid(Prefix, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(Prefix, 1, 1) = Resources2.StringTable.GetString2(44972) Then SessionState.AppState.CurrentSubService = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44948))
                            End If

                            If SessionState.AppState.ShowAllAccounts And SessionState.AppState.AccountPrefix2 <> Resources2.StringTable.GetString2(408) Or SessionState.AppState.AccountPrefix1 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix1)) Or SessionState.AppState.AccountPrefix2 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix2)) Or SessionState.AppState.AccountPrefix3 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix3)) Or SessionState.AppState.AccountPrefix4 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix4)) Or SessionState.AppState.AccountPrefix5 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix5)) Or SessionState.AppState.AccountPrefix6 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix6)) Or SessionState.AppState.AccountPrefix7 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix7)) Or SessionState.AppState.AccountPrefix8 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix8)) Then
                                ' For two account types, linked detail is read from the second
                                ' cursor, sought by the account code.
                                If tmpTipoSottoConto = Resources2.StringTable.GetString2(58) Or tmpTipoSottoConto = Resources2.StringTable.GetString2(330) Then
                                    Data.BatchRunner.RunOrderedPageBatch("", True)
                                    ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                                    If ApolloAPI.sx_Seek(Prefix) Then
                                        SessionState.AppState.CurrentReference = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566)).Trim
                                        Conto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)).Trim
                                        Mastro = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)).Trim
                                        tmpTipoMovimento = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
                                        tmpNumeroProtocollo = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608))).Trim
                                        tmpNumeroEsteso = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(151604))).Trim
                                        tmpCodSottoConto = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624))).Trim
                                        tmpCodSottoServizio = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632))).Trim
                                        tmpDescServizio = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616))).Trim
                                        tmpNumeroFattura = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94042)).Trim
                                        tmpNumeroDocumento = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94084)).Trim
                                        tmpDataAggiornamento = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94108)).Trim
                                        tmpScadenza = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94064)).Trim
                                        tmpRiferimento = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582)))
                                        SessionState.AppState.ServerAddress = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(649460))
                                        SessionState.AppState.CurrentAccount = Mastro
                                        SessionState.AppState.CurrentVat = Conto
                                        SessionState.AppState.CurrentUnit = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))
                                        ' Only one type reads the flag field. For the other type,
                                        ' `tipoCliFor` keeps its earlier value and `IsFlagged` is
                                        ' left unchanged.
                                        If tmpTipoSottoConto = Resources2.StringTable.GetString2(58) Then
                                            Dim tipoCampo As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94230)).Trim
                                            If tipoCampo = Resources2.StringTable.GetString2(106) Then
                                                SessionState.AppState.IsFlagged = True
                                                tipoCliFor = Resources2.StringTable.GetString2(106)
                                            Else
                                                SessionState.AppState.IsFlagged = False
                                                tipoCliFor = Resources2.StringTable.GetString2(360)
                                            End If
                                        End If
                                        add = ""
                                        ' `add` wraps the sub-service code in two delimiter
                                        ' strings, and only when that code is non-empty.
                                        If tmpCodSottoServizio <> "" Then add = Resources2.StringTable.GetString2(672) & tmpCodSottoServizio & Resources2.StringTable.GetString2(678)
                                        ' Protocol and extended number, and service description
                                        ' and sub-account, are each joined by the same separator
                                        ' string before being stored for other screens.
                                        SessionState.AppState.CurrentProtocol = Trim(tmpNumeroProtocollo & Resources2.StringTable.GetString2(480) & tmpNumeroEsteso)
                                        SessionState.AppState.CurrentServiceText = Trim(tmpDescServizio & Resources2.StringTable.GetString2(480) & tmpCodSottoConto) & Resources2.StringTable.GetString2(480) & add
                                    End If
                                    ApolloAPI.sx_Close()
                                End If
                            End If

                        End If
                    Else
                        ' The code did not pass the prefix filters, so the function falls back to
                        ' listing.
                        tmpControlloTastoInvio = True
                    End If
                End If
            Else
                ' Seek failed or the code was not 7 characters long, so the function falls back to
                ' listing.
                tmpControlloTastoInvio = True
            End If
        Else
            If SottoContoFromDescrizioneEsteso Or SottoContoFromDescrizione Then
                SortMode = 1
            Else
                SessionState.AppState.CurrentCode = UCase(Trim(SessionState.AppState.CurrentCode))
                SortMode = 2
            End If
            tmpControlloTastoInvio = True
        End If

        ' For these action codes the sort mode is set again even after a successful direct match;
        ' in that case both marker flags are False, so the mode becomes 2 and the code is
        ' upper-cased.
        If ActionCode = Resources2.StringTable.GetString2(330) Or ActionCode = Resources2.StringTable.GetString2(58) Or ActionCode = Resources2.StringTable.GetString2(61580) Then
            If SottoContoFromDescrizioneEsteso Or SottoContoFromDescrizione Then
                SortMode = 1
            Else
                SessionState.AppState.CurrentCode = UCase(Trim(SessionState.AppState.CurrentCode))
                SortMode = 2
            End If
        End If

        ' The grid is built when the direct lookup did not settle the code, or when `mode` is one
        ' of two values that force a refresh.
        If tmpControlloTastoInvio Or mode = Resources2.StringTable.GetString2(16796) Or mode = Resources2.StringTable.GetString2(46092) Then

            ' The length of the current code is taken now. It drives the shrinking-prefix
            ' positioning below, before the loop can change `CurrentCode`.
            Dim lunghezza As Short = Len(SessionState.AppState.CurrentCode)
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Prefix = Space(3)
            riga = 1
            _pageIndex = riga

            ' In the forced modes the tertiary table is sought by the trimmed code, and it starts
            ' from the top when the code is empty or not found.
            If mode = Resources2.StringTable.GetString2(16796) Or mode = Resources2.StringTable.GetString2(46092) Then
                Dim daInizio As Boolean = False
                ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                If ApolloAPI.sx_Seek(Trim(SessionState.AppState.CurrentCode)) = 0 Or Trim(SessionState.AppState.CurrentCode) = "" Then daInizio = True
                If daInizio Then
                    ApolloAPI.sx_GoTop()
                End If
            Else
                ' Marker searches drive the loop from the second cursor, on the same tag they
                ' searched with. Everything else walks the tertiary table on the index chosen by
                ' sort mode.
                If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(17202)) Or codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                    ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)

                    If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
                    Else
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(265860)))
                    End If

                    ApolloAPI.sx_GoTop()
                Else
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    If SortMode = 2 Then
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080))) 'descrizione
                    Else
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350))) 'N.Conto
                    End If
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    ApolloAPI.sx_GoTop()
                End If
            End If

            ' Only marker searches set `_isSearching`. The description text filter is captured
            ' only on the other path, so marker results are never text-filtered.
            If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(17202)) Or codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                Me._isSearching = True
            Else
                ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                If SortMode = 2 Then
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080))) 'descrizione
                Else
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350))) 'N.Conto
                End If
                tb = Trim(txtFiltroDescrizione.Text)
                ' An empty code lists from the first record.
                If lunghezza = 0 Then
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    ApolloAPI.sx_GoTop()
                End If
            End If


            ' The start row is positioned by shrinking prefix again. A description search uses its
            ' last key `k1`, a code search its last sub-account key, and a direct list the current
            ' code. For "ABC12" the seeks run "ABC12", "ABC1", "ABC" and so on until one hits.
            If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(17202)) Or codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                    While lunghezza >= 1
                        Dim tmpMastRicOrdDescrizione As String = Mid(k1, 1, lunghezza)
                        If ApolloAPI.sx_Seek(tmpMastRicOrdDescrizione) Then Exit While
                        lunghezza = lunghezza - 1
                    End While
                Else
                    While lunghezza >= 1
                        Dim tmpMastRicOrdCodSub As String = Mid(tmpCodiceSottoConto12, 1, lunghezza)
                        If ApolloAPI.sx_Seek(tmpMastRicOrdCodSub) Then Exit While
                        lunghezza = lunghezza - 1
                    End While
                End If
            Else
                While lunghezza >= 1
                    Dim tmpMastRicOrdCodMas As String = Mid(SessionState.AppState.CurrentCode, 1, lunghezza)
                    ' In the first forced mode no seek ends the loop, so every length down to 1 is
                    ' sought and the cursor stays wherever the one-character seek leaves it.
                    If ApolloAPI.sx_Seek(tmpMastRicOrdCodMas) And mode <> Resources2.StringTable.GetString2(16796) Then Exit While
                    lunghezza = lunghezza - 1
                End While
            End If

            'inizio ciclo letture
            While Not ApolloAPI.sx_Eof()
                ' In marker mode each driving row gives an account code, and the tertiary table is
                ' sought by that code so the fields below come from the account record. The seek's
                ' result is not tested.
                If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(17202)) Or codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                    ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                    Prefix = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    ApolloAPI.sx_Seek(Prefix)
                Else
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                End If

                ' Reset for every row; visible rows clear it again and may refill it from the
                ' linked detail.
                tmpControPartita = Space(10)

                ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                ' `tipoRiga` and `tmpTipoSottoConto` read the same field. The first goes into the
                ' grid row, the second drives the type tests.
                Prefix = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)).Trim
                DescrizioneRigo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                tmpTipoSottoConto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                tipoRiga = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))

                Dim importoDare As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127554)).Trim
                Dim importoAvere As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127564)).Trim
                Dim SaldoIniziale As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127574)).Trim
                Dim totalePartite As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127584)).Trim

                tmpCodServizio = Trim(Str(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(132046))))

                If Mid(Prefix, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(Prefix, 1, 1) = Resources2.StringTable.GetString2(44972) Then tmpValLoader = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44948)).Trim Else tmpValLoader = ""

                ' The test reads the row's own code in Prefix, so each row is judged by itself.
                If Mid(Prefix, 1, 1) <> Resources2.StringTable.GetString2(46092) Or tmpCodServizio = Resources2.StringTable.GetString2(1580) Then tmpCodServizio = ""

                ' Case-insensitive substring match: filter "ros" shows "Rossi".
                If tb <> "" Then
                    If InStr(1, DescrizioneRigo, tb, CompareMethod.Text) > 0 Then visibile = True Else visibile = False
                Else
                    visibile = True
                End If

                ' The first and second letters of the action code; a one-letter code repeats its
                ' letter. "AB" gives A and B, "A" gives A and A. In restricted mode, for the
                ' listed action code, the row is hidden when its type matches neither letter.
                Dim primoTipo As String = Mid(ActionCode, 1, 1)
                Dim secondoTipo As String = primoTipo
                If Len(Trim(ActionCode)) = 2 Then secondoTipo = Mid(ActionCode, 2, 1)
                If ActionCode = Resources2.StringTable.GetString2(82) And primoTipo <> tmpTipoSottoConto And secondoTipo <> tmpTipoSottoConto And Not SessionState.AppState.ShowAllAccounts Then visibile = False
                ' Placeholder rows stay hidden unless the free-records box is ticked.
                If chkRecordLiberi.Checked = False And Trim(DescrizioneRigo) = Trim(Resources2.StringTable.GetString2(127722)) Then visibile = False

                ' Rows with an empty code are skipped.
                If visibile And Trim(Prefix) <> "" Then
                    ' Detail fields are cleared per row, so a row without linked detail does not
                    ' show the previous row's values.
                    tmpControPartita = ""
                    Conto = ""
                    Mastro = ""
                    BarraDefTemp = ""
                    tmpDareAvere = ""
                    tmpNumeroFattura = ""
                    tmpNumeroDocumento = ""
                    tmpDataAggiornamento = ""
                    tmpScadenza = ""
                    tmpRiferimentoEsteso = ""
                    tmpServizioEsteso = ""
                    Dim CodSlave As String = ""
                    If SessionState.AppState.ShowAllAccounts And SessionState.AppState.AccountPrefix2 <> Resources2.StringTable.GetString2(408) Or SessionState.AppState.AccountPrefix1 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix1)) Or SessionState.AppState.AccountPrefix2 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix2)) Or SessionState.AppState.AccountPrefix3 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix3)) Or SessionState.AppState.AccountPrefix4 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix4)) Or SessionState.AppState.AccountPrefix5 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix5)) Or SessionState.AppState.AccountPrefix6 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix6)) Or SessionState.AppState.AccountPrefix7 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix7)) Or SessionState.AppState.AccountPrefix8 = Mid(Prefix, 1, Len(SessionState.AppState.AccountPrefix8)) Then
                        ' Padding with spaces keeps `Mid` from returning "" for short action
                        ' codes. An empty code gives " " for both letters.
                        primoTipoAzione = Mid(ActionCode & Space(1), 1, 1)
                        secondoTipoAzione = primoTipoAzione
                        If Len(Trim(ActionCode)) = 2 Then secondoTipoAzione = Mid(ActionCode & Space(2), 2, 1)
                        ' Precedence makes this (first letter is one of two values OR second
                        ' letter equals one of them) AND the row's type matches neither letter.
                        ' Such rows fall into the empty branch and are not added.
                        If (Mid(ActionCode & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Or Mid(ActionCode & Space(1), 1, 1) = Resources2.StringTable.GetString2(58) Or Mid(ActionCode & Space(2), 2, 1) = Resources2.StringTable.GetString2(330)) And primoTipoAzione <> tmpTipoSottoConto And secondoTipoAzione <> tmpTipoSottoConto Then
                        Else
                            tmpTipoMovimento = ""
                            Dim keyIndex As Integer
                            Dim aggiungi As Boolean
                            ' For two account types the linked detail is read from the second
                            ' cursor. In marker mode that cursor already sits on the driving row,
                            ' so no seek is made.
                            If tmpTipoSottoConto = Resources2.StringTable.GetString2(58) Or tmpTipoSottoConto = Resources2.StringTable.GetString2(330) Then
                                ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                                If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(17202)) Or codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                                Else
                                    If ApolloAPI.sx_Seek(Prefix) Then

                                    End If
                                End If
                                tmpControPartita = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566)).Trim
                                Conto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)).Trim
                                Mastro = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)).Trim
                                tmpTipoMovimento = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
                                tmpNumeroProtocollo = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608))).Trim
                                tmpNumeroEsteso = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(151604))).Trim
                                tmpCodSottoConto = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624))).Trim
                                tmpCodSottoServizio = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632))).Trim
                                tmpDescServizio = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616))).Trim
                                tmpNumeroFattura = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94042)).Trim
                                tmpNumeroDocumento = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94084)).Trim
                                tmpDataAggiornamento = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94108)).Trim
                                tmpScadenza = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94064)).Trim
                                tmpRiferimento = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582))).Trim
                                BarraDefTemp = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))
                                ' The session fields are overwritten for each such row, so after
                                ' the loop they describe the last row that loaded detail.
                                CodSlave = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(649460))
                                SessionState.AppState.ServerAddress = CodSlave
                                SessionState.AppState.CurrentAccount = Mastro
                                SessionState.AppState.CurrentVat = Conto
                                SessionState.AppState.CurrentUnit = BarraDefTemp

                                If tmpTipoSottoConto = Resources2.StringTable.GetString2(58) Then
                                    Dim tipoCampo As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94230)).Trim
                                    If tipoCampo = Resources2.StringTable.GetString2(106) Then
                                        tipoCliFor = Resources2.StringTable.GetString2(106)
                                        SessionState.AppState.IsFlagged = True
                                    Else
                                        tipoCliFor = Resources2.StringTable.GetString2(360)
                                        SessionState.AppState.IsFlagged = False
                                    End If
                                End If

                                add = ""
                                If tmpCodSottoServizio <> "" Then add = Resources2.StringTable.GetString2(672) & tmpCodSottoServizio & Resources2.StringTable.GetString2(678)

                                tmpRiferimentoEsteso = Trim(tmpNumeroProtocollo & Resources2.StringTable.GetString2(480) & tmpNumeroEsteso)
                                tmpServizioEsteso = Trim(tmpDescServizio & Resources2.StringTable.GetString2(480) & tmpCodSottoConto) & Resources2.StringTable.GetString2(480) & add
                                ' Which field gives the debit/credit indicator depends on the
                                ' account type.
                                If tmpTipoSottoConto = Resources2.StringTable.GetString2(58) Then tmpDareAvere = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94138)).Trim
                                If tmpTipoSottoConto = Resources2.StringTable.GetString2(330) Then tmpDareAvere = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
                            Else
                                ' Other types carry no linked detail, so every detail field is
                                ' emptied before the row is built.
                                tmpRiferimento = ""
                                tmpCodSottoConto = ""
                                tmpCodSottoServizio = ""
                                tmpDescServizio = ""
                                tmpTipoMovimento = ""
                                tmpControPartita = ""
                                Conto = ""
                                Mastro = ""
                                tmpDareAvere = ""
                                tmpNumeroFattura = ""
                                tmpNumeroDocumento = ""
                                tmpDataAggiornamento = ""
                                tmpScadenza = ""
                                tmpRiferimentoEsteso = ""
                                tmpServizioEsteso = ""
                            End If

                            etichetta = ""
                            ' The label comes from the cached numbering keys whose prefix equals
                            ' the trimmed code. `FindIndex` returns -1 when there is none, and the
                            ' label stays empty.
                            keyIndex = CachedRows.FindIndex(Function(key As Ledger.Numbering.DocumentNumbering.NumberingKey) key.Prefix = Prefix.Trim)
                            If Not keyIndex < 0 Then etichetta = CachedRows(keyIndex).Label.Trim
                            ' The tertiary table is reselected because the detail read above left
                            ' the second cursor current.
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                            aggiungi = True
                            ' The placeholder test is repeated, and `FilterByStatus` keeps only
                            ' rows whose loader value equals one string-table value.
                            If chkRecordLiberi.Checked = False And Trim(DescrizioneRigo) = Trim(Resources2.StringTable.GetString2(127722)) Then aggiungi = False
                            If FilterByStatus Then If Not tmpValLoader = Resources2.StringTable.GetString2(44978) Then aggiungi = False
                            If aggiungi Then
                                Dim saldoFinale As Double = Val(importoDare) + Val(SaldoIniziale) - (Val(importoAvere) + Val(totalePartite))
                                Dim importoFinale As String = Format(saldoFinale, Resources2.StringTable.GetString2(127652))

                                ' Twenty-three fields joined by one separator string; this order
                                ' fixes the grid's columns, so other code that splits or reads
                                ' these rows depends on it.
                                daRicevere = Prefix & Resources2.StringTable.GetString2(11550) & DescrizioneRigo & Resources2.StringTable.GetString2(11550) & importoFinale & Resources2.StringTable.GetString2(11550) & Mastro & Resources2.StringTable.GetString2(11550) & tmpControPartita & Resources2.StringTable.GetString2(11550) & tipoRiga & Resources2.StringTable.GetString2(11550) & CodeFromTransEsteso & Resources2.StringTable.GetString2(11550) & PartiteFromTransEsteso & Resources2.StringTable.GetString2(11550) & BarraDefTemp & Resources2.StringTable.GetString2(11550) & Conto & Resources2.StringTable.GetString2(11550) & etichetta & Resources2.StringTable.GetString2(11550) & tmpTipoMovimento & Resources2.StringTable.GetString2(11550) & tmpValLoader & Resources2.StringTable.GetString2(11550) & tmpCodSottoConto & Resources2.StringTable.GetString2(11550) & tmpCodSottoServizio & Resources2.StringTable.GetString2(11550) & tmpDescServizio & Resources2.StringTable.GetString2(11550) & tmpNumeroFattura & Resources2.StringTable.GetString2(11550) & tmpRiferimento & Resources2.StringTable.GetString2(11550) & tmpCodServizio & Resources2.StringTable.GetString2(11550) & tipoCliFor & Resources2.StringTable.GetString2(11550) & CodSlave & Resources2.StringTable.GetString2(11550) & tmpRiferimentoEsteso & Resources2.StringTable.GetString2(11550) & tmpServizioEsteso
                                flexConti.AddItem(daRicevere, -1)
                                If riga = 1 Then SessionState.AppState.CurrentCode = Prefix
                                riga = riga + 1
                            End If
                        End If
                    End If
                End If

                ' Checked after every record, added or not, and before the skip, so the cursor
                ' stays on the last record read.
                If Not riga < _pageIndex + 80 Then Exit While

                ' The driving cursor must be current before `Skip`, because the body switched work
                ' areas.
                If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(17202)) Or codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
                    ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                Else
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                End If

                ApolloAPI.sx_Skip(1)
                ' At the end of the table with nothing added, the code is cleared and the walk
                ' restarts once from the top. The retry needs a non-empty code, so it cannot loop
                ' forever; any other end sets `ReachedLast`.
                If ApolloAPI.sx_Eof() Then
                    If flexConti.Rows.Count = 0 And SessionState.AppState.CurrentCode <> "" Then
                        SessionState.AppState.CurrentCode = ""
                        ApolloAPI.sx_GoTop()
                    Else
                        ReachedLast = True
                    End If
                End If
            End While
            ' Both cursors are closed on every path that built the grid; the tertiary table is
            ' closed below on every path.
            ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
            ApolloAPI.sx_Close()
        End If
        ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        ApolloAPI.sx_Close()

        ' A direct match with an empty grid, in this mode, returns the resolved code instead of
        ' showing a list.
        If tmpControlloTastoInvio = False And flexConti.RowCount = 0 And mode = Resources2.StringTable.GetString2(1580) Then
            result = SessionState.AppState.CurrentCode
        Else

            _attivitaDone = True

            If codiceIniziale.StartsWith(Resources2.StringTable.GetString2(17202)) Or codiceIniziale.StartsWith(Resources2.StringTable.GetString2(584)) Then
            Else
                ' Non-marker lists also pass an offset of -80 and the current code to `LoadRows`.
                pageOffset = -80
                LoadRows(pageOffset, SessionState.AppState.CurrentCode)
            End If

            ' `FindRow` returns a negative value when the code is not in the grid; selection then
            ' falls back to row 0.
            rowIndex = flexConti.FindRow(SessionState.AppState.CurrentCode, -1, 0, False, False)
            If rowIndex < 0 Then rowIndex = 0

            ' If positioning throws, for example with an empty grid, the exception is discarded
            ' and the refresh below still runs.
            Try
                flexConti.Visible = True
                flexConti.ClearSelection()
                flexConti.FirstDisplayedScrollingRowIndex = rowIndex
                ' At row 0 this sets `TopRow` to -1.
                flexConti.TopRow = rowIndex - 1
                flexConti.CurrentCell = flexConti.Rows(rowIndex).Cells(0) : flexConti.Rows(rowIndex).Selected = True : flexConti.ShowCell(rowIndex, 0)
            Catch ex As Exception

            End Try

            flexConti.Refresh()

        End If
        ' Cleared on every path that set it; only the suspended early return skips it, and that
        ' path never set it.
        _attivitaDone = False
        Return result
    End Function

End Class
End Namespace
