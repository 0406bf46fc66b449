' Validates a VAT entry from the invoice form and posts it as three linked movements: purchase,
' sales and payment. The purchase and sales movements each also get a VAT-register record. Rows
' from the FlexFA, FlexFV and FlexGC grids are copied into fixed-width row buffers and checked
' against the invoice total and the debit/credit balance. They are then written field by field
' through the sx_ table calls, and each movement is numbered from the last key in its table. Every
' account line written is collected in a list that updates balances after the tables are closed.
' Ratei records, an attachment, schedule notes, follow-up entry forms and an archive export come
' after that.
Imports System.IO
Imports System.Math
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports ApolloFormatting
Imports Data
Imports SessionState
Imports Calculations
Imports Accounting
Imports ModeRouting
Imports ClinicLedger
Imports DatabaseAccess
Imports AmountTools
Imports DataFileTools

Namespace Invoicing5
    Partial Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' Runs the whole save in one pass and reports through the ByRef flag. The flag is set
        ''' False at the start and turns True only at the very end, so every validation failure,
        ''' user cancel or table error exits with it still False. An invalid date also leaves it
        ''' False, because that branch shows a dialog and never reaches the posting code.
        ''' </summary>
        Private Sub SaveVatEntries(ByRef completed As Boolean)

            ' These shared VAT account codes are taken from the text boxes before any check runs.
            ' They are used later as the account of the purchase VAT line and the sales VAT line.
            PurchaseVatCode = txtCodIVAACQ.Text.Trim()
            SalesVatCode = txtCodIVAVEN.Text.Trim()
            completed = False
            ' String-table entry 100 is kept as the register code for the header records. Nothing
            ' in this method reassigns it, so the later comparison against the same entry always
            ' holds, and the schedule-note block runs on every save that gets that far.
            Dim registerCode As String = StringTable.GetString2(100)
            Dim attachmentName As String = ""
            Dim scheduleValue1 As Decimal
            Dim scheduleValue2 As Decimal
            Dim scheduleAmount As Decimal
            Dim noteIndex As Integer
            Dim reasonText As String
            Dim scheduleDate As String
            Dim referenceText As String
            Dim clientTotal As Decimal
            Dim ledgerAmount As Decimal
            Dim ledgerOther As Decimal
            Dim ledgerZero As Decimal
            Dim amountCode As String
            Dim sequenceResult As Integer
            Dim accountCode As String
            Dim amountText As String
            Dim signText As String
            Dim detailText As String
            Dim dueText As String
            Dim kindText As String
            Dim causeText As String
            Dim supplierTotal As Decimal
            Dim regDateText As String
            Dim docDateText As String
            Dim operationNumber As String
            Dim sequenceText As String
            Dim closeCode As Integer
            Dim rowAmount As Decimal
            Dim rowIndex As Integer
            Dim gridRow As Integer
            Dim salesDescription As String
            Dim operationText As String
            Dim vatDate As String
            Dim regDate As String
            Dim referenceYear As String
            Dim invoiceTotal As Decimal
            Dim accounts As List(Of classConti)
            Dim paymentRows As RecordExporter.FixedCharLayoutOne()
            Dim purchaseVat As String()
            Dim salesVat As String()
            Dim purchaseRows As RecordExporter.FixedCharLayoutOne()
            Dim salesRows As RecordExporter.FixedCharLayoutOne()
            Dim purchaseCauses(9) As Object
            ' Each buffer holds ten slots, but only slots 1 to 9 are used. Grid row r is stored in
            ' slot r + 1, so slot 0 stays unused throughout.
            accounts = New List(Of classConti)()
            paymentRows = New RecordExporter.FixedCharLayoutOne(9) {}
            purchaseVat = New String(9) {}
            salesVat = New String(9) {}
            purchaseRows = New RecordExporter.FixedCharLayoutOne(9) {}
            salesRows = New RecordExporter.FixedCharLayoutOne(9) {}
            ' These two calls run before any validation. Their effects therefore happen even when
            ' the save is later abandoned.
            FillOutputVarsForLUD(purchaseRows, salesRows)
            UpdateRateiGrid()
            ' RecordKey is cleared at the start of every save attempt, whether or not the save
            ' later succeeds.
            RecordKey = ""
            Dim checkResult As Short
            ' A document number is required, because it is written into both VAT-register records.
            ' Without it the method stops before touching any grid or table.
            If mskNumFT.Text = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If

            Dim formatter As DateFormatter
            Dim firstAccount As String
            Dim markedTotal As Decimal
            Dim unmarkedTotal As Decimal
            Dim vatAmountText As String
            Dim salesVatTotal As Decimal
            Dim salesNetTotal As Decimal
            Dim purchaseVatTotal As Decimal
            Dim purchaseNetTotal As Decimal
            Dim debitTotal As Decimal
            Dim creditTotal As Decimal
            Dim lastKey As String
            Dim purchaseNumber As String
            Dim account As classConti
            Dim protocolText As String
            Dim periodText As String
            Dim salesNumber As String
            Dim paymentNumber As String
            Dim paymentDescription As String
            Dim linkText As String

            ' Only the first nine rows of FlexFA are checked. A row with an account in column 0
            ' but an empty VAT code in column 3 aborts the save. Str adds a leading space, so the
            ' row index in the message reads " 4" for grid row 4.
            For checkRow As Integer = 0 To 8

                Dim firstCell As String = FlexFA.get_TextMatrix(checkRow, 0).Trim()
                Dim vatCell As String = FlexFA.get_TextMatrix(checkRow, 3).Trim()
                If (firstCell <> "" And vatCell = "") Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(checkRow) & StringTable.GetString2(491818), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub
                End If

            Next
            formatter = New DateFormatter()
            ' The three dates are reformatted in place before IsDate tests them. Every later Mid
            ' call assumes day, month and year sit at positions 1-2, 4-5 and 7-10 of the result.
            Me.mskDataDoc.Text = formatter.Format(Me.mskDataDoc.Text, StringTable.GetString2(1090))
            Me.mskDataReg.Text = formatter.Format(Me.mskDataReg.Text, StringTable.GetString2(1090))
            Me.txtDataIVA.Text = formatter.Format(Me.txtDataIVA.Text, StringTable.GetString2(1090))
            ' With the list frame hidden, the reference year is cut from characters 7 to 10 of the
            ' VAT date, so "dd/mm/yyyy" gives "yyyy". The spaces stop a short text from giving
            ' fewer than four characters. With the frame visible, the year typed in txtAnnoFatRif
            ' is used instead.
            If Me.frameElenchi.Visible = False Then
                referenceYear = Mid(Me.txtDataIVA.Text & Space(7), 7, 4)

            Else
                referenceYear = Me.txtAnnoFatRif.Text

            End If

            ' When both dates are invalid, the document-date message replaces the
            ' registration-date one. Focus also ends on the document date, so the user fixes the
            ' document date first.
            If IsDate(Me.mskDataReg.Text) = False Or IsDate(Me.mskDataDoc.Text) = False Then
                Dim dateDialog As New Dialogs.MessageDialog
                If IsDate(Me.mskDataReg.Text) = False Then
                    dateDialog.lblTesto.Text = StringTable.GetString2(491850)
                    Me.mskDataReg.Focus()

                End If

                If IsDate(Me.mskDataDoc.Text) = False Then
                    dateDialog.lblTesto.Text = StringTable.GetString2(491976)
                    Me.mskDataDoc.Focus()

                End If

                dateDialog.ShowDialog()

            Else
                ' The validated dates are copied into the shared DocumentDate and
                ' RegistrationDate. Every record written below takes its document and registration
                ' dates from these.
                DocumentDate = Me.mskDataDoc.Text
                RegistrationDate = Me.mskDataReg.Text
                ' A result of 3 from the configured-date check stops the save. The same
                ' checkResult variable is then reused by the next comparison, which reads a result
                ' of 1 as failure.
                Call DateChecks.CheckAgainstConfiguredDates(RegistrationDate, checkResult)
                If checkResult = 3 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                Call DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, checkResult)
                If checkResult = 1 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' The supplier account must have at least seven characters after trimming,
                ' matching the 7-character account field written in every row payload. An empty
                ' code also fails the length test.
                If Trim(Me.mskConto.Text) = "" Or Len(Trim(Me.mskConto.Text)) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' Only the first FlexFA row is required to hold a full account. Later rows may be
                ' blank and are simply skipped when the account list is built.
                firstAccount = FlexFA.get_TextMatrix(0, 0).Trim()
                If firstAccount = "" Or Len(firstAccount) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                regDate = Me.mskDataReg.Text
                vatDate = Me.txtDataIVA.Text
                ' Here the registration date is checked against the VAT date, again treating a
                ' result of 1 as a rejection.
                Call DateChecks.IsSecondDateEarlier(regDate, vatDate, checkResult)
                If checkResult = 1 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(497830), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                operationText = Me.mskDeskOp.Text
                salesDescription = Me.txtDeskFV.Text
                markedTotal = 0
                unmarkedTotal = 0
                gridRow = 0
                ' Copies purchase grid columns into the row buffers. Column 0 is the account, 2
                ' the net amount, 3 the VAT code, 4 the VAT amount, 5 the description, 6 the flag
                ' behind Part5, and 7 the mark that splits the VAT totals. Amounts go through
                ' NormalizeDecimalText so that Val can read them later.
                Do While gridRow <= 8
                    purchaseRows(gridRow + 1).Part1 = CType(FlexFA.get_TextMatrix(gridRow, 0), Char())
                    purchaseRows(gridRow + 1).Part2 = CType(AmountFormatter.NormalizeDecimalText(FlexFA.get_TextMatrix(gridRow, 2)), Char())
                    purchaseRows(gridRow + 1).Part3 = CType(FlexFA.get_TextMatrix(gridRow, 3), Char())
                    purchaseVat(gridRow + 1) = FlexFA.get_TextMatrix(gridRow, 3)

                    ' When the VAT code is zero, column 4 is stored as typed and counts toward
                    ' neither VAT total. Otherwise the normalized VAT amount is added to
                    ' markedTotal or unmarkedTotal, depending on whether column 7 contains
                    ' string-table entry 8578. unmarkedTotal feeds the ledger posting and the
                    ' second follow-up form.
                    If Val(purchaseVat(gridRow + 1)) = 0 Then
                        purchaseRows(gridRow + 1).Part4 = CType(FlexFA.get_TextMatrix(gridRow, 4), Char())

                    Else
                        vatAmountText = AmountFormatter.NormalizeDecimalText(FlexFA.get_TextMatrix(gridRow, 4))
                        purchaseRows(gridRow + 1).Part4 = CType(vatAmountText, Char())
                        If FlexFA.get_TextMatrix(gridRow, 7).Contains(StringTable.GetString2(8578)) Then
                            markedTotal = markedTotal + Val(vatAmountText)

                        Else
                            unmarkedTotal = unmarkedTotal + Val(vatAmountText)

                        End If

                    End If

                    ' Part5 becomes entry 106 when column 6 contains entry 8578, and entry 360
                    ' otherwise. This one-character flag is written as the last field of each row
                    ' payload.
                    If FlexFA.get_TextMatrix(gridRow, 6).Contains(StringTable.GetString2(8578)) Then
                        purchaseRows(gridRow + 1).Part5 = CType(StringTable.GetString2(106), Char())

                    Else
                        purchaseRows(gridRow + 1).Part5 = CType(StringTable.GetString2(360), Char())

                    End If

                    purchaseRows(gridRow + 1).Part7 = CType(FlexFA.get_TextMatrix(gridRow, 5), Char())
                    ' Rows that hold an account get a description prefixed with CurrentUser and
                    ' entry 501044. Blank rows keep column 5 as it is. The result goes to the
                    ' separate per-row description field, not into Part7.
                    If Trim(New String(purchaseRows(gridRow + 1).Part1)) <> "" Then
                        purchaseCauses(gridRow + 1) = CurrentUser & StringTable.GetString2(501044) & FlexFA.get_TextMatrix(gridRow, 5)
                    Else
                        purchaseCauses(gridRow + 1) = FlexFA.get_TextMatrix(gridRow, 5)

                    End If

                    gridRow += 1
                Loop
                gridRow = 0
                ' The sales grid fills its buffers the same way, with two differences. There is no
                ' marked/unmarked split of the VAT amounts, and the prefixed description is stored
                ' in Part7 itself, which the later per-row description field reads directly.
                Do While gridRow <= 8
                    salesRows(gridRow + 1).Part1 = CType(FlexFV.get_TextMatrix(gridRow, 0), Char())
                    salesRows(gridRow + 1).Part2 = CType(AmountFormatter.NormalizeDecimalText(FlexFV.get_TextMatrix(gridRow, 2)), Char())
                    salesRows(gridRow + 1).Part3 = CType(FlexFV.get_TextMatrix(gridRow, 3), Char())
                    salesVat(gridRow + 1) = FlexFV.get_TextMatrix(gridRow, 3)

                    If Val(salesVat(gridRow + 1)) = 0 Then
                        salesRows(gridRow + 1).Part4 = CType(FlexFV.get_TextMatrix(gridRow, 4), Char())
                    Else
                        salesRows(gridRow + 1).Part4 = CType(AmountFormatter.NormalizeDecimalText(FlexFV.get_TextMatrix(gridRow, 4)), Char())
                    End If

                    If FlexFV.get_TextMatrix(gridRow, 6).Contains(StringTable.GetString2(8578)) Then
                        salesRows(gridRow + 1).Part5 = CType(StringTable.GetString2(106), Char())
                    Else
                        salesRows(gridRow + 1).Part5 = CType(StringTable.GetString2(360), Char())
                    End If

                    If Trim(New String(salesRows(gridRow + 1).Part1)) <> "" Then
                        salesRows(gridRow + 1).Part7 = CType(CurrentUser & StringTable.GetString2(501044) & Trim(FlexFV.get_TextMatrix(gridRow, 5)), Char())
                    Else
                        salesRows(gridRow + 1).Part7 = CType(Trim(FlexFV.get_TextMatrix(gridRow, 5)), Char())
                    End If

                    gridRow += 1
                Loop
                salesVatTotal = 0
                salesNetTotal = 0
                purchaseVatTotal = 0
                purchaseNetTotal = 0
                ' For each sales row, a rounded net amount above AppState.Increment aborts the
                ' save. VAT is summed only for rows whose VAT code in Part3 is non-zero, and the
                ' net amount is always summed. For example, rows of 100.00 net with 22.00 VAT and
                ' 50.00 net with code 0 give salesNetTotal 150.00 and salesVatTotal 22.00.
                For rowIndex = 1 To 9
                    If Round(Val(New String(salesRows(rowIndex).Part2)), 2) > AppState.Increment Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        Exit Sub

                    End If

                    If Not Val(New String(salesRows(rowIndex).Part3)) = 0 Then
                        rowAmount = Round(Val(New String(salesRows(rowIndex).Part4)), 2)
                        salesVatTotal = Round(salesVatTotal + rowAmount, 2)
                    End If
                    salesNetTotal = salesNetTotal + Round(Val(New String(salesRows(rowIndex).Part2)), 2)

                Next
                ' The invoice total comes from the total box, normalized and rounded to cents. A
                ' negative total stops the save before the purchase rows are summed.
                invoiceTotal = Round(Val(AmountFormatter.NormalizeDecimalText(Me.mskTotFattura.Text)), 2)
                If invoiceTotal < 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                rowIndex = 1
                ' The purchase rows get the same per-row limit check. Here the VAT-code test reads
                ' the purchaseVat copy of column 3 rather than Part3. The sums give the supplier
                ' total that must match the invoice.
                Do While rowIndex <= 9
                    If Round(Val(New String(purchaseRows(rowIndex).Part2)), 2) > AppState.Increment Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    If Not Val(purchaseVat(rowIndex)) = 0 Then
                        rowAmount = Round(Val(New String(purchaseRows(rowIndex).Part4)), 2)
                        purchaseVatTotal = Round(purchaseVatTotal + rowAmount, 2)
                    End If
                    purchaseNetTotal = purchaseNetTotal + Round(Val(New String(purchaseRows(rowIndex).Part2)), 2)
                    rowIndex += 1
                Loop
                If invoiceTotal > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' A mismatch shows the difference. For example, invoice 122.00 against net 100.00
                ' plus VAT 21.00 gives 1.00. Escape followed by Yes closes the whole form. Any key
                ' other than F7, including Escape followed by No, only stops the save, while F7
                ' continues and posts despite the difference.
                If Round(purchaseVatTotal + purchaseNetTotal, 2) <> Round(invoiceTotal, 2) Then

                    Dim difference As Decimal = Round(invoiceTotal - (purchaseVatTotal + purchaseNetTotal), 2)
                    Dim differenceText As String = StringTable.GetString2(497956) & CStr(difference)
                    Dim popup As New MessageDialogs.MessagePopupForm
                    popup.lblTesto.Text = StringTable.GetString2(324728) & differenceText & StringTable.GetString2(498038)
                    popup.ShowDialog()
                    closeCode = popup.CloseCode
                    popup.Close()

                    If closeCode = System.Windows.Forms.Keys.Escape Then

                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                            sx_CloseAll()
                            Me.Visible = False
                            Me.Close()
                            Exit Sub
                        End If

                    End If

                    If Not closeCode = System.Windows.Forms.Keys.F7 Then
                        Exit Sub
                    End If

                End If

                debitTotal = 0
                creditTotal = 0
                ' Every FlexGC row is summed, not just the first nine, with running totals rounded
                ' to cents at each step. Debit and credit must match exactly, and the message
                ' shows debit minus credit.
                For gridRow = 0 To Me.FlexGC.RowCount - 1

                    Dim debitAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.get_TextMatrix(gridRow, 2)))
                    Dim creditAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.get_TextMatrix(gridRow, 3)))
                    debitTotal = Round(debitTotal + debitAmount, 2)
                    creditTotal = Round(creditTotal + creditAmount, 2)
                Next

                If debitTotal <> creditTotal Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(501082) & Str(debitTotal - creditTotal) & StringTable.GetString2(501164), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Exit Sub

                End If

                ' A progressive number is reserved only when the attachment file exists. That
                ' number is stored in the purchase header now, while the file itself is saved
                ' under it only after all movements are written.
                If File.Exists(AttachmentPath) AndAlso Trim(AttachmentPath) <> "" Then
                    attachmentName = AppHelpers.NextProgressiveNumber()
                End If

                AppState.LastRunStamp = Me.mskDataReg.Text

                ' If the movement table cannot be opened, every table is closed and the form is
                ' closed, without posting anything.
                If BatchRunner.OpenTable(StringTable.GetString2(70), True) = False Then
                    sx_CloseAll()
                    Me.Visible = False
                    Me.Close()
                    Exit Sub
                End If

                ' The next movement number is the last key in the table plus one, computed by
                ' IncrementWithLimits. When that returns string-table entry 30804, the form closes
                ' without appending anything. The sales and payment movements repeat this same
                ' pattern.
                sx_GoBottom()

                lastKey = sx_GetString(StringTable.GetString2(134854))
                sequenceText = AmountFormatter.NormalizeTextSafe(lastKey)
                sequenceText = AmountFormatter.IncrementWithLimits(sequenceText)
                If sequenceText = StringTable.GetString2(30804) Then
                    sx_CloseAll()
                    Me.Visible = False
                    Me.Close()
                    Exit Sub
                End If
                purchaseNumber = sequenceText
                operationNumber = AmountFormatter.FormatNumberText(purchaseNumber)
                sx_AppendBlank()
                ' Dates are stored without separators: characters 1-2, 4-5 and 7-10 of
                ' "dd/mm/yyyy" make "ddmmyyyy".
                docDateText = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                regDateText = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(purchaseNumber)))
                sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))
                sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))
                sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(operationText))
                ' The user field combines entry 59224 with the fifth character of CurrentUser. The
                ' five spaces guarantee that character exists, so a short CurrentUser contributes
                ' a space instead of failing. After Trim, a blank fifth character leaves just the
                ' entry text.
                sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(CurrentUser & Space(5), 5, 1))))
                sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(registerCode & Space(2)))
                sx_Replace(StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(""))

                ' The attachment field is emptied only when the path is blank and
                ' AttachmentRemoved is set. Otherwise it receives attachmentName, which is itself
                ' empty when no file was found.
                If Trim(AttachmentPath) = "" And AttachmentRemoved Then
                    sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
                Else
                    sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(attachmentName))

                End If

                ' Header payload of 17 characters: the supplier account padded or cut to 7, the
                ' total formatted into 9, and one sign character from CurrentStatus. The same
                ' account, sign and amount also go into the list used for the balance update.
                accountCode = Mid(Me.mskConto.Text & Space(7), 1, 7)
                supplierTotal = Round(purchaseVatTotal + purchaseNetTotal, 2)
                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(supplierTotal, 9)) & Space(9), 1, 9)
                signText = Mid(CurrentStatus & Space(1), 1, 1)
                sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText))

                account = New classConti()

                With account
                    .sCodice = accountCode
                    .sDareAvere = signText
                    .dImporto = supplierTotal
                    If Not .sCodice.Trim() = "" Then

                        accounts.Add(account)

                    End If
                End With

                ' Each purchase row becomes a 32-character payload: account 7, amount 9, sign 1,
                ' description 14, flag 1. It is written to the field named entry 113250 plus the
                ' row number "1" to "9", where Trim removes the space Str adds. Part6 is not
                ' assigned in this method, so the sign is whatever the buffer already holds.
                For rowIndex = 1 To 9
                    accountCode = Mid(New String(purchaseRows(rowIndex).Part1) & Space(7), 1, 7)
                    amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(purchaseRows(rowIndex).Part2), 9)) & Space(9), 1, 9)
                    signText = Mid(New String(purchaseRows(rowIndex).Part6) & Space(1), 1, 1)
                    detailText = Mid(New String(purchaseRows(rowIndex).Part7) & Space(14), 1, 14)
                    dueText = Mid(New String(purchaseRows(rowIndex).Part5) & Space(1), 1, 1)
                    sx_Replace(StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText & detailText & dueText))
                    sx_Replace(StringTable.GetString2(134940) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(CStr(purchaseCauses(rowIndex))))
                    account = New classConti()

                    With account
                        .sCodice = accountCode
                        .sDareAvere = signText
                        .dImporto = Val(New String(purchaseRows(rowIndex).Part2))
                        If Not .sCodice.Trim() = "" Then

                            accounts.Add(account)

                        End If
                    End With

                Next
                ' The purchase VAT line posts the VAT total to PurchaseVatCode, with its sign from
                ' Prefix and a fixed entry-360 flag. PeriodMinColumn is stored in the numeric
                ' field named by entry 490636; the sales movement later stores PeriodMaxColumn
                ' there, and the payment movement stores 0.
                accountCode = Mid(PurchaseVatCode & Space(7), 1, 7)
                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(purchaseVatTotal, 9)) & Space(9), 1, 9)
                signText = Mid(Prefix & Space(1), 1, 1)
                detailText = Mid(operationText & Space(14), 1, 14)
                dueText = StringTable.GetString2(360)
                sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText & detailText & dueText))
                sx_PutDouble(StringTable.GetString2(490636), PeriodMinColumn)
                account = New classConti()

                With account
                    .sCodice = accountCode
                    .sDareAvere = signText
                    .dImporto = purchaseVatTotal
                    If Not .sCodice.Trim() = "" Then

                        accounts.Add(account)

                    End If
                End With

                sequenceResult = 0
                ' ApplyMode switches to the register chosen by FirstSequence. A result of 3 closes
                ' all tables and ends the save without writing a register record.
                ModeRouter.ApplyMode(FirstSequence, sequenceResult, StringTable.GetString2(70))
                If sequenceResult = 3 Then
                    sx_CloseAll()
                    Exit Sub
                End If
                protocolText = ""
                sx_Select(BatchRunner.Setting144)
                sx_GoBottom()
                ' A non-zero Eof means the register table is empty. In that case a batch runs,
                ' record 1 is read, and one of four starting-number columns is chosen by
                ' FirstSequence (17 to 20), minus one. Otherwise the last protocol is used. Adding
                ' one next gives the start value itself on an empty table, or last plus one. Any
                ' other FirstSequence leaves the text empty, giving protocol 1.
                If sx_Eof() <> 0 Then
                    BatchRunner.RunUnorderedBatch("", True)
                    sx_Go(1)
                    Select Case FirstSequence
                        Case 17
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453582)) - 1))
                        Case 18
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453602)) - 1))
                        Case 19
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453622)) - 1))
                        Case 20
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453642)) - 1))
                    End Select
                    sx_Close()
                    sx_Select(BatchRunner.Setting144)
                Else
                    protocolText = AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
                End If
                ' Str adds a leading space for non-negative numbers, so protocol 13 becomes " 13"
                ' before FormatNumber formats it.
                protocolText = Str(Val(protocolText) + 1)
                periodText = ""
                ' When the VAT date falls in a later year than the registration date, the period
                ' is the VAT month plus 12, so VAT month 01 gives 13. Otherwise the two-digit VAT
                ' month is used as it stands.
                If Val(Mid(Me.txtDataIVA.Text, 7, 4)) > Val(Mid(Me.mskDataReg.Text, 7, 4)) Then
                    periodText = (Val(Mid(Me.txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))

                Else
                    periodText = Mid(Me.txtDataIVA.Text, 4, 2)

                End If

                sx_Select(BatchRunner.Setting144)
                sx_AppendBlank()
                docDateText = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                ' Unlike the movement header, the register record takes its second date from the
                ' VAT date, not from the registration date.
                regDateText = Mid(Me.txtDataIVA.Text, 1, 2) & Mid(Me.txtDataIVA.Text, 4, 2) & Mid(Me.txtDataIVA.Text, 7, 4)

                sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(protocolText)))

                sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(purchaseNumber)))
                sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(Me.mskNumFT.Text))
                sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))
                sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))
                sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(operationText))
                sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(periodText))
                sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(referenceYear))
                accountCode = Mid(Me.mskConto.Text & Space(7), 1, 7)
                supplierTotal = Round(purchaseVatTotal + purchaseNetTotal, 2)
                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(supplierTotal, 9)) & Space(9), 1, 9)
                signText = Mid(CurrentStatus & Space(1), 1, 1)
                sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText))
                ' Register rows are 44 characters long: account 7, net 9, VAT code 3, VAT amount
                ' 9, flag 1, Part6 1, description 14. A separate field, entry 30308 plus the row
                ' number, holds the VAT code in 6 characters. When both the code and the amount
                ' are zero, the raw VAT text is padded instead of formatted.
                For rowIndex = 1 To 9
                    accountCode = Mid(New String(purchaseRows(rowIndex).Part1) & Space(7), 1, 7)
                    amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(purchaseRows(rowIndex).Part2), 9)) & Space(9), 1, 9)
                    signText = Mid(Trim(New String(purchaseRows(rowIndex).Part3)) & Space(3), 1, 3)
                    If Val(purchaseVat(rowIndex)) = 0 And Val(New String(purchaseRows(rowIndex).Part4)) = 0 Then
                        detailText = Mid(Trim(New String(purchaseRows(rowIndex).Part4)) & Space(9), 1, 9)
                    Else
                        detailText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(purchaseRows(rowIndex).Part4), 9)) & Space(9), 1, 9)
                    End If
                    dueText = Mid(New String(purchaseRows(rowIndex).Part5) & Space(1), 1, 1)
                    kindText = Mid(New String(purchaseRows(rowIndex).Part6) & Space(1), 1, 1)
                    causeText = Mid(New String(purchaseRows(rowIndex).Part7) & Space(14), 1, 14)
                    amountCode = Mid(Trim(purchaseVat(rowIndex)) & Space(6), 1, 6)

                    sx_Replace(StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText & detailText & dueText & kindText & causeText))
                    sx_Replace(StringTable.GetString2(30308) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(amountCode))

                Next
                sx_Commit()
                sx_Select(BatchRunner.Setting144)
                sx_Close()

                ' Only when CacheMinutes is 4 is the purchase posted to the ledger. The amount is
                ' the invoice total minus all purchase VAT plus the unmarked VAT. For example,
                ' invoice 122.00 with VAT 22.00, of which 10.00 is unmarked, posts 110.00, with
                ' 10.00 as the second amount.
                If AppState.CacheMinutes = 4 Then
                    ledgerZero = 0
                    ledgerOther = unmarkedTotal
                    ledgerAmount = (invoiceTotal - purchaseVatTotal) + unmarkedTotal
                    Call LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(purchaseNumber), CurrentUser, Me.mskConto.Text, CurrentStatus, Convert.ToDouble(ledgerAmount), Convert.ToDouble(ledgerOther), 0, Convert.ToDouble(ledgerZero), 0, 0, 0)
                End If

                ' The sales movement is appended to the LastIndexThird table, numbered from its
                ' last key in the same way as the purchase movement.
                sx_Select(BatchRunner.LastIndexThird)
                sx_GoBottom()

                lastKey = sx_GetString(StringTable.GetString2(134854))
                sequenceText = AmountFormatter.NormalizeTextSafe(lastKey)
                sequenceText = AmountFormatter.IncrementWithLimits(sequenceText)
                If sequenceText = StringTable.GetString2(30804) Then
                    sx_CloseAll()
                    Me.Visible = False
                    Me.Close()
                    Exit Sub
                End If
                salesNumber = sequenceText
                ' The Mid statement overwrites at most the first three characters of
                ' salesDescription and never changes its length; an empty description is left as it is.
                If salesDescription <> "" Then Mid(salesDescription, 1, 3) = Mid(Me.mskDeskOp.Text, 1, 3)
                sx_AppendBlank()
                docDateText = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                regDateText = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(salesNumber)))
                sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))
                sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))
                sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(salesDescription))
                ' Same user-field pattern as the purchase header, but with entry 132828 in place
                ' of 59224. The register code here has no trailing padding.
                sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(132828) & Mid(CurrentUser & Space(5), 5, 1))))
                sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(registerCode))
                'RIGA CONTO CLIENTE
                clientTotal = Round(salesVatTotal + salesNetTotal, 2)
                accountCode = Mid(Me.txtCodCliente.Text & Space(7), 1, 7)
                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(clientTotal, 9)) & Space(9), 1, 9)
                signText = Mid(SecondaryPrefix & Space(1), 1, 1)
                sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText))
                account = New classConti()

                With account
                    .sCodice = accountCode
                    .sDareAvere = signText
                    .dImporto = clientTotal
                    If Not .sCodice.Trim() = "" Then

                        accounts.Add(account)

                    End If
                End With

                ' Sales rows use the same 32-character layout as purchase rows. Their description
                ' field takes Part7 directly, which already carries the user prefix for rows with
                ' an account.
                For rowIndex = 1 To 9

                    accountCode = Mid(New String(salesRows(rowIndex).Part1) & Space(7), 1, 7)
                    amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(salesRows(rowIndex).Part2), 9)) & Space(9), 1, 9)
                    signText = Mid(New String(salesRows(rowIndex).Part6) & Space(1), 1, 1)
                    detailText = Mid(New String(salesRows(rowIndex).Part7) & Space(14), 1, 14)
                    dueText = Mid(New String(salesRows(rowIndex).Part5) & Space(1), 1, 1)

                    sx_Replace(StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText & detailText & dueText))
                    sx_Replace(StringTable.GetString2(134940) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(New String(salesRows(rowIndex).Part7)))
                    account = New classConti()

                    With account
                        .sCodice = accountCode
                        .sDareAvere = signText
                        .dImporto = Val(New String(salesRows(rowIndex).Part2))
                        If Not .sCodice.Trim() = "" Then

                            accounts.Add(account)

                        End If
                    End With
                Next

                accountCode = Mid(SalesVatCode & Space(7), 1, 7)
                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(salesVatTotal, 9)) & Space(9), 1, 9)
                ' Unlike every other line, the sign is _operationDescription as is, not padded or
                ' cut to one character. The length of the written payload therefore follows that
                ' value.
                signText = _operationDescription
                detailText = Mid(operationText & Space(14), 1, 14)
                dueText = StringTable.GetString2(360)
                sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText & detailText & dueText))
                sx_PutDouble(StringTable.GetString2(490636), PeriodMaxColumn)

                sequenceResult = 0
                ' The sales register is chosen by PurchaseRegisterIndex. On an empty table it
                ' reads one of the starting columns mapped to 21 to 24. CStr is used here, so the
                ' protocol text has no leading space.
                ModeRouter.ApplyMode(PurchaseRegisterIndex, sequenceResult, StringTable.GetString2(70))
                If sequenceResult = 3 Then
                    sx_CloseAll()
                    Exit Sub
                End If
                sx_Select(BatchRunner.Setting144)
                sx_GoBottom()
                If sx_Eof() <> 0 Then
                    BatchRunner.RunUnorderedBatch("", True)
                    sx_Go(1)
                    Select Case PurchaseRegisterIndex
                        Case 21
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453662)) - 1))
                        Case 22
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453682)) - 1))
                        Case 23
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453702)) - 1))
                        Case 24
                            protocolText = Trim(Str(sx_GetInteger(StringTable.GetString2(453722)) - 1))
                    End Select

                    sx_Close()
                    sx_Select(BatchRunner.Setting144)
                Else
                    protocolText = AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
                End If
                protocolText = CStr(Val(protocolText) + 1)
                ' The sales register record uses the same field order and 44-character row layout
                ' as the purchase one. The period and reference year computed earlier are reused.
                sx_Select(BatchRunner.Setting144)
                sx_AppendBlank()
                docDateText = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                regDateText = Mid(Me.txtDataIVA.Text, 1, 2) & Mid(Me.txtDataIVA.Text, 4, 2) & Mid(Me.txtDataIVA.Text, 7, 4)
                sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(protocolText)))
                sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(salesNumber)))
                sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(Me.mskNumFT.Text))
                sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))
                sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))
                sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(salesDescription))
                sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(periodText))
                sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(referenceYear))

                accountCode = Mid(Me.txtCodCliente.Text & Space(7), 1, 7)
                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(clientTotal, 9)) & Space(9), 1, 9)
                signText = Mid(SecondaryPrefix & Space(1), 1, 1)
                sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText))

                For rowIndex = 1 To 9
                    accountCode = Mid(New String(salesRows(rowIndex).Part1) & Space(7), 1, 7)
                    amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(salesRows(rowIndex).Part2), 9)) & Space(9), 1, 9)
                    signText = Mid(Trim(New String(salesRows(rowIndex).Part3)) & Space(3), 1, 3)
                    If Val(salesVat(rowIndex)) = 0 And Val(New String(salesRows(rowIndex).Part4)) = 0 Then
                        detailText = Mid(Trim(New String(salesRows(rowIndex).Part4)) & Space(9), 1, 9)
                    Else
                        detailText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(salesRows(rowIndex).Part4), 9)) & Space(9), 1, 9)
                    End If
                    dueText = Mid(New String(salesRows(rowIndex).Part5) & Space(1), 1, 1)
                    kindText = Mid(New String(salesRows(rowIndex).Part6) & Space(1), 1, 1)
                    causeText = Mid(New String(salesRows(rowIndex).Part7) & Space(14), 1, 14)
                    amountCode = Mid(Trim(salesVat(rowIndex)) & Space(6), 1, 6)
                    sx_Replace(StringTable.GetString2(113250) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText & detailText & dueText & kindText & causeText))
                    sx_Replace(StringTable.GetString2(30308) & Trim(Str(rowIndex)), 1024, ByteConverter.ToDefaultBytes(amountCode))

                Next
                sx_Commit()
                sx_Select(BatchRunner.Setting144)
                sx_Close()
                sx_Select(BatchRunner.LastIndexThird)
                sx_GoBottom()
                lastKey = sx_GetString(StringTable.GetString2(134854))
                sequenceText = AmountFormatter.NormalizeTextSafe(lastKey)
                sequenceText = AmountFormatter.IncrementWithLimits(sequenceText)
                ' When the payment number hits the limit value, the form is closed without first
                ' being hidden, unlike the earlier limit exits.
                If sequenceText = StringTable.GetString2(30804) Then
                    sx_CloseAll()
                    Me.Close()
                    Exit Sub
                End If
                paymentNumber = sequenceText
                paymentDescription = StringTable.GetString2(501214) & Me.mskDeskOp.Text
                gridRow = 0
                ' Each of the first nine FlexGC rows becomes a payment row. A non-zero credit in
                ' column 3 takes priority, with Part6 set to entry 46. Otherwise the debit from
                ' column 2 is used with entry 64, even when it is zero. Column 4 supplies the
                ' description.
                Do While gridRow <= 8
                    Dim debitText As String = AmountFormatter.NormalizeDecimalText(FlexGC.get_TextMatrix(gridRow, 2))
                    Dim creditText As String = AmountFormatter.NormalizeDecimalText(FlexGC.get_TextMatrix(gridRow, 3))
                    paymentRows(gridRow + 1).Part1 = CType(FlexGC.get_TextMatrix(gridRow, 0), Char())
                    paymentRows(gridRow + 1).Part7 = CType(FlexGC.get_TextMatrix(gridRow, 4), Char())
                    If Not Val(creditText) = 0 Then
                        paymentRows(gridRow + 1).Part2 = CType(creditText, Char())
                        paymentRows(gridRow + 1).Part6 = CType(StringTable.GetString2(46), Char())

                    Else
                        paymentRows(gridRow + 1).Part2 = CType(debitText, Char())
                        paymentRows(gridRow + 1).Part6 = CType(StringTable.GetString2(64), Char())

                    End If

                    gridRow += 1
                Loop
                sx_AppendBlank()
                docDateText = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                regDateText = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(paymentNumber)))
                sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(docDateText))
                sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(regDateText))
                sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(paymentDescription))
                sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(CurrentUser))
                sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                ' Payment rows write their fields with suffixes "0" to "8" (rowIndex minus one),
                ' while purchase and sales rows use "1" to "9". Part5 is not assigned in this
                ' method, so the last payload character comes from whatever the buffer holds.
                For rowIndex = 1 To 9
                    Dim rowLabel As Object = rowIndex - 1
                    accountCode = Mid(New String(paymentRows(rowIndex).Part1) & Space(7), 1, 7)
                    amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(paymentRows(rowIndex).Part2), 9)) & Space(9), 1, 9)
                    signText = Mid(New String(paymentRows(rowIndex).Part6) & Space(1), 1, 1)
                    detailText = Mid(New String(paymentRows(rowIndex).Part7) & Space(14), 1, 14)
                    dueText = Mid(New String(paymentRows(rowIndex).Part5) & Space(1), 1, 1)
                    sx_Replace(StringTable.GetString2(113250) & Trim(Str(rowLabel)), 1024, ByteConverter.ToDefaultBytes(accountCode & amountText & signText & detailText & dueText))
                    sx_Replace(StringTable.GetString2(134940) & Trim(Str(rowLabel)), 1024, ByteConverter.ToDefaultBytes(New String(paymentRows(rowIndex).Part7)))

                    account = New classConti()

                    With account
                        .sCodice = accountCode
                        .sDareAvere = signText
                        .dImporto = Val(New String(paymentRows(rowIndex).Part2))
                        If Not .sCodice.Trim() = "" Then

                            accounts.Add(account)

                        End If
                    End With

                Next
                ' The link field joins the purchase, sales and payment numbers and CurrentUser
                ' with entry 1474. It is written only on the payment record.
                linkText = AmountFormatter.FormatNumberText(purchaseNumber) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(salesNumber) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(paymentNumber) & StringTable.GetString2(1474) & CurrentUser
                sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(linkText))
                sx_PutDouble(StringTable.GetString2(490636), 0)
                sx_Select(BatchRunner.LastIndexThird)
                sx_Close()

                ' Balances are updated from the collected list only after all three movements are
                ' written and their tables closed. Rows with a blank account were never added, so
                ' they do not affect balances.
                LedgerDatabase.UpdateAccountBalances(accounts, False)
                If Me.chkRatei.Checked = True Then
                    Call SaveRateiRecords(AmountFormatter.FormatNumberText(purchaseNumber), purchaseRows)

                End If

                ' The attachment is saved under the reserved number only now, after the movements
                ' are written. A missing file left the name empty, so nothing is saved.
                If Trim(attachmentName) <> "" Then
                    AppHelpers.SaveDocument(AttachmentPath, attachmentName)
                End If

                Dim noteLines(3) As String
                Dim noteAmounts(3) As Decimal
                ' At most four notes can be written, but only the first line is filled. The loop
                ' below skips empty lines, so a single schedule record is appended. Its amount is
                ' the raw invoice total, and its description is the operation text plus account
                ' tax info when that info is longer than five characters.
                If registerCode = StringTable.GetString2(100) Then

                    referenceText = ""
                    If Trim(accountTaxInfo) <> "" And Len(Trim(accountTaxInfo)) > 5 Then
                        referenceText = StringTable.GetString2(498102) & accountTaxInfo
                    End If
                    noteLines(0) = Me.mskDeskOp.Text & StringTable.GetString2(480) & referenceText
                    noteLines(1) = ""
                    noteLines(2) = ""
                    noteLines(3) = ""
                    noteAmounts(0) = Val(AmountFormatter.NormalizeDecimalText(Me.mskTotFattura.Text))
                    noteAmounts(1) = 0
                    noteAmounts(2) = 0
                    noteAmounts(3) = 0

                    scheduleDate = Me.mskDataReg.Text
                    ' The reason defaults to entry 28506. A document type matching entry 332392,
                    ' 332406 or 332420 replaces it. Because the checks are independent Ifs, a
                    ' later match overrides an earlier one.
                    reasonText = StringTable.GetString2(28506)

                    If Trim(Me.txtTypeDoc.Text) = StringTable.GetString2(332392) Then
                        reasonText = StringTable.GetString2(498116)
                    End If

                    If Trim(Me.txtTypeDoc.Text) = StringTable.GetString2(332406) Then
                        reasonText = StringTable.GetString2(498124)
                    End If
                    If Trim(Me.txtTypeDoc.Text) = StringTable.GetString2(332420) Then
                        reasonText = StringTable.GetString2(498132)
                    End If

                    Dim lineNumber As Integer = 1

                    ' Schedule line numbers continue from the last record: an empty table starts
                    ' at 1, otherwise last plus one, and each note adds one. The operation number
                    ' links the note back to the purchase movement. If the schedule table cannot
                    ' be opened, notes are skipped silently.
                    If BatchRunner.OpenScheduleTable(StringTable.GetString2(70), True) Then

                        sx_GoBottom()
                        Dim lastLine As String
                        If Not sx_Eof() Then
                            lastLine = sx_GetString(StringTable.GetString2(258990))
                            lineNumber = CInt(Val(lastLine) + 1)
                        End If

                        For noteIndex = 0 To UBound(noteLines)
                            Select Case noteLines(noteIndex)
                                Case ""
                                Case Else
                                    scheduleAmount = noteAmounts(noteIndex)
                                    scheduleValue2 = 0
                                    scheduleValue1 = 0
                                    sx_AppendBlank()
                                    sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(scheduleDate))
                                    sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(lineNumber.ToString(StringTable.GetString2(486))))
                                    sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(reasonText))
                                    sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(noteLines(noteIndex)))
                                    sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(operationNumber))
                                    sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                                    sx_PutDouble(StringTable.GetString2(259002), scheduleAmount)
                                    sx_PutDouble(StringTable.GetString2(259020), scheduleValue1)
                                    sx_PutDouble(StringTable.GetString2(259030), scheduleValue2)
                                    sx_PutDouble(StringTable.GetString2(259046), scheduleValue1)
                                    lineNumber += 1
                            End Select
                        Next

                        sx_Select(BatchRunner.SecondCursor4)
                        sx_Close()

                    End If

                End If

                sx_CloseAll()
                IsClosing = True
                ' In paged mode, the paid amount is read from FlexGC row 2, column 2. When
                ' CurrentStatus equals entry 64, column 3 is read instead. ProxyPort 1 opens a
                ' non-accounting entry form for the invoice total minus that paid amount.
                If AppState.IsPaged Then
                    Dim paidAmount As Decimal
                    paidAmount = Round(Val(AmountFormatter.NormalizeDecimalText(FlexGC.get_TextMatrix(2, 2))), 2)
                    If CurrentStatus = StringTable.GetString2(64) Then
                        paidAmount = Round(Val(AmountFormatter.NormalizeDecimalText(FlexGC.get_TextMatrix(2, 3))), 2)
                    End If
                    Dim confirmDialog As PostingDialogs.PostingConfirmDialog
                    confirmDialog = New PostingDialogs.PostingConfirmDialog
                    confirmDialog.ShowDialog()
                    If AppState.ProxyPort = 1 Then
                        Dim entryForm As Invoicing.InvoiceEntryForm
                        entryForm = New Invoicing.InvoiceEntryForm

                        With entryForm
                            .txtDatReg.Text = RegistrationDate
                            .CompanyTypeCode = CurrentUser
                            .txtNumOp.Text = purchaseNumber
                            .CustomerCode = Me.mskNumFT.Text
                            .ClientCode = Me.mskConto.Text
                            .InvoiceDate = DocumentDate
                            .TotalAmount = invoiceTotal - paidAmount
                            .OperationDescription = operationText
                            .AccountingEnabled = False
                            .ForceTotalCalculation = False
                            If CurrentStatus = StringTable.GetString2(64) Then
                                .StatusMessage = StringTable.GetString2(110500)
                            Else
                                .StatusMessage = StringTable.GetString2(54278)
                            End If
                            .RefreshDueDates(purchaseNumber)
                            .ShowDialog()

                        End With
                    End If
                    ' ProxyPort 2 opens an accounting-enabled entry form. Its total is the same
                    ' net-plus-unmarked-VAT figure posted to the ledger, for example 110.00 from
                    ' the earlier example. ConfigValue5 is passed as the company code.
                    If AppState.ProxyPort = 2 Then
                        Dim entryForm As Invoicing.InvoiceEntryForm
                        entryForm = New Invoicing.InvoiceEntryForm

                        With entryForm
                            .CompanyTypeCode = CurrentUser
                            .txtNumOp.Text = purchaseNumber
                            .CustomerCode = Me.mskNumFT.Text
                            .ClientCode = Me.mskConto.Text
                            .InvoiceDate = DocumentDate
                            .TotalAmount = (invoiceTotal - purchaseVatTotal) + unmarkedTotal
                            .OperationDescription = operationText
                            .CompanyCode = ConfigValue5
                            .AccountingEnabled = True
                            .txtDatReg.Text = RegistrationDate
                            .ForceTotalCalculation = False
                            If CurrentStatus = StringTable.GetString2(64) Then
                                .StatusMessage = StringTable.GetString2(110500)
                            Else
                                .StatusMessage = StringTable.GetString2(54278)
                            End If
                            .RefreshDueDates(purchaseNumber)
                            .ShowDialog()

                        End With
                    End If
                End If

                ' In read-only mode, the three movement numbers are exported under one stamped
                ' archive name. Each entry shares Detail entry 46 and the configured document
                ' type.
                If AppState.IsReadOnly Then

                    Dim archiveId As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim entries As New List(Of FileHelper.RecordEntry)

                    Dim entry As New FileHelper.RecordEntry()
                    entry.Title = purchaseNumber
                    entry.Detail = StringTable.GetString2(46)
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)
                    entry = New FileHelper.RecordEntry()
                    entry.Title = salesNumber
                    entry.Detail = StringTable.GetString2(46)
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)
                    entry = New FileHelper.RecordEntry()
                    entry.Title = paymentNumber
                    entry.Detail = StringTable.GetString2(46)
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)
                    FileHelper.ExportRecords(CStr(archiveId), entries)

                End If
                ' This is the only point where the flag becomes True, so callers can rely on it
                ' meaning that every step above ran.
                completed = True

            End If

        End Sub

    End Class
End Namespace
