' Turns the rows picked in a VAT register form into pairs of entries in the FlexConti grid, and
' opens a ledger balance report when a button is clicked. For each selected row, PostPaymentBatch
' points ClientNote and ArchiveKey at that row's remarks and calls rll_setfile. It then looks up
' the document and reads its encoded amount fields. It adjusts the amount for
' declaration-of-intent VAT lines and any residual found, looks up three descriptions, and
' restores the saved note before writing an entry row and a counter row into the grid. The click
' handler configures LedgerBalanceForm either directly from AccountCodePrefix or from a
' ReportOptionsDialog.
Imports ApolloChecks
Imports Billing2
Imports ClinicLedger
Imports CodeUtils
Imports ControlTheming
Imports Data
Imports DataMaintenance
Imports FileServices
Imports Formatting
Imports LedgerBalances
Imports ModeRouting
Imports ReportDialogs
Imports Resources2
Imports SessionState

Namespace AccountEntry
    Partial Friend Class DeferredVatForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The docTitle and docRemarks arguments are overwritten by each row's Title and Remarks
        ''' before they are used. The result therefore depends only on vatRegister.SelectedRows, the
        ''' session state and the current grid contents.
        ''' </summary>
        Private Sub PostPaymentBatch(ByVal docTitle As String, ByVal docRemarks As String, ByVal vatRegister As VatRegisterForm)
            Dim modeResult As Integer, nextCode As String, nextRow As Integer, cellCode As String, i As Integer
            Dim rowDescription As String, ledgerAccount As String, lookupDescription As String, altAccount As String, counterDescription As String
            Dim lookupKey As String, baseAccount As String, lookupResult As String, emptyText As String, operationText As String, extraDescription As String
            Dim secondCurrency As String, secondAmount As Decimal, secondDocument As String, currencyFlag As String, invoiceCode As String, fieldText As String
            Dim currencyIndex As Integer, currencyOffset As Integer
            Dim vatFlag As String, customerCode As String, docDate As String, docNumber As String, accountCode As String, baseCode As String
            ' The note is captured once, before the loop, so that it can be put back after every
            ' row and on the early exit.
            Dim savedNote As String = AppState.ClientNote
            For Each row As AppUtilities.RecordRow In vatRegister.SelectedRows
                Dim invoiceAmount As Decimal, netAmount As Decimal
                docRemarks = row.Remarks
                docTitle = row.Title
                ' The row's remarks become both ClientNote and ArchiveKey, and rll_setfile runs
                ' after both are set. The same three-step sequence is repeated every time these
                ' values are restored.
                AppState.ClientNote = docRemarks
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                'trovo il numerr e la data del DDT
                Dim docKey As String = AmountFormatter.FormatNumberText(docTitle)
                ' Reads the code from the current record after sx_Go(1) and closes that area
                ' before the other tables are opened. The value seeds both baseCode and
                ' accountCode.
                BatchRunner.OpenReportAmountColumnTable("", True)
                Apollo.ApolloAPI.sx_Go(1)
                baseCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318292)).Trim
                accountCode = baseCode
                Apollo.ApolloAPI.sx_Close()
                BatchRunner.OpenReportTertiaryTable("", True)
                BatchRunner.OpenDocumentArchive("", True)
                ' A failed seek closes every area, shows a message and restores the saved note. It
                ' leaves the whole sub, so later selected rows are skipped, while grid rows
                ' already written for earlier rows stay in place.
                If Apollo.ApolloAPI.sx_Seek(docKey) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    QuickMastro.MsgBoxOverrides.MsgBox("non trova il documento " & docTitle, MsgBoxStyle.Information, "ATTENZIONE")
                    AppState.ClientNote = savedNote
                    AppState.ArchiveKey = AppState.ClientNote
                    FileSetup.rll_setfile()
                    Exit Sub
                End If
                docNumber = Apollo.ApolloAPI.sx_GetString("num")
                docDate = Apollo.ApolloAPI.sx_GetString("data")
                customerCode = Apollo.ApolloAPI.sx_GetString("codcli")
                vatFlag = Apollo.ApolloAPI.sx_GetString("fatturaz")
                ' recupero la valuta se estera
                currencyOffset = Apollo.ApolloAPI.sx_GetInteger("imp_valuta")
                currencyIndex = currencyOffset + AppState.HeaderRowHeight
                ' recupero l'iva
                vatFlag = Mid$(vatFlag, 1, 2)
                ' recupero il n fattura e la data
                fieldText = Apollo.ApolloAPI.sx_GetString("dati_documento")
                ' dati_documento has a fixed layout: characters 1-7 hold the code, 8-16 hold an
                ' encoded amount that is decoded and passed to Val, and character 17 holds the
                ' flag. dati_documento_2 uses the same layout.
                invoiceCode = Mid$(fieldText, 1, 7)
                Dim amountText As String = Mid(fieldText, 8, 9) : invoiceAmount = Val(AmountFormatter.DecodeAmountText(amountText))
                currencyFlag = Mid$(fieldText, 17, 1)
                fieldText = Apollo.ApolloAPI.sx_GetString("dati_documento_2")
                secondDocument = Mid$(fieldText, 1, 7)
                amountText = Mid(fieldText, 8, 9) : secondAmount = Val(AmountFormatter.DecodeAmountText(amountText))
                secondCurrency = Mid$(fieldText, 17, 1)
                extraDescription = Apollo.ApolloAPI.sx_GetString("desagg").Trim
                ' A currency flag of "." selects the first description prefix; any other flag
                ' selects the second.
                If currencyFlag = "." Then
                    operationText = "F.Ftattura  n. " & extraDescription
                Else
                    operationText = "adg.Ftattura  n. " & extraDescription
                End If
                ' costruisco l'array dei codici iva
                Dim vatCodes(9) As String
                ' Index 0 of vatCodes is left unset, so index i lines up with field percentuale i
                ' for i from 1 to 9.
                For i = 1 To 9 : vatCodes(i) = Trim$(Apollo.ApolloAPI.sx_GetString("percentuale" & Trim(Str(i)))) : Next
                'verifico se il cliente è compreso nella dichiarazione d'intento
                Dim percent As Decimal = 0, Importo_add As Decimal = 0, importo_non_add As Decimal = 0
                ' The intent adjustment runs only for flags N, N1 or N2 combined with a nonzero
                ' imp_valuta. The mode base is HeaderRowHeight plus that offset, and a mode result
                ' of 3 skips the accumulation.
                If (Trim(vatFlag) = "N" Or Trim(vatFlag) = "N1" Or Trim(vatFlag) = "N2") And currencyOffset <> 0 Then
                    Dim modeBase As Integer = AppState.HeaderRowHeight + currencyOffset
                    ModeRouter.ApplyMode(modeBase, modeResult, StringTable.GetString2(480))
                    If modeResult <> 3 Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("prg_docu"))
                        If Apollo.ApolloAPI.sx_Seek(docKey) <> 0 Then
                            ' Each of the nine lines stores its tax amount at characters 20-28 and
                            ' its taxable amount at 8-16. For flag N, every taxable amount goes
                            ' into importo_non_add, but the tax amount is added to percent only
                            ' when the code contains "60" or "63". For N1 or N2, the tax amounts
                            ' go into Importo_add.
                            For i = 1 To 9
                                fieldText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(i)))
                                Dim taxableText As String = Apollo.ApolloAPI.sx_GetString("dg_imponibile" & Trim(Str(i))).Trim
                                amountText = Mid$(fieldText, 20, 9)
                                Dim vatAmount As Decimal = Val(AmountFormatter.DecodeAmountText(amountText))
                                amountText = Mid$(fieldText, 8, 9)
                                Dim taxableAmount As Decimal = Val(AmountFormatter.DecodeAmountText(amountText))
                                If Trim(vatFlag) = "N" Then
                                    If vatCodes(i).Contains("60") _
                                    Or vatCodes(i).Contains("63") Then
                                        importo_non_add = importo_non_add + taxableAmount
                                        percent = percent + vatAmount
                                    Else
                                        importo_non_add = importo_non_add + taxableAmount
                                    End If
                                End If
                                If Trim(vatFlag) = "N1" Or Trim(vatFlag) = "N2" Then
                                    Importo_add = Importo_add + vatAmount
                                End If
                            Next
                        End If
                    End If
                    ' The area is selected and closed whether or not the mode check or the seek
                    ' succeeded.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()
                End If
                ' ricerco per codice ditta + tipo documnto + numerno ,
                ' mi serve per recuperare il residuo
                Dim seekPrefix As String = docKey
                Dim docTypeCode As String = ""
                ' Padding to four characters lets a three-letter type such as "FAV" match "FAV ".
                ' Any other type leaves docTypeCode empty.
                Dim docTypePrefix As String = Mid$(txtTypeDoc.Text & Space(4), 1, 4)
                Select Case docTypePrefix
                    Case "NCV "
                        docTypeCode = "NC                  1"
                    Case "FAV "
                        docTypeCode = "FV                  1"
                    Case "DDV "
                        docTypeCode = "DD                  1"
                    Case "FSV "
                        docTypeCode = "FS                  1"
                End Select
                Dim residual As Decimal = 0
                Dim seekKey As String
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ' When inventory is tracked and the docu_residuo tag exists, the seek uses that
                ' order with the document key. Otherwise it uses docu_data with a key built from
                ' the extra description and the type code. In both cases the seek is done on the
                ' trimmed key.
                If AppState.IsInventoryTracked And Apollo.ApolloAPI.sx_TagArea("docu_residuo") > 0 Then
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("docu_residuo"))
                    seekKey = seekPrefix & Space(2)
                Else
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("docu_data"))
                    seekKey = LedgerOperations.BuildCodeKey(extraDescription, docTypeCode)
                    seekKey = seekPrefix & seekKey
                End If
                ' The residual amount is read from characters 8-16 of the residuo field, using the
                ' same decoding as the document amounts. When the seek fails, residual keeps its
                ' initial value of 0.
                If Apollo.ApolloAPI.sx_Seek(Trim(seekKey)) <> 0 Then
                    fieldText = Apollo.ApolloAPI.sx_GetString("residuo")
                    amountText = Mid$(fieldText, 8, 9)
                    residual = Val(AmountFormatter.DecodeAmountText(amountText))
                Else
                    BalanceAmount = 0
                End If
                Apollo.ApolloAPI.sx_Close()
                ' ricerca l'addebito spese porto
                modeResult = 0
                emptyText = ""
                lookupResult = ""
                baseAccount = baseCode
                lookupKey = baseCode
                amountText = ""
                Dim lookupField1 As String = ""
                Dim lookupField2 As String = ""
                Dim lookupField3 As String = ""
                Dim lookupField4 As String = ""
                Dim lookupField5 As String = ""
                Dim lookupField6 As String = ""
                RecordLookup.LoadRecordBatch(lookupKey, baseAccount, amountText, lookupField1, lookupField2, lookupField3, lookupField4, lookupField5, lookupField6, modeResult, lookupResult, True)
                counterDescription = lookupResult
                altAccount = accountCode
                lookupKey = accountCode
                lookupField6 = ""
                lookupField5 = ""
                lookupField4 = ""
                lookupField3 = ""
                lookupField2 = ""
                lookupField1 = ""
                amountText = ""
                RecordLookup.LoadRecordBatch(lookupKey, altAccount, lookupField6, lookupField5, lookupField4, lookupField3, lookupField2, lookupField1, amountText, modeResult, lookupResult, True)
                lookupDescription = lookupResult
                ledgerAccount = invoiceCode
                lookupKey = invoiceCode
                amountText = ""
                lookupField1 = ""
                lookupField2 = ""
                lookupField3 = ""
                lookupField4 = ""
                lookupField5 = ""
                lookupField6 = ""
                RecordLookup.LoadRecordBatch(lookupKey, ledgerAccount, amountText, lookupField1, lookupField2, lookupField3, lookupField4, lookupField5, lookupField6, modeResult, lookupResult, True)
                rowDescription = lookupResult
                Apollo.ApolloAPI.sx_CloseAll()
                ' Residual, percent and Importo_add are subtracted in turn, each step rounded to
                ' two decimals. For example, invoice 1000.00 minus residual 200.00 minus percent 0
                ' gives 800.00, and minus Importo_add 22.00 gives 778.00.
                netAmount = Math.Round(CDec(invoiceAmount - residual - percent), 2)
                netAmount = Math.Round(CDec(netAmount - Importo_add), 2)
                'ricalcolo l'importo se è stato fatto l'addebito
                If Trim(vatFlag) = "N" And (importo_non_add <> 0 Or percent <> 0) Then
                    netAmount = Math.Round(CDec(importo_non_add + percent), 2)
                End If
                ' Shows this document's description. With more than one selected row, it is
                ' replaced by a summary text after the grid is filled.
                mskDeskOp.Text = operationText
                'riporto alcune variabili alla configurazione orifinale( se esiste"ArchiveKey" è una copia di "ClientNote")
                AppState.ClientNote = savedNote
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                With FlexConti
                    ' The first row with a blank column 0 receives the invoice code, the account,
                    ' the description padded or cut to 25 characters, and the row's description.
                    ' The scan then ends through Exit For, so each document produces exactly one
                    ' pair. If no row has a blank column 0, nothing is written for this document.
                    For i = 0 To FlexConti.RowCount - 1
                        cellCode = .TextMatrix(i, 0)
                        If Trim(cellCode) = "" Then
                            .TextMatrix(i, 1) = Trim(ledgerAccount)
                            .TextMatrix(i, 0) = invoiceCode
                            .TextMatrix(i, 4) = Mid$(extraDescription & Space(25), 1, 25)
                            _rowDescriptions(i) = rowDescription
                            ' se la valuta di provenienza è uguale a quella di destinazione
                            If currencyFlag = StringTable.GetString2(64) Then
                                .TextMatrix(i, 3) = AmountFormatter.FormatDecimal(netAmount, 2)
                                nextRow = i
                                Do
                                    nextRow = nextRow + 1
                                    ' A row is appended whenever the search runs past the end, so
                                    ' the Do loop always reaches a blank row to hold the counter
                                    ' entry.
                                    If nextRow > .RowCount - 1 Then .AddItem("", -1)
                                    nextCode = .TextMatrix(nextRow, 0)
                                    If Trim(nextCode) = "" Then
                                        .TextMatrix(nextRow, 4) = Mid$(operationText & Space(25), 1, 25)
                                        .TextMatrix(nextRow, 0) = baseCode
                                        .TextMatrix(nextRow, 1) = baseAccount
                                        .TextMatrix(nextRow, 2) = AmountFormatter.FormatDecimal(netAmount, 2)
                                        _rowDescriptions(nextRow) = counterDescription
                                        Exit For
                                    End If
                                Loop
                            Else
                                .TextMatrix(i, 2) = AmountFormatter.FormatDecimal(netAmount, 2)
                                nextRow = i
                                Do
                                    nextRow = nextRow + 1
                                    If nextRow > .RowCount - 1 Then .AddItem("", -1)
                                    nextCode = .TextMatrix(nextRow, 0)
                                    If Trim(nextCode) = "" Then
                                        .TextMatrix(nextRow, 4) = Mid$(operationText & Space(25), 1, 25)
                                        .TextMatrix(nextRow, 0) = accountCode
                                        .TextMatrix(nextRow, 1) = altAccount
                                        .TextMatrix(nextRow, 3) = AmountFormatter.FormatDecimal(netAmount, 2)
                                        _rowDescriptions(nextRow) = counterDescription
                                        Exit For
                                    End If
                                Loop
                            End If
                        End If
                    Next
                    ' With several rows selected, the description becomes a summary chosen from
                    ' the currency flag of the row just processed.
                    If vatRegister.SelectedRows.Count > 1 Then
                        If currencyFlag = "." Then
                            operationText = "Fatture trattate"
                        Else
                            operationText = "Fatture da ricontrollare"
                        End If
                        mskDeskOp.Text = operationText
                    End If
                End With
            Next
        End Sub

        ''' <summary>
        ''' Runs only when the item-code check passes and the stored value differs from the compared
        ''' string. Otherwise it either exits silently or shows a message before leaving.
        ''' </summary>
        Private Sub OnActionButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNonSaldate.Click
            Dim sA As String = ""
            If Not ApolloValidator.ValidateItemCode(StringTable.GetString2(318624)) Then Exit Sub
            If DatabaseMaintenance.ReadStoredValue() = StringTable.GetString2(106) Then
                QuickMastro.MsgBoxOverrides.MsgBox("La Localizzazione della facturacion electrnica no 'puo usarsi in Co.Ge.", MsgBoxStyle.Information, "ATTENZIONE")
                Exit Sub
            End If
            Dim balanceForm As New LedgerBalanceForm
            Dim reportMode As String
            ' The currency code and symbol are handed to the form as its start and end date texts.
            Dim startDate As String = AppState.CurrencyCode
            Dim endDate As String = AppState.CurrencySymbol
            Dim reportName As String = "Nota di credito"
            Dim filterEnabled As Boolean = True
            AttachmentPath = ""
            sA = Trim(AccountCodePrefix)
            ' These four prefixes skip the options dialog. The report name stays "Nota di credito"
            ' and filtering stays on, while "Autofatture" and "Fatturacion electrnica" select the
            ' "Autofattura" mode.
            If sA = "Autofatture" Or sA = "Note di credito" Or sA = "adg.Ftattura" Or sA = "Fatturacion electrnica" Then
                If sA = "Autofatture" Or sA = "Fatturacion electrnica" Then
                    reportMode = "Autofattura"
                Else
                    reportMode = StringTable.GetString2(272112)
                End If
                balanceForm.ReportMode = reportMode
                balanceForm._startDateText = startDate
                balanceForm._endDateText = endDate
                balanceForm.Visible = False
                balanceForm._isFilterEnabled = filterEnabled
                balanceForm.SetReportName(reportName)
                balanceForm.ApplyReadOnlyMode()
                balanceForm.ShowDialog()
            Else
                Dim optionsDialog As New ReportOptionsDialog
                With optionsDialog
                    .ShowDialog()
                End With
                ' Pressing Escape in the dialog cancels the report. Otherwise the sort order
                ' becomes the report name, the client type becomes the mode, and the zero-balance
                ' option drives filtering.
                If Not optionsDialog.ExitCode = Keys.Escape Then
                    reportName = optionsDialog.SortOrder
                    reportMode = optionsDialog.ClientType
                    filterEnabled = optionsDialog.IncludeZeroBalances
                    balanceForm._startDateText = startDate
                    balanceForm._endDateText = endDate
                    balanceForm.Visible = False
                    balanceForm.ReportMode = reportMode
                    balanceForm._isFilterEnabled = filterEnabled
                    balanceForm.SetReportName(reportName)
                    balanceForm.ApplyReadOnlyMode()
                    balanceForm.ShowDialog()
                End If
                optionsDialog.Dispose()
            End If
            ' The balance form is closed and disposed on every path that gets past the initial
            ' checks, even when it was never shown.
            balanceForm.Close()
            balanceForm.Dispose()
        End Sub
    End Class
End Namespace
