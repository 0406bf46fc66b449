' Recalculates the invoice entry grid FlexFV and writes its totals to txtTotMaskFV and FlexGC. In
' refresh mode, a row whose code is "&" followed by a rate gets a generated "[Agg.]" row, priced
' from the row's amount and given an account chosen through AccountLookupForm. Other codes are
' resolved through VatRateForm, and their tax goes into column 4. The grid work runs between
' OpenReportTertiaryTable and the sx_Select/sx_Close pair on the same Apollo area, which is closed
' before each dialog and then reopened. The isRecalculating flag keeps nested calls out, and a
' final pass always rebuilds the displayed total from columns 2 and 4.
Imports Apollo
Imports QuickMastro
Imports SessionState
Imports App.VatDetails
Imports AccountLookup
Imports Dialogs
Imports Formatting
Imports AmountTools

Namespace Invoicing5
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' Set while FlexFV is being rewritten. A call that starts while it is True skips the whole
        ''' guarded block, but it still runs the final total loop and returns True.
        ''' </summary>
        Private isRecalculating As Boolean

        ''' <summary>
        ''' Rebuilds surcharge rows and the tax for each line, then the totals. Early exits return
        ''' False, and a full pass returns True.
        ''' </summary>
        Public Function RecalculateGrid(Optional refreshArticles As Boolean = False, Optional changeType As Integer = -1) As Boolean
            Dim result As Boolean
            '
            Dim currentRow, currentCol As Integer
            ' baseTotal sums the column 2 amount of each non-generated row. extraTotal sums only
            ' the column 4 tax computed for rows with a numeric code.
            Dim baseTotal, extraTotal As Decimal
            Dim maskTotal As Decimal
            '
            Dim grid As UC_FLEXGRID.UC_DataGridView
            Dim cleanRow, cleanCol, row, codeCol As Integer
            Dim cleanGrid As UC_FLEXGRID.UC_DataGridView
            '
            Dim code, lookupCode, rateText As String
            Dim rateForm As VatRateForm
            Dim targetRow As Integer
            Dim targetAmount, baseAmount As Decimal
            Dim lookupValue As Object
            Dim lookupForm As AccountLookupForm
            Dim orderDialog As MessageDialog
            Dim accountDialog As MessageDialog
            Dim rateCount, startRow, scanRow As Integer
            Dim scanCode As String
            Dim ratePercent, rateAmount As Decimal
            Dim markerText As String
            Dim codeForm As VatRateForm
            Dim selectedCode, selectedDescription As String
            Dim rowQuantity, roundedValue As Decimal
            ' Records the flag on entry so that only the outermost call clears it at the end. A
            ' nested call leaves the outer call's True in place.
            Dim wasRecalculating As Boolean = Me.isRecalculating
            '
            If Not Me.IsLocked And Not Me.isRecalculating Then
                '
                baseTotal = 0
                extraTotal = 0
                ' The recalculation runs only after the capture succeeds. The matching close
                ' follows after the grid work.
                If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                    If Me.Visible = True Then
                        ' The rows are rebuilt only while FlexFV holds focus. Otherwise the area
                        ' is still closed below and the function goes on to the final total.
                        If Me.ActiveControl.Name = FlexFV.Name Then

                            ' This blocks nested calls while the grid is rewritten. The check at
                            ' the top of the function reads this flag.
                            isRecalculating = True
                            '
                            currentRow = FlexFV.CurrentCell.RowIndex
                            currentCol = FlexFV.CurrentCell.ColumnIndex
                            '
                            If refreshArticles And (changeType = 3 Or changeType = 2) Then
                                cleanGrid = FlexFV
                                '
                                For cleanRow = 0 To cleanGrid.RowCount - 1
                                    If Trim(cleanGrid.TextMatrix(cleanRow, 3)) = "[" & "Agg." & "]" Then
                                        For cleanCol = 0 To cleanGrid.ColumnCount - 1
                                            cleanGrid.TextMatrix(cleanRow, cleanCol) = ""
                                        Next
                                    End If
                                Next
                                cleanGrid = Nothing
                            End If
                            ' Every per-row step sits inside the refreshArticles branch. Without
                            ' it, baseTotal and extraTotal stay 0, and FlexGC receives 0.00
                            ' amounts.
                            For row = 0 To FlexFV.RowCount - 1
                                ' Rows with an empty column 0 are treated as unused and skipped.
                                If Not Trim(FlexFV.TextMatrix(row, 0)) = "" Then
                                    If refreshArticles Then
                                        codeCol = 3
                                        grid = FlexFV
                                        '
                                        code = Trim(UCase(grid.TextMatrix(row, codeCol)))
                                        lookupCode = ""
                                        ' A code is a percentage surcharge when it starts with "&"
                                        ' and the next two characters read as a number above zero.
                                        ' Example: "&10%" gives rateText "10" after the "%" is
                                        ' removed and the text trimmed.
                                        If Mid(code & Space(1), 1, 1) = "&" And Val(Mid(code & Space(2), 2, 2)) > 0 Then
                                            rateText = Mid(code & Space(6), 2, 5)
                                            rateText = Replace(rateText, "%", "", 1, -1)
                                            '
                                            rateForm = New VatRateForm
                                            rateForm.Visible = False
                                            rateForm.IsClosing = False
                                            rateForm.SelectedCode = Trim(rateText)
                                            rateForm.SelectedDescription = "Codice"
                                            rateForm.CurrentFilter = Trim(CurrentUser)
                                            rateForm.PopulateForm()
                                            ' The "Codice" placeholder set above, if still present
                                            ' after PopulateForm, is taken as no matching rate. It
                                            ' is read before Dispose.
                                            Dim rateNotFound As Boolean = (rateForm.SelectedDescription = "Codice")
                                            rateForm.Dispose()
                                            '
                                            If rateNotFound Then
                                                ' Each early exit closes the area itself because the
                                                ' close at the end of the guarded block is skipped.
                                                ' It also clears isRecalculating and IsLocked, and
                                                ' it skips the final total loop.
                                                Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                                Call ApolloAPI.sx_Close()
                                                MsgBoxOverrides.MsgBox("Codice pers. (" & rateText & ") non trovato", MsgBoxStyle.Information, "Nota Bene")
                                                FlexFV.TextMatrix(row, 3) = ""
                                                FlexFV.NextCurrentCol = 3
                                                isRecalculating = False
                                                Me.IsLocked = False
                                                Exit Function
                                            End If
                                            '
                                            If row > 7 Then
                                                Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                                Call ApolloAPI.sx_Close()
                                                orderDialog = New MessageDialog
                                                orderDialog.lblTesto.Text = "L'Articolo va inserito PRIMA degli Importi"
                                                orderDialog.ShowDialog()
                                                FlexFV.TextMatrix(row, 3) = ""
                                                FlexFV.NextCurrentCol = 3
                                                isRecalculating = False
                                                Me.IsLocked = False
                                                Exit Function
                                            End If
                                            '
                                            If AppState.IsReportLocked Or AppState.IsConnected Then
                                                Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                                Call ApolloAPI.sx_Close()
                                                accountDialog = New MessageDialog
                                                accountDialog.lblTesto.Text = "Immettere CONTO o CAPITOLO PRIMA degli Articoli"
                                                accountDialog.ShowDialog()
                                                FlexFV.TextMatrix(row, 3) = ""
                                                FlexFV.NextCurrentCol = 3
                                                isRecalculating = False
                                                Me.IsLocked = False
                                                Exit Function
                                            End If
                                            '
                                            targetRow = 0
                                            '
                                            If Len(Trim(FlexFV.TextMatrix(8, 0))) > 0 Then
                                                rateCount = 0
                                                startRow = row
                                                ' The scan starts at the current row, so the row's
                                                ' own code is counted and rateCount is at least 1,
                                                ' which keeps targetRow at 8 or lower.
                                                For scanRow = startRow To 0 Step -1
                                                    scanCode = Trim(UCase(FlexFV.TextMatrix(scanRow, 3)))
                                                    If Mid(scanCode & Space(1), 1, 1) = "&" And Val(Mid(scanCode & Space(2), 2, 2)) > 0 Then
                                                        rateCount = rateCount + 1
                                                    End If
                                                Next
                                                ' Each surcharge code at or above this row takes one
                                                ' slot counting up from row 8. Example: two such
                                                ' codes put the new row at 7. More than four would
                                                ' go below row 5, so the row falls back to 8 after
                                                ' the message.
                                                targetRow = 9 - rateCount
                                                If targetRow < 5 Then
                                                    MsgBoxOverrides.MsgBox("Non ci sono piu righe disponibili per l'inserimento di un nuovo Articolo (max 9)", MsgBoxStyle.Information, "Nota Bene")
                                                    ' After the message, row 8 is reused and its
                                                    ' contents overwritten. lookupCode stays empty, so
                                                    ' the account lookup falls back to ConfigValue3 or
                                                    ' row 0.
                                                    targetRow = 8
                                                Else
                                                    lookupCode = Trim((FlexFV.TextMatrix(row, 0)))
                                                End If
                                            Else
                                                'se non c'è niente:
                                                targetRow = 8
                                                ' The generated row takes the description in column
                                                ' 1 from the surcharge row.
                                                FlexFV.TextMatrix(targetRow, 1) = FlexFV.TextMatrix(row, 1)
                                            End If
                                            '
                                            FlexFV.TextMatrix(row, 4) = ""
                                            FlexFV.TextMatrix(targetRow, 4) = ""
                                            ' This marker is what the change type 2 and 3 cleanup
                                            ' and the non-surcharge branch check to recognise
                                            ' generated rows.
                                            FlexFV.TextMatrix(targetRow, 3) = "[" & "Agg." & "]"
                                            ' The placeholder quantity "1" is replaced a few lines
                                            ' down by the computed surcharge amount.
                                            FlexFV.TextMatrix(targetRow, 2) = "1"
                                            '
                                            FlexFV.TextMatrix(row, 7) = "X"
                                            FlexFV.TextMatrix(targetRow, 7) = "X"
                                            '
                                            targetAmount = Math.Round(0, 2)
                                            baseAmount = Val(AmountFormatter.NormalizeDecimalText(grid.TextMatrix(row, 2)))
                                            If UCase(Mid(grid.TextMatrix(row, 3), 1, 1)) = "&" Then
                                                ' Only the two characters after "&" are read as the
                                                ' rate, and Val stops at the first non-digit. "&5%"
                                                ' gives 5, while a three-digit rate such as "&125"
                                                ' gives 12.
                                                ratePercent = Val(Mid(grid.TextMatrix(row, 3), 2, 2))
                                                baseAmount = Val(AmountFormatter.NormalizeDecimalText(grid.TextMatrix(row, 2)))
                                                '
                                                rateAmount = Math.Round(ratePercent / 100 * baseAmount, 3)
                                                targetAmount = AppHelpers.RoundAmount(rateAmount)
                                            End If
                                            '
                                            FlexFV.TextMatrix(targetRow, 2) = AmountFormatter.FormatDecimal(targetAmount, 2)
                                            '
                                            lookupValue = lookupCode
                                            ' The fallback order is the lookup code from column 0,
                                            ' then ConfigValue3 whenever ConfigValue4 is empty,
                                            ' even over a found code, then the code in row 0,
                                            ' column 0.
                                            If ConfigValue4 = "" Then lookupValue = ConfigValue3
                                            If lookupValue.Trim() = "" Then lookupValue = Trim(FlexFV.TextMatrix(0, 0))

                                            lookupForm = New AccountLookupForm
                                            ' AccountLookupForm exchanges its input and result
                                            ' through these AppState fields. CurrentCode and
                                            ' CurrentDescription are read back after the form
                                            ' closes, with "Codice" as the placeholder
                                            ' description.
                                            AppState.CurrentCode = lookupValue
                                            AppState.CurrentDescription = "Codice"
                                            AppState.LookupActive = True
                                            AppState.LookupCaption = "Prezzo"
                                            AppState.LookupFilter = ""
                                            AppState.DescriptionCaption = "Descrizione"
                                            AppState.ShortCaption = "Short"
                                            AppState.QuantityCaption = "Qta"
                                            AppState.UnitCaption = "Unita"
                                            AppState.NoteCaption = "Nota"
                                            AppState.TaxCaption = "Imposte N."
                                            ' The Apollo area opened by OpenReportTertiaryTable is
                                            ' closed before the lookup dialog opens. It is
                                            ' reopened at the next OpenReportTertiaryTable, and the
                                            ' function stops there if that fails.
                                            Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                            Call ApolloAPI.sx_Close()
                                            lookupForm.ActionCode = ""
                                            '
                                            If lookupForm.LookupItemCode("X") = "" Then
                                                If AppState.CurrentDescription = "Codice" Then
                                                    AppState.CurrentCode = lookupValue
                                                    lookupForm.ShowDialog(Me)
                                                End If
                                            End If
                                            '
                                            lookupForm.Close()
                                            lookupForm.Dispose()

                                            ' The area is reopened for the rest of the pass. On
                                            ' failure the function exits without a close, since
                                            ' nothing is open, and returns False without the final
                                            ' total.
                                            If Not Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                                                isRecalculating = False
                                                Exit Function
                                            End If
                                            lookupCode = AppState.CurrentCode
                                            ' Whatever code and description the lookup left in
                                            ' AppState, the placeholder "Codice" included, become
                                            ' columns 0 and 1 of the generated row.
                                            grid.TextMatrix(targetRow, 0) = AppState.CurrentCode
                                            grid.TextMatrix(targetRow, 1) = AppState.CurrentDescription
                                            grid.TextMatrix(targetRow, 7) = "X"

                                            ' Runs after the generated row has its code,
                                            ' description and amount, and receives both the source
                                            ' row and the generated row.
                                            Call ApplyAliquotaToRow(row, targetRow)
                                        Else
                                            '
                                            If Mid(code & Space(6), 1, 6) <> UCase("[" & "Agg." & "]") Then
                                                markerText = grid.TextMatrix(row, 5)
                                                ' A marker in column 5 starting "X012" is cleared
                                                ' before the code is looked up again.
                                                If Mid(markerText, 1, 4) = "X012" Then
                                                    grid.TextMatrix(row, 5) = ""
                                                End If
                                                ' Removing "%" lets an entry such as "22%" be looked
                                                ' up as "22".
                                                code = Replace(code, "%", "")
                                                codeForm = New VatRateForm
                                                codeForm.Visible = False
                                                codeForm.IsClosing = False
                                                codeForm.SelectedCode = Trim(code)
                                                codeForm.SelectedDescription = "Codice"
                                                codeForm.CurrentFilter = Trim(CurrentUser)
                                                codeForm.PopulateForm()
                                                '
                                                If codeForm.SelectedDescription = "Codice" Then
                                                    Call codeForm.ShowDialog()
                                                End If
                                                '
                                                selectedCode = codeForm.SelectedCode
                                                selectedDescription = codeForm.SelectedDescription
                                                codeForm.Close()
                                                codeForm.Dispose()
                                                '
                                                If UCase(Mid(grid.TextMatrix(row, 3), 1, 1)) = "A" Then
                                                    Call MsgBoxOverrides.MsgBox("Articoli a Scorporo o Aggiunta non possono essere modificati", MsgBoxStyle.Exclamation, "Nota Bene")
                                                    FlexFV.TextMatrix(row, 3) = ""
                                                    FlexFV.TextMatrix(row, 4) = ""
                                                End If
                                                '
                                                If AppState.IsSecureMode And Mid(CurrentUser & Space(3), 1, 3) <> "000" Then
                                                    If Mid(selectedCode, 1, 3) = "-x1" Then
                                                        Call MsgBoxOverrides.MsgBox("CASH FLOW per l'Articolo '" & selectedCode & "' non ancora calcolato PRECEDENTE al CORRENTE" & Chr(13) & Chr(13) & "da indicare con la F2", MsgBoxStyle.Information, "Nota Bene")
                                                    End If
                                                    '
                                                End If
                                                '
                                                If Mid(selectedCode, 1, 1) = "A" Then
                                                    Call MsgBoxOverrides.MsgBox("Articoli a Scorporo o Aggiunta non possono essere utilizzati qui" & Chr(13) & "Modificarne la quantità dal Castellinario", MsgBoxStyle.Exclamation, "Nota Bene")
                                                    selectedCode = ""
                                                    selectedDescription = ""
                                                End If
                                                '
                                                grid.TextMatrix(row, 3) = selectedCode
                                                ' A non-numeric code puts its description, cut to 11
                                                ' characters, into column 4 and adds no tax to
                                                ' extraTotal.
                                                If Val(selectedCode) = 0 Then
                                                    grid.TextMatrix(row, 4) = Mid(selectedDescription & Space(11), 1, 11).TrimEnd()
                                                Else
                                                    rowQuantity = Val(AmountFormatter.NormalizeDecimalText(grid.TextMatrix(row, 2)))
                                                    ' The code is read as a VAT percentage applied to
                                                    ' the column 2 amount. Fix truncates the product
                                                    ' times ten, so the tax is cut at the third decimal
                                                    ' before rounding. Example: rate 22 on 10.01 gives
                                                    ' 2202.2, Fix 2202, then 220.2, then 2.202 before
                                                    ' RoundAmount.
                                                    Dim scaledValue As Decimal = Fix(Val(selectedCode) * rowQuantity * 10)
                                                    scaledValue = scaledValue / 10
                                                    roundedValue = CDbl(Math.Round(scaledValue / 100, 3))
                                                    Dim rowAmount As Decimal = AppHelpers.RoundAmount(roundedValue)
                                                    ' The row's tax is shown in column 4 and added to
                                                    ' extraTotal. It is counted again by the final loop
                                                    ' through column 4.
                                                    grid.TextMatrix(row, 4) = AmountFormatter.FormatDecimal(rowAmount, 2)
                                                    extraTotal = extraTotal + rowAmount
                                                End If
                                                '
                                                baseTotal = baseTotal + Val(AmountFormatter.NormalizeDecimalText(grid.TextMatrix(row, 2)))
                                            End If
                                        End If
                                        grid = Nothing
                                    End If
                                End If
                            Next

                            ' This value is shown only until the final loop replaces txtTotMaskFV
                            ' with its own total.
                            maskTotal = baseTotal + extraTotal

                            txtTotMaskFV.Text = AmountFormatter.FormatDecimal(maskTotal, 2)
                            '
                            FlexGC.TextMatrix(0, 2) = ""
                            FlexGC.TextMatrix(0, 3) = ""
                            FlexGC.TextMatrix(1, 2) = ""
                            FlexGC.TextMatrix(2, 2) = ""
                            FlexGC.TextMatrix(1, 3) = ""
                            FlexGC.TextMatrix(2, 3) = ""
                            ' Status "A" shows the totals in column 3, and every other status uses
                            ' column 2. Both columns are blanked first so only one side holds
                            ' values.
                            If CurrentStatus = "A" Then
                                FlexGC.TextMatrix(0, 3) = txtTotMaskFV.Text
                                FlexGC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(baseTotal, 2)
                                FlexGC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(extraTotal, 2)
                            Else
                                FlexGC.TextMatrix(0, 2) = txtTotMaskFV.Text
                                FlexGC.TextMatrix(1, 3) = AmountFormatter.FormatDecimal(baseTotal, 2)
                                FlexGC.TextMatrix(2, 3) = AmountFormatter.FormatDecimal(extraTotal, 2)
                            End If
                        End If
                    End If
                    ' Matches the open above and runs even when the form is hidden or the grid
                    ' lacks focus.
                    Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    Call ApolloAPI.sx_Close()
                End If
                '
            End If

            ' This loop runs whether or not the guards above let the recalculation through. It
            ' overwrites the total written to txtTotMaskFV earlier with column 2 plus column 4 of
            ' every row, each rounded to 2 decimals. Generated "[Agg.]" rows count here through
            ' their column 2 amount.
            Dim runningTotal As Decimal = Nothing
            'QUESTA VA IN OGNI CASO:
            For totalRow As Integer = 0 To FlexFV.RowCount - 1
                ' Each cell is rounded to 2 decimals before being added, and the running sum is
                ' rounded again at each step. Example: column 2 "100" and column 4 "22.00" add
                ' 122.00 for that row.
                Dim netValue As Decimal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(totalRow, 2))), 2)
                Dim vatValue As Decimal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(totalRow, 4))), 2)
                runningTotal = Math.Round(runningTotal + netValue + vatValue, 2)
            Next
            ' The total is shown with a text prefix, unlike the bare amount written before, and
            ' FlexGC keeps the earlier values.
            txtTotMaskFV.Text = "Netto+IVA=" & AmountFormatter.FormatDecimal(runningTotal, 2) & ""

            ' Only the call that found the flag False on entry clears it. This matches the value
            ' captured at the start.
            If Not wasRecalculating Then isRecalculating = False
            ' True is returned whenever this line is reached, including when the lock, reentry,
            ' visibility or focus checks skipped the grid work.
            result = True
            Return result

        End Function

    End Class
End Namespace
