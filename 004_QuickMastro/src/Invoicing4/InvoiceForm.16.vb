' Two routines of the invoice form that write grid and document data back to Apollo tables.
' RegisterOrderReferences takes the block of grid rows around the selected row, pulls a code and
' an amount from each row whose description holds a resource-defined tag, and writes one record
' per code keyed by code plus document type, then runs a report for the document.
' ReverseDocumentQuantities walks ColumnNames, seeks each document in the table picked by
' ModeIndex, and subtracts every line quantity from a per-mode field of the matching item record.
' ModeIndex is shared state that both routines read to pick tables, fields and stored values.
Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless the grid has a current row above 0 and a header row can be found at or
    ''' above it; documentId is stored in every record written.
    ''' </summary>
    Private Sub RegisterOrderReferences(ByVal documentId As String)
        Dim amount As Decimal
        Dim itemCode, docType, cellText, nextMarker, marker As String
        Dim k, pos, count, lastRow, firstRow, row, currentRow As Integer
        ' Only columns 0 (code) and 1 (amount text) are filled; count tracks how many rows are
        ' used.
        Dim refs(1000, 4) As String
        With Me.flexFatture
            currentRow = .Row
            If currentRow > 0 Then
                row = currentRow
                firstRow = 0
                ' Walks upward from the current row to the block's header, the first row whose
                ' column 0 is non-empty and is neither of two marker strings; if row 1 is passed
                ' without a match, firstRow stays 0 and nothing is written.
                Do
                    marker = .TextMatrix(row, 0)
                    If marker <> "" And marker <> Resources2.StringTable.GetString2(30530) And marker <> Resources2.StringTable.GetString2(31160) Then
                        firstRow = row
                        Exit Do
                    End If
                    row = row - 1
                    If row < 1 Then Exit Do
                Loop
                If firstRow > 0 Then
                    row = firstRow + 1
                    lastRow = 0
                    ' Walks down from the row after the header until column 0 is not one of the
                    ' markers; for example, header 5 with marked rows 6 and 7 and row 8 unmarked
                    ' gives lastRow 7.
                    Do
                        nextMarker = .TextMatrix(row, 0)
                        If nextMarker <> Resources2.StringTable.GetString2(30530) And nextMarker <> Resources2.StringTable.GetString2(31160) Then
                            lastRow = row - 1
                            Exit Do
                        End If
                        row = row + 1
                    Loop
                    count = 0
                    ' The header row itself is also searched; the code is up to 15 characters
                    ' taken right after the tag, so a tag of length 3 found at position 4 yields a
                    ' code starting at character 7.
                    For row = firstRow To lastRow
                        cellText = .TextMatrix(row, 1)
                        pos = InStr(1, cellText, Resources2.StringTable.GetString2(59996))
                        If pos > 0 Then
                            refs(count, 0) = Mid(cellText, pos + Len(Resources2.StringTable.GetString2(59996)), 15)
                            refs(count, 1) = .TextMatrix(row, 2)
                            count = count + 1
                        End If
                    Next
                    ' The same document type feeds the seek key, the stored type field and the
                    ' report, so all three stay consistent.
                    If optFattura.Checked Then
                        docType = Resources2.StringTable.GetString2(54286)
                    Else
                        docType = Resources2.StringTable.GetString2(94856)
                    End If
                    Data.BatchRunner.OpenNextNumeroLockFileTable(Resources2.StringTable.GetString2(70), True)
                    ' The order set here is what the following seeks search on, so it must be set
                    ' before the loop.
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
                    For k = 0 To count - 1
                        ' Pads or cuts the code to exactly 15 characters so the seek key has fixed
                        ' width; "AB12" becomes "AB12" plus 11 spaces.
                        itemCode = Mid(Trim(refs(k, 0)) & Space(15), 1, 15)
                        ' Val yields 0 for text with no leading number, so a bad amount cell is
                        ' written as 0 rather than failing.
                        amount = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(refs(k, 1))))
                        ' A code not found with the fixed suffix is reported and skipped; the
                        ' remaining codes are still processed.
                        If Apollo.ApolloAPI.sx_Seek(itemCode & Resources2.StringTable.GetString2(1194)) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61358) & itemCode, vbCritical, Resources2.StringTable.GetString2(1720))
                        Else
                            DatabaseAccess.LedgerDatabase.TransferRecord(Resources2.StringTable.GetString2(61422))
                            ' Positions on the record found by code plus document type, or appends
                            ' a blank one when none exists, before the fields are overwritten.
                            If Apollo.ApolloAPI.sx_Seek(itemCode & docType) = 0 Then Apollo.ApolloAPI.sx_AppendBlank()
                            DatabaseAccess.LedgerDatabase.TransferRecord(Resources2.StringTable.GetString2(61434))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61448), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(itemCode))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61470), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(docType))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61490), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61510), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(documentId))
                            ' ModeIndex is stored as the text of its integer value.
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61528), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(CInt(ModeIndex))))
                            ' Only one of the two amount fields is written, chosen by document
                            ' type; the other keeps whatever the record already held.
                            If optFattura.Checked Then
                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(61562), CDbl(amount))
                            Else
                                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(61546), CDbl(amount))
                            End If
                            ' Each record is committed on its own, so codes processed before a
                            ' failure stay saved.
                            Apollo.ApolloAPI.sx_Commit()
                        End If
                    Next
                    Apollo.ApolloAPI.sx_Close()
                    ' Runs once after all codes, with ModeIndex formatted by a resource format
                    ' string.
                    AmountReconciliation.DistinctValueReports.RunDistinctReport(docType, SessionState.AppState.ClientNote, ModeIndex.ToString(Resources2.StringTable.GetString2(1580)), documentId)
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Undoes item quantities for the documents listed in ColumnNames, working only on entries
    ''' whose installment date matches ClientNote.
    ''' </summary>
    Private Sub ReverseDocumentQuantities()
        Dim secondaryField, primaryField, itemCode, rowData As String
        Dim rowNumber, slot As Integer
        Dim currentKey As String
        Dim offset As Integer
        Dim startKey, documentKey As String
        Dim index As Integer
        Dim rowQuantity, secondaryValue, primaryValue As Decimal
        Dim documentType As String
        Dim warningShown As Boolean = False
        Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
        ' ModeIndex 1 to 4 decides which document table is opened; the same mapping is repeated
        ' wherever the document area is selected again below.
        Select Case ModeIndex
            Case 1
                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                Data.BatchRunner.AcquireOrderLock("")
            Case 3
                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                Data.BatchRunner.RunScanSequence("", True)
        End Select
        For index = 1 To UBound(ColumnNames)
            documentKey = Val(ColumnNames(index)).ToString(Resources2.StringTable.GetString2(894))
            ' The information message appears at most once per call; entries with a different date
            ' are then skipped by the next test.
            If documentKey <> "" And _installmentDates(index) <> SessionState.AppState.ClientNote And Not warningShown Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(95098), vbInformation, Resources2.StringTable.GetString2(1720))
                warningShown = True
            End If
            If documentKey <> "" And _installmentDates(index) = SessionState.AppState.ClientNote Then
                Select Case ModeIndex
                    Case 1
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                    Case 2
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting68)
                    Case 3
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                    Case 4
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursor)
                End Select
                ' A missing document closes every area and ends the whole routine; quantities
                ' already reduced for earlier entries stay committed.
                If Apollo.ApolloAPI.sx_Seek(documentKey) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    If _suppressValidation = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(95302) & documentKey & Resources2.StringTable.GetString2(45662), vbExclamation, Resources2.StringTable.GetString2(1720))
                    End If
                    Exit Sub
                End If
                ' The key of the first record found is kept so the loop can continue across
                ' following records that share it, and it stops at the first record with another
                ' key.
                startKey = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                offset = 1
                Do
                    currentKey = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                    ' Stops once offset reaches 1465.
                    If currentKey = startKey And offset < 1465 Then
                        documentType = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138))
                        For slot = offset To offset + 15
                            Select Case ModeIndex
                                Case 1
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                                Case 2
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting68)
                                Case 3
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                Case 4
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursor)
                            End Select
                            ' rowNumber runs 1 to 16 whatever offset is; with offset 16, slot 20
                            ' gives row 5, so each record's 16 line fields are read by name.
                            rowNumber = 1 + (slot - offset)
                            rowData = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & rowNumber.ToString(Resources2.StringTable.GetString2(498)))
                            ' The item code is the first 13 characters of the line and the
                            ' quantity is the 7 characters starting at position 161.
                            itemCode = Mid(rowData & Space(13), 1, 13)
                            ' Blank lines and marker lines carry no item and are skipped.
                            If Trim(itemCode) <> "" And Trim(itemCode) <> Trim(Resources2.StringTable.GetString2(31160)) And Trim(itemCode) <> Trim(Resources2.StringTable.GetString2(30530)) Then
                                rowQuantity = CDec(Val(Mid(rowData, 161, 7)))
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                                ' Lines whose item is not found are skipped silently.
                                If Apollo.ApolloAPI.sx_Seek(itemCode) <> 0 Then
                                    If documentType = Resources2.StringTable.GetString2(54286) Then
                                        ' The field name is a prefix plus the mode number; for
                                        ' ModeIndex 3, Str gives " 3" and Trim leaves "3".
                                        primaryField = Resources2.StringTable.GetString2(61256) & Trim(Str(ModeIndex))
                                        primaryValue = CDec(Apollo.ApolloAPI.sx_GetDouble(primaryField))
                                        Apollo.ApolloAPI.sx_PutDouble(primaryField, CDbl(primaryValue - rowQuantity))
                                    Else
                                        secondaryField = Resources2.StringTable.GetString2(61206) & Trim(Str(ModeIndex))
                                        secondaryValue = CDec(Apollo.ApolloAPI.sx_GetDouble(secondaryField))
                                        Apollo.ApolloAPI.sx_PutDouble(secondaryField, CDbl(secondaryValue - rowQuantity))
                                    End If
                                    ' Commits each item change right after it is made.
                                    Apollo.ApolloAPI.sx_Commit()
                                End If
                            End If
                        Next
                    Else
                        Exit Do
                    End If
                    ' The item area is still active after the updates, so the document area must
                    ' be selected again before skipping to the next record.
                    Select Case ModeIndex
                        Case 1
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                        Case 2
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting68)
                        Case 3
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                        Case 4
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursor)
                    End Select
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    offset = offset + 15
                Loop
            End If
        Next
        ' Closes every area opened at the start, including the item table.
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub


End Class
End Namespace
