' Collects a customer's delivered documents within a date range from per-year archives and imports
' them into the invoice form. ImportInvoice first calls LoadInvoiceSlots, which fills up to 30
' slots, each with a document number and an archive year. ImportInvoice then puts those slots on
' the form, either all in one pass or one slot per pass. CollectDeliveredCustomers uses the same
' year-by-year scan to list distinct company names. Both scans switch AppState.ClientNote and
' ArchiveKey to each year with rll_setfile, and restore them to the saved year when they finish.
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Calculations.DateChecks
Imports Data
Imports FileServices
Imports Resources2.StringTable
Imports SessionState

Namespace Invoicing10
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 for a blank customer, -99 when the user declines the confirmation, and otherwise
    ''' the slot 1 document number clamped to the Short range. When allSlots is True, one pass
    ''' imports every filled slot into a single form. When it is False, each slot gets its own pass.
    ''' For example, with slots 1 to 3 filled and allSlots False, three passes import and
    ''' importedCount ends at 3.
    ''' </summary>
    Function ImportInvoice(ByVal allSlots As Boolean, ByVal askConfirm As Boolean, ByVal setConfirmOnly As Boolean, ByVal customer As String, ByVal fromDate As String, ByVal toDate As String, ByVal docDate As String, ByRef lastValue As Object, ByRef importedCount As Short, ByVal skipEmpty As Boolean) As Short
        Dim slot, row As Integer
        Dim docYear As String
        Dim lastSlot, docNumber, firstSlot As Integer
        Dim skipSlot As Boolean
        ' The arrays are used from index 1 to 30, and index 0 stays unused.
        Dim docNumbers(30), docYears(30) As String

        ImportInvoice = 0
        importedCount = 0
        lastValue = 0

        If Trim(customer) = "" Then Exit Function
        Call LoadInvoiceSlots(customer, fromDate, toDate, docNumbers, docYears, skipEmpty)
        ' LoadInvoiceSlots fills slots from 1 upward, so an empty slot 1 means nothing was found
        ' and the form is left untouched.
        If Val(docNumbers(1)) > 0 Then
            firstSlot = 1
            lastSlot = 30
            Do
                skipSlot = False
                If allSlots = False Then
                    lastSlot = firstSlot
                    ' In per-slot mode an empty slot skips the whole pass. In allSlots mode, empty
                    ' slots are filtered inside the inner loop instead.
                    If Val(docNumbers(firstSlot)) < 1 Or Val(docYears(firstSlot)) = 0 Then skipSlot = True
                End If
                If skipSlot = False Then
                    ' Each pass that is not skipped reloads data and customer details before any
                    ' slot is added to it.
                    Call LoadInvoiceData()
                    txtCliente.Text = customer
                    Refresh()
                    Call LoadCustomerDetails()
                    Dim imported As Boolean = False
                    optFattura.Checked = True
                    For slot = firstSlot To lastSlot
                        docNumber = Val(docNumbers(slot))
                        docYear = docYears(slot)
                        If docNumber > 0 And Val(docYear) <> 0 Then
                            ' Records the number and year in the first empty entry of the
                            ' 300-entry InvoiceIds/InvoiceDescriptions table. If all 300 are
                            ' taken, nothing is recorded, but the records are still imported.
                            For row = 1 To 300
                                If Trim(InvoiceIds(row)) = "" Then
                                    InvoiceIds(row) = docNumber.ToString
                                    InvoiceDescriptions(row) = docYear
                                    SlotsChanged = True
                                    Exit For
                                End If
                            Next row
                            Call ImportInvoiceRecords(docNumber, GetString2(54286), GetString2(360), docYear)
                            imported = True
                        End If
                    Next slot
                    ' Only passes that imported at least one slot set the document date, ask for
                    ' confirmation, validate lines and count toward importedCount.
                    If imported = True Then
                        txtCliente.Text = customer
                        Refresh()
                        Call LoadCustomerDetails()
                        ConfirmOnly = False
                        FlagPending = False
                        txtDataDoc.Text = docDate
                        DocumentDate = docDate
                        Refresh()
                        ConfirmOnly = False
                        ' Whatever ConfirmOnly was before, it ends this step equal to
                        ' setConfirmOnly.
                        If setConfirmOnly = True Then ConfirmOnly = True
                        If askConfirm = True Then
                            ' Answering No ends the whole import with -99 and lastValue 0.
                            ' importedCount keeps the passes already completed.
                            If MsgBox(GetString2(96236), vbYesNo, GetString2(1720)) = vbNo Then
                                lastValue = 0
                                ImportInvoice = -99
                                Exit Function
                            End If
                        End If
                        Call ValidateGridLines()
                        importedCount += 1
                    End If
                End If
                ' In allSlots mode lastSlot is already 30, so the loop ends after its first pass.
                ' In per-slot mode it ends after the pass for slot 30.
                firstSlot += 1
            Loop Until lastSlot >= 30
        End If
        ' Unfilled slots hold "", so lastValue is 0 unless all 30 slots were filled.
        lastValue = Val(docNumbers(30))
        ' Val returns a Double, so it is clamped before conversion. For example, 40000 becomes
        ' 32767.
        ImportInvoice = CShort(Math.Max(Math.Min(Val(docNumbers(1)), Short.MaxValue), Short.MinValue))
    End Function

    ''' <summary>
    ''' Fills customers from index 1 with the distinct company names of delivered documents dated
    ''' within the range. Returns how many names were added.
    ''' </summary>
    Function CollectDeliveredCustomers(ByVal fromDate As String, ByVal toDate As String, ByRef customers As Object) As Short
        Dim inRange As Integer
        Dim docYear As Integer
        Dim docMonth As Integer
        Dim docDay As Integer
        Dim untilYear As Integer
        Dim untilMonth As Integer
        Dim untilDay As Integer
        Dim fromYear As Integer
        Dim fromMonth As Integer
        Dim fromDay As Integer
        Dim isNew As Boolean
        Dim docDate As String
        Dim docStatus As String
        Dim companyName As String
        Dim docNumber As String
        Dim recordCount As Integer
        Dim queryResult As Integer
        Dim rangeTo As String
        Dim rangeFrom As String
        Dim yearOffset As Integer
        Dim lastCompany As String
        Dim savedYear As String
        Dim idx As Integer
        Dim yearSpan As Integer
        Dim startYear As Integer
        Dim endYear As Short
        Dim found As Short
        Dim whereClause As String

        For idx = 1 To UBound(customers)
            customers(idx) = ""
        Next idx

        ' Dates are read as two-digit day, two-digit month and four-digit year at positions 1, 4
        ' and 7. If the end year is earlier than the start year, only the current archive is
        ' scanned. Otherwise, from 2021 to 2023 gives a span of 2, and the archives for the saved
        ' year minus 2 up to the saved year are visited, oldest first.
        startYear = Val(Mid(fromDate, 7, 4))
        endYear = Val(Mid(toDate, 7, 4))
        yearSpan = 0
        If endYear >= startYear Then yearSpan = endYear - startYear

        savedYear = AppState.ClientNote
        lastCompany = ""
        found = 0
        For yearOffset = yearSpan To 0 Step -1
            AppState.ClientNote = (Val(savedYear) - yearOffset).ToString(GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            ' An archive year is processed only if the file named by ReportDestinationText exists
            ' after rll_setfile.
            If System.IO.File.Exists(AppState.ReportDestinationText) = True Then
                BatchRunner.RunOrderedPageBatch("", True)
                ' ActionMode values 1 to 4 pick which table is opened. Any other value opens none.
                Select Case ActionMode
                    Case 1 : BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2 : BatchRunner.AcquireOrderLock("")
                    Case 3 : BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4 : BatchRunner.RunScanSequence("", True)
                End Select

                rangeFrom = fromDate
                rangeTo = toDate

                Call sx_GoTop() 'go top
                whereClause = GetString2(96322) 'where clause
                queryResult = sx_Query(whereClause) 'query
                recordCount = sx_QueryRecCount() 'record count
                ' An empty result ends the scan only for the saved year, which is the last one
                ' visited. If nothing was found, it returns 0 at once, with the year settings
                ' already on the saved year. An empty result for an earlier year goes to the loop,
                ' whose Eof check exits at once.
                If (sx_Eof() Or recordCount = 0) And AppState.ClientNote = savedYear Then
                    Call sx_CloseAll()
                    If found = 0 Then Exit Function
                Else
                    ' CurrentCustomer is a form member set here from the same field as docNumber.
                    ' LoadInvoiceSlots also uses it, so a call to either method leaves its value
                    ' behind.
                    CurrentCustomer = sx_GetString(GetString2(29616))
                    Do
                        Select Case ActionMode
                            ' The table area is selected again on every iteration, so the Eof
                            ' check and the reads use the table chosen by ActionMode.
                            Case 1 : Call sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2 : Call sx_Select(BatchRunner.Setting68)
                            Case 3 : Call sx_Select(BatchRunner.ReportExtraColumnAEArea)
                            Case 4 : Call sx_Select(BatchRunner.ScanCursor)
                        End Select
                        If sx_Eof() <> 0 Then Exit Do
                        docNumber = sx_GetString(GetString2(29616))
                        companyName = sx_GetString(GetString2(29648)) 'ragione sociale
                        docStatus = sx_GetString(GetString2(29592)).Trim 'stato documento
                        docDate = sx_GetString(GetString2(29676)) 'data doc
                        isNew = True
                        ' Names fill the array consecutively, so the search can stop at the first
                        ' empty entry.
                        For idx = 1 To UBound(customers)
                            If customers(idx) = companyName Then isNew = False : Exit For
                            If customers(idx) = "" Then Exit For
                        Next idx
                        If isNew = True Then
                            fromDay = Val(Mid(rangeFrom, 1, 2)) 'giorno
                            fromMonth = Val(Mid(rangeFrom, 4, 2)) 'mese
                            fromYear = Val(Mid(rangeFrom, 7, 4)) 'anno
                            untilDay = Val(Mid(rangeTo, 1, 2)) 'giorno
                            untilMonth = Val(Mid(rangeTo, 4, 2)) 'mese
                            untilYear = Val(Mid(rangeTo, 7, 4)) 'anno
                            docDay = Val(Mid(docDate, 1, 2)) 'giorno
                            docMonth = Val(Mid(docDate, 4, 2)) 'mese
                            docYear = Val(Mid(docDate, 7, 4)) 'anno
                            inRange = 0
                            ' inRange is reset to 0 before the call, and only a value of 1
                            ' afterwards counts as inside the range.
                            Call Calculations.DateChecks.IsDatePartsInRange(inRange, docYear, docMonth, docDay, fromYear, fromMonth, fromDay, untilYear, untilMonth, untilDay)
                            If inRange = 1 And docStatus = GetString2(94598) Then 'se inclusa e consegnato
                                ' lastCompany skips the array scan when consecutive records belong
                                ' to the same company.
                                If Trim(lastCompany) = "" Or Trim(lastCompany) <> companyName Then
                                    lastCompany = sx_GetString(GetString2(29648)) 'rag soc
                                    ' When the array is full, a new name is dropped without being
                                    ' counted.
                                    For idx = 1 To UBound(customers)
                                        If customers(idx) = lastCompany Then Exit For
                                        If customers(idx) = "" Then
                                            customers(idx) = lastCompany
                                            found += 1
                                            Exit For
                                        End If
                                    Next idx
                                End If
                            End If
                        End If
                        Call sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do
                    Loop
                End If

                Call sx_CloseAll()
            End If
        Next yearOffset
        ' Restores the saved year so later file access uses the current archive again.
        AppState.ClientNote = savedYear
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()

        CollectDeliveredCustomers = found
    End Function

    ''' <summary>
    ''' Fills slotNumbers and slotYears from index 1 with the customer's delivered, in-range
    ''' documents. It takes one entry per document number and stops at 30. With skipZeroAmount True,
    ''' documents whose amount is 0 are left out. The option buttons and txtDataDoc are set for
    ''' every document that is reached, including ones dropped for a zero amount.
    ''' </summary>
    Sub LoadInvoiceSlots(ByVal customer As String, ByVal fromDate As String, ByVal toDate As String, ByRef slotNumbers As Object, ByRef slotYears As Object, ByVal skipZeroAmount As Boolean)
        Dim inRange, docYear, docMonth, docDay As Integer
        Dim untilYear As Integer
        Dim untilMonth As Integer
        Dim untilDay As Integer
        Dim fromYear As Integer
        Dim fromMonth As Integer
        Dim fromDay As Integer
        Dim docDate As String
        Dim docStatus As String
        Dim companyName As String
        Dim docNumber As String
        Dim lastNumber As String
        Dim recordCount As Integer
        Dim queryResult As Integer
        Dim rangeTo As String
        Dim rangeFrom As String
        Dim yearOffset As Integer
        Dim savedYear As String
        Dim idx As Integer
        Dim startYear As Integer
        Dim endYear As Integer
        Dim yearSpan As Integer
        Dim slotCount As Short
        Dim whereClause As String

        ' On any error, L1 shows the message, closes the tables and restores the saved year if one
        ' was captured.
        On Error GoTo L1

        ' All 30 slots are cleared first, so unfilled slots hold "" and Val gives 0 for them.
        For idx = 1 To 30
            slotNumbers(idx) = ""
            slotYears(idx) = ""
        Next idx

        Call BatchRunner.OpenReportExtraColumnAGTable("", True) 'azzera campi per no search
        Call sx_Go(ActionMode)
        ' InvoiceKind is read from the record at position ActionMode, or at ActionMode + 4 when
        ' CustomerName equals GetString2(54286).
        If CustomerName = GetString2(54286) Then Call sx_Go(ActionMode + 4)
        InvoiceKind = sx_GetInteger(GetString2(60746))
        Call sx_Close()

        startYear = Val(Mid(fromDate, 7, 4))
        endYear = Val(Mid(toDate, 7, 4))
        yearSpan = 0
        If endYear >= startYear Then yearSpan = endYear - startYear

        savedYear = AppState.ClientNote
        slotCount = 0
        For yearOffset = yearSpan To 0 Step -1
            AppState.ClientNote = (Val(savedYear) - yearOffset).ToString(GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            If System.IO.File.Exists(AppState.ReportDestinationText) = True Then
                Select Case ActionMode
                    Case 1 : BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2 : BatchRunner.AcquireOrderLock("")
                    Case 3 : BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4 : BatchRunner.RunScanSequence("", True)
                End Select

                rangeFrom = fromDate : rangeTo = toDate

                whereClause = GetString2(96322) : queryResult = sx_Query(whereClause) : recordCount = sx_QueryRecCount() : Call sx_GoTop()

                ' And binds tighter than Or, so this branch runs for an empty result in the saved
                ' year, or for any year when ActionMode is 0 and no table was opened.
                If sx_Eof() And AppState.ClientNote = savedYear Or ActionMode = 0 Then
                    Call sx_CloseAll()
                    If slotCount = 0 And AppState.ClientNote = savedYear Then Exit Sub
                Else
                    lastNumber = ""

                    CurrentCustomer = sx_GetString(GetString2(29616))
                    Do
                        Select Case ActionMode
                            Case 1 : Call sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2 : Call sx_Select(BatchRunner.Setting68)
                            Case 3 : Call sx_Select(BatchRunner.ReportExtraColumnAEArea)
                            Case 4 : Call sx_Select(BatchRunner.ScanCursor)
                        End Select
                        ' The slot limit stops the scan before slotNumbers or slotYears could go
                        ' past index 30.
                        If sx_Eof() Or slotCount = 30 Then Exit Do
                        docNumber = sx_GetString(GetString2(29616))
                        companyName = sx_GetString(GetString2(29648)) 'ragione sociale
                        docStatus = sx_GetString(GetString2(29592)).Trim 'stato documento
                        docDate = sx_GetString(GetString2(29676)) 'data doc

                        fromDay = Val(Mid(rangeFrom, 1, 2)) 'giorno
                        fromMonth = Val(Mid(rangeFrom, 4, 2)) 'mese
                        fromYear = Val(Mid(rangeFrom, 7, 4)) 'anno
                        untilDay = Val(Mid(rangeTo, 1, 2)) 'giorno
                        untilMonth = Val(Mid(rangeTo, 4, 2)) 'mese
                        untilYear = Val(Mid(rangeTo, 7, 4)) 'anno
                        docDay = Val(Mid(docDate, 1, 2)) 'giorno
                        docMonth = Val(Mid(docDate, 4, 2)) 'mese
                        docYear = Val(Mid(docDate, 7, 4)) 'anno

                        'check su anni in comune tra 1 gennaio e dataref
                        inRange = 0
                        Call Calculations.DateChecks.IsDatePartsInRange(inRange, docYear, docMonth, docDay, fromYear, fromMonth, fromDay, untilYear, untilMonth, untilDay)

                        If inRange = 1 And docStatus = GetString2(94598) Then 'se inclusa e consegnato
                            If Trim(customer) = companyName Then
                                ' Only the first record of each document number is taken;
                                ' lastNumber blocks its repeats. For records numbered 5, 5, 7: the
                                ' first 5 fills a slot. The second 5 is skipped. The 7 differs
                                ' from CurrentCustomer, so CurrentCustomer becomes 7 without
                                ' skipping. Continue Do then reads the same record again, and it
                                ' fills the next slot.
                                If docNumber = CurrentCustomer And lastNumber <> docNumber Then
                                    lastNumber = docNumber
                                    companyName = sx_GetString(GetString2(29648)) 'ragione sociale
                                    ' The last document reached decides which option button stays
                                    ' checked.
                                    If sx_GetString(GetString2(61138)) = GetString2(54286) Then
                                        optFattura.Checked = True
                                        optNota.Checked = False
                                    Else
                                        optFattura.Checked = False
                                        optNota.Checked = True
                                    End If
                                    txtDataDoc.Text = sx_GetString(GetString2(29676))
                                    Dim vatDescription As String = sx_GetString(GetString2(59848)) 'iva_descr
                                    Dim amount As Decimal = sx_GetDouble(GetString2(30056))

                                    Dim vuoto As Boolean = True
                                    ' vuoto True means the document is kept. With skipZeroAmount
                                    ' False, every document reached here is kept.
                                    If skipZeroAmount = True Then
                                        If amount = 0 Then vuoto = False
                                    End If

                                    If vuoto = True Then
                                        slotCount += 1
                                        slotNumbers(slotCount) = docNumber
                                        ' The year stored is the archive year being scanned, not
                                        ' the year in the document date.
                                        slotYears(slotCount) = AppState.ClientNote
                                    End If
                                Else
                                    If docNumber <> CurrentCustomer Then
                                        CurrentCustomer = sx_GetString(GetString2(29616))
                                    Else
                                        Call sx_Skip(1)
                                    End If
                                    Continue Do
                                End If
                            End If
                        End If

                        Call sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do
                    Loop
                End If
                Call sx_CloseAll()
            End If
        Next yearOffset

        AppState.ClientNote = savedYear
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()

        Exit Sub
' The year is restored only when savedYear was already captured. An error before that point leaves
' the year settings as they were.
L1:     MsgBox(Err.Description, vbInformation + vbOKOnly, GetString2(1720))
        Call sx_CloseAll()
        If savedYear IsNot Nothing Then
            AppState.ClientNote = savedYear
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
        End If

    End Sub

End Class
End Namespace
