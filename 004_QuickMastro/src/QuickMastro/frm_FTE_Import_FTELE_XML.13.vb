' Writes one imported invoice into accounting storage through the Apollo table API as two linked,
' consecutively numbered documents plus a record in the area selected by BatchRunner.Setting144.
' ScriviDocumento first filters and totals the nine fixed-width invoice rows. Inside a transaction
' it appends both documents to the current area, calls ModeRouter.ApplyMode, and then appends the
' Setting144 record, which repeats the kept rows with their codes. Every record line is built by
' concatenating fixed-width text segments into named fields. It returns False if the transaction
' cannot start, if a number increment yields the limit value, or if the mode step reports 3;
' otherwise it commits, and in read-only state it queues both document numbers in PendingRecords.
Imports System.Math
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' rows, rowCodes and rowDescriptions are read only at indices 1 to 9, so each array needs at
    ''' least ten elements. Slot 0 is never used. The date arguments are cut at fixed positions, so
    ''' they must have two-digit day and month, separators at positions 3 and 6, and a four-digit
    ''' year.
    ''' </summary>
    Private Function ScriviDocumento(invoiceIndex As Long, secondIndex As Long, documentDate As String, competenceDate As String, dueDate As String, progressive As Integer, paymentFlag As String, isReversed As Boolean, paymentCode As String, memoText As String, accountCode As String, extraText As String, totalAmount As Double, paidAmount As Double, rows As Accounting.RecordExporter.FixedCharLayoutOne(), rowCodes() As String, rowDescriptions() As String, referencePrefix As String) As Boolean

        If listaFATTURE(CInt(invoiceIndex)).IsFatturaOrdinaria Then
        End If

        Dim rowIndex As Integer = 1

        ' Characters 7 to 10 of dueDate are the year in the layout that the date splits below
        ' assume.
        Dim yearText As String = Mid(dueDate, 7, 4)
        Dim numberText As String = Resources2.StringTable.GetString2(132828)
        ' From the second progressive onward the progressive is appended to the base text, so each
        ' copy of the same invoice gets a distinct number text.
        If progressive > 1 Then numberText = Resources2.StringTable.GetString2(132828) & progressive.ToString()
        Dim numberValue As Integer = 0
        ' numberValue is reused later: it is offset by HeaderRowHeight into the first document and
        ' passed to ApplyMode.
        ModeRouting.ModeRouter.ParseModeCode(numberText, numberValue)

        Dim dateFrom, dateTo As String

        ' This default is what gets incremented when the target area has no records.
        Dim lastNumber As String = Resources2.StringTable.GetString2(894)

        Dim segment1, segment2, segment3, segment4, segment5, segment6, segment7 As String

        Dim invoiceNumber As String = ""
        Dim mainAccount As String = _textTen
        Dim typeFirst As String = Resources2.StringTable.GetString2(46)
        Dim typeSecond As String = Resources2.StringTable.GetString2(64)
        Dim causalPrefix As String = Resources2.StringTable.GetString2(483188)
        ' A reversed document swaps the two one-character type codes and uses another causal
        ' prefix, so every line below lands on the opposite side.
        If isReversed Then
            typeFirst = Resources2.StringTable.GetString2(64)
            typeSecond = Resources2.StringTable.GetString2(46)
            causalPrefix = Resources2.StringTable.GetString2(251614)
        End If

        Dim causal As String = causalPrefix & paymentCode & Resources2.StringTable.GetString2(480) & _textTwentyOne

        Dim grandTotal As Double = 0
        Dim expenseTotal As Double = 0
        Dim amountTotal As Double = 0


        rowIndex = 1

        ' Scans rows 1 to 9, then stops. A row whose Part1 is blank is left untouched.
        Do While True
            If Trim(New String(rows(rowIndex).Part1)) = "" Then
            Else
                ' A row is kept only if its description lacks the first marker, contains the
                ' second, and starts with the third. Kept rows are re-pointed to the
                ' _textTwentyTwo account, and their amounts count toward the totals.
                If Not rowDescriptions(rowIndex).Contains(Resources2.StringTable.GetString2(318524)) And rowDescriptions(rowIndex).Contains(Resources2.StringTable.GetString2(944362)) And rowDescriptions(rowIndex).StartsWith(Resources2.StringTable.GetString2(499734)) Then
                    rows(rowIndex).Part1 = _textTwentyTwo

                    ' Val reads the leading number with a period as the decimal point. "12.50"
                    ' adds 12.5. Each sum is rounded to two decimals so repeated additions do not
                    ' drift.
                    amountTotal = Round(amountTotal + Val(New String(rows(rowIndex).Part2)), 2)

                    expenseTotal = Round(expenseTotal + Val(New String(rows(rowIndex).Part4)), 2)

                Else
                    ' A non-kept row is blanked rather than removed. Both write loops skip rows
                    ' whose Part1 trims to empty, so such rows never reach any record.
                    rows(rowIndex).Part1 = Space(7)
                End If
                ' Part6 always receives the type code opposite to typeSecond, which keeps row
                ' lines on the other side from the total line.
                If typeSecond = Resources2.StringTable.GetString2(46) Then
                    rows(rowIndex).Part6 = Resources2.StringTable.GetString2(64)
                Else
                    rows(rowIndex).Part6 = Resources2.StringTable.GetString2(46)
                End If
            End If
            rowIndex += 1
            If rowIndex > 9 Then
                Exit Do
            End If
        Loop
        ' The grand total is the sum of both row totals. Row amounts of 100.00 and expenses of
        ' 22.00 give 122.00, so the lines written later balance.
        grandTotal = Round(amountTotal + expenseTotal, 2)

        Dim secondDocNumber As String = ""
        Dim firstDocNumber As String = ""

        ' Everything up to sx_Close runs on the area this call opens. If it fails, nothing is
        ' written and the method returns False.
        If Global.Data.BatchRunner.db2_InizioTransizione(Resources2.StringTable.GetString2(70), True) Then
            Apollo.ApolloAPI.sx_GoBottom()
            Dim newNumberText, causalNote, copyText, referenceText, lastValue As String

            ' sx_GoBottom positions on the last record. If one exists, its number becomes the base
            ' for the increment. If the area is empty, the default from the string table is used.
            If Apollo.ApolloAPI.sx_Eof() = 0 Then
                lastValue = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                lastNumber = Formatting.AmountFormatter.NormalizeTextSafe(lastValue)
            End If
            lastNumber = Formatting.AmountFormatter.IncrementWithLimits(lastNumber)


            ' The increment helper signals exhaustion with this value. The area is closed and
            ' nothing is appended.
            If lastNumber = Resources2.StringTable.GetString2(30804) Then
                Apollo.ApolloAPI.sx_Close()
                Return False
            End If

            firstDocNumber = lastNumber
            invoiceNumber = Formatting.AmountFormatter.FormatNumberText(lastNumber)


            Apollo.ApolloAPI.sx_AppendBlank()
            ' The separators are dropped, so "dd/mm/yyyy" becomes "ddmmyyyy".
            dateFrom = Mid(documentDate, 1, 2) & Mid(documentDate, 4, 2) & Mid(documentDate, 7, 4)
            dateTo = Mid(competenceDate, 1, 2) & Mid(competenceDate, 4, 2) & Mid(competenceDate, 7, 4)


            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(invoiceNumber))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dateFrom))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dateTo))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(causal))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numberText))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(100)))

            ' The total line is a 7-character account, a 9-character amount padded with spaces,
            ' and a 1-character type, 17 characters in all. Str gives culture-independent text for
            ' FormatAmountText.
            segment1 = Mid(_textTwenty, 1, 7)
            segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(grandTotal), 9)) & Space(9), 1, 9)
            segment3 = Mid(typeSecond, 1, 1)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3))

            rowIndex = 1
            For j As Integer = 1 To 9
                ' Each row line is 7 + 9 + 1 + 14 + 1 = 32 characters: account, amount, type, text
                ' and one flag character.
                segment1 = Mid(New String(rows(j).Part1), 1, 7)
                If Trim(segment1) = "" Then
                Else
                    segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(rows(j).Part2), 9)) & Space(9), 1, 9)
                    segment3 = Mid(New String(rows(j).Part6), 1, 1)
                    segment4 = Mid(New String(rows(j).Part7), 1, 14)
                    segment5 = Mid(New String(rows(j).Part5), 1, 1)

                    Dim rowField As String = Resources2.StringTable.GetString2(134930) & Trim(Str(rowIndex))
                    Apollo.ApolloAPI.sx_Replace(rowField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3 & segment4 & segment5))

                    Dim noteField As String = Resources2.StringTable.GetString2(134940) & Trim(Str(rowIndex))
                    ' The note tail is the description from the separator onward, separator
                    ' included. A separator at position 0 or none at all gives an empty tail.
                    Dim separatorPos As Integer = rowDescriptions(j).IndexOf(Resources2.StringTable.GetString2(1474))
                    Dim noteTail As String = ""
                    If separatorPos > 0 Then noteTail = rowDescriptions(j).Substring(separatorPos)

                    If segment1 = "" Then
                    Else
                        Dim noteText As String = Resources2.StringTable.GetString2(1007530) & noteTail
                        ' For later progressives the note is rebuilt from a prefix, the
                        ' progressive and a connector, so each copy carries its own progressive.
                        If progressive > 1 Then noteText = Resources2.StringTable.GetString2(499734) & progressive.ToString().Trim() & Resources2.StringTable.GetString2(501044) & noteTail
                        Apollo.ApolloAPI.sx_Replace(noteField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(noteText))
                    End If
                    rowIndex += 1
                End If
            Next

            ' The closing line posts expenseTotal to _textTen on the typeFirst side and carries
            ' the first 14 characters of the causal.
            segment1 = Mid(mainAccount, 1, 7)
            segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(expenseTotal), 9)) & Space(9), 1, 9)
            segment3 = Mid(typeFirst, 1, 1)
            segment4 = Mid(causal, 1, 14)
            segment5 = Resources2.StringTable.GetString2(360)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3 & segment4 & segment5))

            ' Stores numberValue reduced by HeaderRowHeight in this numeric field. The second
            ' document stores 0 in the same field.
            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), numberValue - SessionState.AppState.HeaderRowHeight)

            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)

            ' The second document takes the next number after the first. The same limit check
            ' applies, and the first record has already been appended at this point.
            lastNumber = Formatting.AmountFormatter.IncrementWithLimits(lastNumber)


            If lastNumber = Resources2.StringTable.GetString2(30804) Then
                Apollo.ApolloAPI.sx_Close()
                Return False
            End If

            secondDocNumber = lastNumber
            newNumberText = Formatting.AmountFormatter.FormatNumberText(lastNumber)
            causalNote = Resources2.StringTable.GetString2(1007578) & causal
            copyText = Resources2.StringTable.GetString2(499734)
            If progressive > 1 Then copyText = Resources2.StringTable.GetString2(499734) & progressive.ToString()
            Apollo.ApolloAPI.sx_AppendBlank()

            ' Recomputed from the same arguments, so the dates match the first document.
            dateFrom = Mid(documentDate, 1, 2) & Mid(documentDate, 4, 2) & Mid(documentDate, 7, 4)
            dateTo = Mid(competenceDate, 1, 2) & Mid(competenceDate, 4, 2) & Mid(competenceDate, 7, 4)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(newNumberText))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dateFrom))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dateTo))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(causalNote))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(copyText))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))

            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), 0)

            ' The second document's total line uses the type opposite to typeSecond, which
            ' reverses the first document's total line.
            segment1 = Mid(_textTwenty, 1, 7)
            segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(grandTotal), 9)) & Space(9), 1, 9)
            If typeSecond = Resources2.StringTable.GetString2(64) Then
                segment3 = Resources2.StringTable.GetString2(46)
            Else
                segment3 = Resources2.StringTable.GetString2(64)
            End If

            segment4 = Space(14)
            segment5 = Resources2.StringTable.GetString2(360)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3 & segment4 & segment5))


            ' grandTotal is split back into its two parts, both on the typeSecond side. The amount
            ' goes to _textTwentyTwo and the expenses to accountCode. segment3 to segment5 carry
            ' over from here into the accountCode line.
            segment1 = Mid(_textTwentyTwo, 1, 7)
            segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(amountTotal), 9)) & Space(9), 1, 9)
            segment3 = typeSecond

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135268), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3 & segment4 & segment5))


            segment1 = Mid(accountCode, 1, 7)
            segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(expenseTotal), 9)) & Space(9), 1, 9)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(589642), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3 & segment4 & segment5))

            ' Joins the prefix, both document numbers and the copy text with the same separator
            ' used for the note tail, which links the two documents.
            referenceText = referencePrefix & Resources2.StringTable.GetString2(1474) & invoiceNumber & Resources2.StringTable.GetString2(1474) & newNumberText & Resources2.StringTable.GetString2(1474) & copyText
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135248), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(referenceText))
            ' sx_Close follows, so any later step must select its own area again.
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)

            Apollo.ApolloAPI.sx_Close()
        Else
            Return False
        End If

        Dim modeResult As Integer = 0
        ' ApplyMode receives the same string that opened the transaction. A result of 3 closes
        ' every area and makes the call fail, after both documents have already been appended
        ' above.
        ModeRouting.ModeRouter.ApplyMode(numberValue, modeResult, Resources2.StringTable.GetString2(70))
        If modeResult = 3 Then
            Apollo.ApolloAPI.sx_CloseAll()
            Return False
        End If

        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_GoBottom()
        Dim remittanceNumber As String = ""
        ' Same last-record pattern as the document number, read from a different field in the
        ' Setting144 area.
        If Apollo.ApolloAPI.sx_Eof() = 0 Then
            remittanceNumber = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010)))
        End If
        ' Val of an empty string is 0, so the first record gets number 1. If the last number is
        ' 41, the new one is 42 before FormatNumber formats it.
        remittanceNumber = CStr(Val(remittanceNumber) + 1)

        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_AppendBlank()

        dateFrom = Mid(documentDate, 1, 2) & Mid(documentDate, 4, 2) & Mid(documentDate, 7, 4)
        ' Unlike the two documents, this record uses dueDate for its second date.
        dateTo = Mid(dueDate, 1, 2) & Mid(dueDate, 4, 2) & Mid(dueDate, 7, 4)


        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(remittanceNumber)))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(invoiceNumber))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(paymentCode))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dateFrom))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dateTo))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(causal))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(memoText))
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(yearText))

        ' The payment flag is copied only if it is one of two accepted values. Any other value is
        ' replaced with the same constant that is written to field 490652 below.
        If paymentFlag = Resources2.StringTable.GetString2(64) Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(64)))
        ElseIf paymentFlag = Resources2.StringTable.GetString2(106) Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
        Else
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
        End If

        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(490652), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))

        segment1 = Mid(_textTwenty, 1, 7)
        segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(grandTotal), 9)) & Space(9), 1, 9)

        segment3 = Mid(typeSecond, 1, 1)

        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3))

        rowIndex = 1
        ' Repeats the kept rows in a wider 44-character layout. Part3 is padded to 3 and Part4 to
        ' 9, Part5 and Part6 take one character each, and Part7 takes 14. Numbering is again
        ' contiguous.
        For h As Integer = 1 To 9
            segment1 = Mid(New String(rows(h).Part1), 1, 7)
            If Trim(segment1) = "" Then
            Else
                segment2 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(rows(h).Part2), 9)) & Space(9), 1, 9)
                segment3 = Mid(Trim(New String(rows(h).Part3)) & Space(3), 1, 3)
                ' When both the row code and Part4 evaluate to 0, Part4 is padded as raw text
                ' instead of going through FormatAmountText.
                If Val(rowCodes(h)) = 0 And Val(New String(rows(h).Part4)) = 0 Then
                    segment4 = Mid(Trim(New String(rows(h).Part4)) & Space(9), 1, 9)
                Else
                    segment4 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(rows(h).Part4), 9)) & Space(9), 1, 9)
                End If

                segment5 = Mid(New String(rows(h).Part5), 1, 1)
                segment6 = Mid(New String(rows(h).Part6), 1, 1)
                segment7 = Mid(New String(rows(h).Part7), 1, 14)

                Dim rowField As String = Resources2.StringTable.GetString2(134930) & Trim(Str(rowIndex))
                Apollo.ApolloAPI.sx_Replace(rowField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(segment1 & segment2 & segment3 & segment4 & segment5 & segment6 & segment7))
                Dim codeField As String = Resources2.StringTable.GetString2(135162) & Trim(Str(rowIndex))
                ' Each row code is trimmed, then padded or truncated to exactly 6 characters.
                Dim codeText As String = Mid(Trim(rowCodes(h)) & Space(6), 1, 6)
                Apollo.ApolloAPI.sx_Replace(codeField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codeText))
                rowIndex += 1
            End If
        Next
        ' Commits after both writes, so the documents and this record belong to the one
        ' transaction.
        Apollo.ApolloAPI.sx_Commit()

        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_Close()

        ' In read-only state both document numbers are queued with the same detail and archive
        ' type, so later code can process them.
        If SessionState.AppState.IsReadOnly Then
            Dim entry As New DataFileTools.FileHelper.RecordEntry
            entry.Title = firstDocNumber
            entry.Detail = Resources2.StringTable.GetString2(342)
            entry.Note = SessionState.AppState.ArchiveDocumentType

            PendingRecords.Add(entry)

            entry = New DataFileTools.FileHelper.RecordEntry
            entry.Title = secondDocNumber
            entry.Detail = Resources2.StringTable.GetString2(342)
            entry.Note = SessionState.AppState.ArchiveDocumentType

            PendingRecords.Add(entry)
        End If

        Return True
    End Function

End Class
End Namespace
