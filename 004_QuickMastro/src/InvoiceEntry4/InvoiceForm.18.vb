' Collects invoice documents from a range of yearly archives. Both methods walk the archives from
' the oldest year in the date range up to the current one. For each archive they point
' AppState.ClientNote and ArchiveKey at it, call FileSetup.rll_setfile, and open the table chosen
' by OperationMode. Each record's date text is split into day, month and year by character
' position and checked against the range bounds through DateChecks.IsDatePartsInRange; only a
' result of 1 together with one specific status is accepted. ImportDocuments gathers distinct
' document codes into a caller array, while LoadDocumentList gathers consignees for one code and
' fills form controls. On normal completion both put the saved note back and re-run rll_setfile,
' since the loop leaves the shared state on the last archive read.
Imports System.IO
Imports Apollo.ApolloAPI
Imports Data
Imports FileServices
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Returns how many codes were newly inserted into codes, or 0. Slots 1 to the upper bound
        ''' are cleared first, because the array is then used as a list filled from the front, where
        ''' the first empty string marks the end of the used part.
        ''' </summary>
        Public Function ImportDocuments(ByVal firstDate As String, ByVal lastDate As String, ByRef codes As Object) As Short
            Dim docMonth As Integer
            Dim toYear As Integer
            Dim dateResult As Integer
            Dim toDay As Integer
            Dim docYear As Integer
            Dim recordCount As Integer
            Dim fromDate As String
            Dim toDate As String
            Dim status As String
            Dim query As String
            Dim queryHandle As Integer
            Dim consignee As String
            Dim code As String
            Dim docDate As String
            Dim fromDay As Integer
            Dim fromYear As Integer
            Dim fromMonth As Integer
            Dim docDay As Integer
            Dim toMonth As Integer
            Dim lastCode As String
            Dim savedNote As String
            Dim yearSpan As Integer
            Dim yearOffset As Integer
            Dim index As Integer
            Dim startYear As Integer
            Dim endYear As Short
            Dim added As Short
            Dim isNew As Boolean
            ImportDocuments = 0
            For index = 1 To UBound(codes, 1)
                codes(index) = ""
            Next
            ' Dates are read by position as dd/mm/yyyy, with characters 7 to 10 as the year.
            ' Example: "01/03/2021" to "15/02/2023" gives a span of 2. A range whose end year
            ' comes before its start year gives 0, so only the current archive is read.
            startYear = Val(Mid(firstDate, 7, 4))
            endYear = Val(Mid(lastDate, 7, 4))
            yearSpan = 0
            If endYear >= startYear Then
                yearSpan = endYear - startYear
            End If
            savedNote = AppState.ClientNote
            lastCode = ""
            added = 0
            isNew = False
            ' Counts down so older archives are read first and the current one last. With a saved
            ' note of "2023" and a span of 2, the note becomes 2021, then 2022, then 2023. Any
            ' archive whose destination file does not exist is skipped.
            For yearOffset = yearSpan To 0 Step -1
                AppState.ClientNote = (Val(savedNote) - yearOffset).ToString(StringTable.GetString2(498))
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                If Not File.Exists(AppState.ReportDestinationText) Then
                    GoTo lpNext
                End If
                Call BatchRunner.RunOrderedPageBatch("", True)
                ' The per-mode open decides which table the query and the later sx_Select calls
                ' work on; modes outside 1 to 4 open nothing here.
                Select Case OperationMode
                    Case 1
                        Call BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        Call BatchRunner.AcquireOrderLock("")
                    Case 3
                        Call BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        Call BatchRunner.RunScanSequence("", True)
                End Select
                fromDate = firstDate
                toDate = lastDate
                sx_GoTop()
                query = StringTable.GetString2(96322)
                queryHandle = sx_Query(query)
                recordCount = sx_QueryRecCount()
                ' An empty result stops the function only in the current archive, and only when
                ' nothing was collected from older ones. Empty older archives are just closed
                ' before moving on.
                If (sx_Eof() Or recordCount = 0) And AppState.ClientNote = savedNote Then
                    Call sx_CloseAll()
                    If added = 0 Then Exit Function
                Else
                    ConsigneeName = sx_GetString(StringTable.GetString2(29616))
                    Do
                        ' The mode's work area is selected again before every read, so the Eof
                        ' test and the field reads refer to that table.
                        Select Case OperationMode
                            Case 1
                                sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                sx_Select(BatchRunner.Setting68)
                            Case 3
                                sx_Select(BatchRunner.QuaternaryCursor)
                            Case 4
                                sx_Select(BatchRunner.ScanCursor)
                        End Select
                        If sx_Eof() Then Exit Do
                        consignee = sx_GetString(StringTable.GetString2(29616))
                        code = sx_GetString(StringTable.GetString2(29648))
                        status = sx_GetString(StringTable.GetString2(29592)).Trim
                        docDate = sx_GetString(StringTable.GetString2(29676))
                        isNew = True
                        ' Scans only the used part of codes, stopping at a match or at the first
                        ' empty slot. If the array is full and the code is absent, isNew stays
                        ' True, but the insertion below finds no free slot and the code is
                        ' dropped.
                        For index = 1 To UBound(codes, 1)
                            If codes(index) = code Then
                                isNew = False
                                Exit For
                            ElseIf codes(index) = "" Then
                                Exit For
                            End If
                        Next index
                        If isNew Then
                            ' The range bounds are parsed again for every record, although
                            ' firstDate and lastDate do not change inside the loop.
                            fromDay = Val(Mid(fromDate, 1, 2))
                            fromMonth = Val(Mid(fromDate, 4, 2))
                            fromYear = Val(Mid(fromDate, 7, 4))

                            toDay = Val(Mid(toDate, 1, 2))
                            toMonth = Val(Mid(toDate, 4, 2))
                            toYear = Val(Mid(toDate, 7, 4))

                            docDay = Val(Mid(docDate, 1, 2))
                            docMonth = Val(Mid(docDate, 4, 2))
                            docYear = Val(Mid(docDate, 7, 4))

                            dateResult = 0
                            Calculations.DateChecks.IsDatePartsInRange(dateResult, docYear, docMonth, docDay, fromYear, fromMonth, fromDay, toYear, toMonth, toDay)
                            If dateResult = 1 And status = StringTable.GetString2(94598) Then
                                ' lastCode lets a run of consecutive records with the same code
                                ' skip the array scan. For codes X, X, Y, only the first X and the
                                ' Y reach the insertion loop.
                                If Trim(lastCode) = "" Or Trim(lastCode) <> code Then
                                    lastCode = sx_GetString(StringTable.GetString2(29648))
                                    ' Inserts into the first empty slot unless the code is already
                                    ' there. added counts only real insertions, and that count is
                                    ' what the function returns.
                                    For index = 1 To UBound(codes, 1)
                                        If codes(index) = lastCode Then
                                            Exit For
                                        ElseIf codes(index) = "" Then
                                            codes(index) = lastCode
                                            added += 1
                                            Exit For
                                        End If
                                    Next index
                                End If
                            End If
                        End If
                        ' Advancing may reach end of file; the loop then ends here or at the Eof
                        ' check at its top.
                        sx_Skip(1)
                        If sx_Eof() Then Exit Do
                    Loop
                End If
                Call sx_CloseAll()
lpNext:
            Next
            ' Puts the shared note and archive key back on the saved archive, since the loop left
            ' them on the last one tried.
            AppState.ClientNote = savedNote
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            ImportDocuments = added
        End Function

        ''' <summary>
        ''' Fills up to 30 index-aligned pairs: codes(i) gets a consignee and archives(i) the
        ''' archive note where it was found. Records must match code, lie in the date range and
        ''' carry the accepted status. The sub also sets InvoiceKind and several form controls. Both
        ''' arrays must accept indexes 1 to 30.
        ''' </summary>
        Public Sub LoadDocumentList(ByVal code As String, ByVal firstDate As String, ByVal lastDate As String, ByRef codes As Object, ByRef archives As Object, ByVal skipZeroAmounts As Boolean)
            On Error GoTo errhandler
            Dim amount As Decimal
            Dim docReference As String
            Dim matchedCode As String
            Dim docYear As Integer
            Dim docMonth As Integer
            Dim docDay As Integer
            Dim toYear As Integer
            Dim toMonth As Integer
            Dim toDay As Integer
            Dim fromYear As Integer
            Dim fromMonth As Integer
            Dim fromDay As Integer
            Dim dateResult As Integer
            Dim docDate As String
            Dim status As String
            Dim docCode As String
            Dim consignee As String
            Dim lastConsignee As String
            Dim recordCount As Integer
            Dim queryHandle As Integer
            Dim toDate As String
            Dim fromDate As String
            Dim yearOffset As Integer
            Dim savedNote As String
            Dim kind As Integer
            Dim index As Integer
            Dim startYear As Integer
            Dim endYear As Integer
            Dim yearSpan As Integer
            Dim count As Short
            Dim docFound As Boolean
            Dim query As String
            For index = 1 To 30
                codes(index) = ""
                archives(index) = ""
            Next
            Call BatchRunner.OpenReportExtraColumnAGTable("", True)
            ' Reads InvoiceKind from settings record number OperationMode, or OperationMode + 4
            ' when the user name equals a particular table string. For example, mode 2 reads
            ' record 2 or record 6.
            sx_Go(OperationMode)
            If CurrentUserName = StringTable.GetString2(54286) Then
                sx_Go(OperationMode + 4)
            End If
            kind = sx_GetInteger(StringTable.GetString2(60746))
            InvoiceKind = kind
            sx_Close()
            startYear = Val(Mid(firstDate, 7, 4))
            endYear = Val(Mid(lastDate, 7, 4))
            yearSpan = 0
            If endYear >= startYear Then yearSpan = endYear - startYear
            savedNote = AppState.ClientNote
            count = 0
            docFound = False
            ' Walks the archives oldest first, exactly as in ImportDocuments, skipping any archive
            ' whose destination file is missing.
            For yearOffset = yearSpan To 0 Step -1
                AppState.ClientNote = (Val(savedNote) - yearOffset).ToString(StringTable.GetString2(498))
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                If Not File.Exists(AppState.ReportDestinationText) Then
                    GoTo lpNext
                End If
                Select Case OperationMode
                    Case 1
                        Call BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        Call BatchRunner.AcquireOrderLock("")
                    Case 3
                        Call BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        Call BatchRunner.RunScanSequence("", True)
                End Select
                fromDate = firstDate
                toDate = lastDate
                query = StringTable.GetString2(96322)
                queryHandle = sx_Query(query)
                recordCount = sx_QueryRecCount()
                sx_GoTop()
                ' Mode 0 opens no batch, so it ends here on the current archive. An empty current
                ' archive ends the sub only when nothing was collected.
                If (sx_Eof() And AppState.ClientNote = savedNote) Or OperationMode = 0 Then
                    Call sx_CloseAll()
                    If count = 0 And AppState.ClientNote = savedNote Then Exit Sub
                Else
                    lastConsignee = ""
                    ConsigneeName = sx_GetString(StringTable.GetString2(29616))
                    Do
                        Select Case OperationMode
                            Case 1
                                sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                sx_Select(BatchRunner.Setting68)
                            Case 3
                                sx_Select(BatchRunner.QuaternaryCursor)
                            Case 4
                                sx_Select(BatchRunner.ScanCursor)
                        End Select
                        ' Stops at 30 entries, because both output arrays are filled only up to
                        ' index 30.
                        If sx_Eof() Or (count = 30) Then Exit Do
                        consignee = sx_GetString(StringTable.GetString2(29616))
                        docCode = sx_GetString(StringTable.GetString2(29648))
                        status = sx_GetString(StringTable.GetString2(29592)).Trim
                        docDate = sx_GetString(StringTable.GetString2(29676))

                        fromDay = Val(Mid(fromDate, 1, 2))
                        fromMonth = Val(Mid(fromDate, 4, 2))
                        fromYear = Val(Mid(fromDate, 7, 4))

                        toDay = Val(Mid(toDate, 1, 2))
                        toMonth = Val(Mid(toDate, 4, 2))
                        toYear = Val(Mid(toDate, 7, 4))

                        docDay = Val(Mid(docDate, 1, 2))
                        docMonth = Val(Mid(docDate, 4, 2))
                        docYear = Val(Mid(docDate, 7, 4))

                        dateResult = 0
                        Calculations.DateChecks.IsDatePartsInRange(dateResult, docYear, docMonth, docDay, fromYear, fromMonth, fromDay, toYear, toMonth, toDay)
                        If dateResult = 1 And status = StringTable.GetString2(94598) Then
                            ' Only records whose code equals the trimmed code argument go on to
                            ' the three branches. These are keyed on ConsigneeName, which starts
                            ' as the archive's first consignee, and on lastConsignee.
                            If Trim(code) = docCode Then
                                matchedCode = docCode
                                ' Takes each consignee once per consecutive run. Trace for
                                ' consignees A, A, B: the first A is taken; the second A goes to
                                ' the skip branch; B changes ConsigneeName, is evaluated again and
                                ' is then taken.
                                If consignee = ConsigneeName And lastConsignee <> consignee Then
                                    lastConsignee = consignee
                                    docFound = True
                                    docCode = sx_GetString(StringTable.GetString2(29648))
                                    ' The form controls are overwritten by each accepted record,
                                    ' so after the scan they show the last one.
                                    If sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(54286) Then
                                        optFattura.Checked = True
                                        optNota.Checked = False
                                    Else
                                        optFattura.Checked = False
                                        optNota.Checked = True
                                    End If
                                    txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))
                                    docReference = sx_GetString(StringTable.GetString2(59848))
                                    amount = sx_GetDouble(StringTable.GetString2(30056))

                                    Dim canDoc As Boolean = True
                                    ' A zero-amount record skipped here still updates the controls
                                    ' and lastConsignee; it just gets no array slot.
                                    If skipZeroAmounts And amount = 0 Then
                                        canDoc = False
                                    End If
                                    If canDoc Then
                                        count = count + 1
                                        codes(count) = consignee
                                        archives(count) = AppState.ClientNote
                                    End If
                                ElseIf consignee <> ConsigneeName Then
                                    ' Moves ConsigneeName to the new consignee and evaluates the
                                    ' same record again without advancing, so on the next pass it
                                    ' takes the first branch.
                                    ConsigneeName = sx_GetString(StringTable.GetString2(29616))
                                    Continue Do
                                Else
                                    ' A repeated consignee is passed over; the Eof check at the
                                    ' top of the loop ends the scan if this was the last record.
                                    sx_Skip(1)
                                    Continue Do
                                End If
                            End If
                        End If
                        sx_Skip(1)
                        If sx_Eof() Then Exit Do
                    Loop
                End If
                Call sx_CloseAll()
lpNext:
            Next
            AppState.ClientNote = savedNote
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            Exit Sub
' On any error, shows the message, closes all tables and restores the archive state only if
' savedNote was already assigned. An earlier failure happens before the note has been changed.
errhandler:
            QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, CType(CInt(CDbl(StringTable.GetString2(1720))), MsgBoxStyle), "")
            sx_CloseAll()
            If savedNote IsNot Nothing Then
                AppState.ClientNote = savedNote
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
            End If
        End Sub
    End Class
End Namespace
