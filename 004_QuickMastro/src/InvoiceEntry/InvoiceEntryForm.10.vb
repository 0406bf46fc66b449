' Validates a combined purchase-and-sales invoice entered on the form and posts it as three linked
' journal entries: purchase, sales and a balancing transfer. It also writes one VAT register
' record for each invoice side. Data flows from the FlexFA, FlexFV and FlexGC grids into
' fixed-width record arrays, then into records appended through the sx_ cursor API, each field
' padded to a set width. Every validation runs before the first sx_AppendBlank, so a rejected
' entry writes nothing. Once posting starts, the purchase entry, purchase register, sales entry,
' sales register and transfer entry are written in that order. Account balances, installments,
' attachment, schedule rows, follow-up forms and an archive export follow.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.IO.Directory
Imports System.IO
Imports QuickMastro.Elettronica
Imports QuickMastro.Studio
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports Data
Imports SessionState

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The posted flag is set to True only by the final statement. Every Exit Sub leaves it False,
    ''' including exits taken after journal or register records have already been appended. Callers
    ''' should therefore read it as "the whole sequence finished", not as "nothing was written".
    ''' </summary>
    Private Sub PostInvoice(ByRef posted As Boolean)
        '  -----------------------
        '*** REGISTRAZIONE DELLA FATTURA DI ACQUISTO E DELLA FATTURA DI VENDITA
        '  -----------------------
        _fiscalCode = txtCodIVAACQ.Text.Trim()
        ' Both codes are read before any check. They become the account codes of the VAT summary
        ' lines on the purchase and sales journal entries.
        _salesVatCode = txtCodIVAVEN.Text.Trim()
        posted = False

        ' Later compared with the same string table entry to decide whether schedule rows are
        ' written after the journal entries.
        Dim seriesCode As String = StringTable.GetString2(396)

        Dim attachmentText As String
        Dim settledAmount As Decimal
        Dim paidAmount As Decimal
        Dim openAmount As Decimal
        Dim amountDue As Decimal
        Dim scheduleIndex As Integer
        Dim paymentKind As String
        Dim registrationDate As String
        Dim descriptionSuffix As String
        Dim customerTotal As Decimal
        Dim ledgerTotal As Decimal
        Dim ledgerPaid As Decimal
        Dim ledgerOther As Decimal
        Dim vatCodeField As String
        Dim routeResult As Integer
        Dim accountCode, amountText, sideText, descText, flagText, sideText2, descText2 As String
        Dim vatTotal As Decimal
        Dim registrationDigits, documentDigits, formattedMovement, lastMovement As String
        Dim popupCode As Integer
        Dim rowVat As Decimal
        Dim slot As Integer
        Dim row As Integer
        Dim paymentDescription, operationDescription, vatDate, regDate, vatYear As String
        Dim invoiceTotal As Decimal

        ' Collects one entry per non-blank account line written in all three journal entries. The
        ' whole list goes to UpdateAccountBalances once, after the journal is closed.
        Dim accounts As New List(Of classConti)

        '*** CREO I VETTORI PER SALVARE LE RIGHE DEI GRID
        Dim giroRows(9) As Accounting.RecordExporter.FixedCharLayoutOne
        ' Each array has indexes 0 to 9, but only slots 1 to 9 are used. Slot n holds grid row
        ' n-1, so grid row 0 lands in slot 1.
        Dim purchaseTaxable(9) As String
        Dim salesTaxable(9) As String
        Dim purchaseRows(9) As Accounting.RecordExporter.FixedCharLayoutOne
        Dim salesRows(9) As Accounting.RecordExporter.FixedCharLayoutOne
        ' Purchase descriptions are kept apart from Part7, which keeps the raw grid text. The
        ' prefixed form is written to the per-slot description field of the purchase journal
        ' entry.
        Dim purchaseDescriptions(9) As Object

        '-------------------------------------------------
        '*** PULISCO I VETTORI
        '-------------------------------------------------
        ApplyCharFormatting(purchaseRows, salesRows)

        ' The accrual grid is refreshed before any check, so also when a check fails.
        UpdateAccruals()

        ' Reset on every attempt, including attempts that stop at a validation message.
        _fileDescription = ""

        ' Shared output variable for all three date checks. Each call overwrites it, so every test
        ' reads the value from the call just before it.
        Dim dateCheck As Short

        '*** CONTROLLO CHE SIA STATO INSERITO IL NUMERO DELLA FATTURA
        If mskNumFT.Text = "" Then
            ' An empty invoice number stops posting before any grid or date is examined.
            MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim formatter As DateFormatter
        Dim firstAccount As String
        Dim openingBalance As Decimal
        Dim ledgerBalance As Decimal
        Dim vatText As String
        Dim salesVat, salesTaxableTotal, purchaseVat, purchaseTaxableTotal, giroDebit, giroCredit As Decimal
        Dim lastId As String
        Dim purchaseMovement As String
        Dim account As classConti
        Dim protocolNumber, vatMonth, salesMovement, giroMovement, giroDescription, linkedMovements As String

        '*** CONTROLLO LA CONGRUITA' DELLE RIGHE DEL GRID
        For row = 0 To 8
            ' Only the first nine grid rows are checked. A row with an account but an empty column
            ' 3 is rejected. Str adds a leading space to non-negative numbers, so the zero-based
            ' row index appears in the message as, for example, " 2".
            If FlexFA.TextMatrix(row, 0).Trim() <> "" And FlexFA.TextMatrix(row, 3).Trim() = "" Then
                MsgBox(StringTable.GetString2(491766) & Str(row) &
                       StringTable.GetString2(491818), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If
        Next row

        ' The three date fields are rewritten in place. Later code slices characters 1-2, 4-5 and
        ' 7-10 of these texts, so it relies on the fixed layout this formatting produces.
        formatter = New DateFormatter

        '*** FORMATTO LA DATA DEL DOCUMENTO, LA DATA DI REGISTRAZIONE
        '    E LA DATA IVA
        mskDataDoc.Text = formatter.Format(mskDataDoc.Text, StringTable.GetString2(1114))
        ' Normalized before IsDate and before DocumentDate and DateText are captured, so every
        ' later slice works on the formatted text.
        mskDataReg.Text = formatter.Format(mskDataReg.Text, StringTable.GetString2(1114))
        txtDataIVA.Text = formatter.Format(txtDataIVA.Text, StringTable.GetString2(1114))

        If Not frameElenchi.Visible Then
            ' With the frame hidden, the VAT year is characters 7 to 10 of the VAT date. With the
            ' frame visible, it is taken from txtAnnoFatRif instead. Both register records use
            ' this value.
            vatYear = Mid(txtDataIVA.Text & Space(7), 7, 4)
        Else
            vatYear = txtAnnoFatRif.Text
        End If

        '*** CONTROLLO CHE LE DATE INSERITE SIANO CORRETTE
        If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
            ' When both dates are invalid, the second assignment overwrites the message and moves
            ' focus to the document date. Only that message is then shown.
            Dim errorDialog As New Dialogs.MessageDialog
            If Not IsDate(mskDataReg.Text) Then
                errorDialog.lblTesto.Text = StringTable.GetString2(491850)
                mskDataReg.Focus()
            End If
            If Not IsDate(mskDataDoc.Text) Then
                errorDialog.lblTesto.Text = StringTable.GetString2(491976)
                mskDataDoc.Focus()
            End If
            errorDialog.ShowDialog()
            Exit Sub
        End If

        ' Form-level copies used from here on. Every journal record takes its document and
        ' registration digits from these, while the VAT registers take theirs from txtDataIVA.
        DocumentDate = mskDataDoc.Text
        DateText = mskDataReg.Text

        ' A result of 3 blocks posting only in interactive use. While IsImporting or IsLoading2 is
        ' set, the registration date is accepted anyway.
        Calculations.DateChecks.CheckAgainstConfiguredDates(DateText, dateCheck)

        If dateCheck = 3 And Not IsImporting And Not IsLoading2 Then
            MsgBox(StringTable.GetString2(492098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' A result of 1 rejects the registration date in relation to the document date. Any other
        ' value lets posting continue.
        Calculations.DateChecks.IsSecondDateEarlier(DocumentDate, DateText, dateCheck)
        If dateCheck = 1 Then 'SE LA DATA DI REGISTRAZIONE NON E' CORRETTA
            MsgBox(StringTable.GetString2(324182), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' At least seven characters are required. Seven is also the width that every account code
        ' is padded or cut to when records are built below.
        If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
            MsgBox(StringTable.GetString2(492538), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The first purchase grid row must hold an account of at least seven characters, even if
        ' later rows are filled.
        firstAccount = FlexFA.TextMatrix(0, 0).Trim()
        If firstAccount = "" Or Len(firstAccount) < 7 Then
            MsgBox(StringTable.GetString2(492628), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        regDate = mskDataReg.Text
        vatDate = txtDataIVA.Text

        ' Same check as above, applied to the VAT date against the registration date.
        Calculations.DateChecks.IsSecondDateEarlier(regDate, vatDate, dateCheck)
        If dateCheck = 1 Then 'SE LA DATA IVA NON E' CORRETTA
            MsgBox(StringTable.GetString2(497830), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        operationDescription = mskDeskOp.Text 'DESCRIZIONE OPERAZIONE
        paymentDescription = txtDeskFV.Text 'DESCRIZIONE FORMA DI PAGAMENTO
        '------------------------------------------------------------------
        ' MEMORIZZO NELLE VARIABILI LE RIGHE CONTENUTE NEI GRID
        '------------------------------------------------------------------
        openingBalance = 0
        ' ledgerBalance is added into the ledger total posted when CacheMinutes is 4.
        ledgerBalance = 0

        For row = 0 To 8
            ' Column map used for both invoice grids: 0 is the account, 2 the amount, 3 the VAT
            ' code, 4 the VAT amount, 5 the description and 6 a marker text.
            purchaseRows(row + 1).Part1 = FlexFA.TextMatrix(row, 0) '*** CODICE CONTO
            purchaseRows(row + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(row, 2))
            purchaseRows(row + 1).Part3 = FlexFA.TextMatrix(row, 3)

            purchaseTaxable(row + 1) = FlexFA.TextMatrix(row, 3)
            ' Val reads leading digits only, so a blank or non-numeric VAT code counts as 0. For a
            ' code "22" the VAT cell is normalized. For a code "" it is copied unchanged.
            If Val(purchaseTaxable(row + 1)) = 0 Then
                purchaseRows(row + 1).Part4 = FlexFA.TextMatrix(row, 4)
            Else
                vatText = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(row, 4))
                purchaseRows(row + 1).Part4 = vatText
            End If

            ' The one-character flag is chosen by whether column 6 contains a fixed table text. It
            ' is written as the last character of each journal line.
            If FlexFA.TextMatrix(row, 6).Contains(StringTable.GetString2(8578)) Then
                purchaseRows(row + 1).Part5 = StringTable.GetString2(106)
            Else
                purchaseRows(row + 1).Part5 = StringTable.GetString2(360)
            End If
            purchaseRows(row + 1).Part7 = FlexFA.TextMatrix(row, 5) ' DESCRIZIONE CONTO
            ' Rows with an account get a description prefixed with DefaultDocType and a table
            ' text. Empty rows keep the bare column 5 text.
            If Trim(New String(purchaseRows(row + 1).Part1)) <> "" Then
                purchaseDescriptions(row + 1) = DefaultDocType & StringTable.GetString2(501044) & FlexFA.TextMatrix(row, 5)
            Else
                purchaseDescriptions(row + 1) = FlexFA.TextMatrix(row, 5)
            End If
        Next row

        ' Same mapping for the sales grid, except that the prefixed, trimmed description goes
        ' straight into Part7, which both sales records then use.
        For row = 0 To 8
            salesRows(row + 1).Part1 = FlexFV.TextMatrix(row, 0)
            salesRows(row + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(row, 2))
            salesRows(row + 1).Part3 = FlexFV.TextMatrix(row, 3)
            salesTaxable(row + 1) = FlexFV.TextMatrix(row, 3)
            If Val(salesTaxable(row + 1)) = 0 Then
                salesRows(row + 1).Part4 = FlexFV.TextMatrix(row, 4)
            Else
                salesRows(row + 1).Part4 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(row, 4))
            End If
            If FlexFV.TextMatrix(row, 6).Contains(StringTable.GetString2(8578)) Then
                salesRows(row + 1).Part5 = StringTable.GetString2(106)
            Else
                salesRows(row + 1).Part5 = StringTable.GetString2(360)
            End If
            If Trim(New String(salesRows(row + 1).Part1)) <> "" Then
                salesRows(row + 1).Part7 = DefaultDocType & StringTable.GetString2(501044) & Trim(FlexFV.TextMatrix(row, 5))
            Else
                salesRows(row + 1).Part7 = Trim(FlexFV.TextMatrix(row, 5))
            End If
        Next row

        '------------------------------------------------------------------
        ' REINIZIALIZZO LE VARIABILI USATE PER
        ' MEMORIZZARE L'IMPORTO DELL'IVA E LA SOMMA DEGLI IMPONIBILI
        '------------------------------------------------------------------
        salesVat = 0
        salesTaxableTotal = 0
        purchaseVat = 0
        purchaseTaxableTotal = 0

        ' Any single sales amount above AppState.Increment stops posting. VAT is summed only for
        ' rows whose VAT code evaluates non-zero, while taxable amounts are summed for all rows.
        ' Example: 100.00 with code 22 and VAT 22.00, plus 50.00 with a blank code, gives salesVat
        ' 22.00 and salesTaxableTotal 150.00.
        For slot = 1 To 9
            If Math.Round(Val(New String(salesRows(slot).Part2)), 2) > AppState.Increment Then
                MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If

            If Val(New String(salesRows(slot).Part3)) <> 0 Then
                rowVat = Math.Round(Val(New String(salesRows(slot).Part4)), 2)
                salesVat = Math.Round(salesVat + rowVat, 2)
            End If
            salesTaxableTotal = salesTaxableTotal + Math.Round(Val(New String(salesRows(slot).Part2)), 2)
        Next slot

        ' Read from the total box and rounded to cents. The purchase side is compared to this
        ' figure below; the sales side never is.
        invoiceTotal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)), 2)
        '------------------------------
        ' SE LA FATTURA HA IMPORTO NEGATIVO
        '------------------------------
        If invoiceTotal < 0 Then
            MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Same limit and totals for the purchase side. The VAT-code test reads purchaseTaxable,
        ' which holds the same column 3 text as Part3.
        For slot = 1 To 9
            If Math.Round(Val(New String(purchaseRows(slot).Part2)), 2) > AppState.Increment Then
                MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If

            If Val(purchaseTaxable(slot)) <> 0 Then
                rowVat = Math.Round(Val(New String(purchaseRows(slot).Part4)), 2)
                purchaseVat = Math.Round(purchaseVat + rowVat, 2)
            End If
            purchaseTaxableTotal = purchaseTaxableTotal + Math.Round(Val(New String(purchaseRows(slot).Part2)), 2)
        Next slot

        ' The invoice total is held to the same ceiling as each row amount.
        If invoiceTotal > AppState.Increment Then
            MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Purchase VAT plus taxable must equal the invoice total to the cent. Example: an invoice
        ' total of 120.00 against 100.00 + 22.00 shows a difference of -2.00 and asks the user how
        ' to go on.
        If Math.Round(purchaseVat + purchaseTaxableTotal, 2) <> Math.Round(invoiceTotal, 2) Then
            Dim difference As Decimal = Math.Round(invoiceTotal - (purchaseVat + purchaseTaxableTotal), 2)
            Dim differenceText As String = StringTable.GetString2(497956) & difference
            Dim popup As New MessageDialogs.MessagePopupForm
            popup.lblTesto.Text = StringTable.GetString2(324728) & differenceText & StringTable.GetString2(498038)
            popup.ShowDialog()
            popupCode = popup.CloseCode
            popup.Close()
            ' Close code 27 offers to abandon the whole form. Answering Yes closes every open
            ' table and the form; answering No falls through to the next test and exits.
            If popupCode = 27 Then
                If MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                    sx_CloseAll()
                    Me.Visible = False
                    Me.Close()
                    Exit Sub
                End If
            End If
            ' Only close code 118 accepts the mismatch and continues posting.
            If popupCode <> 118 Then Exit Sub
        End If
        '----------------------------------------------------------
        ' VERIFICO CHE IL GIROCONTO SIA QUADRATO
        '----------------------------------------------------------
        giroDebit = 0
        ' The transfer grid's debit column 2 and credit column 3 are summed separately, with
        ' rounding at each step. They must match exactly. Example: debits 50.00 and 22.00 against
        ' a single credit of 72.00 balance.
        giroCredit = 0

        For row = 0 To 8
            Dim debitAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(row, 2)))
            Dim creditAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(row, 3)))
            giroDebit = Math.Round(giroDebit + debitAmount, 2)
            giroCredit = Math.Round(giroCredit + creditAmount, 2)
        Next row

        If giroDebit <> giroCredit Then
            ' The message shows debit minus credit, so a positive value means the debits are
            ' higher.
            MsgBox(StringTable.GetString2(501082) & Str(giroDebit - giroCredit) & StringTable.GetString2(501164), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        '----------------------------------------------------------

        If IO.File.Exists(AttachmentName) AndAlso Trim(AttachmentName) <> "" Then attachmentText = AmountTools.AppHelpers.NextProgressiveNumber()

        ' Recorded once all validations have passed, just before the first table is opened.
        AppState.LastRunStamp = mskDataReg.Text

        ' If the table cannot be opened, every cursor is closed and the form is closed without
        ' posting.
        If Not BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
            sx_CloseAll()
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If

        '---------------------------------------------------
        ' PRIMA NOTA DELLA FATTURA DI ACQUISTO
        '---------------------------------------------------
        sx_GoBottom() 'VADO IN FONDO
        ' The new movement number is derived from the last journal record's number field. A result
        ' equal to the table sentinel text aborts before anything is appended.
        lastId = sx_GetString(StringTable.GetString2(134854))
        lastMovement = AmountFormatter.NormalizeTextSafe(lastId)
        lastMovement = AmountFormatter.IncrementWithLimits(lastMovement)

        If lastMovement = StringTable.GetString2(30804) Then
            sx_CloseAll()
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If

        ' The purchase movement number is reused by the purchase VAT register, the transfer link,
        ' the installments, the schedule rows, the follow-up forms and the archive export.
        purchaseMovement = lastMovement
        formattedMovement = AmountFormatter.FormatNumberText(purchaseMovement)

        ' Appends a blank record. Each following sx_Replace fills one named field of that record,
        ' up to the 1024 length given.
        sx_AppendBlank()
        ' Joins characters 1-2, 4-5 and 7-10, dropping the separators. A text shaped AA/BB/CCCC
        ' becomes AABBCCCC.
        documentDigits = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4) 'DATA DOCUMENTO
        registrationDigits = Mid(DateText, 1, 2) & Mid(DateText, 4, 2) & Mid(DateText, 7, 4) 'DATA REGISTRAZIONE
        sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(purchaseMovement)))
        sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentDigits))
        sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(registrationDigits))
        sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(operationDescription))
        ' Uses the fifth character of DefaultDocType. Padding with five spaces keeps Mid valid for
        ' shorter codes, and the resulting blank is then removed by Trim.
        sx_Replace(StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(DefaultDocType & Space(5), 5, 1))))
        ' The purchase entry pads the series code with two spaces; the sales entry writes it bare.
        sx_Replace(StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(seriesCode & Space(2)))
        sx_Replace(StringTable.GetString2(320102), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
        ' The attachment field is cleared only when no attachment name is set and the attachment
        ' was removed. Otherwise it gets the progressive number, which was assigned only when the
        ' attachment file exists.
        If Trim(AttachmentName) = "" And _attachmentRemoved Then
            sx_Replace(StringTable.GetString2(94606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
        Else
            sx_Replace(StringTable.GetString2(94606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(attachmentText))
        End If

        ' The counterpart line is 7 characters of account, 9 of amount and 1 of side, 17 in all.
        ' Its amount is purchase VAT plus taxable, not the typed invoice total.
        accountCode = Mid(mskConto.Text & Space(7), 1, 7)
        vatTotal = Math.Round(purchaseVat + purchaseTaxableTotal, 2)
        amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(vatTotal, 9)) & Space(9), 1, 9)
        sideText = Mid(_deskState & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText))

        ' Every journal line is also added to the balance list, but only when its account code is
        ' not blank.
        account = New classConti
        With account
            .sCodice = accountCode 'conto fornitore
            .sDareAvere = sideText ' dare/avere
            .dImporto = vatTotal 'importo
            If .sCodice.Trim() <> "" Then accounts.Add(account)
        End With

        '*** MEMORIZZO I CONTI CONTENUTI NEL GRID
        For slot = 1 To 9
            ' Each grid line is packed into 32 characters: account 7, amount 9, side 1,
            ' description 14 and flag 1. Trim(Str(slot)) removes Str's leading space, so the field
            ' names end in 1 to 9.
            accountCode = Mid(New String(purchaseRows(slot).Part1) & Space(7), 1, 7) 'CODICE CONTO
            amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(purchaseRows(slot).Part2), 9)) & Space(9), 1, 9) 'IMPORTO
            sideText = Mid(New String(purchaseRows(slot).Part6) & Space(1), 1, 1) 'DARE AVERE
            descText = Mid(New String(purchaseRows(slot).Part7) & Space(14), 1, 14) 'DESCRIZIONE CONTO
            flagText = Mid(New String(purchaseRows(slot).Part5) & Space(1), 1, 1)

            sx_Replace(StringTable.GetString2(113250) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText & descText & flagText))
            ' A second per-slot field carries the full description, which can be longer than the
            ' 14 characters kept in the packed line.
            sx_Replace(StringTable.GetString2(134940) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(purchaseDescriptions(slot))))

            account = New classConti
            With account
                .sCodice = accountCode
                .sDareAvere = sideText
                ' The balance amount comes from Val of the normalized text, not from the formatted
                ' 9-character field.
                .dImporto = CDec(Val(New String(purchaseRows(slot).Part2)))
                If .sCodice.Trim() <> "" Then accounts.Add(account)
            End With
        Next slot

        '*** VOCE DI RIEPILOGO IVA
        accountCode = Mid(_fiscalCode & Space(7), 1, 7)
        amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(purchaseVat, 9)) & Space(9), 1, 9)
        sideText = Mid(_decimalSeparator & Space(1), 1, 1)
        descText = Mid(operationDescription & Space(14), 1, 14)
        flagText = StringTable.GetString2(360)
        sx_Replace(StringTable.GetString2(489920), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText & descText & flagText))
        ' RateCount is stored as a double alongside the summary line.
        sx_PutDouble(StringTable.GetString2(490636), CDbl(RateCount))

        account = New classConti
        With account
            .sCodice = accountCode
            .sDareAvere = sideText
            .dImporto = purchaseVat
            If .sCodice.Trim() <> "" Then accounts.Add(account)
        End With

        ' ApplyMode is called with the purchase routing number. A result of 3 closes all cursors
        ' and exits with posted still False, after the purchase journal record has already been
        ' appended.
        routeResult = 0
        ModeRouting.ModeRouter.ApplyMode(NextDebitNumber, routeResult, StringTable.GetString2(70))
        If routeResult = 3 Then  'SE PREMUTO ESCAPE
            sx_CloseAll()
            Exit Sub
        End If
        '-------------------------------
        ' REGISTRO IVA ACQUISTI
        '-------------------------------
        protocolNumber = ""

        ' Switches to the VAT register table for the purchase side.
        sx_Select(BatchRunner.Setting144)

        '*** VADO IN FONDO
        sx_GoBottom()

        ' An empty register takes its first protocol from a setting field chosen by
        ' NextDebitNumber 17 to 20, minus 1, so that the +1 below yields the configured start.
        ' Example: a setting of 1 gives 0, then 1. For any other routing number the text stays
        ' empty and the protocol starts at 1.
        If sx_Eof() <> 0 Then
            '*** SE NON C'E' ANCORA NESSUNA REGISTRAZIONE PRENDO IL NUMERO INIZIALE
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)

            Select Case NextDebitNumber
                Case 17
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453582)) - 1))
                Case 18
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453602)) - 1))
                Case 19
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453622)) - 1))
                Case 20
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453642)) - 1))
            End Select
            sx_Close()
            sx_Select(BatchRunner.Setting144)
        Else
            ' Otherwise the last protocol in the register is normalized and incremented below.
            Dim lastProtocol As String = sx_GetString(StringTable.GetString2(135010))
            protocolNumber = AmountFormatter.NormalizeText(lastProtocol)
        End If
        ' Str gives a leading space, so the text is " 5" for protocol 5. The sales branch trims
        ' it; this one hands it to FormatNumber unchanged.
        protocolNumber = Str(Val(protocolNumber) + 1)

        vatMonth = ""
        ' When the VAT date's year is later than the registration year, 12 is added to the month.
        ' Month 01 of the following year becomes 13, formatted with the table format string.
        If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
            vatMonth = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
        Else
            vatMonth = Mid(txtDataIVA.Text, 4, 2)
        End If

        sx_Select(BatchRunner.Setting144)

        ' The register record is appended only after the protocol and month are known.
        sx_AppendBlank()

        documentDigits = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4) 'DATA DOCUMENTO
        ' In the register, the registration digits come from the VAT date, while the journal used
        ' the registration date.
        registrationDigits = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        sx_Replace(StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(protocolNumber)))
        sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(purchaseMovement)))
        sx_Replace(StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskNumFT.Text))
        sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentDigits))
        sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(registrationDigits))
        sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(operationDescription))
        sx_Replace(StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vatMonth))
        sx_Replace(StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vatYear))

        accountCode = Mid(mskConto.Text & Space(7), 1, 7)
        vatTotal = Math.Round(purchaseVat + purchaseTaxableTotal, 2)
        amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(vatTotal, 9)) & Space(9), 1, 9)
        sideText = Mid(_deskState & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText))

        For slot = 1 To 9
            accountCode = Mid(New String(purchaseRows(slot).Part1) & Space(7), 1, 7) 'codice conto
            amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(purchaseRows(slot).Part2), 9)) & Space(9), 1, 9) 'importo
            ' Register lines hold the 3-character VAT code where journal lines hold the side. The
            ' layout is account 7, amount 9, VAT code 3, VAT amount 9, flag 1, side 1 and
            ' description 14, 44 characters in all.
            sideText = Mid(Trim(New String(purchaseRows(slot).Part3)) & Space(3), 1, 3)

            ' When both the VAT code and the VAT amount evaluate to zero, the raw VAT text is
            ' kept. Otherwise it is formatted to 9 characters.
            If Val(purchaseTaxable(slot)) = 0 And Val(New String(purchaseRows(slot).Part4)) = 0 Then
                descText = Mid(Trim(New String(purchaseRows(slot).Part4)) & Space(9), 1, 9)
            Else
                descText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(purchaseRows(slot).Part4), 9)) & Space(9), 1, 9)
            End If

            flagText = Mid(New String(purchaseRows(slot).Part5) & Space(1), 1, 1)
            sideText2 = Mid(New String(purchaseRows(slot).Part6) & Space(1), 1, 1) 'dare avere
            descText2 = Mid(New String(purchaseRows(slot).Part7) & Space(14), 1, 14)
            ' The VAT code is also stored on its own, padded or cut to 6 characters, in a per-slot
            ' field.
            vatCodeField = Mid(Trim(purchaseTaxable(slot)) & Space(6), 1, 6)

            sx_Replace(StringTable.GetString2(113250) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText & descText & flagText & sideText2 & descText2))
            sx_Replace(StringTable.GetString2(30308) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vatCodeField))
        Next slot

        ' The register record is committed and the register closed before the sales side reselects
        ' tables.
        sx_Commit()
        sx_Select(BatchRunner.Setting144)
        sx_Close()

        ' Only when CacheMinutes is 4. The ledger total is the invoice total minus purchase VAT
        ' plus ledgerBalance, so 122.00 with 22.00 VAT and a zero balance posts 100.00.
        If AppState.CacheMinutes = 4 Then
            ledgerOther = 0
            ledgerPaid = ledgerBalance
            ledgerTotal = invoiceTotal - purchaseVat + ledgerBalance
            ClinicLedger.LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(purchaseMovement), DefaultDocType, mskConto.Text, _deskState,
              CDbl(ledgerTotal), CDbl(ledgerPaid), 0, CDbl(ledgerOther), 0, 0, 0)
        End If

        '---------------------------------------------------
        ' PRIMA NOTA DELLA FATTURA DI VENDITA
        '---------------------------------------------------
        sx_Select(BatchRunner.LastIndexThird)
        ' Read after the purchase entry was appended, so the sales number follows that entry's
        ' number.
        sx_GoBottom()
        lastId = sx_GetString(StringTable.GetString2(134854))
        lastMovement = AmountFormatter.NormalizeTextSafe(lastId)
        lastMovement = AmountFormatter.IncrementWithLimits(lastMovement)

        ' The same sentinel check as the purchase entry. The purchase records written so far stay
        ' in place.
        If lastMovement = StringTable.GetString2(30804) Then
            sx_CloseAll()
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If

        salesMovement = lastMovement

        ' The Mid statement overwrites the first three characters of the payment description with
        ' the operation description's first three, without changing its length. It is skipped when
        ' the description is empty.
        If paymentDescription <> "" Then Mid(paymentDescription, 1, 3) = Mid(mskDeskOp.Text, 1, 3)

        sx_AppendBlank()

        documentDigits = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4) 'DATA DOCUMENTO
        registrationDigits = Mid(DateText, 1, 2) & Mid(DateText, 4, 2) & Mid(DateText, 7, 4)

        sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(salesMovement)))
        sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentDigits))
        sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(registrationDigits))
        sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(paymentDescription))
        sx_Replace(StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(132828) & Mid(DefaultDocType & Space(5), 5, 1))))
        sx_Replace(StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(seriesCode))

        ' The customer total is sales VAT plus sales taxable from the sales grid. It is not
        ' compared to the typed invoice total.
        customerTotal = Math.Round(salesVat + salesTaxableTotal, 2)
        accountCode = Mid(txtCodCliente.Text & Space(7), 1, 7)
        amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(customerTotal, 9)) & Space(9), 1, 9)
        ' The sales counterpart uses _altDeskState where the purchase side used _deskState.
        sideText = Mid(_altDeskState & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText))

        account = New classConti
        With account
            .sCodice = accountCode
            .sDareAvere = sideText
            .dImporto = customerTotal
            If .sCodice.Trim() <> "" Then accounts.Add(account)
        End With

        For slot = 1 To 9
            accountCode = Mid(New String(salesRows(slot).Part1) & Space(7), 1, 7)
            amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(salesRows(slot).Part2), 9)) & Space(9), 1, 9)
            sideText = Mid(New String(salesRows(slot).Part6) & Space(1), 1, 1)
            descText = Mid(New String(salesRows(slot).Part7) & Space(14), 1, 14)
            flagText = Mid(New String(salesRows(slot).Part5) & Space(1), 1, 1)

            sx_Replace(StringTable.GetString2(113250) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText & descText & flagText))
            ' Receives the full Part7, which already carries the DefaultDocType prefix for rows
            ' that have an account.
            sx_Replace(StringTable.GetString2(134940) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(New String(salesRows(slot).Part7)))

            account = New classConti
            With account
                .sCodice = accountCode
                .sDareAvere = sideText
                .dImporto = CDec(Val(New String(salesRows(slot).Part2)))
                If .sCodice.Trim() <> "" Then accounts.Add(account)
            End With
        Next slot

        ' The side for the sales VAT summary is _altSeparator, used without the one-character cut
        ' applied elsewhere.
        accountCode = Mid(_salesVatCode & Space(7), 1, 7)
        amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(salesVat, 9)) & Space(9), 1, 9)
        sideText = _altSeparator
        descText = Mid(operationDescription & Space(14), 1, 14)
        flagText = StringTable.GetString2(360)
        sx_Replace(StringTable.GetString2(489920), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText & descText & flagText))
        ' SalesRateCount plays the role that RateCount played on the purchase summary.
        sx_PutDouble(StringTable.GetString2(490636), CDbl(SalesRateCount))

        routeResult = 0
        ' Same routing step as the purchase side, using NextCreditNumber. A result of 3 leaves
        ' both purchase records and this sales entry written.
        ModeRouting.ModeRouter.ApplyMode(NextCreditNumber, routeResult, StringTable.GetString2(70))
        If routeResult = 3 Then  'SE PREMUTO ESCAPE
            sx_CloseAll()
            Exit Sub
        End If
        '-------------------------------
        ' REGISTRO IVA VENDITE
        '-------------------------------
        sx_Select(BatchRunner.Setting144)
        sx_GoBottom()

        ' Same start-number rule as the purchase register, with the setting field chosen by
        ' NextCreditNumber 21 to 24.
        If sx_Eof() <> 0 Then
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)

            Select Case NextCreditNumber
                Case 21
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453662)) - 1))
                Case 22
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453682)) - 1))
                Case 23
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453702)) - 1))
                Case 24
                    protocolNumber = Trim(Str(sx_GetInteger(StringTable.GetString2(453722)) - 1))
            End Select
            sx_Close()
            sx_Select(BatchRunner.Setting144)
        Else
            Dim lastProtocol As String = sx_GetString(StringTable.GetString2(135010))
            protocolNumber = AmountFormatter.NormalizeText(lastProtocol)
        End If
        ' Trimmed here, so no leading space reaches FormatNumber.
        protocolNumber = Str(Val(protocolNumber) + 1).Trim()

        sx_Select(BatchRunner.Setting144)
        sx_AppendBlank()

        documentDigits = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4) 'DATA DOCUMENTO
        ' As on the purchase side, the register dates come from the VAT date.
        registrationDigits = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        sx_Replace(StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(protocolNumber)))
        sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(salesMovement)))
        sx_Replace(StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskNumFT.Text))
        sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentDigits))
        sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(registrationDigits))
        sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(paymentDescription))
        sx_Replace(StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vatMonth))
        sx_Replace(StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vatYear))

        ' The counterpart line repeats customerTotal and the alternate side from the sales journal
        ' entry.
        accountCode = Mid(txtCodCliente.Text & Space(7), 1, 7)
        amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(customerTotal, 9)) & Space(9), 1, 9)
        sideText = Mid(_altDeskState & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText))

        For slot = 1 To 9
            accountCode = Mid(New String(salesRows(slot).Part1) & Space(7), 1, 7)
            amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(salesRows(slot).Part2), 9)) & Space(9), 1, 9)
            sideText = Mid(Trim(New String(salesRows(slot).Part3)) & Space(3), 1, 3)

            If Val(salesTaxable(slot)) = 0 And Val(New String(salesRows(slot).Part4)) = 0 Then
                descText = Mid(Trim(New String(salesRows(slot).Part4)) & Space(9), 1, 9)
            Else
                descText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(salesRows(slot).Part4), 9)) & Space(9), 1, 9)
            End If

            flagText = Mid(New String(salesRows(slot).Part5) & Space(1), 1, 1)
            sideText2 = Mid(New String(salesRows(slot).Part6) & Space(1), 1, 1)
            descText2 = Mid(New String(salesRows(slot).Part7) & Space(14), 1, 14)
            vatCodeField = Mid(Trim(salesTaxable(slot)) & Space(6), 1, 6)

            sx_Replace(StringTable.GetString2(113250) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText & descText & flagText & sideText2 & descText2))
            sx_Replace(StringTable.GetString2(30308) & Trim(Str(slot)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vatCodeField))
        Next slot

        ' The sales register record is committed and the register closed before the transfer entry
        ' is built.
        sx_Commit()
        sx_Select(BatchRunner.Setting144)
        sx_Close()

        '---------------------------------------------------
        ' PRIMA NOTA DEL GIROCONTO
        '---------------------------------------------------
        sx_Select(BatchRunner.LastIndexThird)
        ' The transfer movement number is read after the sales entry was appended, so the three
        ' entries are numbered in sequence.
        sx_GoBottom()
        lastId = sx_GetString(StringTable.GetString2(134854))
        lastMovement = AmountFormatter.NormalizeTextSafe(lastId)
        lastMovement = AmountFormatter.IncrementWithLimits(lastMovement)

        ' Unlike the earlier aborts, the form is closed without being hidden first.
        If lastMovement = StringTable.GetString2(30804) Then
            sx_CloseAll()
            Me.Close()
            Exit Sub
        End If

        giroMovement = lastMovement
        ' The transfer entry's description is a table text followed by the operation description.
        giroDescription = StringTable.GetString2(504008) & mskDeskOp.Text

        ' A row with a non-zero credit is written as a credit with side text 46. Otherwise the
        ' debit amount is used with side text 64. When a row holds both, the credit wins and the
        ' debit is not written.
        For row = 0 To 8
            Dim debitText As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(row, 2))
            Dim creditText As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(row, 3))
            giroRows(row + 1).Part1 = FlexGC.TextMatrix(row, 0)
            giroRows(row + 1).Part7 = FlexGC.TextMatrix(row, 4)
            If Val(creditText) <> 0 Then
                giroRows(row + 1).Part2 = creditText
                giroRows(row + 1).Part6 = StringTable.GetString2(46)
            Else
                giroRows(row + 1).Part2 = debitText
                giroRows(row + 1).Part6 = StringTable.GetString2(64)
            End If
        Next row

        ' Appended to the same journal table as the purchase and sales entries.
        sx_AppendBlank()

        documentDigits = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4) 'DATA DOCUMENTO
        registrationDigits = Mid(DateText, 1, 2) & Mid(DateText, 4, 2) & Mid(DateText, 7, 4)

        'CREO LE RIGHE DELLA PRIMA NOTA CONTABILE
        sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(giroMovement)))
        sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentDigits))
        sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(registrationDigits))
        sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(giroDescription))
        ' The transfer entry writes DefaultDocType whole, and a fixed table text as its series.
        sx_Replace(StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DefaultDocType))
        sx_Replace(StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))

        For slot = 1 To 9
            ' Packed with the same 32-character layout as the invoice entries.
            accountCode = Mid(New String(giroRows(slot).Part1) & Space(7), 1, 7)
            amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(giroRows(slot).Part2), 9)) & Space(9), 1, 9)
            sideText = Mid(New String(giroRows(slot).Part6) & Space(1), 1, 1)
            descText = Mid(New String(giroRows(slot).Part7) & Space(14), 1, 14)
            flagText = Mid(New String(giroRows(slot).Part5) & Space(1), 1, 1)

            ' Transfer fields are numbered slot-1, that is 0 to 8, while the invoice entries use 1
            ' to 9.
            sx_Replace(StringTable.GetString2(113250) & Trim(Str(slot - 1)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode & amountText & sideText & descText & flagText))
            sx_Replace(StringTable.GetString2(134940) & Trim(Str(slot - 1)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(New String(giroRows(slot).Part7))) 'CONTO

            account = New classConti
            With account
                .sCodice = accountCode
                .sDareAvere = sideText
                .dImporto = CDec(Val(New String(giroRows(slot).Part2)))
                If .sCodice.Trim() <> "" Then accounts.Add(account)
            End With
        Next slot

        '*** COLLEGAMENTO FRA I TRE MOVIMENTI
        linkedMovements = AmountFormatter.FormatNumberText(purchaseMovement) & StringTable.GetString2(1474) &
                          AmountFormatter.FormatNumberText(salesMovement) & StringTable.GetString2(1474) &
                          AmountFormatter.FormatNumberText(giroMovement) & StringTable.GetString2(1474) & DefaultDocType
        ' The three movement numbers and DefaultDocType are joined with a table separator and
        ' stored on the transfer record only.
        sx_Replace(StringTable.GetString2(135248), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(linkedMovements))
        ' The flow field is set to 0 for the transfer entry, where the invoice entries stored the
        ' rate counts.
        sx_PutDouble(StringTable.GetString2(490636), 0) 'flusso

        sx_Select(BatchRunner.LastIndexThird)
        ' The journal is closed before balances are updated, so every account line gathered from
        ' the three entries is applied in one call.
        sx_Close() 'chiudo il file primanota

        '*** AGGIORNO I SALDI DEI CONTI
        DatabaseAccess.LedgerDatabase.UpdateAccountBalances(accounts, False)

        ' Installments are saved only when the box is checked, keyed by the purchase movement
        ' number and built from the purchase rows.
        If chkRatei.Checked Then SaveInstallments(AmountFormatter.FormatNumberText(purchaseMovement), purchaseRows)

        ' Trim returns an empty string for an unassigned string, so nothing is saved when the
        ' attachment file did not exist.
        If Trim(attachmentText) <> "" Then AmountTools.AppHelpers.SaveDocument(AttachmentName, attachmentText)

        ' There are four slots, but only the first is filled, so at most one schedule row is
        ' written.
        Dim scheduleDescriptions(3) As String
        Dim scheduleAmounts(3) As Decimal

        If seriesCode = StringTable.GetString2(396) Then
            descriptionSuffix = ""
            ' A suffix is added only when the combined description is longer than five characters
            ' after trimming.
            If Trim(CombinedDescription) <> "" And Len(Trim(CombinedDescription)) > 5 Then descriptionSuffix = StringTable.GetString2(498102) & CombinedDescription

            scheduleDescriptions(0) = mskDeskOp.Text & StringTable.GetString2(480) & descriptionSuffix
            scheduleDescriptions(1) = ""
            scheduleDescriptions(2) = ""
            scheduleDescriptions(3) = ""
            ' The full typed invoice total, normalized but not rounded here.
            scheduleAmounts(0) = CDec(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)))
            scheduleAmounts(1) = 0
            scheduleAmounts(2) = 0
            scheduleAmounts(3) = 0

            registrationDate = mskDataReg.Text

            ' The default kind is replaced when the document type text matches one of three table
            ' entries. Unmatched types keep the default.
            paymentKind = StringTable.GetString2(28506)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(277970) Then paymentKind = StringTable.GetString2(498116)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(278072) Then paymentKind = StringTable.GetString2(498124)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(278174) Then paymentKind = StringTable.GetString2(498132)

            ' Numbering starts at 1 for an empty table; otherwise it is the last stored number
            ' plus 1.
            Dim scheduleNumber As Integer = 1
            If BatchRunner.OpenScheduleTable(StringTable.GetString2(70), True) Then
                sx_GoBottom()
                Dim lastNumber As String
                If Not sx_Eof() Then
                    lastNumber = sx_GetString(StringTable.GetString2(258990))
                    scheduleNumber = CInt(Val(lastNumber) + 1)
                End If

                ' Only non-empty descriptions produce a row, and each row takes the next number.
                For scheduleIndex = 0 To UBound(scheduleDescriptions)
                    Dim description As String = scheduleDescriptions(scheduleIndex)
                    If description <> "" Then
                        amountDue = scheduleAmounts(scheduleIndex)
                        openAmount = 0
                        paidAmount = 0
                        settledAmount = 0
                        sx_AppendBlank()
                        sx_Replace(StringTable.GetString2(258972), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(registrationDate))
                        sx_Replace(StringTable.GetString2(258990), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(scheduleNumber.ToString(StringTable.GetString2(486))))
                        sx_Replace(StringTable.GetString2(29664), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(paymentKind))
                        sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(description))
                        ' Links the schedule row to the purchase movement, formatted when that
                        ' number was assigned.
                        sx_Replace(StringTable.GetString2(489936), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(formattedMovement))
                        sx_Replace(StringTable.GetString2(240000), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                        sx_PutDouble(StringTable.GetString2(259002), CDbl(amountDue))
                        sx_PutDouble(StringTable.GetString2(259020), CDbl(paidAmount))
                        sx_PutDouble(StringTable.GetString2(259030), CDbl(openAmount))
                        ' The paid, open and settled figures are all zero here. paidAmount fills
                        ' two fields.
                        sx_PutDouble(StringTable.GetString2(259046), CDbl(paidAmount))
                        scheduleNumber += 1
                    End If
                Next scheduleIndex

                ' If the schedule table cannot be opened, these rows are skipped silently and
                ' posting continues.
                sx_Select(BatchRunner.SecondCursor4)
                sx_Close()
            End If
        End If

        '*** CHIUDE IL DATABASE
        sx_CloseAll()

        ' Set before the optional follow-up dialogs are shown.
        IsPrinting = True

        ' The follow-up form is shown only in paged mode, after a confirmation dialog. ProxyPort 1
        ' opens it with accounting disabled; ProxyPort 2 adds the company code and enables
        ' accounting.
        If AppState.IsPaged Then
            Dim confirmDialog As New PostingDialogs.PostingConfirmDialog
            confirmDialog.ShowDialog()

            If AppState.ProxyPort = 1 Then
                Dim purchaseEntry As New Invoicing.InvoiceEntryForm
                With purchaseEntry
                    .txtDatReg.Text = DateText
                    .CompanyTypeCode = DefaultDocType
                    .txtNumOp.Text = purchaseMovement
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = mskConto.Text
                    .InvoiceDate = DocumentDate
                    ' Both forms receive the invoice total minus sales VAT, prefilled from the
                    ' purchase movement.
                    .TotalAmount = invoiceTotal - salesVat
                    .OperationDescription = operationDescription
                    .AccountingEnabled = False
                    .ForceTotalCalculation = False
                    ' The status text depends on whether _deskState equals the same table text
                    ' used as the debit side in the transfer entry.
                    If _deskState = StringTable.GetString2(64) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    .RefreshDueDates(purchaseMovement)
                    .ShowDialog()
                End With
                ' Disposed after the modal dialog returns, since ShowDialog does not dispose the
                ' form.
                purchaseEntry.Dispose()
            End If

            If AppState.ProxyPort = 2 Then
                Dim salesEntry As New Invoicing.InvoiceEntryForm
                With salesEntry
                    .CompanyTypeCode = DefaultDocType
                    .txtNumOp.Text = purchaseMovement
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = mskConto.Text
                    .InvoiceDate = DocumentDate
                    .TotalAmount = invoiceTotal - salesVat
                    .OperationDescription = operationDescription
                    .CompanyCode = ConfigValue6
                    .AccountingEnabled = True
                    .txtDatReg.Text = DateText
                    .ForceTotalCalculation = False
                    If _deskState = StringTable.GetString2(64) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    .RefreshDueDates(purchaseMovement)
                    .ShowDialog()
                End With
                salesEntry.Dispose()
            End If
        End If

        ' In read-only mode, one record each for the purchase, sales and transfer movements is
        ' exported to a file with a stamped name.
        If AppState.IsReadOnly Then
            Dim archiveName = DataFileTools.FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim records As New List(Of DataFileTools.FileHelper.RecordEntry)

            Dim record As New DataFileTools.FileHelper.RecordEntry
            record.Title = purchaseMovement
            record.Detail = StringTable.GetString2(46)
            record.Note = AppState.ArchiveDocumentType
            records.Add(record)

            record = New DataFileTools.FileHelper.RecordEntry
            record.Title = salesMovement
            record.Detail = StringTable.GetString2(46)
            record.Note = AppState.ArchiveDocumentType
            records.Add(record)

            record = New DataFileTools.FileHelper.RecordEntry
            record.Title = giroMovement
            record.Detail = StringTable.GetString2(46)
            record.Note = AppState.ArchiveDocumentType
            records.Add(record)

            DataFileTools.FileHelper.ExportRecords(archiveName, records)
        End If

        ' Reached only after every write and optional step has returned.
        posted = True

    End Sub

End Class
End Namespace
