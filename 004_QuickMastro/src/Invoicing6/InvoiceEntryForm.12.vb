' Fills the invoice entry form from three linked records in two passes over different table areas.
' The first pass reads header fields and each grid's column 5, and derives ProgressiveNumber,
' after which ModeRouter.ApplyMode can stop the load. The second pass seeks each key again in the
' Setting144 area to fill the header text boxes and grid columns 0 to 4 and 6. Codes are then
' resolved to descriptions, the account's tax identifiers are fetched, and the installment grid is
' filled when the record carries a key. Each open area is closed or reselected in a fixed order,
' and a key that cannot be found closes every area and the form.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace Invoicing6
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' Loads the three linked records named by Key into the form: Key(0) is the invoice, Key(1)
        ''' customs and Key(2) shipping. Key needs at least three elements, or reading Key(2) throws
        ''' IndexOutOfRangeException. A key missing in either pass closes the form with HasFailed set.
        ''' Every early Exit Sub also skips ToggleDeskFields at the end.
        ''' </summary>
        Private Sub LoadInvoice(ByVal Key() As String)
            ' Both start empty so the identifier label still builds, with blanks, when the page
            ' table cannot be opened or the account code is not found.
            Dim partitaIva As String = ""
            Dim codiceFiscale As String = ""
            Dim descrizioneRiga As String
            Dim nettoDecodificato As String
            Dim valoreRiga As String
            Dim importoDecodificato As String
            Dim codiceRiga As String
            Dim dataIva As String
            Dim dataIvaRaw As String
            Dim esito As Integer
            Dim dataDecorrenza As String
            Dim dataRatea As String
            Dim decorrenzaRaw As String
            Dim rateaRaw As String
            ' Reused as the numeric suffix of the per-row field names in every loop below; in the
            ' grid loops, value N maps to grid row N - 1.
            Dim PuntatoreRecord As Integer
            Dim Importo As Decimal = 0
            Dim tipoOperazione As String = ""
            Dim datiRiga As String
            ' Starts empty because the installment loop falls back to it, and it is only assigned
            ' inside the table blocks.
            Dim dataRegRaw As String = ""
            Dim dataDocRaw As String = ""

            'prepara ambiente
            ResetInvoiceForm()

            Dim codiceTrovato As String
            Dim codiceConto As String
            Dim descrizioneTrovata As String
            Dim descrizioneExtra As String
            ' Copies the keys before any table is touched, so ItemCodes holds them even when a
            ' later seek fails and the form closes.
            Dim chiave0 As String = Key(0)
            Dim chiave1 As String = Key(1)
            Dim chiave2 As String = Key(2)
            ItemCodes(0) = chiave0
            ItemCodes(1) = chiave1
            ItemCodes(2) = chiave2
            ' The Space values are replaced at once by LastRunStamp, which is what the date fields
            ' keep if the first pass never runs.
            _registrationDate = Space(10)
            _documentDate = Space(10)
            descrizioneExtra = Space(15)
            descrizioneTrovata = Space(15)
            codiceTrovato = Space(7)
            Dim descrizioneOp As String = ""
            _registrationDate = SessionState.AppState.LastRunStamp
            _documentDate = SessionState.AppState.LastRunStamp
            ' Stays empty unless the first pass reads a key, and an empty key leaves chkRatei
            ' unchecked further down.
            _currentKey = ""
            Dim posizione As Integer = 0

            Dim tipoOp0 As String
            Dim tipoOp1 As String
            Dim tipoOp2 As String
            Dim tipoOperazione1 As String
            Dim tipoOperazione2 As String
            Dim dataDocRaw2 As String
            Dim valoreOp As String
            Dim meseIva As String
            Dim flagDifferita As String
            Dim annoIva As String
            Dim dataSpedRaw As String
            Dim codice As String
            Dim codiceSped As String
            Dim rigaGriglia As Short
            Dim flag As String
            Dim nettoRaw As String
            Dim valoreColonna5 As String
            Dim messaggio As Dialogs.MessageDialog
            Dim w As Integer

            ' When this table cannot be opened, the whole load is skipped: the form keeps only the
            ' reset state and the stored keys, yet ToggleDeskFields at the end still runs.
            If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                ' The first pass runs only when this second table also opens; if it does not,
                ' ProgressiveNumber and the row-data fields keep their reset values going into
                ' ApplyMode.
                If Data.BatchRunner.OpenReportQuantityColumnTable("", True) Then
                    ' A return of 0 is treated as a missing key; every area is closed before the
                    ' message so nothing stays open once the form closes.
                    If sx_Seek(chiave0) = 0 Then
                        sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & Formatting.AmountFormatter.NormalizeTextSafe(chiave0), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        HasFailed = True
                        IsClosing = True
                        _isClosing = True
                        Me.Close()
                        Exit Sub
                    End If

                    tipoOp0 = sx_GetString(StringTable.GetString2(134900))
                    dataDocRaw = sx_GetString(StringTable.GetString2(134866))
                    dataRegRaw = sx_GetString(StringTable.GetString2(134882))
                    tipoOperazione = sx_GetString(StringTable.GetString2(134916))
                    ' Row index read as an integer; ProgressiveNumber below is this index offset
                    ' by the header height.
                    _currentRowIndex = sx_GetInteger(StringTable.GetString2(490636))
                    descrizioneOp = sx_GetString(StringTable.GetString2(132866))
                    AttachmentName = sx_GetString(StringTable.GetString2(97532)).Trim
                    _currentKey = sx_GetString(StringTable.GetString2(320102)).Trim
                    datiRiga = sx_GetString(StringTable.GetString2(489920))
                    ' The stored date is split into its first two, next two and last four
                    ' characters, joined with the separator string, e.g. "12345678" becomes "12",
                    ' "34", "5678" around two separators.
                    _documentDate = Mid(dataDocRaw, 1, 2) & StringTable.GetString2(666) & Mid(dataDocRaw, 3, 2) & StringTable.GetString2(666) & Mid(dataDocRaw, 5, 4)
                    _registrationDate = Mid(dataRegRaw, 1, 2) & StringTable.GetString2(666) & Mid(dataRegRaw, 3, 2) & StringTable.GetString2(666) & Mid(dataRegRaw, 5, 4)
                    ' Example: a row index of 5 with a header height of 12 gives 17, which later
                    ' selects the first DocumentType case.
                    ProgressiveNumber = _currentRowIndex + SessionState.AppState.HeaderRowHeight
                    tipoOperazione = Mid(tipoOperazione, 1, 1)
                    ' Row data is fixed-width: characters 1 to 7 hold a code, 8 to 16 an encoded
                    ' amount and 17 a one-character flag; the same layout is read again for
                    ' customs and shipping.
                    _postalCode = Mid(datiRiga, 1, 7)
                    _currency = Mid(datiRiga, 17, 1)
                    Importo = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 8, 9)))
                    PuntatoreRecord = 0
                    ' The pointer runs from 0 to 9, so ten fields are read, but only pointers 1 to
                    ' 9 are written, to grid rows 0 to 8; the value read at pointer 0 never
                    ' reaches the grid.
                    Do
                        valoreOp = sx_GetString(StringTable.GetString2(134940) & Trim(Str(PuntatoreRecord)))
                        datiRiga = sx_GetString(StringTable.GetString2(113250) & PuntatoreRecord.ToString.Trim)
                        ' Column 5 is filled only here, in the first pass; the second pass leaves
                        ' it alone for rows with a code but overwrites it on blank rows, so this
                        ' loop must run first.
                        If PuntatoreRecord > 0 Then FlexFA.TextMatrix(PuntatoreRecord - 1, 5) = valoreOp
                        PuntatoreRecord = PuntatoreRecord + 1
                    Loop While PuntatoreRecord <= 9

                    ' Reselects the area before the next seek so that it runs against the same
                    ' table after the field reads.
                    sx_Select(Data.BatchRunner.LastIndexThird)
                    If sx_Seek(chiave1) = 0 Then
                        sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & Formatting.AmountFormatter.NormalizeTextSafe(chiave1), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        HasFailed = True
                        IsClosing = True
                        _isClosing = True
                        Me.Close()
                        Exit Sub
                    End If
                    ' The same value is written again in the second pass, after the key is found
                    ' there too.
                    mskProgress_1.Text = Formatting.AmountFormatter.NormalizeTextSafe(chiave1)
                    tipoOp1 = sx_GetString(StringTable.GetString2(134900))
                    dataDocRaw = sx_GetString(StringTable.GetString2(134866))
                    dataRegRaw = sx_GetString(StringTable.GetString2(134882))
                    tipoOperazione1 = sx_GetString(StringTable.GetString2(134916))
                    tipoOperazione1 = Mid(tipoOperazione1, 1, 1)
                    datiRiga = sx_GetString(StringTable.GetString2(489920))
                    ' Same fixed-width positions as the invoice record: the code goes to _country
                    ' and the flag character to _bankName.
                    _country = Mid(datiRiga, 1, 7)
                    _bankName = Mid(datiRiga, 17, 1)
                    PuntatoreRecord = 0
                    Do
                        valoreOp = sx_GetString(StringTable.GetString2(134940) & Trim(Str(PuntatoreRecord)))
                        datiRiga = sx_GetString(StringTable.GetString2(113250) & PuntatoreRecord.ToString.Trim)
                        If PuntatoreRecord > 0 Then FlexFA_DOGANA.TextMatrix(PuntatoreRecord - 1, 5) = valoreOp
                        PuntatoreRecord = PuntatoreRecord + 1
                    Loop While PuntatoreRecord <= 9

                    sx_Select(Data.BatchRunner.LastIndexThird)
                    If sx_Seek(chiave2) = 0 Then
                        sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & Formatting.AmountFormatter.NormalizeTextSafe(chiave2), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        HasFailed = True
                        IsClosing = True
                        _isClosing = True
                        Me.Close()
                        Exit Sub
                    End If
                    mskProgress_2.Text = Formatting.AmountFormatter.NormalizeTextSafe(chiave2)
                    tipoOp2 = sx_GetString(StringTable.GetString2(134900))
                    dataDocRaw2 = sx_GetString(StringTable.GetString2(134866))
                    dataRegRaw = sx_GetString(StringTable.GetString2(134882))
                    tipoOperazione2 = sx_GetString(StringTable.GetString2(134916))
                    tipoOperazione2 = Mid(tipoOperazione2, 1, 1)
                    datiRiga = sx_GetString(StringTable.GetString2(489920))
                    ' Same positions again for the shipping record, feeding _taxCode and
                    ' _docTypeFlagC.
                    _taxCode = Mid(datiRiga, 1, 7)
                    _docTypeFlagC = Mid(datiRiga, 17, 1)
                    PuntatoreRecord = 0
                    Do
                        valoreOp = sx_GetString(StringTable.GetString2(134940) & Trim(Str(PuntatoreRecord)))
                        datiRiga = sx_GetString(StringTable.GetString2(113250) & PuntatoreRecord.ToString.Trim)
                        If PuntatoreRecord > 0 Then FlexFA_SPEDIZ.TextMatrix(PuntatoreRecord - 1, 5) = valoreOp
                        PuntatoreRecord = PuntatoreRecord + 1
                    Loop While PuntatoreRecord <= 9
                    sx_Select(Data.BatchRunner.LastIndexThird)
                    ' Closes the area used by the first pass before ApplyMode runs.
                    sx_Close()
                End If

                ' esito is reset first so that only ApplyMode can set it; a result of 3 closes the
                ' form with IsClosing alone, leaving HasFailed and _isClosing untouched.
                esito = 0
                ModeRouting.ModeRouter.ApplyMode(ProgressiveNumber, esito, StringTable.GetString2(480))
                If esito = 3 Then
                    sx_CloseAll()
                    IsClosing = True
                    Me.Close()
                    Exit Sub
                End If

                ' The second pass selects the Setting144 area and sets the index order from the
                ' tag before every seek, because each grid loop and lookup runs in between.
                sx_Select(Data.BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                If sx_Seek(chiave0) = 0 Then
                    sx_CloseAll()
                    messaggio = New Dialogs.MessageDialog()
                    messaggio.lblTesto.Text = StringTable.GetString2(498508) & Formatting.AmountFormatter.NormalizeTextSafe(chiave0)
                    messaggio.ShowDialog()
                    HasFailed = True
                    IsClosing = True
                    _isClosing = True
                    Me.Close()
                    Exit Sub
                End If
                txtAnnoFatRif.Text = sx_GetString(StringTable.GetString2(135108))
                ' The counter value is shown as the invoice's protocol label.
                CounterPlusOne = Formatting.AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
                VatProtocolLabel0.Text = CounterPlusOne
                ' ProgressiveNumber minus the header height gives back the row index from the
                ' first pass (17 - 12 = 5 in the example above); Str puts a leading space before a
                ' positive number, unlike the CStr used for the other two labels.
                VatRegisterLabel0.Text = Str(ProgressiveNumber - SessionState.AppState.HeaderRowHeight)
                mskProgress_0.Text = Formatting.AmountFormatter.NormalizeTextSafe(chiave0)
                CurrentNumber = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(StringTable.GetString2(134854)))
                mskNumFT.Text = Trim(sx_GetString(StringTable.GetString2(135022)))
                dataDocRaw = sx_GetString(StringTable.GetString2(134866))
                dataRegRaw = sx_GetString(StringTable.GetString2(134882))
                ' Reads the same field as dataRegRaw, so the VAT date is the registration date in
                ' the same two-two-four layout.
                dataIvaRaw = sx_GetString(StringTable.GetString2(134882))
                mskDeskOp.Text = sx_GetString(StringTable.GetString2(132866))
                meseIva = sx_GetString(StringTable.GetString2(135036))
                flagDifferita = sx_GetString(StringTable.GetString2(135128))
                ' The same table string is compared against ContoCode further down to decide
                ' whether frameElenchi is shown.
                If flagDifferita = StringTable.GetString2(64) Then
                    chkIVADifferita.Checked = True
                Else
                    chkIVADifferita.Checked = False
                End If
                dataIva = Mid(dataIvaRaw, 1, 2) & StringTable.GetString2(666) & Mid(dataIvaRaw, 3, 2) & StringTable.GetString2(666) & Mid(dataIvaRaw, 5, 4)
                annoIva = ""
                ' A month above 12 rolls into the next year, e.g. month "14" with year part "2023"
                ' gives month 2, formatted with the table format string, and year "2024"; Val of
                ' an empty month is 0, so it takes the Else branch.
                If Val(meseIva) > 12 Then
                    ' Position 7 is where the year starts only if the separator is a single
                    ' character (2 + 1 + 2 + 1 = 6 characters before it).
                    annoIva = Trim(Str(Val(Mid(dataIva, 7, 4)) + 1))
                    meseIva = (Val(meseIva) - 12).ToString(StringTable.GetString2(498))
                Else
                    annoIva = Trim(Mid(dataIva, 7, 4))
                End If
                mskDataDoc.Text = _documentDate
                mskDataReg.Text = _registrationDate
                txtDataIVA.Text = dataIva
                ' The account line uses the fixed-width layout: code in 1 to 7, encoded total in 8
                ' to 16, and the account type flag in 17, with 30 as the fallback when 17 is
                ' blank.
                datiRiga = sx_GetString(StringTable.GetString2(318612))
                codiceConto = Mid(datiRiga, 1, 7)
                txtCodConto.Text = codiceConto
                ContoCode = Mid(datiRiga, 17, 1)
                If Trim(ContoCode) = "" Then ContoCode = Mid(datiRiga, 30, 1)
                txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 8, 9))), 2)
                ' Fills grid rows 0 to 8 from fields 1 to 9 of the invoice record.
                PuntatoreRecord = 1
                Do
                    rigaGriglia = CShort(PuntatoreRecord - 1)
                    ' Reselecting at the top of each row keeps the reads on Setting144 even though
                    ' LoadRecordBatch runs between rows.
                    sx_Select(Data.BatchRunner.Setting144)
                    datiRiga = sx_GetString(StringTable.GetString2(113250) & Trim(Str(PuntatoreRecord)))
                    codiceRiga = Mid(datiRiga, 1, 7)
                    With FlexFA
                        ' A row whose code is blank fills columns 0 to 5 with the placeholder
                        ' string, and column 6 follows the auto-save setting rather than the
                        ' stored flag.
                        If codiceRiga.Trim <> "" Then
                            .TextMatrix(rigaGriglia, 0) = Mid(datiRiga, 1, 7)
                            importoDecodificato = Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 8, 9))
                            .TextMatrix(rigaGriglia, 2) = Formatting.AmountFormatter.FormatDecimal(Val(importoDecodificato), 2)
                            valoreRiga = sx_GetString(StringTable.GetString2(135162) & Trim(Str(PuntatoreRecord))).Trim
                            ' A nonzero value means the net amount in characters 20 to 28 is
                            ' encoded and gets decoded and formatted to two decimals; otherwise
                            ' those nine characters are copied to column 4 unchanged.
                            If Val(valoreRiga) <> 0 Then
                                nettoDecodificato = Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 20, 9))
                                .TextMatrix(rigaGriglia, 3) = valoreRiga
                                .TextMatrix(rigaGriglia, 4) = Formatting.AmountFormatter.FormatDecimal(Val(nettoDecodificato), 2)
                            Else
                                nettoRaw = Mid(datiRiga, 20, 9)
                                .TextMatrix(rigaGriglia, 3) = valoreRiga
                                .TextMatrix(rigaGriglia, 4) = nettoRaw
                            End If
                            ' Character 29 is a one-character flag that picks one of two display
                            ' strings for column 6.
                            flag = Mid(datiRiga, 29, 1)
                            If flag = StringTable.GetString2(106) Then
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(1580)
                            End If
                            valoreColonna5 = .TextMatrix(rigaGriglia, 5)
                            esito = 0
                            ' Seeded with the code, so column 1 shows the code if the lookup does
                            ' not replace it; the FindRecord loops further down overwrite column 1
                            ' again for rows with a code.
                            descrizioneRiga = codiceRiga
                            CodeUtils.RecordLookup.LoadRecordBatch(codiceRiga, descrizioneRiga, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), esito, "", True)
                            .TextMatrix(rigaGriglia, 1) = descrizioneRiga
                        Else
                            .TextMatrix(rigaGriglia, 0) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 1) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 2) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 3) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 4) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 5) = StringTable.GetString2(480)
                            If SessionState.AppState.IsAutoSave Then
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(1580)
                            End If
                        End If
                    End With
                    PuntatoreRecord = PuntatoreRecord + 1
                Loop While PuntatoreRecord <= 9
                ' Only an account whose type flag matches this string shows the list frame and
                ' gets the document type label.
                If ContoCode = StringTable.GetString2(64) Then
                    frameElenchi.Visible = True
                    lblTipoDoc.Text = StringTable.GetString2(106494)
                Else
                    frameElenchi.Visible = False
                End If

                esito = 0
                sx_Select(Data.BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                ' Customs record, read with the same area and order as the invoice.
                If sx_Seek(chiave1) = 0 Then
                    sx_CloseAll()
                    messaggio = New Dialogs.MessageDialog()
                    messaggio.lblTesto.Text = StringTable.GetString2(498508) & Formatting.AmountFormatter.NormalizeTextSafe(chiave1)
                    messaggio.ShowDialog()
                    HasFailed = True
                    IsClosing = True
                    _isClosing = True
                    Me.Close()
                    Exit Sub
                End If
                ' Protocol counter and register number for the customs record, computed the same
                ' way as the invoice's.
                CounterPlusTwo = Formatting.AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
                VatProtocolLabel1.Text = CounterPlusTwo
                VatRegisterLabel1.Text = CStr(ProgressiveNumber - SessionState.AppState.HeaderRowHeight)
                mskProgress_1.Text = Formatting.AmountFormatter.NormalizeTextSafe(chiave1)
                txtDeskFT_Dogana.Text = sx_GetString(StringTable.GetString2(132866)).TrimEnd
                txtNumBolla.Text = sx_GetString(StringTable.GetString2(135022)).TrimEnd
                datiRiga = sx_GetString(StringTable.GetString2(318612))
                txtCodDogana.Text = Mid(datiRiga, 1, 7)
                txtTotDogana.Text = Formatting.AmountFormatter.FormatDecimal(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 8, 9))), 2)
                ' Same row layout and column rules as the invoice grid, written into the customs
                ' grid.
                PuntatoreRecord = 1
                Do
                    rigaGriglia = CShort(PuntatoreRecord - 1)
                    sx_Select(Data.BatchRunner.Setting144)
                    datiRiga = sx_GetString(StringTable.GetString2(113250) & Trim(Str(PuntatoreRecord)))
                    codiceRiga = Mid(datiRiga, 1, 7)
                    With FlexFA_DOGANA
                        If codiceRiga.Trim <> "" Then
                            .TextMatrix(rigaGriglia, 0) = Mid(datiRiga, 1, 7)
                            importoDecodificato = Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 8, 9))
                            .TextMatrix(rigaGriglia, 2) = Formatting.AmountFormatter.FormatDecimal(Val(importoDecodificato), 2)
                            valoreRiga = sx_GetString(StringTable.GetString2(135162) & Trim(Str(PuntatoreRecord))).Trim
                            If Val(valoreRiga) <> 0 Then
                                nettoDecodificato = Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 20, 9))
                                .TextMatrix(rigaGriglia, 3) = valoreRiga
                                .TextMatrix(rigaGriglia, 4) = Formatting.AmountFormatter.FormatDecimal(Val(nettoDecodificato), 2)
                            Else
                                nettoRaw = Mid(datiRiga, 20, 9)
                                .TextMatrix(rigaGriglia, 3) = valoreRiga
                                .TextMatrix(rigaGriglia, 4) = nettoRaw
                            End If
                            flag = Mid(datiRiga, 29, 1)
                            If flag = StringTable.GetString2(106) Then
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(1580)
                            End If
                            esito = 0
                            descrizioneRiga = codiceRiga
                            CodeUtils.RecordLookup.LoadRecordBatch(codiceRiga, descrizioneRiga, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), esito, "", True)
                            .TextMatrix(rigaGriglia, 1) = descrizioneRiga
                        Else
                            .TextMatrix(rigaGriglia, 0) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 1) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 2) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 3) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 4) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 5) = StringTable.GetString2(480)
                            If SessionState.AppState.IsAutoSave Then
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(1580)
                            End If
                        End If
                    End With
                    PuntatoreRecord = PuntatoreRecord + 1
                Loop While PuntatoreRecord <= 9

                esito = 0
                ' Shipping record, read with the same area and order again.
                sx_Select(Data.BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                If sx_Seek(chiave2) = 0 Then
                    sx_CloseAll()
                    messaggio = New Dialogs.MessageDialog()
                    messaggio.lblTesto.Text = StringTable.GetString2(498508) & Formatting.AmountFormatter.NormalizeTextSafe(chiave2)
                    messaggio.ShowDialog()
                    HasFailed = True
                    IsClosing = True
                    _isClosing = True
                    Me.Close()
                    Exit Sub
                End If
                CounterPlusThree = Formatting.AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
                ProtocolVatLabel2.Text = CounterPlusThree
                RegistrationVatLabel2.Text = CStr(ProgressiveNumber - SessionState.AppState.HeaderRowHeight)
                mskProgress_2.Text = Formatting.AmountFormatter.NormalizeTextSafe(chiave2)
                txtDescrizioneSpedizione.Text = sx_GetString(StringTable.GetString2(132866)).TrimEnd
                txtNumDocSped.Text = sx_GetString(StringTable.GetString2(135022)).TrimEnd
                ' The shipping document date is kept in _website in the two-two-four separated
                ' form, and shown in txtDataDocSped at the end.
                dataSpedRaw = sx_GetString(StringTable.GetString2(134866))
                _website = Mid(dataSpedRaw, 1, 2) & StringTable.GetString2(666) & Mid(dataSpedRaw, 3, 2) & StringTable.GetString2(666) & Mid(dataSpedRaw, 5, 4)
                datiRiga = sx_GetString(StringTable.GetString2(318612))
                txtCodSpedizioniere.Text = Mid(datiRiga, 1, 7)
                txtTotaleSpedizione.Text = Formatting.AmountFormatter.FormatDecimal(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 8, 9))), 2)
                ' Same row layout and column rules, written into the shipping grid.
                PuntatoreRecord = 1
                Do
                    rigaGriglia = CShort(PuntatoreRecord - 1)
                    sx_Select(Data.BatchRunner.Setting144)
                    datiRiga = sx_GetString(StringTable.GetString2(113250) & Trim(Str(PuntatoreRecord)))
                    codiceRiga = Mid(datiRiga, 1, 7)
                    With FlexFA_SPEDIZ
                        If codiceRiga.Trim <> "" Then
                            .TextMatrix(rigaGriglia, 0) = Mid(datiRiga, 1, 7)
                            importoDecodificato = Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 8, 9))
                            .TextMatrix(rigaGriglia, 2) = Formatting.AmountFormatter.FormatDecimal(Val(importoDecodificato), 2)
                            valoreRiga = sx_GetString(StringTable.GetString2(135162) & Trim(Str(PuntatoreRecord))).Trim
                            If Val(valoreRiga) <> 0 Then
                                nettoDecodificato = Formatting.AmountFormatter.DecodeAmountText(Mid(datiRiga, 20, 9))
                                .TextMatrix(rigaGriglia, 3) = valoreRiga
                                .TextMatrix(rigaGriglia, 4) = Formatting.AmountFormatter.FormatDecimal(Val(nettoDecodificato), 2)
                            Else
                                nettoRaw = Mid(datiRiga, 20, 9)
                                .TextMatrix(rigaGriglia, 3) = valoreRiga
                                .TextMatrix(rigaGriglia, 4) = nettoRaw
                            End If
                            flag = Mid(datiRiga, 29, 1)
                            If flag = StringTable.GetString2(106) Then
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(1580)
                            End If
                            esito = 0
                            descrizioneRiga = codiceRiga
                            CodeUtils.RecordLookup.LoadRecordBatch(codiceRiga, descrizioneRiga, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), esito, "", True)
                            .TextMatrix(rigaGriglia, 1) = descrizioneRiga
                        Else
                            .TextMatrix(rigaGriglia, 0) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 1) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 2) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 3) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 4) = StringTable.GetString2(480)
                            .TextMatrix(rigaGriglia, 5) = StringTable.GetString2(480)
                            If SessionState.AppState.IsAutoSave Then
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(rigaGriglia, 6) = StringTable.GetString2(1580)
                            End If
                        End If
                    End With
                    PuntatoreRecord = PuntatoreRecord + 1
                Loop While PuntatoreRecord <= 9

                ' Setting144 is closed before the code lookups below, so they run after all three
                ' records have been read.
                sx_Select(Data.BatchRunner.Setting144)
                sx_Close()
                ' The code variable is written back to the text box after the call, so the box
                ' shows the code as the lookup left it.
                CodeUtils.RecordLookup.FindRecord(codiceConto, codiceTrovato, descrizioneTrovata, True)
                txtCodConto.Text = codiceConto
                txtDeskConto.Text = descrizioneTrovata
                ' The account's two identifiers are read only if this table opens and the account
                ' code is found; a miss empties both, and the table is closed either way.
                If Data.BatchRunner.RunOrderedPageBatch("", True) Then
                    If sx_Seek(codiceConto) <> 0 Then
                        codiceFiscale = sx_GetString(StringTable.GetString2(31592))
                        partitaIva = sx_GetString(StringTable.GetString2(31600))
                    Else
                        partitaIva = ""
                        codiceFiscale = ""
                    End If
                    sx_Close()
                End If
                ' The label joins two table strings with the two identifiers, and shows blanks
                ' when they could not be read.
                lblPartitaIVA.Text = StringTable.GetString2(485872) & partitaIva & StringTable.GetString2(498572) & codiceFiscale
                codice = txtCodDogana.Text
                CodeUtils.RecordLookup.FindRecord(codice, codiceTrovato, descrizioneTrovata, True)
                txtCodDogana.Text = codice
                txtDeskDogana.Text = descrizioneTrovata
                codiceSped = txtCodSpedizioniere.Text
                CodeUtils.RecordLookup.FindRecord(codiceSped, codiceTrovato, descrizioneTrovata, True)
                txtCodSpedizioniere.Text = codiceSped
                txtDeskSpedizioniere.Text = descrizioneTrovata

                ' Every grid row with a code gets its description again from FindRecord, replacing
                ' what LoadRecordBatch put in column 1; blank-coded rows are skipped.
                With FlexFA
                    For w = 0 To .RowCount - 1
                        codice = .TextMatrix(w, 0).Trim
                        If codice <> "" Then
                            CodeUtils.RecordLookup.FindRecord(codice, codiceTrovato, descrizioneTrovata, True)
                            .TextMatrix(w, 1) = descrizioneTrovata
                        End If
                    Next
                End With

                With FlexFA_DOGANA
                    For w = 0 To .RowCount - 1
                        codice = .TextMatrix(w, 0).Trim
                        If codice <> "" Then
                            CodeUtils.RecordLookup.FindRecord(codice, codiceTrovato, descrizioneTrovata, True)
                            .TextMatrix(w, 1) = descrizioneTrovata
                        End If
                    Next
                End With

                With FlexFA_SPEDIZ
                    For w = 0 To .RowCount - 1
                        codice = .TextMatrix(w, 0).Trim
                        If codice <> "" Then
                            CodeUtils.RecordLookup.FindRecord(codice, codiceTrovato, descrizioneTrovata, True)
                            .TextMatrix(w, 1) = descrizioneTrovata
                        End If
                    Next
                End With

                ' The three VAT codes taken from the first pass's row data are resolved here; the
                ' text boxes show the code returned by the lookup, not the stored one.
                CodeUtils.RecordLookup.FindRecord(_postalCode, codiceTrovato, descrizioneTrovata, True)
                Me.txtCodIVAACQ.Text = codiceTrovato
                Me.txtDeskIVAACQ.Text = descrizioneTrovata
                CodeUtils.RecordLookup.FindRecord(_country, codiceTrovato, descrizioneTrovata, True)
                Me.txtCodIVAACQ2.Text = codiceTrovato
                Me.txtDeskIVAACQ2.Text = descrizioneTrovata
                CodeUtils.RecordLookup.FindRecord(_taxCode, codiceTrovato, descrizioneTrovata, True)
                Me.txtCodIVAACQ3.Text = codiceTrovato
                Me.txtDeskIVAACQ3.Text = descrizioneTrovata

                ' Closes the area opened by OpenReportTertiaryTable before the form is activated.
                sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                sx_Close()
                ' The default matches case 17, so a ProgressiveNumber outside 17 to 20 keeps it;
                ' each value from 18 to 20 selects its own string.
                DocumentType = StringTable.GetString2(277492)
                Select Case ProgressiveNumber
                    Case 17
                        DocumentType = StringTable.GetString2(277492)
                    Case 18
                        DocumentType = StringTable.GetString2(277586)
                    Case 19
                        DocumentType = StringTable.GetString2(277680)
                    Case 20
                        DocumentType = StringTable.GetString2(277774)
                End Select

                'attivazione maschera
                mskDataReg.Text = _registrationDate
                mskDataDoc.Text = _documentDate
                txtDataDocSped.Text = _website
                ' Both attachment buttons appear only when the first pass read an attachment name
                ' that is not blank.
                _attachmentPath = ""
                If Trim(AttachmentName) = "" Then
                    cmdEraseAllegato.Visible = False
                    cmdShowAllegato.Visible = False
                Else
                    cmdEraseAllegato.Visible = True
                    cmdShowAllegato.Visible = True
                End If
                ' Installments load only when the first pass read a key; chkRatei is checked
                ' whenever the extra table opens, even if the key is then missing and only the
                ' message is shown.
                If _currentKey <> "" Then
                    If Data.BatchRunner.OpenReportExtraColumnXTable("", True) Then
                        If sx_Seek(_currentKey) <> 0 Then
                            PuntatoreRecord = 1
                            Do
                                ' Installment rows 1 to 9 go to FlexRatei rows 0 to 8; a blank
                                ' accrual date falls back to the registration date read in the
                                ' second pass, and a blank start date falls back to
                                ' AppState.CurrencySymbol.
                                rateaRaw = sx_GetString(StringTable.GetString2(322452) & Trim(Str(PuntatoreRecord)))
                                decorrenzaRaw = sx_GetString(StringTable.GetString2(322466) & Trim(Str(PuntatoreRecord)))
                                If Trim(rateaRaw) <> "" Then
                                    dataRatea = Mid(rateaRaw, 1, 2) & StringTable.GetString2(666) & Mid(rateaRaw, 3, 2) & StringTable.GetString2(666) & Mid(rateaRaw, 5, 4)
                                Else
                                    dataRatea = Mid(dataRegRaw, 1, 2) & StringTable.GetString2(666) & Mid(dataRegRaw, 3, 2) & StringTable.GetString2(666) & Mid(dataRegRaw, 5, 4)
                                End If
                                If Trim(decorrenzaRaw) <> "" Then
                                    dataDecorrenza = Mid(decorrenzaRaw, 1, 2) & StringTable.GetString2(666) & Mid(decorrenzaRaw, 3, 2) & StringTable.GetString2(666) & Mid(decorrenzaRaw, 5, 4)
                                Else
                                    dataDecorrenza = SessionState.AppState.CurrencySymbol
                                End If
                                FlexRatei.TextMatrix(PuntatoreRecord - 1, 3) = dataRatea
                                FlexRatei.TextMatrix(PuntatoreRecord - 1, 4) = dataDecorrenza
                                PuntatoreRecord = PuntatoreRecord + 1
                            Loop While PuntatoreRecord <= 9
                        Else
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(490718), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If
                        sx_Close()
                        ' If the extra table cannot be opened, chkRatei keeps whatever value
                        ' ResetInvoiceForm gave it.
                        chkRatei.Checked = True
                    End If
                Else
                    chkRatei.Checked = False
                End If
                ' Runs whenever the tables were opened and no key was missing, whether or not
                ' installments were found.
                RefreshInstallments()
            End If
            ToggleDeskFields(True)
        End Sub

    End Class
End Namespace
