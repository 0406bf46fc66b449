' Invoice entry form logic that keeps per-article row records in step with the invoice grid,
' reverses article balances when an invoice is confirmed, and looks up the supplier.
' SaveInvoiceRows deletes the rows matching a document, note code and index text, rebuilds them
' from one grid block, then runs the distinct-value report. ConfirmAndSave calls AdjustBalances
' first, loads and imports distinct values, deletes the invoice's header records, and finally
' calls RemoveInvoiceRows. The shared _isBusy flag stops SelectSupplier from re-entering and
' silences the AdjustBalances warning while a save runs. Every Apollo call acts on the currently
' selected work area, so the open, select and close order matters.
Imports AccountLookup
Imports AmountReconciliation
Imports ApolloFormatting
Imports Data
Imports DatabaseAccess
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry6
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' AdjustBalances compares each header record's number field against this value and stops
        ''' scanning at the first record that differs.
        ''' </summary>
        Public CurrentDocNumber As String

        ''' <summary>
        ''' Rows are keyed by documentNumber, noteCode and indexText. Matching rows are deleted
        ''' first so the rewrite below replaces them rather than adding to them.
        ''' </summary>
        Private Sub SaveInvoiceRows(ByVal documentNumber As String, ByVal noteCode As String, ByVal indexText As String)

            If BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString(70), True) Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString(61350)))
                ' RemoveInvoiceRows builds its filter from the same fragments, so the two methods
                ' must be changed together or they will select different rows.
                Dim filterExpr As String = StringTable.GetString(62956) & documentNumber &
                                StringTable.GetString(62982) & noteCode &
                    StringTable.GetString(63026) & indexText &
                    StringTable.GetString(63068)
                Apollo.ApolloAPI.sx_SetFilter(filterExpr)

                Dim queryResult = Apollo.ApolloAPI.sx_Query(filterExpr)
                Dim recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
                ' Deleting and then skipping advances through the filtered set until Eof. Pack
                ' then removes the deleted records for good; with no matches nothing is deleted or
                ' packed.
                If recordCount > 0 Then
                    Dim rowIndex As Integer = 0
                    While Apollo.ApolloAPI.sx_Eof = False
                        Dim fieldNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61510)).Trim
                        Dim fieldNote = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61490)).Trim
                        Dim fieldIndex = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61528)).Trim

                        Apollo.ApolloAPI.sx_Delete()
                        Apollo.ApolloAPI.sx_Skip(1)
                    End While
                    Apollo.ApolloAPI.sx_Pack()
                End If
                Apollo.ApolloAPI.sx_Close()
            End If

            ' Holds up to 1001 pairs: column 0 is the article code and column 1 the quantity text;
            ' the other columns are not filled here.
            Dim items(1000, 4) As String
            With Me.flexFatture
                Dim currentRow As Integer = .Row
                ' Walks upward from the current row to the nearest row whose column 0 is non-blank
                ' and is neither continuation marker. For example, current row 5 with markers in
                ' rows 3 to 5 and text in row 2 gives firstRow 2. Row 0 is never examined, so
                ' firstRow stays 0 and nothing is saved when no such row exists.
                If currentRow > 0 Then
                    Dim rowPos As Integer = currentRow
                    Dim firstRow As Integer = 0
                    Dim cellText As String
                    Do
                        cellText = .TextMatrix(rowPos, 0)
                        If cellText <> "" And cellText <> StringTable.GetString(30530) And cellText <> StringTable.GetString(31160) Then
                            firstRow = rowPos
                            Exit Do
                        End If
                        rowPos -= 1
                        If rowPos < 1 Then Exit Do
                    Loop
                    If firstRow > 0 Then
                        Dim lastRow As Integer
                        ' Walks down while column 0 holds a marker; a blank cell also ends the
                        ' block. For example, firstRow 2, markers in rows 3 to 5 and other text in
                        ' row 6 give lastRow 5.
                        rowPos = firstRow + 1
                        Do
                            Dim nextCell = .TextMatrix(rowPos, 0)
                            If nextCell <> StringTable.GetString(30530) And nextCell <> StringTable.GetString(31160) Then
                                lastRow = rowPos - 1
                                Exit Do
                            End If
                            rowPos += 1
                        Loop
                        Dim itemCount As Integer = 0
                        For rowPos = firstRow To lastRow
                            Dim description As String
                            description = .TextMatrix(rowPos, 1)

                            Dim markerPos As Integer
                            ' Only description cells that contain the marker string contribute.
                            ' The article code is the 15 characters after the marker, and the
                            ' quantity comes from column 2.
                            markerPos = InStr(1, description, StringTable.GetString(59996))
                            If markerPos > 0 Then
                                items(itemCount, 0) = Mid(description, markerPos + Len(StringTable.GetString(59996)), 15)
                                items(itemCount, 1) = .TextMatrix(rowPos, 2)
                                itemCount += 1
                            End If
                        Next
                        Dim docType As String
                        ' The option button picks one of two document types. ConfirmAndSave and
                        ' RemoveInvoiceRows make the same choice, so written rows and report keys
                        ' stay consistent.
                        If optFattura.Checked Then
                            docType = StringTable.GetString(61156)
                        Else
                            docType = StringTable.GetString(61164)
                        End If
                        If BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString(70), True) Then
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString(61350)))
                            For currentRow = 0 To itemCount - 1
                                ' The code is padded or cut to exactly 15 characters to fit the
                                ' fixed-width seek key. For example, "AB12" becomes "AB12"
                                ' followed by 11 spaces.
                                Dim art As String = Mid(Trim(items(currentRow, 0)) & Space(15), 1, 15)
                                ' The decimal count comes from ColumnWeights for the current
                                ' index, so quantities carry the same precision as that index's
                                ' balances.
                                Dim qta = CDec(Val(AmountFormatter.RoundToDecimals(items(currentRow, 1), CShort(AppState.ColumnWeights(CurrentIndex)))))
                                ' The article must exist under the fixed suffix key. If it does
                                ' not, a critical message names the code, and that item is skipped
                                ' while the loop goes on.
                                If Apollo.ApolloAPI.sx_Seek(art & StringTable.GetString(1194)) = False Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString(61358) & art, MsgBoxStyle.Critical, StringTable.GetString(1720))
                                Else

                                    ' The article plus docType key is reused when present,
                                    ' otherwise a blank record is appended, so each article and
                                    ' type keeps one row that is overwritten.
                                    LedgerDatabase.TransferRecord(StringTable.GetString(61422))
                                    If Apollo.ApolloAPI.sx_Seek(art & docType) = 0 Then Apollo.ApolloAPI.sx_AppendBlank()
                                    LedgerDatabase.TransferRecord(StringTable.GetString(61434))
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(61448), 1024, ByteConverter.ToDefaultBytes(art))
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(61470), 1024, ByteConverter.ToDefaultBytes(docType))
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(61490), 1024, ByteConverter.ToDefaultBytes(noteCode))
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(61510), 1024, ByteConverter.ToDefaultBytes(documentNumber))
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString(61528), 1024, ByteConverter.ToDefaultBytes(indexText))
                                    ' The quantity goes into one of two fields depending on the
                                    ' document type; the other field keeps whatever it held.
                                    If optFattura.Checked Then
                                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(61562), qta)
                                    Else
                                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString(61546), qta)
                                    End If
                                    Apollo.ApolloAPI.sx_Commit()
                                End If
                            Next
                            Apollo.ApolloAPI.sx_Close()
                        End If
                        ' Runs after the table is closed and only when a grid block was found.
                        DistinctValueReports.RunDistinctReport(docType, noteCode, indexText, documentNumber)
                    Else

                    End If
                End If
            End With

        End Sub

        ''' <summary>
        ''' Asks for confirmation with No as the default. Setting RowCount to 0 and then 999
        ''' discards every cell and leaves 999 empty rows.
        ''' </summary>
        Private Sub ClearGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAzzera.Click
            If MsgBoxOverrides.MsgBox(StringTable.GetString(28640), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "") = MsgBoxResult.Yes Then
                With Me.flexFatture
                    .RowCount = 0
                    .RowCount = 999
                End With
            End If
        End Sub

        ''' <summary>
        ''' Returns True only after the user confirms with OK and every step has run; Cancel returns
        ''' False and leaves data untouched. _isBusy stays set throughout so the supplier lookup and
        ''' the AdjustBalances warning stay quiet.
        ''' </summary>
        Private Function ConfirmAndSave() As Boolean
            _isBusy = True
            ConfirmAndSave = False
            If MsgBoxOverrides.MsgBox(StringTable.GetString(63172), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                _isBusy = False
                Exit Function
            End If
            ' Must run before the header records are deleted below, because it reads the original
            ' slot quantities from those records.
            AdjustBalances()

            ' Element 0 is blanked first, so a non-blank value after LoadDistinctValues means
            ' values were loaded and should be imported.
            Dim distinctValues(10000) As String
            Dim docNumber, recordNumber, seekKey, recordIndex, docType As String

            distinctValues(0) = ""
            If optFattura.Checked Then
                docType = StringTable.GetString(61156)
            Else
                docType = StringTable.GetString(61164)
            End If
            ' The index is formatted with the same format string later passed to
            ' RemoveInvoiceRows, so both use identical key text.
            DistinctValueReports.LoadDistinctValues(docType, AppState.ClientNote, CurrentIndex.ToString(StringTable.GetString(1580)), InvoiceNumberBox.Text, distinctValues)

            If Trim(distinctValues(0)) <> "" Then
                DistinctValueReports.Mondo_ImportaSaldo_sub(distinctValues)
            End If
            If BatchRunner.OpenTableForSeek(StringTable.GetString(70), True) = True Then
                ' Deletes consecutive records from the seek position while both number and index
                ' match, and stops at the first mismatch or at Eof.
                seekKey = Trim(CurrentIndex) & InvoiceNumberBox.Text
                If Apollo.ApolloAPI.sx_Seek(seekKey) Then


                    Do
                        recordNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(60826))
                        ' Val followed by CStr normalizes the stored index, so text such as "03"
                        ' compares as "3".
                        recordIndex = CStr(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString(59744))))

                        If recordNumber = InvoiceNumberBox.Text And CurrentIndex = recordIndex Then
                            Apollo.ApolloAPI.sx_Delete()
                        Else
                            Exit Do
                        End If
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof Then Exit Do
                    Loop

                End If
                ' Pack and Close run even when the seek found nothing.
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Close()

            End If

            docNumber = InvoiceNumberBox.Text
            RemoveInvoiceRows(docNumber, AppState.ClientNote, CurrentIndex.ToString(StringTable.GetString(1580)))


            ConfirmAndSave = True
            _isBusy = False
        End Function

        ''' <summary>
        ''' Deletes every row matching the same filter as SaveInvoiceRows and records each deleted
        ''' row's article field in removedItems, which holds up to 10001 entries.
        ''' </summary>
        Private Sub RemoveInvoiceRows(ByVal documentNumber As String, ByVal noteCode As String, ByVal indexText As String)
            BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString(70), True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString(61350)))
            Dim filterExpr = StringTable.GetString(62956) & documentNumber &
                              StringTable.GetString(62982) & noteCode &
                StringTable.GetString(63026) & indexText &
                StringTable.GetString(63068)
            Apollo.ApolloAPI.sx_SetFilter(filterExpr)
            Dim queryResult = Apollo.ApolloAPI.sx_Query(filterExpr)
            Dim recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
            Dim docType As String
            Dim removedItems(10000) As String
            ' The report runs only when at least one row was deleted; the table is closed on both
            ' branches.
            If recordCount > 0 Then

                Dim rowIndex As Integer = 0
                Do While Apollo.ApolloAPI.sx_Eof = False
                    Dim fieldNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61510)).Trim
                    Dim fieldNote = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61490)).Trim
                    Dim fieldIndex = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61528)).Trim
                    removedItems(rowIndex) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61448))
                    rowIndex += 1
                    Apollo.ApolloAPI.sx_Delete()
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Close()
                If optFattura.Checked Then
                    docType = StringTable.GetString(61156)
                Else
                    docType = StringTable.GetString(61164)
                End If
                DistinctValueReports.RunDistinctReport(docType, noteCode, indexText, documentNumber)

            Else
                Apollo.ApolloAPI.sx_Close()
            End If
        End Sub

        ''' <summary>
        ''' Subtracts each article quantity stored on the current invoice's header records from the
        ''' matching per-index balance field. The balance table is opened first, then the header
        ''' table, which becomes the area for the seek below.
        ''' </summary>
        Private Sub AdjustBalances()

            BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString(70), True)

            Dim docNumber = InvoiceNumberBox.Text
            If docNumber <> "" Then
                BatchRunner.OpenTableForSeek("", True)
                ' An unknown document closes the header area and warns, but the warning is
                ' suppressed while _isBusy is set, as it is during ConfirmAndSave.
                If Apollo.ApolloAPI.sx_Seek(docNumber) = False Then
                    Apollo.ApolloAPI.sx_Close()
                    If Not _isBusy Then MsgBoxOverrides.MsgBox(StringTable.GetString(62906) & docNumber,
                                              MsgBoxStyle.Exclamation, StringTable.GetString(1720))
                    Exit Sub
                End If

                Dim formatMask As String = StringTable.GetString(31134)
                ' Selects the output mask from the index's decimal count of 0 to 4. Any other
                ' value keeps the default, which equals the mask for 2.
                Select Case AppState.ColumnWeights(CurrentIndex)
                    Case 0
                        formatMask = StringTable.GetString(1580)
                    Case 1
                        formatMask = StringTable.GetString(1464)
                    Case 2
                        formatMask = StringTable.GetString(31134)
                    Case 3
                        formatMask = StringTable.GetString(31146)
                    Case 4
                        formatMask = StringTable.GetString(62418)
                End Select
                ' Each header record carries 16 slots, numbered 1 to 16 in the field name whatever
                ' the offset. Offset grows by 15 per record and must stay below 985, so at most 66
                ' records are processed (offset 1, 16, and so on up to 976).
                Dim offset As Integer = 1
                Dim recordNumber As String
                Dim formatter As New DateFormatter
                Do
                    recordNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(60826))
                    If recordNumber = CurrentDocNumber And offset < 985 Then

                        Dim docType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(61138))

                        For slot As Integer = offset To offset + 15
                            ' The scan area is reselected for each slot because the balance seek
                            ' below switches the current area.
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                            Dim slotNumber As Integer = 1 + (slot - offset)
                            Dim slotData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString(29806) &
                                                                 CStr(slotNumber.ToString(StringTable.GetString(498))))

                            ' Slot layout: characters 1 to 13 hold the article and characters 161
                            ' to 167 the original quantity. Blank slots and marker slots are
                            ' skipped.
                            Dim art As String = Trim(Mid(slotData, 1, 13))
                            If Trim(art) <> "" And Trim(art) <> Trim(StringTable.GetString(31160)) _
                                And Trim(art) <> Trim(StringTable.GetString(30530)) Then
                                Dim qtaOrig = CDec(Val(Mid(slotData, 161, 7)))

                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                ' Only articles found in the balance table are changed. For
                                ' example, a balance of 10 with an original quantity of 3 stores
                                ' 7, passed through the mask and parsed back to Double.
                                If Apollo.ApolloAPI.sx_Seek(art) <> 0 Then
                                    Dim balanceField As String
                                    Dim qt As Decimal
                                    Dim noteQty As Decimal
                                    If docType = StringTable.GetString(61156) Then
                                        balanceField = StringTable.GetString(61206) & Trim(CurrentIndex)
                                        qt = CDec(Apollo.ApolloAPI.sx_GetDouble(balanceField))
                                        Apollo.ApolloAPI.sx_PutDouble(balanceField, CDbl(formatter.Format((qt - qtaOrig), formatMask)))
                                    Else
                                        balanceField = StringTable.GetString(61256) & Trim(CurrentIndex)
                                        noteQty = CDec(Apollo.ApolloAPI.sx_GetDouble(balanceField))
                                        Apollo.ApolloAPI.sx_PutDouble(balanceField, CDbl(formatter.Format((noteQty - qtaOrig), formatMask)))
                                    End If

                                    Apollo.ApolloAPI.sx_Commit()
                                End If
                            End If
                        Next
                    Else
                        Exit Do
                    End If
                    ' Reselects the scan area so Skip advances the header records, not the balance
                    ' table.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof <> 0 Then Exit Do
                    offset = offset + 15
                Loop
            End If

            ' Closes every open area on the normal path and when the document number is blank.
            Apollo.ApolloAPI.sx_CloseAll()

        End Sub

        ''' <summary>
        ''' Runs when the supplier box validates. During a save it does nothing; otherwise it
        ''' resolves the supplier and moves focus to the notes box.
        ''' </summary>
        Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFornitore.Validating
            If _isBusy Then GoTo SkipLookup
            SelectSupplier()

            txtNOTE.Focus()
SkipLookup:
        End Sub

        ''' <summary>
        ''' Restores the defaults for a new entry: invoice type selected, date from the last run
        ''' stamp, zero totals and no supplier.
        ''' </summary>
        Private Sub ResetForm()
            txtCodCausale.Text = StringTable.GetString(60816)
            optFattura.Checked = True
            optNota.Checked = False
            txtDataDoc.Text = AppState.LastRunStamp
            txtTotFattura.Text = 0
            txtTotQuantita.Text = 0
            txtFornitore.Text = ""
            txtDeskFornitore.Text = ""
        End Sub

        Private Sub SelectSupplier()
            ' The guard stops re-entry while the lookup dialog or focus changes raise Validating
            ' again.
            If _isBusy Then Exit Sub
            _isBusy = True
            Dim reference As String
            Dim description As String
            Dim supplierCode = txtFornitore.Text
            ' The typed code is rewritten before lookup; inputs and results travel through
            ' AppState fields that are cleared here first.
            supplierCode = Replace(supplierCode, StringTable.GetString(1308), StringTable.GetString(480))
            Dim lookupForm As New AccountLookupForm
            AppState.CurrentCode = supplierCode
            ' The description is preset to a fixed value, so the dialog opens only if the direct
            ' lookup returns empty and leaves that value unchanged.
            AppState.CurrentDescription = StringTable.GetString(30560)
            AppState.LookupConfirmed = False
            AppState.LookupField1 = ""
            AppState.LookupField2 = ""
            AppState.LookupField3 = ""
            AppState.LookupField4 = ""
            AppState.LookupField5 = ""
            AppState.LookupField6 = ""
            AppState.LookupField7 = ""
            AppState.LookupField8 = ""

            lookupForm.ActionCode = StringTable.GetString(330)
            ' The checkbox chooses which action code the lookup form uses.
            If chkClientiForni.Checked Then
                lookupForm.ActionCode = StringTable.GetString(61580)
            End If
            If lookupForm.LookupItemCode(StringTable.GetString(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString(30560) Then
                    lookupForm.ShowDialog()
                End If
            End If
            txtFornitore.Text = AppState.CurrentCode
            ' The supplier description shown is limited to 50 characters.
            description = Mid(AppState.CurrentDescription, 1, 50)
            reference = AppState.CurrentReference
            lookupForm.Close()
            lookupForm.Dispose()
            txtDeskFornitore.Text = description
            _isBusy = False
        End Sub
    End Class
End Namespace
