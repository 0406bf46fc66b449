' Loads one stored invoice into the form by opening a table chosen by ActionKind, seeking the
' number typed in InvoiceNumberTextBox, and copying header fields, four installment slots, totals
' and line items into the controls and the flexFatture grid. Consecutive records whose code field
' equals DocumentType2 are read as continuation records, each filling sixteen grid rows that start
' fifteen rows further down than the previous one. Once the main table is closed, other tables are
' opened one after another to resolve the payment description, article group codes and an agent
' label. Installment percentages and two more grids are filled last. _suppressWarnings is forced
' on during the load and put back to its entry value on both the not-found and the found path.
Imports Apollo
Imports AmountTools
Imports Data
Imports Formatting
Imports Lookup
Imports Resources2
Imports SessionState

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Expects DocumentType2 to hold the code of the record to load, because only records whose
    ''' code field matches it are copied; on a failed seek it is cleared to an empty string.
    ''' </summary>
    Private Sub LoadInvoiceData2()
        Dim y As Integer
        Dim netTotal As Decimal

        ' Cleared first so a previous invoice's setting does not carry over; nothing below sets it
        ' again.
        chkNoScadAliq.Checked = False

        ' The caller's value is saved so it can be restored on both exit paths, while code that
        ' reads the flag during the load sees it set.
        Dim wasSuppressed As Boolean = _suppressWarnings
        _suppressWarnings = True

        Dim extraDescription As String
        extraDescription = ""

        ' Picks the table to read. For any ActionKind outside 1–4 nothing is opened here, so the
        ' seek below runs on whatever work area is already current.
        Select Case ActionKind
            Case 1 : BatchRunner.RunOrderFive("", True)
            Case 2 : BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3 : BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4 : BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select

        Dim filterText As String
        ' Compares characters 7–10 of the two AppState strings, for example "2024" in a text laid
        ' out like "15/03/2024". When they match, a filter is applied before the seek.
        If Mid(AppState.CurrencySymbol, 7, 4) = Mid(AppState.CurrencyCode, 7, 4) Then
            Dim clientNote As String = StringTable.GetString2(54502) & AppState.ClientNote
            Dim noteDate As String = StringTable.GetString2(1978) & Mid(clientNote, 1, 2) & StringTable.GetString2(684) & Mid(clientNote, 4, 2) & StringTable.GetString2(684) & Mid(clientNote, 7, 4) & StringTable.GetString2(1978)
            filterText = StringTable.GetString2(54522) & noteDate & StringTable.GetString2(54702)
            Dim yearText As String = Mid(AppState.CurrencyCode, 7, 4)
            filterText = StringTable.GetString2(55278) & yearText & StringTable.GetString2(1978)
            ApolloAPI.sx_SetFilter(filterText)
            Dim recordCount As Object = ApolloAPI.sx_QueryRecCount()
        End If
        ' sx_Seek returns 0 when no record has this key. The table is then closed and
        ' DocumentType2 cleared before the method ends.
        If ApolloAPI.sx_Seek(InvoiceNumberTextBox.Text) = 0 Then
            ApolloAPI.sx_Close()
            DocumentType2 = ""
            ' The error message includes the typed number and ActionKind. It is shown only when
            ' the caller had not already suppressed warnings, and focus then returns to the number
            ' box for another try.
            If wasSuppressed = False Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(97816) & InvoiceNumberTextBox.Text & StringTable.GetString2(97910) & ActionKind.ToString, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                InvoiceNumberTextBox.Focus()
            End If
            _suppressWarnings = wasSuppressed
        Else
            ' Holds the first grid row used by the current record. It grows by 15 for each further
            ' matching record.
            Dim rowOffset As Integer = 0
            ' Runs until a record's code differs from DocumentType2, the row cap is reached, or
            ' the table reaches end of file.
            Do While True
                Dim masterCode As String
                masterCode = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                ' The cap bounds how far down the grid records can be written: rowOffset takes the
                ' values 0, 15, …, 1455, so at most 98 matching records are read (15 × 98 = 1470
                ' reaches the cap). Header fields are overwritten by each matching record, so the
                ' last one read supplies them.
                If masterCode = DocumentType2 And rowOffset < 1465 Then
                    txtChange_Val.Text = Str(ApolloAPI.sx_GetDouble(StringTable.GetString2(56436)))
                    ' A stored value of zero is replaced by a fixed string from the table, so the
                    ' box is never left showing 0.
                    If Val(txtChange_Val.Text) = 0 Then txtChange_Val.Text = StringTable.GetString2(16796)
                    txtCliente.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                    extraDescription = ApolloAPI.sx_GetString(StringTable.GetString2(97938)).Trim
                    mskDeskConto.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                    mskDeskContoExtra.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim
                    _txtIndirizzo_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim
                    _txtIndirizzo_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim
                    _txtIndirizzo_2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim
                    TemporaryNote = ApolloAPI.sx_GetString(StringTable.GetString2(97532)).Trim

                    Dim seasonDescription As String
                    seasonDescription = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(73486))).Trim

                    CeeCode.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94630)).Trim
                    txtDestina0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim
                    txtDestina1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim
                    txtIndirizzoDesti0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91218)).Trim
                    txtIndirizzoDesti1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91240)).Trim
                    txtIndirizzoDesti2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91262)).Trim
                    cmbPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90406)).Trim

                    txtCodPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90428)).Trim
                    cmbVettore.Text = ApolloAPI.sx_GetString(StringTable.GetString2(85936)).Trim
                    txtDataSped.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94650)).Trim

                    Dim rateIndex As Integer, dueDateKey As String, amountKey As String, dueDate As String, installmentAmount As Decimal
                    For rateIndex = 0 To 3
                        ' Field names for the four installment slots are built by appending 1–4 to
                        ' two base names, so slot index 2 reads the fields ending in "3".
                        dueDateKey = StringTable.GetString2(91072) & (rateIndex + 1).ToString
                        amountKey = StringTable.GetString2(91760) & (rateIndex + 1).ToString

                        dueDate = ApolloAPI.sx_GetString(dueDateKey).Trim
                        installmentAmount = ApolloAPI.sx_GetDouble(amountKey)
                        ' An empty due date marks the slot as unused: its checkbox is cleared, the
                        ' date shows the current date text, and the amount shows a fixed default
                        ' string.
                        If dueDate = "" Then
                            If rateIndex = 0 Then
                                chkScade0.Checked = False
                                txtScade0.Text = AppState.CurrentDateTimeText
                                txtRataScad0.Text = StringTable.GetString2(31134)
                            End If
                            If rateIndex = 1 Then
                                chkScade1.Checked = False
                                txtScade1.Text = AppState.CurrentDateTimeText
                                txtRataScad1.Text = StringTable.GetString2(31134)
                            End If
                            If rateIndex = 2 Then
                                chkScade2.Checked = False
                                txtScade2.Text = AppState.CurrentDateTimeText
                                txtRataScad2.Text = StringTable.GetString2(31134)
                            End If
                            If rateIndex = 3 Then
                                chkScade3.Checked = False
                                txtScade3.Text = AppState.CurrentDateTimeText
                                txtRataScad3.Text = StringTable.GetString2(31134)
                            End If
                        Else
                            ' A used slot is checked and shows its stored date and its amount
                            ' formatted to two decimals.
                            If rateIndex = 0 Then
                                chkScade0.Checked = True
                                txtScade0.Text = dueDate
                                txtRataScad0.Text = AmountFormatter.FormatDecimal(installmentAmount, 2)
                            End If
                            If rateIndex = 1 Then
                                chkScade1.Checked = True
                                txtScade1.Text = dueDate
                                txtRataScad1.Text = AmountFormatter.FormatDecimal(installmentAmount, 2)
                            End If
                            If rateIndex = 2 Then
                                chkScade2.Checked = True
                                txtScade2.Text = dueDate
                                txtRataScad2.Text = AmountFormatter.FormatDecimal(installmentAmount, 2)
                            End If
                            If rateIndex = 3 Then
                                chkScade3.Checked = True
                                txtScade3.Text = dueDate
                                txtRataScad3.Text = AmountFormatter.FormatDecimal(installmentAmount, 2)
                            End If
                        End If
                    Next
                    ' The document-kind field is compared to a fixed string. On a match optFattura
                    ' is selected; on any other value, empty included, optNota is selected, so
                    ' exactly one of the two is checked.
                    If ApolloAPI.sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(50548) Then
                        optFattura.Checked = True : optNota.Checked = False
                    Else
                        optFattura.Checked = False : optNota.Checked = True
                    End If

                    txtDataDoc.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                    cmbPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(90406))

                    txtNOTE1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29694)).Trim
                    txtNOTE2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91306)).Trim
                    txtNOTE3.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91320)).Trim

                    txtCodFiscale.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim
                    txtPIVA.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim
                    txtConsegnaRichiesta.Text = ApolloAPI.sx_GetString(StringTable.GetString2(100064)).Trim
                    txtConsegnaPrevista.Text = ApolloAPI.sx_GetString(StringTable.GetString2(100086)).Trim
                    txtRiferimento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(100106)).Trim

                    TotalQuantityTextBox.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94822)).Trim

                    Dim itemRow As Integer, itemIndex As Integer, itemRecord As String
                    ' Each record supplies sixteen line items: grid rows rowOffset to rowOffset+15
                    ' map to Items indexes 1–16. For example, rowOffset 15 fills rows 15–30.
                    For itemRow = rowOffset To rowOffset + 15
                        itemIndex = 1 + (itemRow - rowOffset)
                        With flexFatture
                            ' Each line is one fixed-width string. Its columns are: code 1–13,
                            ' description 14–83, an amount at 84–99, a value at 100–109, text at
                            ' 115–119, a flag at 120, an amount at 121–136, an amount at 137–152,
                            ' text at 153–159, a flag at 160, and a number at 161–167.
                            itemRecord = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & itemIndex.ToString(StringTable.GetString2(498)))
                            Items(itemIndex).Field1 = Trim(Mid(itemRecord, 1, 13))
                            Items(itemIndex).Field2 = Trim(Mid(itemRecord, 14, 70))

                            ' A blank code means an empty line. Its fields are cleared, both flag
                            ' fields are set to the same fixed string, and its quantity and flag
                            ' are set to zero, so the grid row is blanked too.
                            If Trim(Items(itemIndex).Field1) = "" Then
                                Items(itemIndex).Field3 = ""
                                Items(itemIndex).Field4 = ""
                                Items(itemIndex).Field12 = ""
                                Items(itemIndex).Field6 = ""
                                Items(itemIndex).Field7 = StringTable.GetString2(1580)
                                Items(itemIndex).Field8 = ""
                                Items(itemIndex).Field10 = ""
                                Items(itemIndex).Field9 = ""
                                Items(itemIndex).Field11 = StringTable.GetString2(1580)
                                ItemQuantities(itemIndex) = 0
                                ItemFlags(itemIndex) = 0
                            Else
                                ' This key appends the index as trimmed Str text (Str(3) gives "
                                ' 3", trimmed to "3"), while the other per-line keys use the
                                ' format string from the table.
                                ItemQuantities(itemIndex) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & Str(itemIndex).Trim)

                                ItemFlags(itemIndex) = AmountFormatter.ParseRoundedInt(ApolloAPI.sx_GetString(StringTable.GetString2(29026) & itemIndex.ToString(StringTable.GetString2(498))))

                                Items(itemIndex).Field3 = AmountFormatter.FormatDecimal(Val(Mid(itemRecord, 84, 16)), 2)

                                ' When positions 100–109 hold a non-zero number, the amount at
                                ' 137–152 is formatted to two decimals. Otherwise the raw sixteen
                                ' characters are copied unformatted.
                                If Val(Mid(itemRecord, 100, 10)) <> 0 Then
                                    Items(itemIndex).Field4 = Trim(Mid(itemRecord, 100, 10))
                                    Items(itemIndex).Field10 = AmountFormatter.FormatDecimal(Val(Mid(itemRecord, 137, 16)), 2)
                                Else
                                    Items(itemIndex).Field4 = Trim(Mid(itemRecord, 100, 10))
                                    Items(itemIndex).Field10 = Mid(itemRecord, 137, 16)
                                End If

                                Items(itemIndex).Field12 = AmountFormatter.NormalizeDecimalText(Val(Mid(itemRecord, 161, 7)))
                                Items(itemIndex).Field6 = Trim(Mid(itemRecord, 115, 5))
                                If Mid(itemRecord, 120, 1) = StringTable.GetString2(1580) Then
                                    Items(itemIndex).Field7 = StringTable.GetString2(1580)
                                Else
                                    Items(itemIndex).Field7 = StringTable.GetString2(16796)
                                End If
                                ' The number of decimals for this amount comes from
                                ' AppState.PaymentTermsDays, not a fixed 2.
                                Items(itemIndex).Field8 = AmountFormatter.FormatDecimal(Val(Mid(itemRecord, 121, 16)), AppState.PaymentTermsDays)
                                Items(itemIndex).Field9 = Trim(Mid(itemRecord, 153, 7))
                                If Mid(itemRecord, 160, 1) = StringTable.GetString2(1580) Then
                                    Items(itemIndex).Field11 = StringTable.GetString2(1580)
                                Else
                                    Items(itemIndex).Field11 = StringTable.GetString2(16796)
                                End If
                            End If
                            ' Grid columns do not follow field numbering: column 2 shows Field12,
                            ' column 3 Field6, column 4 Field8, columns 5–7 Field3, Field4 and
                            ' Field10, and column 8 Field9.
                            .TextMatrix(itemRow, 0) = Items(itemIndex).Field1
                            .TextMatrix(itemRow, 1) = Items(itemIndex).Field2
                            .TextMatrix(itemRow, 5) = Trim(Items(itemIndex).Field3)
                            .TextMatrix(itemRow, 6) = Trim(Items(itemIndex).Field4)
                            .TextMatrix(itemRow, 7) = Trim(Items(itemIndex).Field10)
                            .TextMatrix(itemRow, 2) = Trim(Items(itemIndex).Field12)
                            .TextMatrix(itemRow, 3) = Items(itemIndex).Field6
                            .TextMatrix(itemRow, 4) = Trim(Items(itemIndex).Field8)
                            ' Columns 9 and 10 show the flag string when the stored flag matches
                            ' it and a second fixed string otherwise.
                            If Items(itemIndex).Field7 = StringTable.GetString2(1580) Then
                                .TextMatrix(itemRow, 9) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(itemRow, 9) = StringTable.GetString2(8578)
                            End If
                            If Items(itemIndex).Field11 = StringTable.GetString2(1580) Then
                                .TextMatrix(itemRow, 10) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(itemRow, 10) = StringTable.GetString2(8578)
                            End If
                            .TextMatrix(itemRow, 8) = Items(itemIndex).Field9
                            ' Column 11 is left blank for a zero quantity. The article pass below
                            ' reads this column again after the grid is filled.
                            If ItemQuantities(itemIndex) <> 0 Then
                                .TextMatrix(itemRow, 11) = AmountFormatter.FormatDecimal(ItemQuantities(itemIndex), 2)
                            Else
                                .TextMatrix(itemRow, 11) = ""
                            End If
                            ' Column 13 shows the item flag only for rows whose code is neither
                            ' blank nor a particular fixed code.
                            If Trim(.TextMatrix(itemRow, 0)) = Trim(StringTable.GetString2(30530)) Or Trim(.TextMatrix(itemRow, 0)) = "" Then
                                .TextMatrix(itemRow, 13) = ""
                            Else
                                .TextMatrix(itemRow, 13) = Str(ItemFlags(itemIndex))
                            End If
                        End With
                    Next

                    ' The totals are stored as numbers and shown with two decimals. netTotal is
                    ' kept as a number because the installment percentages below are computed from
                    ' it.
                    txtNonImponibile.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30010)), 2)
                    txtIVA.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(28908)), 2)
                    txtImponibile.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)), 2)
                    txtTotFattura.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)), 2)
                    txtRitenuta.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91512)), 2)
                    txtContributi.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91532)), 2)
                    txtRivalsa.Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(91556)), 2)
                    netTotal = ApolloAPI.sx_GetDouble(StringTable.GetString2(91574))
                    txtNetto.Text = AmountFormatter.FormatDecimal(netTotal, 2)

                    Dim bankIndex As Integer
                    ' The stored bank number is 1-based. Zero, or text Val cannot read, becomes 1,
                    ' and the combo is changed only if it has that many entries: "3" selects index
                    ' 2 when there are at least three items, and otherwise the current selection
                    ' stays.
                    bankIndex = Val(ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim)
                    If bankIndex = 0 Then bankIndex = 1
                    If cmbContoBancarioPG.Items.Count > bankIndex - 1 Then cmbContoBancarioPG.SelectedIndex = bankIndex - 1

                    ' These totals go into form-level fields rather than controls, for use by
                    ' other code of the form.
                    TotalGross = ApolloAPI.sx_GetDouble(StringTable.GetString2(94956))
                    TotalNet = ApolloAPI.sx_GetDouble(StringTable.GetString2(94980))

                    TotalWithholding = ApolloAPI.sx_GetDouble(StringTable.GetString2(91488))
                    TotalTaxable = ApolloAPI.sx_GetDouble(StringTable.GetString2(91664))
                    TotalVat = ApolloAPI.sx_GetDouble(StringTable.GetString2(91688))

                    txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(TotalWithholding, 2)
                    LastSearchText = ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                    Dim cashType As String = ApolloAPI.sx_GetString(StringTable.GetString2(91712))
                    Dim vatType As String = ApolloAPI.sx_GetString(StringTable.GetString2(91736))
                Else
                    Exit Do
                End If
                ' The cursor moves on before the end-of-file test, so rowOffset advances only when
                ' another record exists to compare.
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                rowOffset = rowOffset + 15
                y = y + 1
            Loop
            ApolloAPI.sx_Close()

            ' The payment description is looked up in a separate table only for a non-blank
            ' payment code. A code that is not found clears the description, while a blank code
            ' leaves it unchanged.
            If Trim(txtCodPagamento.Text) <> "" Then
                BatchRunner.OpenReportTertiaryTable("", True)
                If ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text)) <> 0 Then
                    txtDeskCodPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim
                Else
                    txtDeskCodPagamento.Text = ""
                End If
                ApolloAPI.sx_Close()
            End If

            ' The attachment buttons are shown only when the loaded record carries a non-blank
            ' TemporaryNote.
            _attachmentPath = ""
            If Trim(TemporaryNote) = "" Then
                cmdEraseAllegato.Visible = False : cmdShowAllegato.Visible = False
            Else
                cmdEraseAllegato.Visible = True : cmdShowAllegato.Visible = True
            End If
            BatchRunner.OpenReportExtraColumnBHTable("", True)
            ' Switches the newly opened table to the index tag named by the table string, so the
            ' article seeks below use that key.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

            Dim x As Integer
            Dim quantityText As String, articleNumber As Decimal, articleKey As String
            Dim codeType As String, groupCode As String
            With flexFatture
                ' Scans every grid row with a non-blank code. A column-11 value above 500 is read
                ' as an article number offset by 500: for example, 512 gives article 12, which is
                ' formatted into the seek key.
                For x = 0 To .RowCount - 1
                    If Trim(.TextMatrix(x, 0)) <> "" Then
                        quantityText = Trim(.TextMatrix(x, 11))
                        If Val(quantityText) > 500 Then
                            articleNumber = Val(quantityText) - 500
                            articleKey = Formatting.AmountFormatter.FormatDecimal(articleNumber)
                            ' Selects the work area held in BatchRunner.QuaternaryCursor before
                            ' each seek, so the lookup runs on that area.
                            ApolloAPI.sx_Select(BatchRunner.QuaternaryCursor)
                            ' A missing article shows an error naming the number, then writes a
                            ' fixed group string and an empty type. Either way, columns 11 and 12
                            ' are overwritten with group and type.
                            If ApolloAPI.sx_Seek(articleKey) = 0 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30088) & Str(articleNumber), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                groupCode = StringTable.GetString2(30292)
                                codeType = ""
                            Else
                                codeType = ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
                                groupCode = ApolloAPI.sx_GetString(StringTable.GetString2(30328)).Trim
                            End If
                            .TextMatrix(x, 11) = groupCode
                            .TextMatrix(x, 12) = codeType
                        End If
                    End If
                Next
            End With
            ApolloAPI.sx_Close()

            Dim noteText As String
            noteText = Trim(txtNOTE3.Text)
            ' The note box is re-enabled by default and disabled only when the note starts with a
            ' particular thirteen-character prefix. Padding with spaces lets Mid return thirteen
            ' characters even for short notes.
            txtNOTE3.CtlEnabled = True

            If Mid(noteText & Space(40), 1, 13) = StringTable.GetString2(97962) Then
                txtNOTE3.CtlEnabled = False
                ' Takes seven characters from position 13 of the padded note as the code, and uses
                ' the same value for both the bank and carrier selections.
                SelectedBankCode = Mid(noteText & Space(50), 13, 7)
                SelectedCarrierCode = SelectedBankCode
                Dim lookupKey As String
                lookupKey = ""

                ' Two-step lookup: the code gives a key in one table, and that key gives the agent
                ' description in another. When either seek fails, the note and label are left as
                ' they are.
                BatchRunner.RunPrimaryScanWithRetry("", True)
                If ApolloAPI.sx_Seek(SelectedBankCode) <> 0 Then
                    lookupKey = ApolloAPI.sx_GetString(StringTable.GetString2(94358)).Trim
                End If
                ApolloAPI.sx_Close()
                If lookupKey <> "" Then
                    BatchRunner.RunOrderedPageBatch("", True)
                    If ApolloAPI.sx_Seek(lookupKey) <> 0 Then
                        Dim agentDescription As String = ApolloAPI.sx_GetString(StringTable.GetString2(31548)).Trim
                        Dim noteCode As String = StringTable.GetString2(88116) & SelectedCarrierCode
                        txtNOTE3.CtlEnabled = False
                        txtNOTE3.Text = noteCode
                        ' The label combines the rebuilt note code, a separator string and at most
                        ' the first thirty characters of the agent description.
                        lblAgente.Text = noteCode & StringTable.GetString2(45662) & Mid(agentDescription, 1, 30)
                    End If
                    ApolloAPI.sx_Close()
                End If
            End If

            Dim installment0 As Decimal, installment1 As Decimal, installment2 As Decimal, installment3 As Decimal
            ' Installment amounts are read back from the text boxes after rounding to two
            ' decimals, so default strings and formatted amounts both pass through Val.
            installment0 = Val(AmountFormatter.RoundToDecimals(txtRataScad0.Text, 2))
            installment1 = Val(AmountFormatter.RoundToDecimals(txtRataScad1.Text, 2))
            installment2 = Val(AmountFormatter.RoundToDecimals(txtRataScad2.Text, 2))
            installment3 = Val(AmountFormatter.RoundToDecimals(txtRataScad3.Text, 2))

            ' Each non-zero installment is shown as a percentage of the net total: 250 of 1000
            ' gives 25.00. A zero installment leaves its percentage box unchanged.
            If installment0 <> 0 Then txtAliqRata0.Text = AmountFormatter.FormatDecimal(installment0 / netTotal * 100, 2)
            If installment1 <> 0 Then txtAliqRata1.Text = AmountFormatter.FormatDecimal(installment1 / netTotal * 100, 2)
            If installment2 <> 0 Then txtAliqRata2.Text = AmountFormatter.FormatDecimal(installment2 / netTotal * 100, 2)
            If installment3 <> 0 Then txtAliqRata3.Text = AmountFormatter.FormatDecimal(installment3 / netTotal * 100, 2)

            LoadRecipients()

            Dim tableKey As String
            ' The key for the two extra grids is DocumentType2 plus a fixed suffix. Because the
            ' grid arguments are in parentheses, they are passed by value, so the helpers cannot
            ' replace the form's grid references.
            tableKey = DocumentType2 & StringTable.GetString2(330)
            ScheduleHelper.LoadGridRows(ActionKind, tableKey, (flexOrdini))
            ScheduleHelper.FillGridRows(ActionKind, tableKey, (flexPreventivi))

            ' Restores the caller's suppression setting now that every control has been filled.
            _suppressWarnings = wasSuppressed

        End If

    End Sub

End Class
End Namespace
