' Two form routines keep records in Apollo tables through the sx_ cursor calls, where reads, seeks
' and writes act on the currently selected work area. ExportInvoiceRows deletes the records that
' match a range and period code and passes their keys to DistinctValueReports. It then rebuilds
' records from a block of rows in the flexFatture grid and runs a report. CancelInvoiceAmounts
' walks the consecutive records that match the number in InvoiceNumberTextBox. It subtracts each
' listed line amount from a balance column for the current ActionKind in the table opened by
' OpenReportExtraColumnAFTable.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "Interni"
    ''' <summary>
    ''' The table's matching records are cleared before the grid block is written back, so the later
    ''' seek on key plus docType finds an earlier record only if it falls outside this filter.
    ''' </summary>
    Private Sub ExportInvoiceRows(ByVal rangeStart As String, ByVal rangeEnd As String, ByVal periodCode As String)

        Dim amount As Decimal, itemKey As String, index, position As Integer
        Dim cellText, rowText As String, lastRow As Integer, firstCell As String, startRow, row, currentRow As Integer
        Dim docType As String = Nothing, keyValue, fieldC, fieldB, fieldA As String
        Dim count, recCount, queryResult As Integer
        ' Holds up to 10001 keys. Slots never filled stay Nothing, which compares equal to "" in
        ' Visual Basic.
        Dim keys(10000) As String

        keys(0) = ""
        Data.BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
        ' The same filter expression limits the cursor and also feeds sx_Query, whose count
        ' decides whether the delete loop runs.
        Dim filter As String = StringTable.GetString2(62956) & rangeStart & StringTable.GetString2(62982) & rangeEnd & StringTable.GetString2(63026) & periodCode & StringTable.GetString2(97556)
        sx_SetFilter(filter)
        queryResult = sx_Query(filter)
        recCount = sx_QueryRecCount()

        If recCount > 0 Then
            count = 0
            Do Until sx_Eof() <> 0
                fieldA = sx_GetString(StringTable.GetString2(61510)).Trim() : fieldB = sx_GetString(StringTable.GetString2(61490)).Trim() : fieldC = sx_GetString(StringTable.GetString2(61528)).Trim() : keyValue = sx_GetString(StringTable.GetString2(61448))
                ' Only a change from the key in the current slot opens a new slot. For the key
                ' sequence K1, K1, K2 the result is keys(0)=K1 and keys(1)=K2. A key that returns
                ' after a different one is stored again.
                If keys(count) = "" Then
                    keys(count) = keyValue
                Else
                    If keys(count) <> keyValue Then count += 1 : keys(count) = keyValue
                End If
                ' Each record is deleted once its key is read, and sx_Pack then removes the
                ' deleted records from the file.
                sx_Delete() : sx_Skip(1)
            Loop
            sx_Pack()
        End If

        sx_Close()

        If optFattura.Checked Then docType = StringTable.GetString2(54286) Else docType = StringTable.GetString2(94856)
        AmountReconciliation.DistinctValueReports.LoadDistinctValues(docType, rangeEnd, periodCode, rangeStart, keys)
        ' The second call runs only when the delete loop captured at least one key.
        If Trim(keys(0)) <> "" Then AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(keys)

        Dim items(1000, 4) As String
        With flexFatture
            currentRow = .Row
            ' Row 0 is excluded, so a grid with no selected data row skips the rebuild.
            If currentRow > 0 Then
                row = currentRow : startRow = 0
                ' Walks up from the current row to the nearest row whose first column is non-empty
                ' and is not one of the two marker strings. If row 1 is passed without a match,
                ' startRow stays 0 and nothing is written.
                Do
                    firstCell = .TextMatrix(row, 0)
                    If firstCell <> "" And firstCell <> StringTable.GetString2(30530) And firstCell <> StringTable.GetString2(31160) Then startRow = row : Exit Do
                    row -= 1 : If row < 1 Then Exit Do
                Loop
                If startRow > 0 Then
                    row = startRow + 1 : lastRow = 0

                    ' Walks down while the first column holds a marker. The block ends just before
                    ' the first row that does not, and an empty cell also ends it.
                    Do
                        rowText = .TextMatrix(row, 0)
                        If rowText <> StringTable.GetString2(30530) And rowText <> StringTable.GetString2(31160) Then
                            lastRow = (row - 1) : Exit Do
                        Else
                            row += 1
                        End If
                    Loop

                    count = 0

                    For row = startRow To lastRow
                        ' Only rows whose column 1 contains the search text yield an item. The key
                        ' is up to 15 characters after that text, and the amount text comes from
                        ' column 2. At most 1001 items fit.
                        cellText = .TextMatrix(row, 1) : position = InStr(1, cellText, StringTable.GetString2(59996)) : If position > 0 Then items(count, 0) = Mid$(cellText, position + Len(StringTable.GetString2(59996)), 15) : items(count, 1) = .TextMatrix(row, 2) : count += 1
                    Next

                    ' The table was closed after the delete pass, so it is reopened with the same
                    ' order before writing.
                    Data.BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True) : sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

                    For index = 0 To count - 1
                        ' Pads or cuts the key to exactly 15 characters. "A12" becomes "A12" plus
                        ' 12 spaces, and a 20-character key keeps its first 15.
                        itemKey = Mid(Trim(items(index, 0)) & Space(15), 1, 15)
                        amount = Val(Formatting.AmountFormatter.NormalizeDecimalText(items(index, 1)))
                        ' A record with the fixed suffix must already exist for the key. Otherwise
                        ' the item is reported and skipped.
                        If sx_Seek(itemKey & StringTable.GetString2(1194)) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(61358) & itemKey, vbCritical, StringTable.GetString2(1720))
                        Else
                            DatabaseAccess.LedgerDatabase.TransferRecord(StringTable.GetString2(61422))
                            ' An existing record for key plus docType is overwritten in place,
                            ' otherwise a blank record is appended.
                            If sx_Seek(itemKey & docType) = 0 Then sx_AppendBlank()
                            DatabaseAccess.LedgerDatabase.TransferRecord(StringTable.GetString2(61434))
                            sx_Replace(StringTable.GetString2(61448), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(itemKey))
                            sx_Replace(StringTable.GetString2(61470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(docType))
                            sx_Replace(StringTable.GetString2(61490), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(rangeEnd))
                            sx_Replace(StringTable.GetString2(61510), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(rangeStart))
                            sx_Replace(StringTable.GetString2(61528), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(periodCode))
                            ' The amount goes into one of two columns, chosen by the same option
                            ' that chose docType.
                            If optFattura.Checked Then
                                sx_PutDouble(StringTable.GetString2(61562), amount)
                            Else
                                sx_PutDouble(StringTable.GetString2(61546), amount)
                            End If

                            sx_Commit()
                        End If
                    Next
                    sx_Close()
                    AmountReconciliation.DistinctValueReports.RunDistinctReport(docType, rangeEnd, periodCode, rangeStart)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' The ActionKind value both selects the source table and names the balance column that is
    ''' reduced.
    ''' </summary>
    Private Sub CancelInvoiceAmounts()

        Data.BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)

        Dim accountField, detailField, itemCode, itemText As String, itemIndex, slot As Integer, currentNumber As String, counter As Integer
        Dim invoiceNumber As String = Trim(InvoiceNumberTextBox.Text)
        If invoiceNumber <> "" Then
            ' For any other ActionKind value no source table is opened, and the seek below runs on
            ' whichever area is selected.
            Select Case ActionKind
                Case 1 : Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                Case 2 : Data.BatchRunner.AcquireOrderLock("")
                Case 3 : Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                Case 4 : Data.BatchRunner.RunScanSequence("", True)
            End Select
            ' When the number is not found, all tables are closed and the method returns early,
            ' and the message is shown only when warnings are not suppressed.
            If sx_Seek(invoiceNumber) = 0 Then
                sx_CloseAll() : If _suppressWarnings = False Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) & invoiceNumber, vbExclamation, StringTable.GetString2(1720))
                Exit Sub
            Else
                counter = 1
                Do
                    currentNumber = sx_GetString(StringTable.GetString2(29616)).Trim()
                    ' The counter starts at 1 and grows by 15 for each record, giving 1, 16, 31
                    ' and so on. The test counter < 1465 therefore allows at most 98 matching
                    ' records, the last with counter 1456.
                    If currentNumber = invoiceNumber And counter < 1465 Then

                        Dim lineAmount, otherBalance, invoiceBalance As Decimal
                        Dim documentType As String = sx_GetString(StringTable.GetString2(61138))

                        ' Each record is scanned through 16 item fields. The source area is
                        ' reselected on every pass because the previous pass switched to the AF
                        ' area.
                        For slot = counter To counter + 15
                            Select Case ActionKind
                                Case 1 : sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                                Case 2 : sx_Select(Data.BatchRunner.Setting68)
                                Case 3 : sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                Case 4 : sx_Select(Data.BatchRunner.ScanCursor)
                            End Select

                            ' The item field index is always 1 to 16, whatever the counter value.
                            itemIndex = 1 + (slot - counter)

                            itemText = sx_GetString(StringTable.GetString2(29806) & itemIndex.ToString(StringTable.GetString2(498)))

                            ' The first 13 characters, space-padded, form the code looked up in
                            ' the AF table.
                            itemCode = Mid$(itemText & Space(13), 1, 13)

                            If Trim(itemCode) <> "" And Trim(itemCode) <> Trim(StringTable.GetString2(31160)) And Trim(itemCode) <> Trim(StringTable.GetString2(30530)) Then
                                ' The amount is read from 7 characters at position 161. A shorter
                                ' text yields 0, and Val stops at the first non-numeric character,
                                ' so "12.5x" gives 12.5.
                                lineAmount = Val(Mid$(itemText, 161, 7))

                                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                                If sx_Seek(itemCode) <> 0 Then

                                    ' The document type read from the record picks the column
                                    ' prefix. ActionKind 3 selects the prefix followed by "3", so
                                    ' each action kind reduces its own balance.
                                    If documentType = StringTable.GetString2(54286) Then
                                        detailField = StringTable.GetString2(61256) & Trim(ActionKind.ToString)
                                        invoiceBalance = sx_GetDouble(detailField)
                                        sx_PutDouble(detailField, invoiceBalance - lineAmount)
                                    Else
                                        accountField = StringTable.GetString2(61206) & Trim(ActionKind.ToString)
                                        otherBalance = sx_GetDouble(accountField)
                                        sx_PutDouble(accountField, otherBalance - lineAmount)
                                    End If

                                    sx_Commit()
                                End If
                            End If
                        Next

                    Else
                        Exit Do
                    End If
                    ' The AF area was selected inside the item loop, so the source area must be
                    ' reselected before skipping to its next record.
                    Select Case ActionKind
                        Case 1 : sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                        Case 2 : sx_Select(Data.BatchRunner.Setting68)
                        Case 3 : sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                        Case 4 : sx_Select(Data.BatchRunner.ScanCursor)
                    End Select
                    sx_Skip(1) : If sx_Eof() <> 0 Then Exit Do
                    counter += 15
                Loop
            End If
        End If
        ' Closes every open table, including the AF table opened before the number check.
        sx_CloseAll()
    End Sub

#End Region

End Class
End Namespace
