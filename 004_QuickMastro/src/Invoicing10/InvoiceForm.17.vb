' Gathers invoice document codes from yearly archives and turns grouped records into generated
' documents on this form. ProcessDocumentFiles walks the archive for each year in a date range,
' oldest first. It does this by temporarily rewriting SessionState.AppState.ClientNote and
' ArchiveKey, calling rll_setfile, opening a table picked by book type and ActionMode, and adding
' each distinct in-range document code with a matching status to foundCodes. It restores the
' session values at the end. ImportDocument has the six-argument ImportInvoiceRecords fill
' parallel counts/codes arrays. It then loads customer data, registers each usable entry in
' SelectedIds/SelectedSuffixes, imports it and validates the grid.
Imports Resources2.StringTable

Namespace Invoicing10
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Returns how many codes were newly appended to foundCodes across every archive visited;
        ''' foundCodes is treated as 1-based and filled contiguously, with "" marking the first free
        ''' slot.
        ''' </summary>
        Public Function ProcessDocumentFiles(bookType As String, startDate As String, endDate As String, ByRef foundCodes As Object) As Short

            Dim result As Short = 0
            Dim inRange, docYear, docMonth, docDay, endYear, endMonth, endDay, startYear, startMonth, startDay As Integer
            Dim isNew As Boolean
            Dim docDate, status, documentCode, customerCode As String
            Dim recordCount, queryResult As Integer
            Dim rangeEnd, rangeStart As String
            Dim yearOffset As Integer
            Dim lastCode, originalNumber As String
            Dim index, yearSpan, fromYear As Integer
            Dim toYear, foundCount As Short
            Dim queryText As String

            For index = 1 To UBound(foundCodes)
                foundCodes(index) = ""
            Next
            ' Dates are read as dd/mm/yyyy, with the year at characters 7–10; for "01/01/2021" to
            ' "31/12/2023" this gives fromYear 2021, toYear 2023 and yearSpan 2, while an end year
            ' before the start year leaves yearSpan 0 so only the current archive is read.
            fromYear = Val(Mid(startDate, 7, 4))
            toYear = Val(Mid(endDate, 7, 4))
            yearSpan = 0
            If toYear >= fromYear Then yearSpan = toYear - fromYear
            ' Keeps the current client number so the session can be put back after the loop has
            ' switched through earlier years.
            originalNumber = SessionState.AppState.ClientNote
            lastCode = ""
            foundCount = 0

            ' Counts down so archives are visited oldest first: with ClientNote "5" and yearSpan
            ' 2, ClientNote becomes 5−2, 5−1 and then 5 itself, each formatted with
            ' GetString2(498), and rll_setfile is called after every change.
            For yearOffset = yearSpan To 0 Step -1
                SessionState.AppState.ClientNote = (Val(originalNumber) - yearOffset).ToString(GetString2(498))
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

                FileServices.FileSetup.rll_setfile()

                ' Years whose file is absent are skipped silently, with no tables opened or closed
                ' for them.
                If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) = True Then

                    Data.BatchRunner.RunOrderedPageBatch("", True)
                    ' Book type and ActionMode 1–4 pick which table is opened; any other
                    ' ActionMode opens none here and selects none in the record loop.
                    If bookType = GetString2(50548) Then
                        Select Case Me.ActionMode
                            Case 1
                                Data.BatchRunner.RunOrderFive("", True)
                            Case 2
                                Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                            Case 4
                                Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                        End Select
                    Else
                        Select Case Me.ActionMode
                            Case 1
                                Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                            Case 2
                                Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                            Case 3
                                Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                            Case 4
                                Data.BatchRunner.RunSenaryScanWithRetry("", True)
                        End Select
                    End If

                    rangeStart = startDate
                    rangeEnd = endDate

                    Apollo.ApolloAPI.sx_GoTop()
                    queryText = GetString2(96322)
                    queryResult = Apollo.ApolloAPI.sx_Query(queryText)
                    recordCount = Apollo.ApolloAPI.sx_QueryRecCount()

                    ' The early return applies only once ClientNote is back to the original
                    ' number, which is the last archive visited; an empty query in an earlier year
                    ' instead goes through the loop, which exits at once on Eof, so the remaining
                    ' years are still scanned.
                    If (Apollo.ApolloAPI.sx_Eof() Or recordCount = 0) And SessionState.AppState.ClientNote = originalNumber Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        ' If earlier years already yielded codes, an empty current year still
                        ' falls through to the final restore and returns that count.
                        If foundCount = 0 Then
                            Return result
                        End If
                    Else
                        ' The customer field of the record current before the scan is kept on the
                        ' form.
                        Me.CurrentCustomer = Apollo.ApolloAPI.sx_GetString(GetString2(29616))

                        ' The work area is re-selected on every pass using the same book type and
                        ' ActionMode choice as the open step, so the field reads and sx_Skip below
                        ' use that table.
                        Do While True
                            If bookType = GetString2(50548) Then
                                Select Case Me.ActionMode
                                    Case 1
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorFive)
                                    Case 2
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
                                    Case 3
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)
                                    Case 4
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)
                                End Select
                            Else
                                Select Case Me.ActionMode
                                    Case 1
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting112)
                                    Case 2
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FourthPassCursor)
                                    Case 3
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthPassCursor)
                                    Case 4
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting110)
                                End Select
                            End If

                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                            customerCode = Apollo.ApolloAPI.sx_GetString(GetString2(29616))
                            documentCode = Apollo.ApolloAPI.sx_GetString(GetString2(29648))
                            status = Apollo.ApolloAPI.sx_GetString(GetString2(29592)).Trim()
                            docDate = Apollo.ApolloAPI.sx_GetString(GetString2(29676))
                            ' Looks for the document code among filled slots; the scan stops at
                            ' the first empty slot because slots are filled in order from 1.
                            isNew = True

                            For index = 1 To UBound(foundCodes)
                                If foundCodes(index) = documentCode Then
                                    isNew = False
                                    Exit For
                                ElseIf foundCodes(index) = "" Then
                                    Exit For
                                End If
                            Next

                            If isNew = True Then
                                ' The same dd/mm/yyyy slicing is applied to both bounds and to the
                                ' record date, e.g. "15/03/2022" gives day 15, month 3, year 2022;
                                ' Val turns blank or non-numeric parts into 0.
                                startDay = Val(Mid(rangeStart, 1, 2))
                                startMonth = Val(Mid(rangeStart, 4, 2))
                                startYear = Val(Mid(rangeStart, 7, 4))

                                endDay = Val(Mid(rangeEnd, 1, 2))
                                endMonth = Val(Mid(rangeEnd, 4, 2))
                                endYear = Val(Mid(rangeEnd, 7, 4))

                                docDay = Val(Mid(docDate, 1, 2))
                                docMonth = Val(Mid(docDate, 4, 2))
                                docYear = Val(Mid(docDate, 7, 4))
                                inRange = 0
                                Calculations.DateChecks.IsDatePartsInRange(inRange, docYear, docMonth, docDay, startYear, startMonth, startDay, endYear, endMonth, endDay)

                                ' A record counts only when IsDatePartsInRange sets inRange to 1 and
                                ' the trimmed status matches.
                                If inRange = 1 And status = GetString2(94598) Then
                                    ' Runs of consecutive records with the same document code are
                                    ' handled once, since lastCode holds the code last added.
                                    If Trim(lastCode) = "" Or Trim(lastCode) <> documentCode Then
                                        'opera su elenchi delle fatture buone
                                        lastCode = Apollo.ApolloAPI.sx_GetString(GetString2(29648))

                                        ' Appends at the first empty slot; if every slot is filled
                                        ' the code is dropped and foundCount is not increased.
                                        For index = 1 To UBound(foundCodes)
                                            If foundCodes(index) = lastCode Then
                                                Exit For
                                            ElseIf foundCodes(index) = "" Then
                                                foundCodes(index) = lastCode
                                                foundCount = foundCount + 1
                                                Exit For
                                            End If
                                        Next

                                    End If
                                End If

                            End If

                            ' Advances one record and stops at end of file, so the last record is
                            ' processed before the loop exits.
                            Apollo.ApolloAPI.sx_Skip(1)

                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If
                        Loop

                    End If

                    ' Tables are closed after each archive so the next year's open starts from
                    ' nothing.
                    Apollo.ApolloAPI.sx_CloseAll()

                End If
            Next

            ' Restores the original client number and archive key and calls rll_setfile again
            ' before returning.
            SessionState.AppState.ClientNote = originalNumber
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

            FileServices.FileSetup.rll_setfile()

            result = foundCount
            Return result

        End Function

        ''' <summary>
        ''' Returns 0 when customerCode is blank, −99 if the user declines sending, and otherwise
        ''' counts(1) clamped into Short range; total and createdCount are reset first, and
        ''' createdCount counts validated documents.
        ''' </summary>
        Public Function ImportDocument(isForeign As Boolean, docType As String, askBeforeSend As Boolean, confirmOnlyMode As Boolean, customerCode As String, fromDate As String, toDate As String, documentDateText As String, ByRef total As Object, ByRef createdCount As Short) As Short

            Dim slot As Integer
            Dim suffix As String
            Dim recordIndex, lastIndex, firstIndex As Integer
            Dim bookType As String = GetString2(50548)

            ' bookType defaults to GetString2(50548) and switches only when docType equals
            ' GetString2(50566).
            If docType = GetString2(50566) Then bookType = GetString2(50566)

            createdCount = 0
            total = 0

            ImportDocument = 0

            If Trim(customerCode) = "" Then
                Exit Function
            End If

            Dim recordId As Integer
            ' Index 0 is unused; entries 1–30 pair a record id in counts with a code in codes, and
            ' counts(30) is also read as the total at the end.
            Dim counts(30) As Object
            Dim codes(30) As String
            Dim anyAdded, skip As Boolean

            'ecco punto dove controlla cosa va bene e smista roba
            Call ImportInvoiceRecords(docType, customerCode, fromDate, toDate, counts, codes)

            ' Nothing is generated unless the first entry holds a positive value.
            If Val(counts(1)) > 0 Then

                firstIndex = 1
                lastIndex = 30

                ' For foreign customers lastIndex stays 30, so a single pass puts entries 1–30 in
                ' one document and the loop ends; for domestic ones lastIndex follows firstIndex,
                ' so each entry becomes its own document over 30 passes.
                Do While True

                    skip = False

                    If isForeign = False Then
                        'nazionale, devo controllare che il reverse charge vada bene
                        lastIndex = firstIndex

                        ' A domestic entry is skipped when its count is below 1 or its code is
                        ' numerically 0.
                        If Val(counts(firstIndex)) < 1 Or Val(codes(firstIndex)) = 0 Then skip = True

                    End If

                    If skip = False Then

                        'devo ricordare il primo indice non a 0 del codice cliente verso cui c'è l'associazione
                        Call LoadInvoiceData()
                        txtCliente.Text = customerCode
                        Me.Refresh()

                        Call LoadCustomerDetails()

                        anyAdded = False
                        optFattura.Checked = True

                        For recordIndex = firstIndex To lastIndex

                            recordId = Val(counts(recordIndex))
                            suffix = codes(recordIndex)
                            If recordId > 0 And Val(suffix) <> 0 Then

                                ' Records the entry in the first free of 300 slots; if all are
                                ' taken nothing is stored, but the record is still imported on the
                                ' next step.
                                For slot = 1 To 300
                                    If Trim(SelectedIds(slot)) = "" Then
                                        SelectedIds(slot) = recordId.ToString
                                        SelectedSuffixes(slot) = suffix
                                        Me.SlotsChanged2 = True
                                        Exit For
                                    End If
                                Next

                                Call Me.ImportInvoiceRecords(recordId, bookType, GetString2(360), suffix)
                                anyAdded = True

                            End If

                        Next

                        If anyAdded = True Then
                            txtCliente.Text = customerCode
                            Me.Refresh()
                            Call LoadCustomerDetails()

                            'invio tramite controllo inverso, posso averlo cambiato in fase di generazione
                            ConfirmOnly = False
                            FlagPending = False

                            txtDataDoc.Text = documentDateText
                            'per generazione record tempo del login da fe
                            DocumentDate = documentDateText

                            Me.Refresh()

                            ' ConfirmOnly is cleared and then set only when confirmOnlyMode is
                            ' True, so a value left from an earlier pass does not carry over.
                            ConfirmOnly = False
                            If confirmOnlyMode = True Then ConfirmOnly = True

                            ' Declining returns −99 at once with total 0; documents already
                            ' validated in earlier passes stay counted in createdCount.
                            If askBeforeSend = True Then
                                'invia fattura subito
                                If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(96236), MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.No Then
                                    total = 0
                                    ImportDocument = -99
                                    Exit Function
                                End If
                            End If

                            Call Me.ValidateGridLines()
                            createdCount = createdCount + 1

                        End If

                    End If

                    firstIndex = firstIndex + 1

                    If lastIndex >= 30 Then
                        Exit Do
                    End If

                Loop

            End If

            ' total comes from the last entry's count, parsed with Val.
            total = Val(counts(30))
            ' Clamping keeps the return in Short range, e.g. a first count of 40000 returns 32767.
            ImportDocument = CShort(Math.Max(Math.Min(Val(counts(1)), Short.MaxValue), Short.MinValue))

        End Function

    End Class
End Namespace
