' Removes a deferred-VAT document and undoes its side effects, and keeps a grid of per-row accrual
' and deferral figures in step with an account grid. PostAccruals deletes the header record and,
' depending on its fields and the session state, a linked record, link-table entries and an
' account flag, then reverses the account balances it captured before deleting. OnConfirmClick
' runs PostAccruals with release forced, may export one stamped record, and closes the form only
' on success. RefreshRateGrid rebuilds FlexRatei from FlexConti whenever the checkbox changes or a
' date cell is edited, and OnGridCellEndEdit caps amounts and repairs dates before that rebuild.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ApolloFormatting
Imports Calculations
Imports ClinicLedger
Imports Connections
Imports Data
Imports DataFileTools
Imports DatabaseAccess
Imports Formatting
Imports QuickMastro
Imports RecordMaintenance
Imports ReportProcessing
Imports Resources2
Imports SessionState

Namespace AccountEntry
    Partial Friend Class DeferredVatForm
        Inherits Form

        Public IsSilentMode As Boolean

        Private Function PostAccruals(Optional ByVal confirm As Boolean = True, Optional ByVal forceRelease As Boolean = False) As Boolean

            ' Every early exit returns False; only the final step sets True, so callers can rely
            ' on the result to know the whole sequence finished.
            PostAccruals = False
            Dim col As New List(Of classConti)
            Dim conto As New classConti
            Dim k, n As Integer
            Dim sTmp, sLinkedCode, sAccountCode, sAccountType As String

            ' A form that is already closing returns False without prompting or touching any
            ' table.
            If IsClosing Then Exit Function
            ' The prompt is skipped in silent mode or when confirm is False; choosing Cancel
            ' returns False.
            If Not IsSilentMode And confirm Then
                If MsgBox(StringTable.GetString2(319890), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Function
            End If
            ' All work depends on this table opening; if it fails the function returns False.
            If BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
                ' A zero result from sx_Seek is handled as no matching record, so every area is
                ' closed before the error is shown.
                If sx_Seek(AmountFormatter.FormatNumberText(CompanyCode)) = 0 Then
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & CompanyCode & StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                    Exit Function
                End If
                ' These three fields are read before the record is deleted, because the
                ' linked-record, account and balance steps below depend on them.
                sLinkedCode = sx_GetString(StringTable.GetString2(320102)).Trim
                sAccountCode = sx_GetString(StringTable.GetString2(320126)).Trim
                sAccountType = sx_GetString(StringTable.GetString2(320142)).Trim
                ' sTmp is seeded with "0" and handed to CheckRemoteExpiry; a resulting value of 3
                ' aborts the delete and sets DocumentYear to 99.
                sTmp = "0"
                DefaultDocumentCode = mskDataReg.Text
                Call DateChecks.CheckRemoteExpiry(DefaultDocumentCode, sTmp)
                If CDbl(sTmp) = 3 Then
                    MsgBox(StringTable.GetString2(320158), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    sx_CloseAll()
                    DocumentYear = 99
                    Exit Function
                End If
                sx_Select(BatchRunner.LastIndexThird)
                ' Each of the ten slots is read from a field named by a prefix plus the digit 0 to
                ' 9; characters 1–7 are the account code, 8–16 the encoded amount and 17 the side
                ' flag. Slots whose code is seven spaces are left out of col.
                For n = 0 To 9
                    sTmp = sx_GetString(StringTable.GetString2(113250) & Trim(Str(n)))
                    conto = New classConti
                    With conto
                        .sCodice = Mid(sTmp, 1, 7)
                        .sDareAvere = Mid(sTmp, 17, 1)
                        .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sTmp, 8, 9)))
                        If .sCodice <> Space(7) Then col.Add(conto)
                    End With
                Next n
                ' Packing follows a delete only when AppState.IsValidated is set; otherwise the
                ' row stays marked as deleted.
                sx_Delete()
                If AppState.IsValidated Then sx_Pack()
                sx_Close()
                ' An empty linked code skips the linked-record delete entirely.
                If sLinkedCode <> "" Then
                    If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
                        If sx_Seek(sLinkedCode) <> 0 Then
                            sx_Delete()
                            If AppState.IsValidated Then sx_Pack()
                        End If
                        sx_Close()
                    End If
                End If
                ' For one account type the account record's field is overwritten here, before
                ' balances change; for another type the same field is written with a different
                ' value at the end.
                If sAccountType = StringTable.GetString2(320474) Then
                    If sAccountCode.Trim <> "" Then
                        If BatchRunner.OpenFirstFileNameTable(StringTable.GetString2(70), True) Then
                            If sx_Seek(sAccountCode) <> 0 Then
                                sx_Replace(StringTable.GetString2(320488), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                                sx_Commit()
                            End If
                            sx_Close()
                        End If
                    End If
                End If
                If Trim(SecondaryAccountCode) <> "" Then
                    ' The address is cleared before SaveDocument is called with it and the
                    ' secondary code.
                    CustomerAddress = ""
                    AppHelpers.SaveDocument(CustomerAddress, SecondaryAccountCode)
                End If
                If Trim(Currency) <> "" Then LedgerUtilities.UpdateRecordByCode(Currency)
                If Trim(AccountCodePrefix) = StringTable.GetString2(282214) Or Trim(AccountCodePrefix) = StringTable.GetString2(282200) Then
                    ' Link entries are released for the two prefixes only when the document is not
                    ' accepted, unless forceRelease overrides that.
                    If Not IsAccepted Or forceRelease Then
                        If BatchRunner.OpenLinkTable(StringTable.GetString2(70), True) Then
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(190076)))
                            sTmp = AmountFormatter.FormatNumberText(CompanyCode)
                            If sx_Seek(sTmp) <> 0 Then
                                ' Record numbers are stored from index 1, so k is both the count
                                ' and the last used slot.
                                Dim recAbbinato(100) As Integer
                                k = 0
                                ' The walk assumes the index groups equal keys together: it stops
                                ' at the first record whose key field differs from the company
                                ' code, or at end of file.
                                Do
                                    If Trim(sx_GetString(StringTable.GetString2(320506))) = sTmp Then
                                        k = k + 1
                                        recAbbinato(k) = sx_RecNo()
                                    Else
                                        Exit Do
                                    End If
                                    sx_Skip(1)
                                    If sx_Eof() Then Exit Do
                                Loop
                                ' Indexes are closed before the edits, and each matching record is
                                ' then reached by its stored number.
                                sx_CloseIndexes()
                                For n = 1 To k
                                    sx_Go(recAbbinato(n))
                                    ' Each matched link entry gets one field set to a fixed value
                                    ' and another blanked to five spaces, then is committed.
                                    sx_Replace(StringTable.GetString2(135548), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                                    sx_Replace(StringTable.GetString2(135524), 1024, ByteConverter.ToDefaultBytes(Space(5)))
                                    sx_Commit()
                                Next
                            End If
                            sx_Close()
                        End If
                        If Not IsSilentMode Then LicenseVerifier.RunProcess(AppState.ButtonSelectText, False, False, False)
                    End If
                End If
                ' In paged mode the second link lookup uses the company code followed by
                ' ClientNote; the entry is deleted only when its first field is empty and its
                ' second equals the date text on the form.
                If AppState.IsPaged And Not IsAccepted Then
                    If BatchRunner.OpenLinkTable(StringTable.GetString2(70), True) Then
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
                        sTmp = AmountFormatter.FormatNumberText(CompanyCode) & AppState.ClientNote
                        If sx_Seek(sTmp) <> 0 Then
                            Dim sSconto As String = sx_GetString(StringTable.GetString2(135410)).Trim
                            Dim sNSconto As String = sx_GetString(StringTable.GetString2(135450)).Trim
                            Dim sStatus As String = Trim(mskDataDoc.Text)
                            If sSconto = "" And sStatus = sNSconto Then
                                sx_Delete()
                                If AppState.IsValidated Then sx_Pack()
                            End If
                        End If
                        sx_Close()
                    End If
                End If

                ' All areas are closed before the balance update, which runs outside the tables
                ' opened here.
                sx_CloseAll()


                ' Balances are reversed from the slots captured before the delete; when IsModified
                ' is set this is skipped, and an empty col is still passed when no slot had a
                ' code.
                If Not IsModified Then LedgerDatabase.UpdateAccountBalances(col, True)
                If sAccountType = StringTable.GetString2(320530) Then
                    If BatchRunner.OpenFirstFileNameTable(StringTable.GetString2(70), True) Then
                        If sx_Seek(sAccountCode) <> 0 Then sx_Replace(StringTable.GetString2(320488), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                        sx_Close()
                    End If
                End If
                ' Padding with spaces gives each prefix the full width of the value it is compared
                ' with; for example a prefix "AB" is checked as "AB " against the three-character
                ' value.
                If AppState.CacheMinutes = 4 And (Mid(AccountCodePrefix & Space(3), 1, 3) = StringTable.GetString2(317530) Or Mid(AccountCodePrefix & Space(4), 1, 4) = StringTable.GetString2(279902) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282200) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282214)) Then
                    Call LedgerOperations.DeleteEntriesByKey(AmountFormatter.FormatNumberText(CompanyCode))
                End If
                If AppState.ReportOwnerText = StringTable.GetString2(106) Then Call LedgerUtilities.MergeDuplicateRecords()
                sx_CloseAll()

                ' Reached only after every step above has run without an early exit.
                PostAccruals = True
            End If
        End Function

        ''' <summary>
        ''' Passes confirm and forceRelease as True, so the prompt still appears outside silent mode
        ''' and link entries are released even for an accepted document.
        ''' </summary>
        Private Sub OnConfirmClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancella.Click
            Dim photoNode As FileHelper.RecordEntry
            Dim photoNodes As New List(Of FileHelper.RecordEntry)
            Dim remoteFn As Object

            If PostAccruals(True, True) Then
                ' In read-only state a single entry, titled from the progress field and tagged
                ' with the archive document type, is exported under a stamped file name.
                If AppState.IsReadOnly Then
                    remoteFn = FileHelper.BuildStampedName(AppState.ArchiveKey)

                    photoNode = New FileHelper.RecordEntry
                    photoNode.Title = mskProgress.Text
                    photoNode.Detail = StringTable.GetString2(58)
                    photoNode.Note = AppState.ArchiveDocumentType
                    photoNodes.Add(photoNode)
                    FileHelper.ExportRecords(remoteFn, photoNodes)
                End If
                MsgBox(StringTable.GetString2(210720), vbInformation, StringTable.GetString2(1720))

                ' The flag is set before Close runs, so any closing logic already sees it True;
                ' when PostAccruals fails the form stays open.
                IsCloseConfirmed = True
                Me.Close()
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Unchecking only hides the frame; the grid contents are not cleared.
        ''' </summary>
        Private Sub RefreshRateGrid()
            Dim j, n As Integer

            If chkRisconti.Checked Then
                frameRatei.Visible = True
                With FlexRatei
                    For j = 0 To (FlexConti.RowCount - 1)
                        For n = 0 To 2
                            ' Only columns 0–2 are copied from FlexConti, so dates the user typed
                            ' in columns 3 and 4 survive the rebuild and feed the calculation
                            ' below.
                            .TextMatrix(j, n) = FlexConti.TextMatrix(j, n)
                        Next
                        Dim sDocNumber, sDocDate, sTmp As String
                        Dim sRic, sEmi As String
                        Dim dImporto, dIva As Decimal
                        sDocNumber = FlexConti.TextMatrix(j, 2)
                        sDocDate = FlexConti.TextMatrix(j, 3)
                        ' A zero document number puts the FlexConti date into column 2, and column
                        ' 2 is what is then parsed as the amount.
                        If Val(sDocNumber) = 0 Then .TextMatrix(j, 2) = sDocDate
                        sDocNumber = .TextMatrix(j, 0).Trim
                        dImporto = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(j, 2))))
                        dIva = 0
                        ' The code is padded by one space so that an empty code compares its first
                        ' character as a space instead of an empty string.
                        If Mid(sDocNumber & Space(1), 1, 1) = StringTable.GetString2(46092) Or Mid(sDocNumber & Space(1), 1, 1) = StringTable.GetString2(44972) Then
                            sTmp = .TextMatrix(j, 3).Trim
                            Dim dataDoc, dataNeg As Date
                            ' Both dates default to the base date held in AppState.CurrencyCode
                            ' and are replaced only by cells that parse as dates.
                            dataDoc = CDate(AppState.CurrencyCode)
                            dataNeg = CDate(AppState.CurrencyCode)
                            If IsDate(sTmp) Then dataDoc = CDate(sTmp)
                            sTmp = .TextMatrix(j, 4).Trim
                            If IsDate(sTmp) Then dataNeg = CDate(sTmp)
                            sRic = dataDoc.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dataDoc.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dataDoc.Year.ToString(StringTable.GetString2(486))
                            sEmi = dataNeg.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dataNeg.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dataNeg.Year.ToString(StringTable.GetString2(486))
                            Dim sDataDoc As String = mskDataDoc.Text
                            Dim sDataReg As String = AppState.CurrencySymbol
                            ' A document date earlier than the base date gives a negative
                            ' difference; the cell and the start string are then reset to the base
                            ' date, so a row never starts before it.
                            Dim iDiff As Integer = DateDiff(StringTable.GetString2(98066), CDate(AppState.CurrencyCode), dataDoc)
                            If iDiff < 0 Then
                                .TextMatrix(j, 3) = AppState.CurrencyCode
                                dataDoc = CDate(AppState.CurrencyCode)
                                sRic = dataDoc.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dataDoc.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dataDoc.Year.ToString(StringTable.GetString2(486))
                            End If
                            Dim dDaRateizzare As Decimal = dImporto
                            Dim dRateo As Decimal = 0
                            Dim dRisconto As Decimal = 0
                            Dim iGiorni As Integer = 0
                            dIva = 0
                            ' Every output variable starts at zero, and what is read back into
                            ' columns 6, 7 and the credit slot is whatever the call leaves in
                            ' them.
                            Call RecordProcessor.ComputeInstallmentShares(sRic, sEmi, sDataDoc, sDataReg, dDaRateizzare, dRateo, dRisconto, iGiorni, dIva)
                            .TextMatrix(j, 6) = AmountFormatter.FormatDecimal(dRisconto, 2)
                            .TextMatrix(j, 7) = Str(iGiorni)
                            Dim dQuota As Decimal = dRateo
                            ' CreditAmounts is one-based against the grid, so row j is stored at j
                            ' + 1.
                            CreditAmounts(j + 1) = AmountFormatter.FormatDecimal(dQuota, 2)
                        Else
                            ' Rows whose code does not start with either prefix take the form's
                            ' dates and fixed text, with zero VAT.
                            .TextMatrix(j, 3) = mskDataReg.Text
                            .TextMatrix(j, 4) = AppState.CurrencySymbol
                            .TextMatrix(j, 6) = StringTable.GetString2(480)
                            .TextMatrix(j, 7) = StringTable.GetString2(480)
                            CreditAmounts(j + 1) = StringTable.GetString2(1580)
                            dIva = 0
                        End If
                        .TextMatrix(j, 5) = AmountFormatter.FormatDecimal(dIva, 2)
                        ' Columns 3 and 4 are the editable date columns, so both are repainted
                        ' with the panel colour on every row.
                        .CellBack(j, 3, j, 3) = AppState.PanelBackColor
                        .CellBack(j, 4, j, 4) = AppState.PanelBackColor
                    Next
                End With
            Else
                frameRatei.Visible = False
            End If

        End Sub

        ''' <summary>
        ''' Any toggle rebuilds the grid; when unchecked the rebuild only hides the frame.
        ''' </summary>
        Private Sub OnCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkRisconti.CheckedChanged

            RefreshRateGrid()

        End Sub

        Private Sub OnGridCellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit
            Dim sTmp As String
            Dim dTot As Decimal

            With FlexRatei
                ' Edits are ignored while the grid is hidden.
                If .Visible Then
                    Dim row, col As Integer
                    row = e.RowIndex
                    col = e.ColumnIndex
                    ' Amounts in columns 2 and 6 are capped at AppState.Increment; for example,
                    ' with Increment 100, an entry of 150 is replaced by 100 formatted to two
                    ' decimals. Smaller values are left as typed.
                    If col = 2 Or col = 6 Then
                        dTot = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(row, col))))
                        If dTot > AppState.Increment Then .TextMatrix(row, col) = AmountFormatter.FormatDecimal(AppState.Increment, 2)
                    End If
                    If col = 3 Then
                        If chkRisconti.Checked Then
                            sTmp = .TextMatrix(row, 3).Trim
                            ' A date that is not ten characters long is normalised first; if it
                            ' still does not parse, the default date is restored after a message,
                            ' and the whole grid is then recomputed.
                            If sTmp.Length <> 10 Then
                                sTmp = LedgerDatabase.NormalizeDate(sTmp)
                                .TextMatrix(row, 3) = sTmp
                            End If
                            If Not IsDate(sTmp) Then
                                MsgBox(StringTable.GetString2(227318), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                .TextMatrix(row, 3) = AppState.CurrencyCode
                            End If
                            Call RefreshRateGrid()
                        End If
                    End If
                    ' Column 4 follows the same steps as column 3, but falls back to
                    ' AppState.CurrencySymbol instead of the base date.
                    If col = 4 Then
                        If chkRisconti.Checked Then
                            sTmp = .TextMatrix(row, 4).Trim
                            If sTmp.Length <> 10 Then
                                sTmp = LedgerDatabase.NormalizeDate(sTmp)
                                .TextMatrix(row, 4) = sTmp
                            End If
                            If Not IsDate(sTmp) Then
                                MsgBox(StringTable.GetString2(227318), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                .TextMatrix(row, 4) = AppState.CurrencySymbol
                            End If
                            Call RefreshRateGrid()
                        End If
                    End If
                End If
            End With

        End Sub

    End Class
End Namespace
