' Validates and posts a double-entry accounting entry held in the FlexConti grid, writing it to
' journal records through the sx_ record functions. The flow runs in order: date, account and
' balance checks; splitting of large amounts into pieces; deletion of any journal records already
' stored under the same document number; and writing new records in blocks of ten grid rows.
' Follow-up steps then apply a VAT allocation, a settlement dialog, account balance updates and an
' archive export. The grid, the _rowDescriptions markers and the shared state in SessionState and
' AppState are read and changed along the way, so the order of steps matters.
Imports System.IO
Imports System.Math
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Accounting
Imports AmountTools
Imports ApolloFormatting
Imports Calculations
Imports Data
Imports DataFileTools
Imports DatabaseAccess
Imports Formatting
Imports MessageDialogs
Imports PaymentAllocation
Imports RecordMaintenance
Imports SessionState

Namespace AccountEntry
    Partial Friend Class DeferredVatForm
        Inherits Form

#Region "PROCEDURE"
        ''' <summary>
        ''' Returns True only at the final assignment, after the journal write and every follow-up
        ''' step have run. Each validation failure leaves through Exit Function. A Boolean function
        ''' that reaches its end without an assignment returns False, so the paths that exit without
        ''' setting SaveEntries also report failure.
        ''' </summary>
        Private Function SaveEntries() As Boolean
            Dim statusMark As String = ""
            Dim noteText As String = ""
            Dim signMark As String = ""
            Dim amountText As String = ""
            Dim fieldText As String = ""
            Dim slotIndex As Integer
            Dim index As Integer
            Dim regDateKey As String = ""
            Dim docDateKey As String = ""
            Dim gridRow As Integer
            Dim position As Integer
            Dim blockCount As Integer
            Dim description As String = ""
            Dim entryType As String = ""
            Dim lineCount As Integer
            Dim documentNumber As String = ""
            Dim recordCode As String = ""
            Dim amount As Decimal
            Dim detail As String = ""
            Dim accountCode As String = ""
            Dim row As Integer
            Dim regDate As String = ""
            Dim docDate As String = ""
            ' Collects one classConti per non-blank grid row written to the journal. It is later
            ' passed to LedgerDatabase.UpdateAccountBalances, so its contents reflect the rows
            ' after splitting.
            Dim accounts As New List(Of classConti)
            ' Declared with upper bound CurrentRow. The block loop fills indexes 1 to 10 and
            ' leaves index 0 unused, so CurrentRow must be at least 10.
            Dim records(CurrentRow) As RecordExporter.FixedCharLayoutOne
            Dim notes(CurrentRow) As String
            Dim cellText As String
            Dim dateOrder As Integer
            Dim firstAccount As String = ""
            ' The description is cleaned before use, because the same text is written into every
            ' journal block header later on.
            mskDeskOp.Text = AppHelpers.CleanText(mskDeskOp.Text)
            ' Runs before any check, so every grid read below sees the grid as it is after this
            ' refresh.
            RefreshRateGrid()
            ' When the checkbox is set, the first row marked ")" must exist and should sit on the
            ' credit side. The code marks the credit side with "." and the debit side with ")", as
            ' it does when building records.
            If chkCompensoTerzi.Checked Then
                Dim accountFound As Boolean = False
                Dim sideMark As String = ""
                ' The loop stops at UBound - 1, so the last element of _rowDescriptions is never
                ' examined here.
                For index = 0 To UBound(_rowDescriptions) - 1
                    If _rowDescriptions(index) = ")" Then
                        cellText = FlexConti.TextMatrix(index, 2)
                        Dim debitValue As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                        cellText = FlexConti.TextMatrix(index, 3)
                        Dim creditValue As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                        ' A row counts as credit only when its credit exceeds its debit, so a tie
                        ' is treated as debit. Example: debit 0 and credit 120 gives ".".
                        If debitValue < creditValue Then
                            sideMark = "."
                        Else
                            sideMark = ")"
                        End If
                        accountFound = True
                        Exit For
                    End If
                Next index
                ' With no ")" row the save is refused outright. A row on the wrong side only asks
                ' for confirmation, and No is the default button.
                If accountFound = False Then
                    MsgBox(" * Conto CREDITI V/ALTRI a breve termine (2.D.4.)" & vbCrLf & vbCrLf & "inesistente nel piano dei conti, repertoriarlo.", vbCritical, vbNullString)
                    SaveEntries = False : Exit Function
                End If
                If sideMark <> "." Then
                    If MsgBox("Conto CREDITI V/ALTRI a breve termine (2.D.4.) non usato come dovrebbe." & vbCrLf & vbCrLf & "Vuoi continuare lo stesso ?", vbQuestion + vbYesNo + vbDefaultButton2, vbNullString) = vbNo Then SaveEntries = False : Exit Function
                End If
                ' index still holds the matched row, because Exit For left the loop there.
                Dim accountKey As String = FlexConti.TextMatrix(index, 0)
                ' If the batch opens and the row's account key is found, a field in that record is
                ' set to "No" and committed. The batch is closed whether or not the seek
                ' succeeded.
                If BatchRunner.RunOrderedPageBatch("Zk641koLu", True) = True Then
                    If sx_Seek(accountKey) <> 0 Then
                        sx_Replace(". Classico", 1024, ByteConverter.ToDefaultBytes("No"))
                        sx_Commit()
                    End If
                    sx_Close()
                End If
            End If
            mskDataDoc.Text = mskDataDoc.Text
            mskDataReg.Text = mskDataReg.Text
            ' The registration date is checked first, so when both dates are invalid only the
            ' registration field gets the message and the focus.
            If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
                If Not IsDate(mskDataReg.Text) Then
                    MsgBox("Verificare che il campo ""Data Registrazione"" in formato " & " 'gg/mm/aaaa'is not a valid date. ", vbInformation, vbNullString)
                    mskDataReg.Focus() : SaveEntries = False : Exit Function
                ElseIf Not IsDate(mskDataDoc.Text) Then
                    MsgBox("Verificare che il campo ""Data Documento"" in formato 'gg/mm/aaaa'is not a valid date. ", vbInformation, vbNullString)
                    mskDataDoc.Focus() : SaveEntries = False : Exit Function
                End If
            End If
            docDate = mskDataDoc.Text
            regDate = mskDataReg.Text
            dateOrder = 0
            firstAccount = FlexConti.TextMatrix(0, 0)
            ' dateOrder is passed by reference. A result of 1 means the registration date precedes
            ' the document date, which the message rejects.
            DateChecks.IsSecondDateEarlier(docDate, regDate, dateOrder)
            If dateOrder = 1 Then
                MsgBox("Non è possibile la date della registrazione è antecedente a quella" & vbCrLf & "del documento !.", vbExclamation, vbNullString)
                SaveEntries = False : Exit Function
            End If
            ' Only the first grid row is checked here. Every non-blank row's code is checked for
            ' at least 7 characters later on.
            If Trim(firstAccount) = "" Or Len(Trim(firstAccount)) < 7 Then
                MsgBox("Necessario inserire almeno un conto originale valido !.", vbExclamation, vbNullString)
                SaveEntries = False : Exit Function
            End If
            'Controllo e verifica della quadratura dei conti inseriti.
            RecalculateTotals()
            ' Reads the difference label after RecalculateTotals has updated it. Any non-zero
            ' value stops the save, before the per-row totals below are computed.
            cellText = lblProgDiff.Text
            If Val(AmountFormatter.NormalizeDecimalText(cellText)) <> 0 Then
                MsgBox("Operazione non contabilizzabile, non quadra ! ", vbInformation, vbNullString)
                FlexConti.Focus() : SaveEntries = False : Exit Function
            End If
            Dim debitTotal As Decimal = 0
            Dim creditTotal As Decimal = 0
            lineCount = 0
            entryType = "Classico"
            description = mskDeskOp.Text
            With FlexConti
                ' Each row adds to exactly one side, chosen by the larger of its two columns, and
                ' ties go to debit. Rows with a blank account are ignored. Example: a row with
                ' debit 0 and credit 80.5 adds 80.5 to creditTotal.
                For row = 0 To .RowCount - 1
                    Dim rowAccount As String = .TextMatrix(row, 0).Trim
                    cellText = .TextMatrix(row, 2)
                    Dim rowDebit As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                    cellText = .TextMatrix(row, 3)
                    Dim rowCredit As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                    If rowAccount <> "" Then
                        If rowDebit < rowCredit Then
                            creditTotal = creditTotal + Round(rowCredit, 2)
                        Else
                            debitTotal = debitTotal + Round(rowDebit, 2)
                        End If
                    End If
                Next row
            End With

            Dim closeCode As Object
            Dim errorText As String
            ' When the rounded totals differ, the popup shows the side and size of the gap.
            ' Example: debit 100 and credit 90 shows "Dare-Avere = 10".
            If Round(debitTotal, 2) <> Round(creditTotal, 2) Then
                Dim difference As Decimal = 0
                Dim differenceLabel As String = ""
                If debitTotal > creditTotal Then
                    differenceLabel = "Dare-Avere = "
                    difference = Round(debitTotal - creditTotal, 2)
                Else
                    differenceLabel = "Avere-Dare = "
                    difference = Round(creditTotal - debitTotal, 2)
                End If
                errorText = " * Nella contabilizzazione inserita si verifica la seguente differenza: " & differenceLabel & difference
                Dim popup As New MessagePopupForm
                popup.lblTesto.Text = "- Attenzione l'operazione non è bilanciata (Dare -Avere) !." & vbCrLf & errorText & vbCrLf & "Confermare premere ""F7""."
                popup.ShowDialog()
                closeCode = popup.CloseCode
                popup.Close()
                ' Escape asks whether to leave. Yes closes every open table and hides the form,
                ' and No only returns False. Any key other than F7 also returns False; F7 accepts
                ' the imbalance and continues.
                If closeCode = Keys.Escape Then
                    If MsgBox("Confermare !." & vbCrLf & " Per continuare devi selezionare una delle opzioni disponibili.", vbYesNo, " * Uscita ?") = vbYes Then
                        'NEW: Chiude completamente qls procedura.
                        sx_CloseAll()
                        Me.Hide()
                        SaveEntries = False : Exit Function
                    Else
                        SaveEntries = False : Exit Function
                    End If
                ElseIf closeCode <> Keys.F7 Then
                    SaveEntries = False : Exit Function
                End If
            End If
            Dim officialCount As Integer = 0
            Dim originalCount As Integer = 0
            ' Padding with Space(7) lets Mid read the first character of an empty code. A blank
            ' code yields a space and is counted in neither group, so only codes starting with "."
            ' count as one kind and all other non-blank codes count as the other.
            For position = 0 To FlexConti.RowCount - 1
                Dim cellCode As String = FlexConti.TextMatrix(position, 0)
                If Mid(cellCode & Space(7), 1, 1) = "." Then
                    officialCount = officialCount + 1
                Else
                    If Mid(cellCode & Space(7), 1, 1) <> Space(1) Then
                        originalCount = originalCount + 1
                    End If
                End If
            Next position
            ' Rows of both kinds in one entry are refused, and all open tables are closed first.
            If officialCount > 0 And originalCount > 0 Then
                MsgBox("Non è possibile operare con conti Ufficiali e coti Originali" & vbCrLf & "nella stessa contabilizzazione !.", vbInformation, vbNullString)
                sx_CloseAll()
                SaveEntries = False : Exit Function
            End If

            Dim accountCodes() As String
            Dim accountAmounts() As Decimal
            ' Both arrays have upper bound CurrentRow while the loop runs to RowCount - 1, so the
            ' grid must not hold more than CurrentRow + 1 rows at this point.
            ReDim accountCodes(CurrentRow)
            ReDim accountAmounts(CurrentRow)
            For position = 0 To FlexConti.RowCount - 1
                accountCodes(position) = FlexConti.TextMatrix(position, 0)
                cellText = FlexConti.TextMatrix(position, 2)
                Dim debitPart As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                cellText = FlexConti.TextMatrix(position, 3)
                Dim creditPart As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                ' Each row keeps its larger column, so a row with debit 0 and credit 45 stores 45.
                ' The side itself is not kept in these arrays.
                If debitPart >= creditPart Then
                    accountAmounts(position) = debitPart
                Else
                    accountAmounts(position) = creditPart
                End If
            Next position

            ' Receives the codes, the single amounts, the registration date text and the arrays'
            ' upper bound.
            Call AppHelpers.CheckLineLimit(accountCodes, accountAmounts, mskDataReg.Text, UBound(accountCodes))

            Dim firstKindFound As Boolean = False
            Dim secondKindFound As Boolean = False
            Dim needsFirstKind As Boolean = False
            Dim needsSecondKind As Boolean = False
            Dim lastAccount As String = ""
            Dim creditsFound As Integer = 0
            Dim creditsTotal As Decimal = 0
            'Sezione dedicata alle verifiche sulle scritture legate ai cespiti
            If AppState.CacheMinutes = 4 And (Mid(AccountCodePrefix & Space(3), 1, 3) = "3.8" Or Mid(AccountCodePrefix & Space(4), 1, 4) = "18.0" Or Mid(AccountCodePrefix & Space(5), 1, 5) = "20.10" Or Mid(AccountCodePrefix & Space(5), 1, 5) = "20.11") Then
                ' Prefixes "18.0" and "20.10" require a "," row, while "3.8" and "20.11" require a
                ' ")" row.
                If Mid(AccountCodePrefix & Space(4), 1, 4) = "18.0" Or Mid(AccountCodePrefix & Space(5), 1, 5) = "20.10" Then
                    needsFirstKind = True
                Else
                    needsSecondKind = True
                End If
                For index = 0 To FlexConti.RowCount - 1
                    Dim entryAccount As String = FlexConti.TextMatrix(index, 0)
                    cellText = FlexConti.TextMatrix(index, 2)
                    Dim entryDebit As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                    cellText = FlexConti.TextMatrix(index, 3)
                    Dim entryCredit As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                    'Qui non vado a ricercare se è lo stesso codice perchè se varia  l'importo potrebbero verificarsi degli errori di storni/ammortamenti
                    If _rowDescriptions(index) = ", " Then
                        'Qui devo verificare se è DARE o AVERE
                        creditsFound = 1
                        ' The larger column of each ", " row is added to creditsTotal, whichever
                        ' side it is on. creditsFound only records that at least one such row
                        ' exists.
                        If entryDebit < entryCredit Then
                            'avere
                            creditsTotal = creditsTotal + entryCredit
                        Else
                            'dare
                            creditsTotal = creditsTotal + entryDebit
                        End If
                    End If
                    ' lastAccount keeps the trimmed code of the latest "," or ")" row. Each block
                    ' compares the current code with it under the conditions written in its If,
                    ' and stops the save when they hold.
                    If _rowDescriptions(index) = "," Then
                        If secondKindFound = True And lastAccount <> "" And lastAccount <> Trim(entryAccount) Then
                            MsgBox("Non è possibile inserire due conti uguali, verificare l'inserimento !", vbCritical, vbNullString)
                            SaveEntries = False : Exit Function
                        End If
                        firstKindFound = True
                        lastAccount = Trim(entryAccount)
                    End If

                    If _rowDescriptions(index) = ")" Then
                        If firstKindFound = True And lastAccount <> "" And lastAccount <> Trim(entryAccount) Then
                            MsgBox("Non è possibile inserire due conti uguali, verificare l'inserimento !", vbCritical, vbNullString)
                            SaveEntries = False : Exit Function
                        End If
                        secondKindFound = True
                        lastAccount = Trim(entryAccount)
                    End If
                Next index

                ' Requires at least one row marked ", ". Without it the entry is refused before
                ' the kind checks run.
                If creditsFound <> 1 Then
                    MsgBox("Operazione non contabilizzabile non è possibile inserire un conto con (.2D4.) di dare, ed un conto originale con lo stesso importo in avere.", vbInformation, vbNullString)
                    SaveEntries = False : Exit Function
                End If

                ' Both kind checks show the same message; they differ only in which marker the
                ' prefix required.
                If firstKindFound = False And needsFirstKind = True Then
                    MsgBox("Operazione in G.d.p. per gestire la rivalutazione è necessario inserire un conto originale.", vbInformation, vbNullString)
                    SaveEntries = False : Exit Function
                End If
                If secondKindFound = False And needsSecondKind = True Then
                    MsgBox("Operazione in G.d.p. per gestire la rivalutazione è necessario inserire un conto originale.", vbInformation, vbNullString)
                    SaveEntries = False : Exit Function
                End If
            End If
            'Controlli aggiuntivi
            With FlexConti
                ' Any non-blank code shorter than 7 characters stops the save, and the message
                ' names the code and its detail text.
                For row = 0 To .RowCount - 1
                    If Trim(.TextMatrix(row, 0)) <> "" And Len(Trim(.TextMatrix(row, 0))) < 7 Then
                        MsgBox("Attenzione inserire tutte le cifre del seguente conto originale:" & vbCrLf & "Conto " & Trim(.TextMatrix(row, 0)) & " dettaglio " & Trim(.TextMatrix(row, 1)), vbExclamation, vbNullString)
                        SaveEntries = False : Exit Function
                    End If
                Next row

                row = 0
                ' Blank-code rows are removed only when the grid has at least three rows. After
                ' RemoveItem the row index is not advanced, because the next row has moved into
                ' that position.
                If .RowCount - 1 > 1 Then
                    Do
                        If Trim(.TextMatrix(row, 0)) = "" Then
                            .RemoveItem(row)
                        Else
                            row = row + 1
                        End If
                        If row > .RowCount - 1 Then
                            Exit Do
                        End If
                    Loop
                End If
                ' If the grid is left empty, RowCount is reset to CurrentRow and the function
                ' exits, returning False by default.
                If .RowCount < 1 Then
                    MsgBox("Nessun conto inserito !.", vbInformation, vbNullString)
                    .RowCount = CurrentRow
                    Exit Function
                End If
            End With
            'Controllo sul Totale Documento se non è stato intenzionalmente modificato !.
#Region "Totale Registrazione e Totale Contabilizzazione"
            ' Splits any amount whose absolute value exceeds AppState.Increment into pieces no
            ' larger than the increment. The original row is blanked and the pieces are added as
            ' new rows. The For bound is evaluated once, so rows added here are not revisited in
            ' this loop.
            With FlexConti
                For row = 0 To .RowCount - 1
                    cellText = .TextMatrix(row, 2)
                    If Math.Abs(Val(AmountFormatter.NormalizeDecimalText(cellText))) > AppState.Increment Then
                        accountCode = .TextMatrix(row, 0)
                        detail = .TextMatrix(row, 1)
                        cellText = .TextMatrix(row, 2)
                        amount = Val(AmountFormatter.NormalizeDecimalText(cellText))
                        .TextMatrix(row, 0) = ""
                        .TextMatrix(row, 1) = ""
                        .TextMatrix(row, 2) = ""
                        .TextMatrix(row, 3) = ""
                        ' A positive debit produces debit-layout rows, with the amount before the
                        ' last "No" separator. Example with an increment of 1000 and 2500: the
                        ' first pass leaves 1500 and adds 1000; 1500 is still above 1000, so the
                        ' next pass leaves 500 and adds 1000; then 500 is added and the loop ends,
                        ' giving a total of 2500.
                        If amount > 0 Then
                            Do
                                amount = amount - AppState.Increment
                                .AddItem(accountCode & "No" & detail & "No" & AmountFormatter.FormatDecimal(AppState.Increment, 2) & "No", -1)
                                If amount <= AppState.Increment Then
                                    .AddItem(accountCode & "No" & detail & "No" & AmountFormatter.FormatDecimal(amount, 2) & "No", -1)
                                    Exit Do
                                End If
                            Loop
                        Else
                            'Il valore è inferiore a zero (-) in modo tale da riempire Avere in quanto il conto originale può essere soggetto a segno
                            amount = Math.Abs(amount)
                            Do
                                amount = amount - AppState.Increment
                                .AddItem(accountCode & "No" & detail & "No" & "No" & AmountFormatter.FormatDecimal(AppState.Increment, 2), -1)
                                If amount <= AppState.Increment Then
                                    .AddItem(accountCode & "No" & detail & "No" & "No" & AmountFormatter.FormatDecimal(amount, 2), -1)
                                    Exit Do
                                End If
                            Loop
                        End If
                    End If
                    ' Reads column 3 again even if the debit branch just blanked this row. In that
                    ' case the text is empty, Val gives 0 and nothing more is split.
                    cellText = .TextMatrix(row, 3)
                    If Math.Abs(Val(AmountFormatter.NormalizeDecimalText(cellText))) > AppState.Increment Then
                        accountCode = .TextMatrix(row, 0)
                        cellText = .TextMatrix(row, 3)
                        amount = Val(AmountFormatter.NormalizeDecimalText(cellText))
                        detail = .TextMatrix(row, 1)
                        .TextMatrix(row, 0) = ""
                        .TextMatrix(row, 1) = ""
                        .TextMatrix(row, 2) = ""
                        .TextMatrix(row, 3) = ""
                        ' A positive credit becomes credit-layout pieces, and a negative credit
                        ' becomes debit-layout pieces of its absolute value, mirroring the debit
                        ' branch.
                        If amount > 0 Then
                            Do
                                amount = amount - AppState.Increment
                                .AddItem(accountCode & "No" & detail & "No" & "No" & AmountFormatter.FormatDecimal(AppState.Increment, 2), -1)
                                If amount <= AppState.Increment Then
                                    .AddItem(accountCode & "No" & detail & "No" & "No" & AmountFormatter.FormatDecimal(amount, 2), -1)
                                    Exit Do
                                End If
                            Loop
                        Else
                            amount = Math.Abs(amount)
                            Do
                                amount = amount - AppState.Increment
                                .AddItem(accountCode & "No" & detail & "No" & AmountFormatter.FormatDecimal(AppState.Increment, 2) & "No", -1)
                                If amount <= AppState.Increment Then
                                    .AddItem(accountCode & "No" & detail & "No" & AmountFormatter.FormatDecimal(amount, 2) & "No", -1)
                                    Exit Do
                                End If
                            Loop
                        End If
                    End If
                Next row
            End With
            With FlexConti
                For row = 0 To .RowCount - 1
                    ' Repeats the code-length check on the grid after splitting. Exit Function
                    ' here returns False by default.
                    If Trim(.TextMatrix(row, 0)) <> "" And Len(Trim(.TextMatrix(row, 0))) < 7 Then
                        MsgBox("Attenzione inserire tutte le cifre del seguente conto originale:" & vbCrLf & "Conto " & Trim(.TextMatrix(row, 0)) & " dettaglio " & Trim(.TextMatrix(row, 1)), vbExclamation, vbNullString)
                        Exit Function
                    End If
                Next row

                ' This time the blank rows, including the originals blanked by the split, are
                ' removed with no minimum row count.
                row = 0
                Do
                    If Trim(.TextMatrix(row, 0)) = "" Then
                        .RemoveItem(row)
                    Else
                        row = row + 1
                    End If
                    If row > .RowCount - 1 Then
                        Exit Do
                    End If
                Loop
            End With
#End Region

            'Predispongo il codice che segnalerà l'errore sul database e in stampa.
            Dim savedCode As String = ""
            ' SecondaryAccountCode is cleared while PostAccruals runs. It is restored only when
            ' PostAccruals succeeds; on failure it stays empty, all tables are closed and the
            ' function returns False by default.
            savedCode = SecondaryAccountCode : SecondaryAccountCode = ""
            If Not PostAccruals(False, False) Then
                sx_CloseAll()
            Else
                SecondaryAccountCode = savedCode
                ' A fresh progressive number is taken only when no secondary code is set and
                ' CustomerAddress names an existing file. Otherwise the secondary code is used,
                ' even if it is blank.
                If Trim(SecondaryAccountCode) = "" AndAlso File.Exists(CustomerAddress) AndAlso Trim(CustomerAddress) <> "" Then
                    'Genero un codice a caso
                    recordCode = AppHelpers.NextProgressiveNumber()
                Else
                    recordCode = SecondaryAccountCode
                End If
                Dim journalCodes() As String
                Dim journalDebits() As Decimal
                Dim journalCredits() As Decimal
                ' Each matched journal record contributes up to ten non-blank slots, so the slots
                ' read across all records must fit within CurrentRow + 1 entries.
                ReDim journalCodes(CurrentRow)
                ReDim journalDebits(CurrentRow)
                ReDim journalCredits(CurrentRow)
                Dim deletedCount As Integer = 0
                If BatchRunner.OpenJournal("Zk641koLu", True) = True Then
                    Dim duplicateKey As String = ""
                    'Check Se esiste una scrittura con importo rilevato !.
                    Dim searchKey As String = AmountFormatter.FormatNumberText(DocumentSeries) : documentNumber = DocumentSeries
                    Dim slot As Integer = -1
                    ' When the seek succeeds, the key from the first matching record is kept for
                    ' the later deletion. Every following record with the same document number is
                    ' then read and deleted before the new blocks are written.
                    If sx_Seek(searchKey) <> 0 Then
                        duplicateKey = sx_GetString("Zn7BR6kKf487J6vOKP0").Trim
                        Do
                            If sx_Eof() <> 0 Then Exit Do
                            'Se termina qui, carico l'array conti e proseguo.
                            cellText = sx_GetString("Zn7yC1wbT9ne100O2gi")
                            Dim journalNumber As String = AmountFormatter.NormalizeTextSafe(cellText)
                            If journalNumber <> documentNumber Then Exit Do
                            For index = 0 To 9
                                ' Each slot field uses the layout written below: characters 1 to 7
                                ' hold the account, 8 to 16 the amount and 17 the side, where "."
                                ' means credit.
                                fieldText = sx_GetString(".5NC" & Trim(Str(index)))
                                Dim journalAccount As String = Mid(fieldText, 1, 7)
                                Dim journalSide As String = Mid(fieldText, 17, 1)
                                cellText = Mid(fieldText, 8, 9)
                                Dim journalAmount As Decimal = Val(AmountFormatter.DecodeAmountText(cellText))
                                If Trim(journalAccount) <> "" Then
                                    slot += 1
                                    journalCodes(slot) = journalAccount
                                    journalDebits(slot) = 0
                                    journalCredits(slot) = 0
                                    If journalSide = "." Then
                                        journalCredits(slot) = journalAmount
                                    Else
                                        journalDebits(slot) = journalAmount
                                    End If
                                End If
                            Next index
                            ' Delete then Skip moves to the next record. sx_Pack runs only when
                            ' AppState.IsValidated is set.
                            deletedCount += 1
                            sx_Delete()
                            sx_Skip(1)
                        Loop
                        If AppState.IsValidated = True Then sx_Pack()
                    End If
                    ' When a key was captured, the matching record in the other table is deleted
                    ' too, before that table is closed.
                    If duplicateKey <> "" Then
                        'Se eiste una dubbia registrazione la elimino.
                        If BatchRunner.OpenReportExtraColumnXTable("Zk641koLu", True) = True Then
                            'Se la trovo la cancello prima di riscriverla !.
                            If sx_Seek(duplicateKey) <> 0 Then
                                sx_Delete()
                                If AppState.IsValidated = True Then sx_Pack()
                            End If
                            sx_Close()
                        End If
                    End If
                    ' Reselects the index saved by BatchRunner, because the seeks above may have
                    ' switched the active table.
                    sx_Select(BatchRunner.LastIndexThird)

                    Dim pageDebit As Decimal
                    Dim pageCredit As Decimal
                    pageDebit = 0 : pageCredit = 0
                    pageDebit = 0 : pageCredit = 0
                    lineCount = 0 : entryType = "Classico" : description = Trim(mskDeskOp.Text)

                    blockCount = 0
#Region "TRASFERIMENTO DEI CONTI E DELLA TESTATA"
                    With FlexConti
                        ' Each journal record holds ten grid rows. Example: 23 rows produce
                        ' records for rows 0 to 9, 10 to 19 and 20 to 22; the last record fills
                        ' positions 1 to 3 and writes blank placeholders in positions 4 to 10.
                        For row = 0 To .RowCount - 1 Step 10
                            For position = 1 To 10
                                gridRow = row + position - 1
                                'Salvo la testata per la stampa
                                If gridRow <= .RowCount - 1 AndAlso Trim(.TextMatrix(gridRow, 0)) <> "" Then
                                    ' Positions run from 1 to 10, so records(position) corresponds
                                    ' to grid row row + position - 1.
                                    records(position).Part1 = .TextMatrix(gridRow, 0)
                                    records(position).Part5 = "Classico"
                                    records(position).Part6 = ")"
                                    cellText = .TextMatrix(gridRow, 2)
                                    amount = Val(AmountFormatter.NormalizeDecimalText(cellText))
                                    ' After splitting, a row holds its amount in one column. A
                                    ' zero debit means the credit column is used and the side is
                                    ' marked ".".
                                    If amount = 0 Then
                                        cellText = .TextMatrix(gridRow, 3)
                                        amount = Val(AmountFormatter.NormalizeDecimalText(cellText))
                                        records(position).Part6 = "."
                                    End If
                                    records(position).Part2 = Str(amount)
                                    records(position).Part7 = Trim(.TextMatrix(gridRow, 4))
                                    notes(position) = Trim(.TextMatrix(gridRow, 4))
                                    ' pageDebit and pageCredit add up the amounts per side across
                                    ' all blocks, using the side mark just set.
                                    If New String(records(position).Part6) = ")" Then
                                        pageDebit = pageDebit + amount
                                    Else
                                        pageCredit = pageCredit + amount
                                    End If
                                    Dim account As New classConti
                                    With account
                                        .sCodice = New String(records(position).Part1)
                                        .sDareAvere = New String(records(position).Part6)
                                        .dImporto = amount
                                        ' A code equal to seven spaces is left out of the balance
                                        ' update list.
                                        If .sCodice <> Space(7) Then accounts.Add(account)
                                    End With
                                Else
                                    ' Blank placeholder slots still get a zero amount and the ")"
                                    ' side, so every block writes all ten slot fields.
                                    records(position).Part1 = ""
                                    records(position).Part5 = "Classico"
                                    records(position).Part6 = ")"
                                    amount = 0
                                    records(position).Part2 = Str(amount)
                                    records(position).Part7 = ""
                                    notes(position) = ""
                                End If
                            Next position
                            ' Appends one blank record per block and fills its header fields
                            ' before the slots.
                            sx_Select(BatchRunner.LastIndexThird) : sx_AppendBlank()
                            Dim flagText As String = "Classico"
                            ' The flag becomes "No" when chkSuReddito is checked.
                            If chkSuReddito.Checked = True Then flagText = "No"
                            sx_Replace(".KUQ", 1024, ByteConverter.ToDefaultBytes(flagText))
                            ' Both dates are turned from dd/mm/yyyy into ddmmyyyy by taking
                            ' characters 1-2, 4-5 and 7-10.
                            docDateKey = Mid(docDate, 1, 2) & Mid(docDate, 4, 2) & Mid(docDate, 7, 4)
                            regDateKey = Mid(regDate, 1, 2) & Mid(regDate, 4, 2) & Mid(regDate, 7, 4)
                            sx_Replace("Zn7yC1wbT9ne100O2gi", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(documentNumber)))
                            sx_Replace(".GGS", 1024, ByteConverter.ToDefaultBytes(docDateKey))
                            sx_Replace(".GGR", 1024, ByteConverter.ToDefaultBytes(regDateKey))
                            sx_Replace(".7Yp", 1024, ByteConverter.ToDefaultBytes(description))
                            sx_Replace(".PZ5", 1024, ByteConverter.ToDefaultBytes(AccountCodePrefix))
                            sx_Replace(".GGX", 1024, ByteConverter.ToDefaultBytes(entryType & Space(2)))
                            sx_Replace(".6GW", 1024, ByteConverter.ToDefaultBytes(recordCode))
                            ' Each slot field is 32 characters: a 7-character code, a 9-character
                            ' amount, a 1-character side, a 14-character note and a 1-character
                            ' status. The status is the first letter of Part5. Each value is
                            ' padded and cut with Mid so that it fills its width exactly.
                            For index = 1 To 10
                                slotIndex = index - 1
                                fieldText = Mid(New String(records(index).Part1) & Space(7), 1, 7)
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(records(index).Part2), 9)) & Space(9), 1, 9)
                                signMark = Mid(New String(records(index).Part6) & Space(1), 1, 1)
                                noteText = Mid(New String(records(index).Part7) & Space(14), 1, 14)
                                statusMark = Mid(New String(records(index).Part5) & Space(1), 1, 1)
                                sx_Replace(".5NC" & Trim(Str(slotIndex)), 1024, ByteConverter.ToDefaultBytes(fieldText & amountText & signMark & noteText & statusMark))
                                sx_Replace(".87X" & Trim(Str(slotIndex)), 1024, ByteConverter.ToDefaultBytes(notes(index)))
                            Next index
                            ' The numeric field is written as zero on every block.
                            sx_PutDouble(".6db", 0)
                            ' CustomerId is stored only when the prefix is exactly "3.8.2" in its
                            ' first five characters.
                            If Mid(AccountCodePrefix & Space(5), 1, 5) = "3.8.2" Then sx_Replace(".3qI", 1024, ByteConverter.ToDefaultBytes(CustomerId))
                            sx_Commit()
                            blockCount += 1
                        Next row
                    End With

                    ' Closes the table that the blocks were written to, under its saved index.
                    sx_Select(BatchRunner.LastIndexThird) : sx_Close()
#End Region

                Else
                    ' When the journal cannot be opened, everything is closed and nothing is
                    ' written.
                    sx_CloseAll()
                    SaveEntries = False : Exit Function
                End If
                sx_CloseAll()
                ' records still holds the last block written, so only those ten slots are passed
                ' to WriteRecords.
                If chkRisconti.Checked = True Then
                    'Le ultime due parti di codice presenti nella testata
                    WriteRecords(AmountFormatter.FormatNumberText(documentNumber), records)
                End If

                If Trim(recordCode) <> "" Then
                    ' And binds tighter than Or, so the document is saved when CustomerAddress is
                    ' set, or when it is blank and IsDirty is True.
                    If Trim(CustomerAddress) = "" And IsDirty = True Or Trim(CustomerAddress) <> "" Then
                        AppHelpers.SaveDocument(CustomerAddress, recordCode)
                    End If
                End If

                ' Runs only when ActiveVatCode is set and the prefix matches one of the four
                ' families. The "3.8" test reads three characters, so "3.8.2" qualifies.
                If Trim(ActiveVatCode) <> "" And (Mid(AccountCodePrefix & Space(4), 1, 4) = "18.0" Or Mid(AccountCodePrefix & Space(5), 1, 5) = "20.10" Or Mid(AccountCodePrefix & Space(4), 1, 3) = "3.8" Or Mid(AccountCodePrefix & Space(5), 1, 5) = "20.11") Then
                    Dim referenceNumber As String = AmountFormatter.FormatNumberText(documentNumber)
                    Dim referenceDate As String = regDateKey
                    ' DebitAmount is reset after the record update and before it is passed to
                    ' ApplyAllocation.
                    LedgerUtilities.UpdateRecordByCode(Currency)
                    DebitAmount = 0
                    'Gestione delle scritture originali di bllancio che devono essere su due.
                    Dim yearShifted As Boolean = False
                    ' Only an AuxiliaryCode whose first character is "1" switches to the
                    ' year-shifted reference.
                    If Mid(AuxiliaryCode, 1, 1) = "1" Then
                        ' referenceDate is in ddmmyyyy form, so characters 5-8 are the year. The
                        ' result is "2999" followed by that year, and yearShifted tells
                        ' ApplyAllocation to close the row.
                        referenceDate = "2999" & Mid(referenceDate, 5, 4) : yearShifted = True
                    End If
                    ' A False result only shows an information message; the save itself still goes
                    ' on.
                    If LedgerUtilities.ApplyAllocation(ActiveVatCode, _keyPrefixes(0), referenceNumber, referenceDate, CollectedAmount, CreditAmount, DebitAmount, yearShifted) = False Then MsgBox(" * Attenzione questa scrittura non può avere dettaglio di riferimento." & vbCrLf & " Sarà presa in esame dalla prossima stampa.", vbInformation, vbNullString)
                End If

                ' Repeats the marker checks on at most the first nine rows. Any of three state
                ' flags enables it, as long as the prefix is in the same four families.
                If (AppState.CacheMinutes = 4 Or AppState.IsSecureMode = True Or AppState.IsReportLocked = True) And (Mid(AccountCodePrefix & Space(3), 1, 3) = "3.8" Or Mid(AccountCodePrefix & Space(5), 1, 5) = "20.11" Or Mid(AccountCodePrefix & Space(4), 1, 4) = "18.0" Or Mid(AccountCodePrefix & Space(5), 1, 5) = "20.10") Then
                    creditsFound = 0
                    Dim previousKind As String = ""
                    creditsTotal = 0
                    lastAccount = ""
                    For index = 0 To Math.Min(8, FlexConti.RowCount - 1)
                        Dim rowCode As String = FlexConti.TextMatrix(index, 0).Trim
                        If _rowDescriptions(index) = ", " Then
                            creditsFound = 1
                            ' The amount comes from records(index + 1), because slot positions
                            ' start at 1 and grid row index maps to slot index + 1 within a block.
                            creditsTotal = creditsTotal + Val(New String(records(index + 1).Part2))
                        End If
                        If _rowDescriptions(index) = "," Then
                            ' previousKind keeps the marker of the latest "," or ")" row. When the
                            ' If condition holds, creditsFound is cleared, which routes to the
                            ' "not allowed" message below.
                            If previousKind = ")" And lastAccount <> "" And lastAccount <> rowCode Then
                                MsgBox("Non è possibile inserire due conti uguali, verificare l'inserimento !", vbCritical, vbNullString)
                                creditsFound = 0 : Exit For
                            End If
                            previousKind = ","
                            lastAccount = rowCode
                        End If
                        If _rowDescriptions(index) = ")" Then
                            If previousKind = "," And lastAccount <> "" And lastAccount <> rowCode Then
                                MsgBox("Non è possibile inserire due conti uguali, verificare l'inserimento !", vbCritical, vbNullString)
                                creditsFound = 0 : Exit For
                            End If
                            previousKind = ")"
                            lastAccount = rowCode
                        End If
                    Next index
                    ' The dialog path needs at least one ", " row and at least one "," or ")" row.
                    If creditsFound = 1 And previousKind <> "" Then
                        ' ClientNote is read with Val, so non-numeric text gives 0 and only the
                        ' admin flag then allows the dialog.
                        If Val(AppState.ClientNote) >= 11 Or AppState.IsAdminUser = True Then
                            ' Reads the third grid row and takes its larger column as the cause
                            ' amount. Example: debit 0 and credit 300 gives 300.
                            Dim gridCause As String = FlexConti.TextMatrix(2, 4)
                            cellText = FlexConti.TextMatrix(2, 2)
                            Dim causeDebit As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                            cellText = FlexConti.TextMatrix(2, 3)
                            Dim causeCredit As Decimal = Val(AmountFormatter.NormalizeDecimalText(cellText))
                            Dim causeAmount As Decimal = causeDebit
                            If causeCredit > causeDebit Then causeAmount = causeCredit
                            Dim allocation As New FlexGridForm
                            allocation.DocumentType = AccountCodePrefix
                            allocation.DocumentCode = documentNumber
                            ' The amount is handed to the dialog only when the row's cause text
                            ' matches this exact string.
                            If Trim(gridCause) = Trim("18.0." & vbCrLf & "Causale · ") Then allocation._decimalValue = causeAmount
                            ' The dialog is shown only when LoadSettlement succeeds.
                            If allocation.LoadSettlement() = True Then allocation.ShowDialog()
                        Else
                            MsgBox("Riferimento Causale · 17 non registrato nel Piano dei Conti." & vbCrLf & "Inserimento automatizzato non possibile !", vbOKOnly, "")
                        End If
                    Else
                        MsgBox("Riferimento Causale · 17 Non consentito su queta macroscrittura." & vbCrLf & "Verificare l'operazione.", vbInformation, vbNullString)
                    End If
                End If

                'Gestione della contabilizzazione originale che può avere associato un elenco chiuso.
                'Descrizione.La condizione verifica se esiste un fondo pensione o TFR soggetto anche ad elenco chiuso
                'Per cui predispongo l'inserimento dei dati nella parte di annotazione all'inserimento (EC Originale)

                sx_CloseAll()

                ' Updates balances from the rows collected while writing the blocks, so the split
                ' pieces count individually.
                LedgerDatabase.UpdateAccountBalances(accounts, False)
                ' When AppState.IsReadOnly is set, one record with the progress text is exported
                ' under a name built from AppState.ArchiveKey.
                If AppState.IsReadOnly = True Then
                    Dim archiveName As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim archiveEntries As New List(Of FileHelper.RecordEntry)
                    Dim archiveEntry As New FileHelper.RecordEntry With {
                        .Title = mskProgress.Text,
                        .Detail = "88",
                        .Note = AppState.ArchiveDocumentType
                    }
                    archiveEntries.Add(archiveEntry)
                    FileHelper.ExportRecords(CStr(archiveName), archiveEntries)
                End If

                ' This is the only assignment of True. Reaching it means the journal write and the
                ' follow-up steps above have all run.
                SaveEntries = True
            End If
        End Function
#End Region
    End Class
End Namespace
