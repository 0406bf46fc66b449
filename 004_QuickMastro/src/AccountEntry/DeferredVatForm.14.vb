' Loads an existing registration, identified by DocumentSeries, back into the entry form and shows
' the buttons for working on a saved entry. SetModCancella resets the form, seeks the document key
' through the Apollo table API and copies the header fields and account rows into the FlexConti
' grid. For certain document types it then reads the VAT record stored under the same number and
' recalculates the VAT totals. When a name is cached it also fills the FlexRatei grid with period
' dates. Each table is opened, read and closed inside the call, and AutoPostAndClose lets the same
' call post the entry and close the form.
Imports Apollo
Imports BalanceReports
Imports CodeUtils
Imports Data
Imports DataFileTools
Imports Formatting
Imports Newtonsoft.Json
Imports Resources2
Imports SessionState

Namespace AccountEntry
Partial Friend Class DeferredVatForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by the caller before SetModCancella runs; when True and CustomerCode matches the
    ''' expected entry, the method posts the loaded entry and closes the form at its end.
    ''' </summary>
    Public AutoPostAndClose As Boolean

    ''' <summary>
    ''' Needs DocumentSeries to hold the number of the document to load; every control and cached
    ''' value is filled from that record, or left reset when the number is not found.
    ''' </summary>
    Public Sub SetModCancella()
        btnDuplicaReg.Visible = True
        cmdCancella.Visible = True
        frameAvantiDietro.Visible = True
        btnPrecNum.Text = StringTable.GetString2(60844)
        ' The previous-number button keeps its default caption unless the current number is above
        ' 1, so no number below 1 is offered.
        If Val(DocumentSeries) > 1 Then btnPrecNum.Text = (Val(DocumentSeries) - 1).ToString(AppState.NumberFormat)
        btnNextNum.Text = (Val(DocumentSeries) + 1).ToString(AppState.NumberFormat)
        AppState.ExportPath = ""
        Me.Text = StringTable.GetString2(322236)
        If Mid(AccountCodePrefix & Space(4), 1, 3) = StringTable.GetString2(317530) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282214) Then cmdBancarie.Visible = True
        cmdBancarie.Visible = True
        CompanyCode = DocumentSeries
        IsClosing = False
        IsCancelled = False
        IsAccepted = True
        DocumentYear = 0
        AccountNumber = ""
        ProtocolDate = ""
        ActiveVatCode = ""
        Currency = ""
        ' The window title depends on CustomerCode, so that field must be set before this call.
        If CustomerCode = StringTable.GetString2(97136) Then Me.Text = StringTable.GetString2(322324)
        If CustomerCode = StringTable.GetString2(97196) Then Me.Text = StringTable.GetString2(322376)
        ResetForm()
        ' These four values are cleared again after ResetForm, so they start empty whatever
        ' ResetForm leaves in them; the VAT block below refills them only when its record is
        ' found.
        AccountNumber = ""
        ProtocolDate = ""
        ActiveVatCode = ""
        Currency = ""
        IsDirty = False
        IsLoaded = True
        Dim prevNumber, nextNumber, rowDescription, accountName As String
        Dim lookupFlag As Integer
        Dim accountCode, rowData, rowNote As String
        Dim fieldIndex, row As Integer
        Dim incomeFlag, description, registrationDateRaw, documentDateRaw As String
        Dim seriesNumber As Integer
        Dim documentType As String
        ' The dates default to the last run stamp and are kept only when the document is not
        ' found.
        Dim progressNumber As String = DocumentSeries
        Dim registrationDate As String = AppState.LastRunStamp
        Dim documentDate As String = AppState.LastRunStamp
        mskProgress.Text = DocumentSeries
        mskDataReg.Text = AppState.LastRunStamp
        mskDataDoc.Text = AppState.LastRunStamp
        ' seekKey uses the same formatting as the keys read back in the loop below, so the plain
        ' string comparison there matches.
        Dim seekKey As String = AmountFormatter.FormatNumberText(DocumentSeries)
        Dim currentKey As String = ""
        BatchRunner.OpenReportTertiaryTable("", True)
        BatchRunner.OpenReportQuantityColumnTable("", True)
        Dim amount As Decimal
        Dim sign As String
        ' An empty key or a failed seek closes all tables and reports the missing number; the form
        ' then stays in its reset state.
        If seekKey = "" OrElse ApolloAPI.sx_Seek(seekKey) = 0 Then
            ApolloAPI.sx_CloseAll()
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & DocumentSeries, MsgBoxStyle.Information, StringTable.GetString2(1720))
        Else
            documentType = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
            seriesNumber = ApolloAPI.sx_GetInteger(StringTable.GetString2(134974))
            documentDateRaw = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
            registrationDateRaw = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
            description = ApolloAPI.sx_GetString(StringTable.GetString2(132866)).TrimEnd()
            incomeFlag = ApolloAPI.sx_GetString(StringTable.GetString2(318028))
            CachedCustomerName = ApolloAPI.sx_GetString(StringTable.GetString2(320102)).Trim()
            SecondaryAccountCode = ApolloAPI.sx_GetString(StringTable.GetString2(97532)).Trim()
            CustomerId = ApolloAPI.sx_GetString(StringTable.GetString2(322432)).Trim()
            AccountCodePrefix = documentType
            txtTypeDoc.Text = documentType
            If incomeFlag = StringTable.GetString2(106) Then
                chkSuReddito.Checked = True
            Else
                chkSuReddito.Checked = False
            End If
            ' Stored dates are eight characters: day in characters 1–2, month in 3–4, year in 5–8,
            ' joined here with a separator.
            documentDate = Mid(documentDateRaw, 1, 2) & StringTable.GetString2(666) & Mid(documentDateRaw, 3, 2) & StringTable.GetString2(666) & Mid(documentDateRaw, 5, 4)
            registrationDate = Mid(registrationDateRaw, 1, 2) & StringTable.GetString2(666) & Mid(registrationDateRaw, 3, 2) & StringTable.GetString2(666) & Mid(registrationDateRaw, 5, 4)
            row = 0
            Dim amountText, lookupField2, lookupField3, lookupField4, lookupField5, lookupField6, lookupField7 As String
            ' One document can span several consecutive records that share the key; the loop stops
            ' at the first record whose key differs, so two such records give up to twenty slots.
            Do While ApolloAPI.sx_Eof() = 0
                currentKey = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                If currentKey <> seekKey Then Exit Do
                ' Each record holds ten numbered slots, fields 0 to 9; blank account codes are
                ' skipped, so grid rows stay contiguous.
                For fieldIndex = 0 To 9
                    ' Reselecting the area before each read keeps the reads on this table even if
                    ' the lookup call below changes the selected area.
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    rowNote = ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(fieldIndex))).TrimEnd()
                    rowData = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(fieldIndex)))
                    ' Slot layout: account code in characters 1–7, encoded amount in 8–16 and a
                    ' one-character sign in 17.
                    accountCode = Mid(rowData, 1, 7)
                    sign = Mid(rowData, 17, 1)
                    amountText = Mid(rowData, 8, 9)
                    amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                    If Trim(accountCode) <> "" Then
                        lookupFlag = 0
                        ' accountName starts as the code, so the grid shows the code if the lookup
                        ' leaves the name unchanged.
                        accountName = accountCode
                        rowDescription = ""
                        amountText = StringTable.GetString2(36966)
                        lookupField2 = StringTable.GetString2(36966)
                        lookupField3 = StringTable.GetString2(36966)
                        lookupField4 = StringTable.GetString2(36966)
                        lookupField5 = StringTable.GetString2(36966)
                        lookupField6 = StringTable.GetString2(36966)
                        lookupField7 = StringTable.GetString2(36966)
                        RecordLookup.LoadRecordBatch(accountCode, accountName, amountText, lookupField2, lookupField3, lookupField4, lookupField5, lookupField6, lookupField7, lookupFlag, rowDescription, True)
                        _rowDescriptions(row) = rowDescription
                        FlexConti.TextMatrix(row, 0) = accountCode
                        FlexConti.TextMatrix(row, 1) = accountName.TrimEnd()
                        FlexConti.TextMatrix(row, 4) = rowNote
                        ' The sign character decides the column: one value puts the amount in
                        ' column 3, and anything else puts it in column 2.
                        If sign = StringTable.GetString2(46) Then
                            FlexConti.TextMatrix(row, 3) = AmountFormatter.FormatDecimal(amount, 2)
                        Else
                            FlexConti.TextMatrix(row, 2) = AmountFormatter.FormatDecimal(amount, 2)
                        End If
                        row += 1
                        ' The grid grows in steps of five ahead of the filled rows; with
                        ' CurrentRow at 10, writing the tenth row sets row to 10 and grows the
                        ' grid to 15 rows.
                        If CurrentRow <= row Then
                            CurrentRow = row + 5
                            FlexConti.RowCount = CurrentRow
                        End If
                    End If
                Next
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            nextNumber = DocumentSeries
            prevNumber = DocumentSeries
            ' Walks backwards from the current number until an existing document is found; from
            ' 12, if 11 is missing but 10 exists, prevNumber ends as 10. Reaching the start of the
            ' table clears it.
            Do
                If ApolloAPI.sx_Bof() <> 0 Then
                    prevNumber = ""
                    Exit Do
                End If
                prevNumber = (Val(prevNumber) - 1).ToString(AppState.NumberFormat)
                If Val(prevNumber) < 1 Then Exit Do
                If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(prevNumber)) <> 0 Then Exit Do
                ApolloAPI.sx_Skip(-1)
            Loop
            ' Searches forward the same way for the next existing number; reaching end of file
            ' clears nextNumber.
            Do
                If ApolloAPI.sx_Eof() <> 0 Then
                    nextNumber = ""
                    Exit Do
                End If
                nextNumber = (Val(nextNumber) + 1).ToString(AppState.NumberFormat)
                If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(nextNumber)) <> 0 Then Exit Do
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Close()
            Dim vatKey As String
            Dim collectedValue, creditValue As Decimal
            ' Only some document types carry a VAT record; each type is padded with spaces before
            ' its prefix is cut, so a short code still yields a prefix of the compared length.
            If Mid(Trim(documentType) & Space(4), 1, 4) = StringTable.GetString2(279902) Or Mid(Trim(documentType) & Space(5), 1, 5) = StringTable.GetString2(282200) Or Mid(Trim(documentType) & Space(4), 1, 3) = StringTable.GetString2(317530) Or Mid(Trim(documentType) & Space(5), 1, 5) = StringTable.GetString2(282214) Then
                vatKey = AmountFormatter.FormatNumberText(progressNumber)
                If BatchRunner.ScanBetaTags("", True) Then
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                    If ApolloAPI.sx_Seek(vatKey) <> 0 Then
                        ' The record counts only when this field is non-blank; its two
                        ' 16-character fields split like the row slots into a 7-character code and
                        ' a 9-character encoded amount.
                        If ApolloAPI.sx_GetString(StringTable.GetString2(320926)).Trim() <> "" Then
                            rowData = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                            AccountNumber = Mid(rowData, 1, 7)
                            lookupField7 = Mid(rowData, 8, 9)
                            collectedValue = CDec(Val(AmountFormatter.DecodeAmountText(lookupField7)))
                            rowData = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                            ProtocolDate = Mid(rowData, 1, 7)
                            lookupField7 = Mid(rowData, 8, 9)
                            creditValue = CDec(Val(AmountFormatter.DecodeAmountText(lookupField7)))
                            ActiveVatCode = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                            Currency = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            CreditAmount = creditValue
                            CollectedAmount = collectedValue
                        End If
                    End If
                    ApolloAPI.sx_Close()
                End If
                ' Runs whether or not the VAT record was found, so totals are rebuilt from the
                ' cleared values when it is missing.
                RecalculateVatTotals()
            End If
            ' Every deferral row is reset first; mskDataReg still holds the last run stamp here,
            ' because the document's own dates are written to the controls only after this block.
            With FlexRatei
                For row = 0 To .RowCount - 1
                    .TextMatrix(row, 3) = mskDataReg.Text
                    .TextMatrix(row, 4) = AppState.CurrencySymbol
                    .TextMatrix(row, 6) = StringTable.GetString2(480)
                    .TextMatrix(row, 7) = StringTable.GetString2(480)
                    ' CreditAmounts is indexed from 1, so grid row 0 maps to element 1.
                    CreditAmounts(row + 1) = StringTable.GetString2(1580)
                Next
                If CachedCustomerName <> "" Then
                    chkRisconti.Checked = True
                    frameRatei.Visible = True
                    If BatchRunner.OpenReportExtraColumnXTable("", True) Then
                        If ApolloAPI.sx_Seek(CachedCustomerName) <> 0 Then
                            ' Stored slots 1 to 9 fill grid rows 0 to 8; a blank start falls back
                            ' to the document's registration date.
                            For fieldIndex = 1 To 9
                                Dim startRaw As String = ApolloAPI.sx_GetString(StringTable.GetString2(322452) & Trim(Str(fieldIndex)))
                                Dim endRaw As String = ApolloAPI.sx_GetString(StringTable.GetString2(322466) & Trim(Str(fieldIndex)))
                                Dim startDate As String = ""
                                Dim endDate As String = ""
                                If Trim(startRaw) <> "" Then
                                    startDate = Mid(startRaw, 1, 2) & StringTable.GetString2(666) & Mid(startRaw, 3, 2) & StringTable.GetString2(666) & Mid(startRaw, 5, 4)
                                Else
                                    startDate = Mid(registrationDateRaw, 1, 2) & StringTable.GetString2(666) & Mid(registrationDateRaw, 3, 2) & StringTable.GetString2(666) & Mid(registrationDateRaw, 5, 4)
                                End If
                                If Trim(endRaw) <> "" Then
                                    endDate = Mid(endRaw, 1, 2) & StringTable.GetString2(666) & Mid(endRaw, 3, 2) & StringTable.GetString2(666) & Mid(endRaw, 5, 4)
                                Else
                                    endDate = AppState.CurrencySymbol
                                End If
                                ' A blank or unparsable end date falls back to the same default
                                ' used when the rows were reset.
                                If Not IsDate(endDate) Then endDate = AppState.CurrencySymbol
                                .TextMatrix(fieldIndex - 1, 3) = startDate
                                .TextMatrix(fieldIndex - 1, 4) = endDate
                            Next
                        Else
                            ' Shown when the cached name has no matching period record; the grid
                            ' keeps its reset values.
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(322480), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If
                        ApolloAPI.sx_Close()
                    End If
                Else
                    chkRisconti.Checked = False
                    frameRatei.Visible = False
                End If
            End With
            ' The header controls are written only after both grids are filled, so the totals
            ' below see the complete entry.
            txtTypeDoc.Text = documentType
            mskProgress.Text = progressNumber
            mskDataReg.Text = registrationDate
            mskDataDoc.Text = documentDate
            mskDeskOp.Text = description
            RecalculateTotals()
            BalanceReportBuilder.ValidateRecords()
            CustomerAddress = ""
            ' The attachment buttons appear only when the record carries a secondary code.
            If Trim(SecondaryAccountCode) = "" Then
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            Else
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
            ' The form closes whether or not posting succeeds; the archive record is written only
            ' when posting succeeds and AppState.IsReadOnly is set.
            If AutoPostAndClose And CustomerCode = StringTable.GetString2(97136) Then
                If PostAccruals(True, False) Then
                    If AppState.IsReadOnly Then
                        ' The archive gets a single entry titled with the loaded document number
                        ' and written under a stamped file name.
                        Dim archiveName As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                        Dim entries As New List(Of FileHelper.RecordEntry)()
                        Dim entry As New FileHelper.RecordEntry()
                        entry.Title = mskProgress.Text
                        entry.Detail = StringTable.GetString2(58)
                        entry.Note = AppState.ArchiveDocumentType
                        entries.Add(entry)
                        FileHelper.ExportRecords(CStr(archiveName), entries)
                    End If
                End If
                Close()
            End If
        End If
    End Sub

End Class
End Namespace
