' Removes stored invoice records matching a document key, rebuilds them from the invoice grid, and
' reverses invoice line amounts held in a running-totals table. ExportInvoices deletes the records
' matching year, number and header code while collecting their distinct type values. It hands
' those values to the DistinctValueReports routines, then rewrites one record per invoice found in
' the grid block around the selected row, and finally runs a report. DeductInvoiceAmounts walks
' every consecutive record carrying the typed invoice number and subtracts each line's amount from
' a mode-specific field of the matching code record. Both methods depend on the sx_ calls acting
' on whichever work area was opened or selected last, so the order of open, select and seek calls
' matters.
Imports Apollo.ApolloAPI
Imports VB = Microsoft.VisualBasic
Imports Resources2

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub ExportInvoices(ByVal documentNumber As String, ByVal documentYear As String, ByVal headerCode As String)

        ' Holds the type values of the deleted records, in the order met; later passed whole to
        ' the reconciliation routines.
        Dim docTypes(10000) As String
        Dim taxLabel As String = Nothing
        Dim rowCount As Integer

        ' An empty first slot tells both the collection loop and the check before
        ' Mondo_ImportaSaldo_sub that nothing has been collected yet.
        docTypes(0) = ""
        ' The order must be set on the freshly opened table before the filter and query run
        ' against it.
        Call Data.BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

        Dim filterExpr As String
        filterExpr = "TIPODOC$" & documentNumber & "+ANNOFAT$" & documentYear & "+NUMERODOC$" & headerCode & "<0"
        sx_SetFilter(filterExpr)
        sx_Query(filterExpr)

        If sx_QueryRecCount() > 0 Then

            Dim docType As String
            Dim docYear As String
            Dim docNumber As String
            Dim docHeader As String

            Dim typeIndex As Integer

            typeIndex = 0
            Do Until sx_Eof()

                docNumber = sx_GetString(StringTable.GetString2(61510)).Trim
                docYear = sx_GetString(StringTable.GetString2(61490)).Trim
                docHeader = sx_GetString(StringTable.GetString2(61528)).Trim
                docType = sx_GetString(StringTable.GetString2(61448))

                ' Stores a type only when it differs from the last one stored, so adjacent repeats
                ' collapse but separated ones are kept again: A, A, B, A gives A, B, A.
                If docTypes(typeIndex) = "" Then
                    docTypes(typeIndex) = docType
                Else
                    If docTypes(typeIndex) <> docType Then
                        typeIndex = typeIndex + 1
                        docTypes(typeIndex) = docType
                    End If
                End If

                ' Each record is marked deleted and the cursor moves on; sx_Pack after the loop
                ' removes the marked records for good.
                sx_Delete()
                sx_Skip(1)

            Loop

            sx_Pack()

        End If

        sx_Close()

        ' taxLabel is still unset here; it is only chosen later from optFattura.
        Call AmountReconciliation.DistinctValueReports.LoadDistinctValues(taxLabel, documentYear, headerCode, documentNumber, docTypes)

        If Trim(docTypes(0)) <> "" Then Call AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(docTypes)

        Dim tb(,) As String

        ReDim tb(1000, 4)

        With flexFatture

            Dim currentRow As Integer
            Dim cellText As String

            Dim firstRow As Integer
            Dim nextText As String
            Dim lastRow As Integer
            Dim rowIndex As Integer

            ' Row 0 is treated as the header, so nothing is exported when it is selected.
            currentRow = .Row
            If currentRow > 0 Then

                ' Walks upward from the selected row to the nearest row whose first column is
                ' non-empty and not one of the two marker strings; that row starts the block.
                For rowIndex = currentRow To 1 Step -1

                    cellText = .TextMatrix(rowIndex, 0)

                    If cellText <> "" And cellText <> StringTable.GetString2(30530) And cellText <> StringTable.GetString2(31160) Then
                        firstRow = rowIndex
                        Exit For
                    End If
                Next rowIndex

                ' firstRow stays 0 when the upward scan finds no start row.
                If firstRow > 0 Then

                    ' Scans down from the row after the start until a first-column value is not a
                    ' marker; the row before it ends the block.
                    rowIndex = firstRow + 1
                    Do

                        nextText = .TextMatrix(rowIndex, 0)
                        If nextText <> StringTable.GetString2(30530) And nextText <> StringTable.GetString2(31160) Then
                            lastRow = rowIndex - 1
                            Exit Do
                        End If
                        rowIndex = rowIndex + 1
                    Loop

                    Dim description As String
                    Dim position As Integer

                    rowCount = 0

                    For rowIndex = firstRow To lastRow

                        description = .TextMatrix(rowIndex, 1)
                        ' InStr is 1-based, so for "DOCUMENTO FATTURA 42/A" the prefix sits at 1,
                        ' is 18 characters long, and the number is read from character 19, giving
                        ' "42/A".
                        position = InStr(1, description, "DOCUMENTO FATTURA" & Chr(32))
                        If position > 0 Then
                            tb(rowCount, 0) = Mid(description, position + Len("DOCUMENTO FATTURA" & Chr(32)), 15)

                            tb(rowCount, 1) = .TextMatrix(rowIndex, 2)

                            rowCount = rowCount + 1
                        End If

                    Next rowIndex

                    If Me.optFattura.Checked Then
                        taxLabel = StringTable.GetString2(54286)
                    Else
                        taxLabel = "IMPOSTO ENPAM"
                    End If

                    Call Data.BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

                    Dim seekKey As String

                    Dim paddedNumber As String
                    Dim amount As Decimal

                    For i As Integer = 0 To rowCount - 1

                        ' Pads or cuts the number to exactly 15 characters, so "42/A" becomes
                        ' "42/A" plus 11 spaces, matching the fixed-width key.
                        paddedNumber = Microsoft.VisualBasic.Left(Trim(tb(i, 0)) & Space(15), 15)

                        ' The grid text is normalised before Val, which reads only a leading
                        ' number and yields 0 for text that does not start with one.
                        amount = VB.Val(Formatting.AmountFormatter.NormalizeDecimalText(tb(i, 1)))

                        seekKey = paddedNumber & StringTable.GetString2(1194)

                        ' sx_Seek returns 0 when the key is missing; that invoice is reported and
                        ' skipped, and the loop continues with the next one.
                        If sx_Seek(seekKey) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox("ERRORE PROFILO TELEMATICO MANCANTE PER" & paddedNumber, vbCritical + vbOKOnly, StringTable.GetString2(1720))
                        Else

                            Call DatabaseAccess.LedgerDatabase.TransferRecord("RITENUTA")

                            ' An existing record keyed by number and label is overwritten,
                            ' otherwise a blank one is appended, so running the export twice
                            ' updates rather than duplicates.
                            If sx_Seek(paddedNumber & taxLabel) = 0 Then sx_AppendBlank()

                            Call DatabaseAccess.LedgerDatabase.TransferRecord("MODIFICAMOVIMENTO")

                            sx_Replace(StringTable.GetString2(61448), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(paddedNumber))
                            sx_Replace(StringTable.GetString2(61470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(taxLabel))

                            sx_Replace(StringTable.GetString2(61490), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentYear))
                            sx_Replace(StringTable.GetString2(61510), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentNumber))

                            sx_Replace(StringTable.GetString2(61528), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(headerCode))
                            ' The same amount goes into one of two fields, depending on which
                            ' option button is checked.
                            If Me.optFattura.Checked Then
                                sx_PutDouble(StringTable.GetString2(61562), amount)
                            Else
                                sx_PutDouble(StringTable.GetString2(61546), amount)
                            End If

                            sx_Commit()
                        End If
                    Next

                    sx_Close()

                    ' Runs only after the table is closed, so the report sees the committed
                    ' records.
                    Call AmountReconciliation.DistinctValueReports.RunDistinctReport(taxLabel, documentYear, headerCode, documentNumber)

                End If
            End If
        End With

    End Sub

    Private Sub DeductInvoiceAmounts()

        ' The code table opened here is reselected later through ReportExtraColumnAFArea for the
        ' amount updates.
        Call Data.BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)

        Dim invoiceNumber As String

        invoiceNumber = Trim(_txtNumFT.Text)
        ' With no invoice number entered, every open table is closed and nothing changes.
        If invoiceNumber = "" Then
            sx_CloseAll()
            Exit Sub
        End If

        ' ModeIndex picks which source table holds the invoice records; the same mapping is
        ' repeated wherever that area must be reselected.
        Select Case ModeIndex
            Case 1
                Call Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                Call Data.BatchRunner.AcquireOrderLock("")
            Case 3
                Call Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                Call Data.BatchRunner.RunScanSequence("", True)
        End Select
        If sx_Seek(invoiceNumber) = 0 Then
            sx_CloseAll()
            ' The table is closed whether or not the warning shows; _suppressValidation only
            ' silences the message.
            If _suppressValidation = False Then QuickMastro.MsgBoxOverrides.MsgBox("IL DOCUMENTO N. " & invoiceNumber, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        Dim startLine As Integer
        Dim currentNumber As String

        startLine = 1
        Do
            currentNumber = sx_GetString(StringTable.GetString2(29616)).Trim
            ' Continues while records keep the same invoice number; startLine grows by 15 per
            ' record (1, 16, 31…), so the limit stops the loop after 98 records, when startLine
            ' would reach 1471.
            If currentNumber = invoiceNumber And startLine < 1465 Then
                Dim docType As String

                Dim lineData As String
                Dim codeKey As String

                Dim lineIndex As Integer
                Dim secondFieldName As String
                Dim firstFieldName As String
                Dim lineNumber As Integer

                Dim firstValue As Decimal
                Dim lineAmount As Decimal
                Dim secondValue As Decimal

                docType = sx_GetString(StringTable.GetString2(61138))

                ' Each record is read as 16 line fields; lineIndex runs 1 to 16 whatever startLine
                ' is, naming fields with a two-digit suffix such as "01".
                For lineNumber = startLine To startLine + 15

                    ' The source area must be reselected on every pass because the seek below
                    ' switches to the code table.
                    Select Case ModeIndex
                        Case 1
                            Call sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                        Case 2
                            Call sx_Select(Data.BatchRunner.Setting68)
                        Case 3
                            Call sx_Select(Data.BatchRunner.QuaternaryCursor)
                        Case 4
                            Call sx_Select(Data.BatchRunner.ScanCursor)
                    End Select

                    lineIndex = 1 + (lineNumber - startLine)

                    lineData = sx_GetString(StringTable.GetString2(29806) & lineIndex.ToString("00"))
                    ' Pads then cuts to 13 characters, so short or empty line data still yields a
                    ' fixed-width code key.
                    codeKey = Mid(lineData & Space(13), 1, 13)

                    If Trim(codeKey) <> "" And Trim(codeKey) <> Trim(StringTable.GetString2(31160)) And Trim(codeKey) <> Trim(StringTable.GetString2(30530)) Then

                        ' The amount sits at characters 161 to 167 of the line; Val gives 0 if
                        ' that span is blank.
                        lineAmount = VB.Val(Mid(lineData, 161, 7))

                        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                        ' Lines whose code is not in the code table are skipped without any
                        ' change.
                        If sx_Seek(codeKey) Then

                            ' The field name joins the prefix with the mode, so ModeIndex 2
                            ' updates "IMP2ANT2" or "IMP1ANT2".
                            If docType = StringTable.GetString2(54286) Then
                                secondFieldName = "IMP2ANT" & Trim(ModeIndex.ToString)
                                secondValue = sx_GetDouble(secondFieldName)
                                Call sx_PutDouble(secondFieldName, secondValue - lineAmount)
                            Else

                                firstFieldName = "IMP1ANT" & Trim(ModeIndex.ToString)
                                firstValue = sx_GetDouble(firstFieldName)

                                Call sx_PutDouble(firstFieldName, firstValue - lineAmount)

                            End If

                            ' Each line's subtraction is committed on its own, so an interrupted
                            ' run leaves earlier lines already deducted.
                            Call sx_Commit()

                        End If

                    End If

                Next lineNumber

            Else
                Exit Do
            End If
            ' Reselects the source area before skipping, since the last selected area may be the
            ' code table.
            Select Case ModeIndex
                Case 1
                    Call sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                Case 2
                    Call sx_Select(Data.BatchRunner.Setting68)
                Case 3
                    Call sx_Select(Data.BatchRunner.QuaternaryCursor)
                Case 4
                    Call sx_Select(Data.BatchRunner.ScanCursor)
            End Select

            Call sx_Skip(1)

            ' Ends at the last record even when the number would still match.
            If sx_Eof() Then Exit Do
            startLine = startLine + 15

        Loop

        sx_CloseAll()

    End Sub


End Class
End Namespace
