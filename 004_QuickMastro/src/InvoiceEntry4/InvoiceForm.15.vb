' Two routines on the invoice form move data between the invoice grid and tables opened through
' the Apollo API. ExportInvoices finds the block of grid rows around the current row and pulls
' item codes and amounts out of it. It then inserts or updates one record per item, keyed by code
' plus document type, and runs a report. ExecuteBatch visits up to 300 stored row codes and finds
' their records in the table chosen by OperationMode. For each line listed there it subtracts the
' quantity from a per-mode field of the item table. Apollo works on the current area, so every
' seek, read and write goes to the area most recently opened or selected, and the order of the
' select calls matters.
Imports Resources2
Imports Formatting
Imports ApolloFormatting
Imports SessionState
Imports DatabaseAccess
Imports Data
Imports AmountReconciliation

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' documentKey is written into every exported record and passed on to the report. Nothing
    ''' happens when no data row is selected (Row 0) or when no header row is found above the
    ''' selection.
    ''' </summary>
    Private Sub ExportInvoices(ByVal documentKey As String)
        Dim grid As UC_FLEXGRID.UC_DataGridView
        Dim rowIndex, currentRow As Integer
        Dim headerRow As Integer
        Dim markerText As String
        Dim lastRow As Integer
        Dim nextText As String
        Dim itemCount As Integer
        Dim descriptionText As String
        Dim amount As Decimal
        Dim markerPos As Integer
        Dim documentType As String
        Dim lastItem As Integer
        Dim itemIndex As Integer
        Dim itemCode As String
        Dim items(1000, 4) As String
        grid = flexFatture
        With grid
            currentRow = .Row
            If currentRow > 0 Then
                rowIndex = currentRow
                headerRow = 0
                ' Walks upward from the current row to the nearest row whose column 0 is non-empty
                ' and differs from both fixed table strings. That row heads the block. If the walk
                ' reaches row 1 without a match, headerRow stays 0.
                Do
                    markerText = .TextMatrix(rowIndex, 0)
                    If markerText <> "" And markerText <> StringTable.GetString2(30530) And markerText <> StringTable.GetString2(31160) Then
                        headerRow = rowIndex
                        Exit Do
                    End If
                    rowIndex = rowIndex - 1
                    If rowIndex < 1 Then Exit Do
                Loop
                If headerRow > 0 Then
                    rowIndex = headerRow + 1
                    lastRow = 0
                    ' Walks down from the row below the header while column 0 still holds one of
                    ' the two fixed strings. lastRow is the row just before the first row that
                    ' does not. With a header at row 5 and fixed strings in rows 6–8, lastRow is
                    ' 8.
                    Do
                        nextText = .TextMatrix(rowIndex, 0)
                        If nextText <> StringTable.GetString2(30530) And nextText <> StringTable.GetString2(31160) Then
                            lastRow = rowIndex - 1
                            Exit Do
                        End If
                        rowIndex = rowIndex + 1
                    Loop
                    itemCount = 0
                    ' The scan includes the header row itself. Only rows whose description in
                    ' column 1 contains the search text add an entry, so itemCount can end at 0,
                    ' and then nothing is written.
                    For rowIndex = headerRow To lastRow
                        descriptionText = .TextMatrix(rowIndex, 1)
                        markerPos = InStr(1, descriptionText, StringTable.GetString2(59996))
                        If markerPos > 0 Then
                            ' The item code is the 15 characters right after the search text in
                            ' the description. Column 2 supplies the raw amount text.
                            items(itemCount, 0) = Mid(descriptionText, markerPos + Len(StringTable.GetString2(59996)), 15)
                            items(itemCount, 1) = .TextMatrix(rowIndex, 2)
                            itemCount = itemCount + 1
                        End If
                    Next
                    ' The option button picks the document type used in the record key. Further
                    ' down it also picks which of two amount fields is filled.
                    If optFattura.Checked = True Then
                        documentType = StringTable.GetString2(54278)
                    Else
                        documentType = StringTable.GetString2(110500)
                    End If
                    ' Opens the destination table and makes its area current, then sets the named
                    ' index tag as the seek order. Every seek below depends on that order.
                    BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                    lastItem = itemCount - 1
                    For itemIndex = 0 To lastItem
                        ' Pads or cuts the trimmed code to exactly 15 characters, so the seek keys
                        ' match the fixed-width index. For example, "AB12" becomes "AB12" followed
                        ' by 11 spaces.
                        itemCode = Mid(Trim(items(itemIndex, 0)) & Space(15), 1, 15)
                        ' The grid text is decoded into plain numeric text before Val converts it.
                        ' Text Val cannot read gives 0.
                        amount = Val(AmountFormatter.DecodeAmountText(items(itemIndex, 1)))
                        ' A first seek on code plus a fixed suffix checks that the item exists. If
                        ' it does not, the item is reported by code and skipped, and the loop goes
                        ' on.
                        If Apollo.ApolloAPI.sx_Seek(itemCode & StringTable.GetString2(1194)) = 0 Then
                            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(61358) & itemCode, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Else
                            LedgerDatabase.TransferRecord(StringTable.GetString2(61422))
                            ' Seeks the code plus document type. If no record exists it appends a
                            ' blank one, so the writes below either update an existing record or
                            ' fill a new one. Repeating the export overwrites rather than
                            ' duplicates.
                            If Apollo.ApolloAPI.sx_Seek(itemCode & documentType) = 0 Then Apollo.ApolloAPI.sx_AppendBlank()
                            LedgerDatabase.TransferRecord(StringTable.GetString2(61434))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61448), 1024, ByteConverter.ToDefaultBytes(itemCode))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61470), 1024, ByteConverter.ToDefaultBytes(documentType))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61490), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61510), 1024, ByteConverter.ToDefaultBytes(documentKey))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61528), 1024, ByteConverter.ToDefaultBytes(OperationMode))
                            ' The same option that chose the document type decides which of two
                            ' amount fields gets the decoded amount.
                            If optFattura.Checked = True Then
                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(61562), amount)
                            Else
                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(61546), amount)
                            End If
                            Apollo.ApolloAPI.sx_Commit()
                        End If
                    Next
                    ' Closes the table before the report runs. The report receives the document
                    ' type, the client note, the formatted mode and the document key.
                    Apollo.ApolloAPI.sx_Close()
                    DistinctValueReports.RunDistinctReport(documentType, AppState.ClientNote, OperationMode.ToString(StringTable.GetString2(1580)), documentKey)
                Else
                End If
            End If
        End With
        grid = Nothing
    End Sub

    Private Sub ExecuteBatch()
        Dim rowIndex As Integer
        Dim recordOffset As Integer
        Dim currentGroup As String
        Dim slotIndex As Integer
        Dim fieldIndex As Integer
        Dim lineData As String
        Dim itemCode As String
        Dim quantity As Decimal
        Dim otherField As String
        Dim movementType As String
        Dim firstGroup As String
        Dim matchValue, otherValue As Decimal
        Dim matchField As String
        Dim rowCode As String
        Dim warned As Boolean = False
        ' The item table whose quantity fields get decremented is opened first. The Select Case
        ' then opens the source table that belongs to OperationMode. A mode outside 1–4 opens no
        ' source table.
        BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
        Select Case OperationMode
            Case 1
                BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                BatchRunner.AcquireOrderLock("")
            Case 3
                BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                BatchRunner.RunScanSequence("", True)
        End Select
        ' Each of the 300 slots holds a row code and a document value. A slot is processed only
        ' when its value equals AppState.ClientNote.
        For rowIndex = 1 To 300
            rowCode = Val(_rowCodes(rowIndex)).ToString(StringTable.GetString2(894))
            ' The first slot with a code but a different document value shows one information
            ' message. The warned flag stops it repeating, and such slots are skipped.
            If rowCode <> "" And _documentAmounts(rowIndex) <> AppState.ClientNote And warned = False Then
                RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(95098), MsgBoxStyle.Information, StringTable.GetString2(1720))
                warned = True
            End If
            If rowCode <> "" And _documentAmounts(rowIndex) = AppState.ClientNote Then
                Select Case OperationMode
                    Case 1
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnADArea)
                    Case 2
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting68)
                    Case 3
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                    Case 4
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursor)
                End Select
                ' A code with no matching source record closes every area and ends the whole
                ' routine, so later slots are not processed. The message is suppressed when
                ' SkipDateValidation is set.
                If Apollo.ApolloAPI.sx_Seek(rowCode) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    If Not SkipDateValidation Then
                        RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(95302) & rowCode & StringTable.GetString2(45662), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    End If
                    Exit Sub
                Else
                    ' The group field of the first matching record marks the run. Following
                    ' records are processed only while their group field still holds this value.
                    firstGroup = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                    recordOffset = 1
                    Do
                        currentGroup = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                        ' recordOffset starts at 1 and grows by 15 per record, so the cap of 1465
                        ' allows at most 98 records per run (1 + 15 × 97 = 1456; the next would be
                        ' 1471).
                        If currentGroup = firstGroup And recordOffset < 1465 Then
                            movementType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                            ' Each record is read as 16 line fields, and fieldIndex runs from 1 to
                            ' 16 whatever recordOffset is. The source area is selected again on
                            ' each pass because the item lookup below leaves the item table
                            ' current.
                            For slotIndex = recordOffset To recordOffset + 15
                                Select Case OperationMode
                                    Case 1
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnADArea)
                                    Case 2
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting68)
                                    Case 3
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                    Case 4
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursor)
                                End Select
                                fieldIndex = 1 + (slotIndex - recordOffset)
                                lineData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29806) & fieldIndex.ToString(StringTable.GetString2(498)))
                                ' The first 13 characters of a line form the item code. Blank
                                ' codes and codes equal to either fixed table string are skipped.
                                itemCode = Mid(lineData & Space(13), 1, 13)
                                If Trim(itemCode) <> "" And Trim(itemCode) <> Trim(StringTable.GetString2(31160)) And Trim(itemCode) <> Trim(StringTable.GetString2(30530)) Then
                                    ' The quantity is the 7 characters starting at position 161 of
                                    ' the line. Val gives 0 when they are not numeric.
                                    quantity = Val(Mid(lineData, 161, 7))
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                    If Apollo.ApolloAPI.sx_Seek(itemCode) <> 0 Then
                                        ' The record's movement type picks which of two field
                                        ' prefixes is decremented. The mode digit appended to the
                                        ' prefix keeps each OperationMode on its own field. Items
                                        ' missing from the item table are left unchanged.
                                        If movementType = StringTable.GetString2(54286) Then
                                            matchField = StringTable.GetString2(61256) & Trim(Str(OperationMode))
                                            matchValue = Apollo.ApolloAPI.sx_GetDouble(matchField)
                                            Apollo.ApolloAPI.sx_PutDouble(matchField, matchValue - quantity)
                                        Else
                                            otherField = StringTable.GetString2(61206) & Trim(Str(OperationMode))
                                            otherValue = Apollo.ApolloAPI.sx_GetDouble(otherField)
                                            Apollo.ApolloAPI.sx_PutDouble(otherField, otherValue - quantity)
                                        End If
                                        Apollo.ApolloAPI.sx_Commit()
                                    End If
                                End If
                            Next
                        Else
                            Exit Do
                        End If
                        ' The source area is selected again before Skip, because the last lookup
                        ' may have left the item table current. A run ends at end of file or when
                        ' the group value changes.
                        Select Case OperationMode
                            Case 1
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting68)
                            Case 3
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                            Case 4
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursor)
                        End Select
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        recordOffset = recordOffset + 15
                    Loop
                End If
            End If
        Next
        ' Closes every area opened by the batch, including the item table and the mode-specific
        ' source table.
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub
End Class
End Namespace
