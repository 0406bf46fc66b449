' Copies each selected register entry into the account grid of a deferred-VAT form as a pair of
' rows that carry the same net amount in opposite amount columns. For each selected row whose
' archive file exists, ImportRecords makes that archive current through AppState and rll_setfile
' and reads the account record. It decodes VAT and reversal amounts from fixed-width fields and
' subtracts an offset amount found through a second index. It fetches descriptions from the
' tertiary table, restores the caller's archive, then writes the pair at the first blank grid rows
' and sets the operation text box.
Imports AmountTools
Imports Apollo
Imports Billing2
Imports CodeUtils
Imports ControlTheming
Imports Data
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace AccountEntry
    Partial Class DeferredVatForm
        Inherits Form

        ''' <summary>
        ''' The conto and oldDare arguments are overwritten from each selected row before use, so
        ''' their incoming values are never read. Rows are processed in selection order, and
        ''' primaRiga carries the next free grid index from one row to the next.
        ''' </summary>
        Private Sub ImportRecords(ByVal conto As String, ByVal oldDare As String, ByVal stru As VatRegisterForm)
            Dim stato As Integer
            Dim sigla_var As String
            Dim cellaSucc As String
            Dim riga2 As Integer
            Dim cella As String
            Dim i As Integer
            Dim descrContoIva As String, contoIvaRif As String, corrispon2 As String, descrPrimo As String
            Dim chiave As String, contoPrimo As String, descrOut As String
            Dim rigaMod As Integer
            Dim tipoCalc As String, campoDataScadenza As String, avere As String, classe As String, siglaStorno As String
            Dim importoStorno As Decimal
            Dim contoStorno As String, contoIva As String, stringaDiComodo As String
            Dim numRighe As Integer
            Dim tipo As String, descr3 As String, descr2 As String, nomeConto As String
            Dim corrispon As String, varidpcon As String, salva_file_de As String, serarea2 As String, codice As String
            Dim desklib As String
            Dim importo As Decimal, netto As Decimal
            ' Start of the grid search; it is advanced past each written pair so later entries
            ' never overwrite earlier ones.
            Dim primaRiga As Integer = 0

            ' Saved so the caller's current archive can be restored on both the early-exit path
            ' and the normal path.
            salva_file_de = AppState.ClientNote

            For Each riga As AppUtilities.RecordRow In stru.SelectedRows
                oldDare = riga.Remarks
                conto = riga.Title
                codice = oldDare

                ' Path of the archive data file for this entry, built from client code, region,
                ' spacer, report source text and the entry code. Entries whose file is missing are
                ' skipped silently.
                serarea2 = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportSourceText & codice & StringTable.GetString2(90252)
                Dim chiaveConto As String
                Dim avantiIndietro As String = ""
                ' Switching ClientNote and ArchiveKey and then calling rll_setfile makes the
                ' entry's own archive current; every table opened below reads from it until the
                ' restore.
                If IO.File.Exists(serarea2) Then
                    AppState.ClientNote = oldDare
                    AppState.ArchiveKey = AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()

                    Dim netAtPayment As Decimal
                    Dim chiaveSeek As String
                    ' Formatted form of the row title; it is used as the seek key both for the
                    ' account record and for the calculation-type lookup further down.
                    Dim codval As String = AmountFormatter.FormatNumberText(conto)
                    BatchRunner.OpenReportAmountColumnTable("", True)
                    ApolloAPI.sx_Go(1)
                    varidpcon = ApolloAPI.sx_GetString(StringTable.GetString2(318292)).Trim()
                    corrispon = varidpcon
                    ApolloAPI.sx_Close()
                    BatchRunner.ResetBatch("", True)

                    ' A missing account shows a message and leaves the whole method, so rows later
                    ' in the selection are not imported, although pairs already written stay in
                    ' the grid.
                    If ApolloAPI.sx_Seek(codval) = 0 Then
                        ApolloAPI.sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & conto, MsgBoxStyle.Information, StringTable.GetString2(1720))
                        AppState.ClientNote = salva_file_de
                        AppState.ArchiveKey = AppState.ClientNote
                        FileServices.FileSetup.rll_setfile()
                        Exit Sub
                    End If

                    nomeConto = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                    descr2 = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    descr3 = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    tipo = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                    numRighe = CInt(ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                    tipo = Mid(tipo, 1, 1)

                    ' Fixed-width field: characters 1 to 7 hold the VAT account, 8 to 16 an
                    ' encoded amount, and 17 a one-character sign flag. In a 17-character value,
                    ' Mid(s, 8, 9) takes exactly characters 8 to 16.
                    stringaDiComodo = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    contoIva = Mid(stringaDiComodo, 1, 7)
                    importo = CDec(Val(AmountFormatter.DecodeAmountText(Mid(stringaDiComodo, 8, 9))))
                    sigla_var = Mid(stringaDiComodo, 17, 1)

                    ' Same layout as above, holding the reversal account, amount and flag.
                    stringaDiComodo = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                    contoStorno = Mid(stringaDiComodo, 1, 7)
                    importoStorno = CDec(Val(AmountFormatter.DecodeAmountText(Mid(stringaDiComodo, 8, 9))))
                    siglaStorno = Mid(stringaDiComodo, 17, 1)

                    classe = ApolloAPI.sx_GetString(StringTable.GetString2(132866)).Trim()

                    ' The sign flag selects the prefix of the operation text shown in mskDeskOp.
                    ' The class code is appended to it, and the result also labels the counterpart
                    ' grid row.
                    If sigla_var = StringTable.GetString2(46) Then
                        avere = StringTable.GetString2(318312) & classe
                    Else
                        avere = StringTable.GetString2(318322) & classe
                    End If

                    chiaveConto = codval
                    ' The first four characters of the account name are padded with spaces so
                    ' short names still match a four-character case. An unmatched prefix leaves
                    ' avantiIndietro empty for the key built below.
                    desklib = Mid(nomeConto & Space(4), 1, 4)
                    Select Case desklib
                        Case StringTable.GetString2(318334)
                            avantiIndietro = StringTable.GetString2(318382)
                        Case StringTable.GetString2(318346)
                            avantiIndietro = StringTable.GetString2(318390)
                        Case StringTable.GetString2(318358)
                            avantiIndietro = StringTable.GetString2(318398)
                        Case StringTable.GetString2(318370)
                            avantiIndietro = StringTable.GetString2(318406)
                    End Select

                    netAtPayment = 0
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ' With inventory tracking on and the tag present, the seek uses the account
                    ' key followed by two spaces. Otherwise it uses a key built from class and
                    ' avantiIndietro.
                    If AppState.IsInventoryTracked And ApolloAPI.sx_TagArea(StringTable.GetString2(318414)) > 0 Then
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(318414)))
                        chiaveSeek = chiaveConto & Space(2)
                    Else
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(265860)))
                        chiaveSeek = AppHelpers.BuildLookupKey(classe, avantiIndietro, "", "")
                    End If

                    ' The offset amount sits in characters 8 to 16 of the same field layout. When
                    ' nothing is found, netAtPayment stays 0, so the full amount is used.
                    If ApolloAPI.sx_Seek(chiaveSeek) <> 0 Then
                        campoDataScadenza = StringTable.GetString2(135150)
                        stringaDiComodo = ApolloAPI.sx_GetString(campoDataScadenza)
                        netAtPayment = CDec(Val(AmountFormatter.DecodeAmountText(Mid(stringaDiComodo, 8, 9))))
                    Else
                        BalanceAmount = 0
                    End If
                    ApolloAPI.sx_Close()

                    tipoCalc = StringTable.GetString2(360)
                    ' The calculation type is read only when the account has rows. It stays at the
                    ' default when the mode call returns stato 3 or the seek fails.
                    If numRighe > 0 Then
                        rigaMod = AppState.HeaderRowHeight + numRighe
                        ModeRouter.ApplyMode(rigaMod, stato, StringTable.GetString2(480))
                        If stato <> 3 Then
                            ApolloAPI.sx_Select(BatchRunner.Setting144)
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                            If ApolloAPI.sx_Seek(codval) <> 0 Then tipoCalc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(135128)))
                        End If
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ApolloAPI.sx_Close()
                    End If

                    ' Descriptions for the counterpart account, the correspondent account and the
                    ' VAT account are looked up in turn. descrOut is read back after each call.
                    BatchRunner.OpenReportTertiaryTable("", True)
                    stato = 0
                    descrOut = ""

                    contoPrimo = varidpcon
                    chiave = varidpcon
                    RecordLookup.LoadRecordBatch(chiave, contoPrimo, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), stato, descrOut, True)
                    descrPrimo = descrOut

                    corrispon2 = corrispon
                    chiave = corrispon
                    RecordLookup.LoadRecordBatch(chiave, corrispon2, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), stato, descrOut, True)

                    contoIvaRif = contoIva
                    chiave = contoIva
                    RecordLookup.LoadRecordBatch(chiave, contoIvaRif, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), stato, descrOut, True)
                    descrContoIva = descrOut

                    ' Restores the caller's archive before any grid update, so the form works on
                    ' its original data set again.
                    ApolloAPI.sx_CloseAll()
                    AppState.ClientNote = salva_file_de
                    AppState.ArchiveKey = AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()

                    ' Net is amount minus offset, rounded to 2 places. With a matching calculation
                    ' type the reversal amount is subtracted too. Example: 1000.00 − 200.00 =
                    ' 800.00, or with a reversal of 50.00 it becomes 750.00.
                    netto = Math.Round(importo - netAtPayment, 2)
                    If tipoCalc = StringTable.GetString2(106) Then netto = Math.Round(importo - netAtPayment - importoStorno, 2)

                    mskDeskOp.Text = avere

                    With FlexConti
                        ' Only existing rows are scanned for a blank column 0. If none is blank,
                        ' this entry writes nothing.
                        For i = primaRiga To FlexConti.RowCount - 1
                            cella = .TextMatrix(i, 0)
                            If Trim(cella) = "" Then
                                .TextMatrix(i, 1) = Trim(contoIvaRif)
                                .TextMatrix(i, 0) = contoIva
                                .TextMatrix(i, 4) = Mid(classe & Space(25), 1, 25)
                                _rowDescriptions(i) = descrContoIva
                                ' The flag chooses which amount column holds the VAT row's net (3
                                ' or 2). The counterpart row gets the same net in the other
                                ' column, so each pair balances.
                                If sigla_var = StringTable.GetString2(64) Then
                                    .TextMatrix(i, 3) = AmountFormatter.FormatDecimal(netto, 2)
                                    riga2 = i
                                    ' Searches the rows below the VAT row for a blank one. It
                                    ' appends an empty row whenever the search passes the end, so
                                    ' the loop always finds a free row.
                                    Do
                                        riga2 = riga2 + 1
                                        If riga2 > .RowCount - 1 Then .AddItem("", -1)
                                        cellaSucc = .TextMatrix(riga2, 0)
                                        If Trim(cellaSucc) = "" Then
                                            .TextMatrix(riga2, 4) = Mid(avere & Space(25), 1, 25)
                                            .TextMatrix(riga2, 0) = varidpcon
                                            .TextMatrix(riga2, 1) = contoPrimo
                                            .TextMatrix(riga2, 2) = AmountFormatter.FormatDecimal(netto, 2)
                                            _rowDescriptions(riga2) = descrPrimo
                                            ' The next entry starts after this pair, and Exit For
                                            ' ends the scan after one pair per selected row.
                                            primaRiga = riga2 + 1
                                            Exit For
                                        End If
                                    Loop
                                Else
                                    ' Same pairing with the columns swapped. The counterpart uses
                                    ' the correspondent account codes but still the first lookup's
                                    ' description.
                                    .TextMatrix(i, 2) = AmountFormatter.FormatDecimal(netto, 2)
                                    riga2 = i
                                    Do
                                        riga2 = riga2 + 1
                                        If riga2 > .RowCount - 1 Then .AddItem("", -1)
                                        cellaSucc = .TextMatrix(riga2, 0)
                                        If Trim(cellaSucc) = "" Then
                                            .TextMatrix(riga2, 4) = Mid(avere & Space(25), 1, 25)
                                            .TextMatrix(riga2, 0) = corrispon
                                            .TextMatrix(riga2, 1) = corrispon2
                                            .TextMatrix(riga2, 3) = AmountFormatter.FormatDecimal(netto, 2)
                                            _rowDescriptions(riga2) = descrPrimo
                                            primaRiga = riga2 + 1
                                            Exit For
                                        End If
                                    Loop
                                End If
                            End If
                        Next
                    End With
                End If
            Next

            ' With several entries, the per-entry operation text is replaced by a generic one. The
            ' choice uses the sign flag of the last entry processed.
            If stru.SelectedRows.Count > 1 Then
                If sigla_var = StringTable.GetString2(46) Then
                    avere = StringTable.GetString2(318424)
                Else
                    avere = StringTable.GetString2(318456)
                End If
                mskDeskOp.Text = avere
            End If
        End Sub

    End Class
End Namespace
