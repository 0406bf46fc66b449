' Recalculates the totals of the nine-row FlexConti grid and, on request, validates and completes
' the code in column 3 of each row. Rows holding a split code (first character from entry 342
' followed by a positive number) get a derived amount written to a target row and an account
' picked through AccountLookupForm. Other codes are resolved through VatRateForm, and the tax in
' column 4 is derived from them. Within the per-row checks, the Apollo tertiary report table
' opened by BatchRunner is closed before every dialog and every early exit. IsAttachmentChanged
' works as a reentrancy flag.
Imports AccountLookup
Imports AmountTools
Imports App.VatDetails
Imports Data
Imports Dialogs
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry3
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' checkCodes enables per-row code validation; maxRow, when zero or more, is the first row
    ''' scanned, and the loop also visits maxRow+1 before stopping. Totals are always rebuilt from
    ''' rows 0 to 8 unless an early exit occurs first.
    ''' </summary>
    Public Sub RecalculateTotals(Optional checkCodes As Boolean = False, Optional maxRow As Integer = -1)

        ' Both accumulators start at zero on every call, so the totals depend only on the current
        ' grid contents.
        Dim nImp As Decimal
        Dim nIva As Decimal

        ' IsAttachmentChanged is set while row checks run, so any call arriving during those
        ' dialogs returns without doing anything.
        If Not IsLoading And Not IsAttachmentChanged Then

            Dim currentRow As Integer
            Dim currentCol As Integer
            Dim startRow As Integer
            Dim iRow As Integer
            Dim iCol As Integer
            Dim Extra3 As Boolean
            Dim Rwk As String
            Dim Wrkx As String
            Dim Rigapra As String
            Dim Wenat As VatRateForm
            Dim targetRow As Integer
            Dim rateAmount As Decimal
            Dim lookupKey As Object
            Dim lookupForm As AccountLookupForm
            Dim dlgRows As MessageDialog
            Dim dlgSecure As MessageDialog
            Dim dlgLocked As MessageDialog
            Dim rateCount As Integer
            Dim scanRow As Integer
            Dim scanCode As String
            Dim ratePerc As Decimal
            Dim rateBase As Decimal
            Dim rateCalc As Decimal
            Dim col5Text As String
            Dim vatForm As VatRateForm
            Dim selCode As String
            Dim selDescr As String
            Dim selAgri As String
            Dim blocked As Long
            Dim rowBase As Decimal
            Dim rowTax As Decimal
            Dim taxCalc As Decimal
            Dim taxAmount As Decimal

            ' If the table cannot be opened, all row checks are skipped, but the totals below are
            ' still recalculated.
            If BatchRunner.OpenReportTertiaryTable("", True) Then

                ' Row checks run only while the form is visible and the grid has focus.
                If Me.Visible AndAlso Me.ActiveControl.Name = FlexConti.Name Then

                    IsAttachmentChanged = True
                    currentRow = FlexConti.CurrentCell.RowIndex
                    currentCol = FlexConti.CurrentCell.ColumnIndex

                    startRow = 0
                    ' With maxRow = 3 the loop starts at row 3. It runs row 3, then row 4, and
                    ' exits after row 4 because 4 > 3.
                    If Not maxRow < 0 Then startRow = maxRow

                    For iRow = startRow To FlexConti.RowCount - 1

                        ' Rows with an empty column 0 are not checked, but their amounts still
                        ' count toward the totals.
                        If Trim(FlexConti.TextMatrix(iRow, 0)) <> "" Then

                            If checkCodes Then

                                iCol = 3
                                With FlexConti
                                    Extra3 = False

                                    ' A True result means the row was already handled, so neither
                                    ' code branch below runs for it.
                                    If AppState.IsReportLocked Then Extra3 = ProcessRowSplit(CShort(iRow))
                                    If AppState.IsConnected Then Extra3 = ValidateRowCode(CShort(iRow))

                                    ' Column 3 holds the code being checked; it is uppercased and
                                    ' trimmed before all comparisons.
                                    Rwk = Trim(UCase(.TextMatrix(iRow, iCol)))

                                    If Not Extra3 Then

                                        Wrkx = ""

                                        ' Padding keeps the slices fixed-width on short codes. The
                                        ' branch is taken when the first character matches entry
                                        ' 342 and the next two characters read as a number above
                                        ' zero, for example "22" giving 22.
                                        If Mid(Rwk & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(Rwk & Space(2), 2, 2)) > 0 Then

                                            ' Characters 2 to 6 of the code, with entry 1308
                                            ' replaced, form the rate code looked up without
                                            ' showing the form.
                                            Rigapra = Mid(Rwk & Space(6), 2, 5)
                                            Rigapra = Replace(Rigapra, StringTable.GetString2(1308), StringTable.GetString2(480))

                                            Wenat = New VatRateForm
                                            Wenat.Visible = False
                                            Wenat.IsClosing = False
                                            Wenat.SelectedCode = Trim(Rigapra)
                                            Wenat.SelectedDescription = StringTable.GetString2(30560)
                                            Wenat.CurrentFilter = Trim(DocumentType2)
                                            Wenat.PopulateForm()

                                            ' If the description is still the sentinel set above,
                                            ' the rate code was not found. The table is closed,
                                            ' the user is told, column 3 is reset and the method
                                            ' ends without recalculating totals.
                                            If Wenat.SelectedDescription = StringTable.GetString2(30560) Then
                                                Wenat.Dispose()
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(487762) & Rigapra & StringTable.GetString2(487788), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                .TextMatrix(iRow, 3) = StringTable.GetString2(480)
                                                IsAttachmentChanged = False
                                                IsLoading = False
                                                Exit Sub
                                            End If

                                            Wenat.Dispose()

                                            ' Only rows 0 to 7 may carry a split code, because row
                                            ' 8 is the default target row.
                                            If iRow > 7 Then
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                dlgRows = New MessageDialog
                                                dlgRows.lblTesto.Text = StringTable.GetString2(487866)
                                                dlgRows.ShowDialog()
                                                .TextMatrix(iRow, 3) = StringTable.GetString2(480)
                                                IsAttachmentChanged = False
                                                IsLoading = False
                                                Exit Sub
                                            End If

                                            ' In secure mode, documents whose type starts with
                                            ' entry 332372 refuse the split.
                                            If AppState.IsSecureMode And Mid(DocumentType2 & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                dlgSecure = New MessageDialog
                                                dlgSecure.lblTesto.Text = StringTable.GetString2(487956)
                                                dlgSecure.ShowDialog()
                                                .TextMatrix(iRow, 3) = StringTable.GetString2(480)
                                                IsAttachmentChanged = False
                                                IsLoading = False
                                                Exit Sub
                                            End If

                                            ' The split is also refused while the report is locked
                                            ' or a connection is active.
                                            If AppState.IsReportLocked Or AppState.IsConnected Then
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Close()
                                                dlgLocked = New MessageDialog
                                                dlgLocked.lblTesto.Text = StringTable.GetString2(488150)
                                                dlgLocked.ShowDialog()
                                                .TextMatrix(iRow, 3) = StringTable.GetString2(480)
                                                IsAttachmentChanged = False
                                                IsLoading = False
                                                Exit Sub
                                            End If

                                            targetRow = 0
                                            ' When row 8 already holds an account, the target is
                                            ' counted upward from row 9. Each split-coded row from
                                            ' iRow back to row 0 moves the target up by one, so
                                            ' two such rows give target row 7.
                                            If Len(Trim(.TextMatrix(8, 0))) > 0 Then
                                                rateCount = 0
                                                For scanRow = iRow To 0 Step -1
                                                    scanCode = Trim(UCase(.TextMatrix(scanRow, 3)))
                                                    If Mid(scanCode & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(scanCode & Space(2), 2, 2)) > 0 Then rateCount = rateCount + 1
                                                Next
                                                targetRow = 9 - rateCount
                                                ' More than four split rows would push the target
                                                ' above row 5. In that case the user is warned and
                                                ' row 8 is overwritten instead, and Wrkx stays
                                                ' empty.
                                                If targetRow < 5 Then
                                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488308), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                    targetRow = 8
                                                Else
                                                    Wrkx = Trim(.TextMatrix(iRow, 0))
                                                End If
                                            Else
                                                ' When row 8 is free, it receives the split and
                                                ' copies its description from the source row.
                                                targetRow = 8
                                                .TextMatrix(targetRow, 1) = .TextMatrix(iRow, 1)
                                            End If

                                            ' Both the source and target rows get the same markers
                                            ' in columns 4 and 7. The target row also gets the
                                            ' code from entry 386244, which is later used to skip
                                            ' target rows in the else branch.
                                            .TextMatrix(iRow, 4) = StringTable.GetString2(488440)
                                            .TextMatrix(targetRow, 4) = StringTable.GetString2(488440)
                                            .TextMatrix(targetRow, 3) = StringTable.GetString2(386244)
                                            .TextMatrix(targetRow, 2) = StringTable.GetString2(31134)
                                            .TextMatrix(iRow, 7) = StringTable.GetString2(1580)
                                            .TextMatrix(targetRow, 7) = StringTable.GetString2(1580)

                                            rateAmount = Math.Round(0D, 2)
                                            If UCase(Mid(.TextMatrix(iRow, 3), 1, 1)) = StringTable.GetString2(46) Then
                                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488464), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                FlexConti.TextMatrix(iRow, 3) = StringTable.GetString2(480)
                                                FlexConti.TextMatrix(iRow, 4) = StringTable.GetString2(480)
                                            End If
                                            If UCase(Mid(.TextMatrix(iRow, 3), 1, 1)) = StringTable.GetString2(342) Then
                                                ' The split amount is the percentage from characters
                                                ' 2 and 3 applied to the row's base. With 22 and a
                                                ' base of 150.00, 0.22 × 150 = 33.000, which is then
                                                ' passed through AppHelpers.RoundAmount.
                                                ratePerc = CDec(Val(Mid(.TextMatrix(iRow, 3), 2, 2)))
                                                rateBase = CDec(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(iRow, 2))))
                                                rateCalc = CDec(CDbl(Math.Round(ratePerc / 100 * rateBase, 3)))
                                                rateAmount = AppHelpers.RoundAmount(rateCalc)
                                            End If
                                            ' The target row's amount is written even when no rate
                                            ' matched, in which case it is 0.00.
                                            .TextMatrix(targetRow, 2) = AmountFormatter.FormatDecimal(rateAmount, 2)

                                            ' The lookup starts from the source row's account, or
                                            ' from VatRegisterCode for the protocol matching entry
                                            ' 16796. If the property named by entry 488788 reads
                                            ' empty, it falls back to the account in row 0.
                                            lookupKey = Wrkx
                                            If ProtocolCode = StringTable.GetString2(16796) Then lookupKey = VatRegisterCode
                                            If CallByName(lookupKey, StringTable.GetString2(488788), CallType.Get) = "" Then lookupKey = Trim(FlexConti.TextMatrix(0, 0))

                                            ' The table is closed before the lookup dialog and
                                            ' reopened afterward.
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            lookupForm = New AccountLookupForm
                                            ' AccountLookupForm reads its target table, fields,
                                            ' index, order, filter and title from these shared
                                            ' AppState settings. They must be assigned before
                                            ' LookupItemCode is called.
                                            AppState.CurrentCode = CStr(lookupKey)
                                            AppState.CurrentDescription = StringTable.GetString2(30560)
                                            AppState.LookupActive = True
                                            AppState.LookupTable = StringTable.GetString2(46092)
                                            AppState.LookupKeyField = StringTable.GetString2(16796)
                                            AppState.LookupDescField = StringTable.GetString2(44972)
                                            AppState.LookupIndex = StringTable.GetString2(45954)
                                            AppState.LookupOrder = StringTable.GetString2(46104)
                                            AppState.LookupFilter = StringTable.GetString2(46098)
                                            AppState.LookupTitle = StringTable.GetString2(45960)
                                            AppState.LookupExtra = StringTable.GetString2(16802)
                                            lookupForm.ActionCode = ""
                                            ' The dialog is shown only when the silent lookup
                                            ' finds nothing and the description still holds the
                                            ' sentinel. The key is restored first because the
                                            ' silent lookup may have changed it.
                                            If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                                                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                                                    AppState.CurrentCode = CStr(lookupKey)
                                                    lookupForm.ShowDialog(Me)
                                                End If
                                            End If
                                            lookupForm.Close()

                                            ' If reopening fails, the method ends without
                                            ' recalculating totals and without resetting
                                            ' IsLoading.
                                            If Not BatchRunner.OpenReportTertiaryTable("", True) Then
                                                IsAttachmentChanged = False
                                                Exit Sub
                                            End If

                                            ' Whatever the lookup left in AppState becomes the
                                            ' target row's account and description, even if the
                                            ' user cancelled.
                                            Wrkx = AppState.CurrentCode
                                            .TextMatrix(targetRow, 0) = AppState.CurrentCode
                                            .TextMatrix(targetRow, 1) = AppState.CurrentDescription
                                            .TextMatrix(targetRow, 7) = StringTable.GetString2(1580)
                                            EditRowAliquota(CShort(iRow), CShort(targetRow))

                                        Else

                                            ' Rows whose code starts with the split-target code
                                            ' written above are left unchanged.
                                            If Mid(Rwk & Space(1), 1, 3) <> StringTable.GetString2(386244) Then

                                                col5Text = .TextMatrix(iRow, 5)
                                                ' A column 5 value starting with entry 483160 is
                                                ' cleared before the code is resolved again.
                                                If Mid(col5Text, 1, 4) = StringTable.GetString2(483160) Then .TextMatrix(iRow, 5) = StringTable.GetString2(480)

                                                Rwk = Replace(Rwk, StringTable.GetString2(1308), StringTable.GetString2(480))

                                                vatForm = New VatRateForm
                                                vatForm.Visible = False
                                                vatForm.IsClosing = False
                                                vatForm.SelectedCode = Trim(Rwk)
                                                vatForm.SelectedDescription = StringTable.GetString2(30560)
                                                vatForm.CurrentFilter = Trim(DocumentType2)
                                                vatForm.PopulateForm()
                                                ' The rate form is shown to the user only when the
                                                ' silent lookup fails to resolve the code. Its
                                                ' selection, description and ordinary agricultural
                                                ' rate are read before it is disposed.
                                                If vatForm.SelectedDescription = StringTable.GetString2(30560) Then vatForm.ShowDialog()
                                                selCode = vatForm.SelectedCode
                                                selDescr = vatForm.SelectedDescription
                                                selAgri = vatForm.SelectedOrdinaryAgriRate
                                                vatForm.Close()
                                                vatForm.Dispose()

                                                ' In secure mode, selected codes starting with entry
                                                ' 488800 on documents not of type 332362 produce an
                                                ' information message only. The code is still
                                                ' accepted.
                                                If AppState.IsSecureMode And Mid(DocumentType2 & Space(3), 1, 3) <> StringTable.GetString2(332362) Then
                                                    If Mid(selCode, 1, 3) = StringTable.GetString2(488800) Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488810) & selCode & StringTable.GetString2(488892), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                End If

                                                .TextMatrix(iRow, 3) = selCode

                                                ' Codes starting with entry 46 are checked against
                                                ' permissions per document-type prefix. If blocked,
                                                ' code and description are emptied; otherwise the
                                                ' code is replaced by the ordinary agricultural
                                                ' rate.
                                                If Mid(selCode, 1, 1) = StringTable.GetString2(46) Then
                                                    blocked = 0
                                                    If Not AppState.IsMultiSelect And Mid(DocumentType2 & Space(3), 1, 3) = StringTable.GetString2(332362) Then blocked = 1
                                                    If Not AppState.IsSearchEnabled And Mid(DocumentType2 & Space(4), 1, 4) = StringTable.GetString2(318346) Then blocked = 1
                                                    If Not AppState.AllowDelete And Mid(DocumentType2 & Space(4), 1, 4) = StringTable.GetString2(318358) Then blocked = 1
                                                    If Not AppState.AllowCreate And Mid(DocumentType2 & Space(4), 1, 4) = StringTable.GetString2(318370) Then blocked = 1
                                                    If blocked = 1 Then
                                                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30818), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                        selCode = ""
                                                        selDescr = ""
                                                    Else
                                                        selCode = selAgri
                                                    End If
                                                End If

                                                ' Codes that AppHelpers.IsFormattedCode rejects put
                                                ' up to 11 characters of the description into column
                                                ' 4 instead of an amount.
                                                If Not AppHelpers.IsFormattedCode(selCode) Then
                                                    .TextMatrix(iRow, 4) = Mid(selDescr & Space(11), 1, 11).TrimEnd()
                                                Else
                                                    rowBase = CDec(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(iRow, 2))))
                                                    ' The tax is the code's numeric value times the
                                                    ' base, truncated to one tenth, then divided by 100.
                                                    ' With code 22 and base 123.45: 27159 gives 2715.9,
                                                    ' then 27.159, which is passed through
                                                    ' AppHelpers.RoundAmount.
                                                    rowTax = CDec(Fix(Val(selCode) * CDbl(rowBase) * 10))
                                                    rowTax = rowTax / 10
                                                    taxCalc = CDec(CDbl(Math.Round(rowTax / 100, 3)))
                                                    taxAmount = AppHelpers.RoundAmount(taxCalc)
                                                    .TextMatrix(iRow, 4) = AmountFormatter.FormatDecimal(taxAmount, 2)
                                                End If

                                            End If

                                        End If

                                    End If
                                End With

                            End If

                        End If

                        ' Because this check runs after the row is processed, the row after maxRow
                        ' is also processed before the loop exits.
                        If maxRow >= 0 Then
                            If iRow > maxRow Then
                                Exit For
                            End If
                        End If

                    Next

                End If

                ' The table opened at the start is closed here after the normal scan, even if the
                ' grid did not have focus.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_Close()

            End If

            ' Each cell is rounded to two decimals before it is added, and the running sum is
            ' rounded again. Columns 2 and 4 hold the taxable amount and the tax.
            For rowIdx As Integer = 0 To 8
                nImp = CDec(Math.Round(CDbl(nImp) + Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(rowIdx, 2))), 2), 2))
                nIva = CDec(Math.Round(CDbl(nIva) + Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(rowIdx, 4))), 2), 2))
            Next

            ' All three labels share the format string and culture from the string table. The
            ' third label shows taxable plus tax.
            lblTotImponibile.Text = CStr(nImp.ToString(StringTable.GetString2(1490), New Globalization.CultureInfo(StringTable.GetString2(318886))))
            lblTotImposta.Text = CStr(nIva.ToString(StringTable.GetString2(1490), New Globalization.CultureInfo(StringTable.GetString2(318886))))
            lblTotProg.Text = CStr((nImp + nIva).ToString(StringTable.GetString2(1490), New Globalization.CultureInfo(StringTable.GetString2(318886))))

            ' These run only after the totals labels have been refreshed.
            RecalculateWithholding()
            UpdateRateRows()

            ' Clearing the flag allows the next call to run the row checks again.
            IsAttachmentChanged = False

        End If

    End Sub

End Class
End Namespace
