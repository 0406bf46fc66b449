' Loads a stored invoice into the entry form and decides which grid cells may be edited.
' TryLoadInvoice checks and normalises the number typed in InvoiceNumberBox and confirms through
' sx_Seek that a record exists. It then locks the box and calls LoadInvoiceRows2. That method
' walks the consecutive records carrying the number, fills _invoiceRows, _rowAmounts, LineVatCodes
' and the flexFatture grid, reads the totals, and resolves large amounts through a second table.
' All of these methods share the _dataLoaded flag, and the cell handlers cancel edits that the
' row's article code or document settings forbid.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Data
Imports AmountTools
Imports Formatting.AmountFormatter
Imports SessionState
Imports Accounting

Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
    Inherits Form

#Region "Controllo numero idt"

    '*************************************************************************************************************
    'Descrizione: Controllo che il numero del cartellino sia valido e se si carica tutto il cartellino
    '*************************************************************************************************************

    Public Function TryLoadInvoice() As Boolean
        ' Booleans are set here from 1 and 0, so 1 means success. If _dataLoaded is already
        ' nonzero, the function returns True without reloading anything.
        TryLoadInvoice = 1

        ' A blank or all-space number is rejected before any table is opened, and the function
        ' returns False.
        If Trim(InvoiceNumberBox.Text) = "" Then
            TryLoadInvoice = 0
            MsgBoxOverrides.MsgBox(StringTable.GetString2(54432), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Function
        End If

        If _dataLoaded = 0 Then

            'Gestion errore se ordine di carico non esiste allora non valida

            _dataLoaded = 1
            ' Val reads only the leading numeric part before the text is reformatted, so "12x"
            ' becomes 12 and text with no leading digits becomes 0. _dataLoaded is 1 only while
            ' the box text is being rewritten.
            Dim enteredNumber As String = InvoiceNumberBox.Text
            InvoiceNumberBox.Text = Val(enteredNumber).ToString(StringTable.GetString2(894))
            InvoiceNumber = InvoiceNumberBox.Text
            _dataLoaded = 0
            Call BatchRunner.OpenReportNameColumnTable("", 1)

            ' A zero result from sx_Seek counts as not found. On that path the table is closed,
            ' InvoiceNumber is cleared and False is returned.
            If InvoiceNumberBox.Text.Trim = "" OrElse sx_Seek(InvoiceNumberBox.Text) = 0 Then

                sx_Close()
                InvoiceNumber = ""
                If _dataLoaded = 0 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(97816) & InvoiceNumberBox.Text & StringTable.GetString2(97910) & _documentType.ToString, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                TryLoadInvoice = 0

                Exit Function

            End If

            Dim documentDate As String = sx_GetString(StringTable.GetString2(29676))

            sx_Close()

            ' On success the OK button is shown and the number box is disabled, so the number
            ' cannot change once rows are loaded. _isLoadingRows stays at 1 for the whole row
            ' load.
            If _dataLoaded = 0 Then

                cmdOK.Visible = 1

                InvoiceNumberBox.Enabled = 0

                _isLoadingRows = 1

                Call LoadInvoiceRows2()

                _isLoadingRows = 0

            Else
            End If


        Else
        End If
    End Function

    '*************************************************************************************************************
    'Descrizione: Carica l'ordine di carico
    '*************************************************************************************************************

    Private Sub LoadInvoiceRows2()

        Dim lookupDescription, lookupValue, lookupKey As String
        Dim amount As Decimal
        Dim rowText As String
        Dim recordCount As Integer
        Dim gridRow, itemIndex, rowIndex As Integer
        Dim recordOffset As Integer
        Dim recordNumber As String

        ' The incoming _dataLoaded value is saved here and restored on both exits. The not-found
        ' message is shown only when the flag was 0 on entry.
        Dim wasLoaded As Boolean = _dataLoaded

        _dataLoaded = 1

        Call BatchRunner.OpenReportNameColumnTable("", 1)

        If sx_Seek(InvoiceNumberBox.Text) = 0 Then
            sx_Close()
            If wasLoaded = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) & InvoiceNumberBox.Text, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                InvoiceNumberBox.Focus()
            End If
            _dataLoaded = wasLoaded
            Exit Sub
        End If

        recordOffset = 0

        ' The seek leaves the table on the first record with this number. Each following record
        ' with the same number adds another block of grid rows. The loop stops at the first record
        ' with a different number, at end of file, or once recordOffset reaches 1465. With steps
        ' of 15, that allows offsets 0 through 1455, which is 98 records.
        Do
            recordNumber = Trim(sx_GetString(StringTable.GetString2(29616)))

            If recordNumber = InvoiceNumber And recordOffset < 1465 Then

                txtnote.Text = sx_GetString(StringTable.GetString2(122798)).Trim()

                optFattura.Checked = 1

                txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))
                TotalQuantityBox.Text = sx_GetString(StringTable.GetString2(94822)).Trim()

                ' Each record fills grid rows recordOffset through recordOffset+15 from its item
                ' slots 1 to 16. _invoiceRows is overwritten for each record, so afterwards it
                ' holds only the last record's items, while the grid keeps every block.
                For rowIndex = recordOffset To recordOffset + 15
                    itemIndex = 1 + (rowIndex - recordOffset)
                    With flexFatture
                        ' Each item is a fixed-width text. Positions 1-13 hold the code, 14-83 the
                        ' description, 84-99 the quantity and 100-109 Field4. Then come 115-119
                        ' for the lot, 120 for a flag, 121-136 for Field8, 137-152 for Field10,
                        ' 153-159 for the VAT code, 160 for a second flag and 161-167 for the
                        ' price.
                        rowText = sx_GetString(StringTable.GetString2(29806) & itemIndex.ToString(StringTable.GetString2(498)))
                        _invoiceRows(itemIndex).Field1 = Trim(Mid(rowText, 1, 13))       'Codice Articolo
                        _invoiceRows(itemIndex).Field2 = Trim(Mid(rowText, 14, 70))      'Denominaz articolo
                        ' An item with a blank code is treated as an empty slot. Its text fields
                        ' are cleared, both flags get the default string, and its amount and
                        ' LineVatCodes entry are set to zero.
                        If Trim(_invoiceRows(itemIndex).Field1) = "" Then
                            _invoiceRows(itemIndex).Field3 = ""                          'Qta fatturata
                            _invoiceRows(itemIndex).Field4 = ""
                            _invoiceRows(itemIndex).Field12 = ""                         'Prezzo
                            _invoiceRows(itemIndex).Field6 = ""                          'numero lotto
                            _invoiceRows(itemIndex).Field7 = StringTable.GetString2(1580)   'Se gestico sconto standard o speciale
                            _invoiceRows(itemIndex).Field8 = ""
                            _invoiceRows(itemIndex).Field10 = ""                         'sconto speciale
                            _invoiceRows(itemIndex).Field9 = ""                          'codice iva
                            _invoiceRows(itemIndex).Field11 = StringTable.GetString2(1580)  'gestione sconto
                            _rowAmounts(itemIndex) = 0
                            LineVatCodes(itemIndex) = 0  'gestito colli
                        Else
                            _rowAmounts(itemIndex) = sx_GetDouble(StringTable.GetString2(29994) & Str(itemIndex).Trim())
                            LineVatCodes(itemIndex) = ParseRoundedInt(sx_GetString(StringTable.GetString2(29026) & itemIndex.ToString(StringTable.GetString2(498))))
                            _invoiceRows(itemIndex).Field3 = FormatDecimal(Val(Mid(rowText, 84, 16)), 2)             'qta richiesta
                            ' Field10 is formatted to 2 decimals only when Field4 reads as a
                            ' nonzero number. When Field4 is "0" or blank, the raw 16 characters
                            ' are kept and trimmed later when written to the grid.
                            If Val(Mid(rowText, 100, 10)) <> 0 Then
                                _invoiceRows(itemIndex).Field4 = Trim(Mid(rowText, 100, 10))
                                _invoiceRows(itemIndex).Field10 = FormatDecimal(Val(Mid(rowText, 137, 16)), 2)
                            Else
                                _invoiceRows(itemIndex).Field4 = Trim(Mid(rowText, 100, 10))
                                _invoiceRows(itemIndex).Field10 = Mid(rowText, 137, 16)
                            End If
                            _invoiceRows(itemIndex).Field12 = NormalizeDecimalText(Val(Mid(rowText, 161, 7)))                 'prezzo
                            _invoiceRows(itemIndex).Field6 = Trim(Mid(rowText, 115, 5))    'numero lotto
                            If Mid(rowText, 120, 1) = StringTable.GetString2(1580) Then
                                _invoiceRows(itemIndex).Field7 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(itemIndex).Field7 = StringTable.GetString2(16796)
                            End If
                            ' The number of decimals shown for Field8 comes from
                            ' AppState.PaymentTermsDays, not from a fixed 2.
                            _invoiceRows(itemIndex).Field8 = FormatDecimal(Val(Mid(rowText, 121, 16)), AppState.PaymentTermsDays)
                            _invoiceRows(itemIndex).Field9 = Trim(Mid(rowText, 153, 7))    'codice iva
                            If Mid(rowText, 160, 1) = StringTable.GetString2(1580) Then
                                _invoiceRows(itemIndex).Field11 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(itemIndex).Field11 = StringTable.GetString2(16796)
                            End If
                        End If

                        ' Grid columns 0-8 receive, in order, the code, description, price, lot,
                        ' Field8, quantity, Field4, Field10 and VAT code. The two flags go to
                        ' columns 9 and 10. Any flag value other than the default string is shown
                        ' as a second fixed string.
                        .TextMatrix(rowIndex, 0) = _invoiceRows(itemIndex).Field1
                        .TextMatrix(rowIndex, 1) = _invoiceRows(itemIndex).Field2
                        .TextMatrix(rowIndex, 5) = Trim(_invoiceRows(itemIndex).Field3)
                        .TextMatrix(rowIndex, 6) = Trim(_invoiceRows(itemIndex).Field4)
                        .TextMatrix(rowIndex, 7) = Trim(_invoiceRows(itemIndex).Field10)
                        .TextMatrix(rowIndex, 2) = Trim(_invoiceRows(itemIndex).Field12)
                        .TextMatrix(rowIndex, 3) = _invoiceRows(itemIndex).Field6
                        .TextMatrix(rowIndex, 4) = Trim(_invoiceRows(itemIndex).Field8)
                        If _invoiceRows(itemIndex).Field7 = StringTable.GetString2(1580) Then
                            .TextMatrix(rowIndex, 9) = StringTable.GetString2(1580)
                        Else
                            .TextMatrix(rowIndex, 9) = StringTable.GetString2(8578)
                        End If
                        If _invoiceRows(itemIndex).Field11 = StringTable.GetString2(1580) Then
                            .TextMatrix(rowIndex, 10) = StringTable.GetString2(1580)
                        Else
                            .TextMatrix(rowIndex, 10) = StringTable.GetString2(8578)
                        End If
                        .TextMatrix(rowIndex, 8) = _invoiceRows(itemIndex).Field9
                        ' A zero amount leaves column 11 blank. Column 13 gets the LineVatCodes
                        ' value unless the code is blank or equals the marker string.
                        If _rowAmounts(itemIndex) <> 0 Then .TextMatrix(rowIndex, 11) = FormatDecimal(_rowAmounts(itemIndex), 2) Else .TextMatrix(rowIndex, 11) = ""
                        If Trim(.TextMatrix(rowIndex, 0)) = Trim(StringTable.GetString2(30530)) Or Trim(.TextMatrix(rowIndex, 0)) = "" Then .TextMatrix(rowIndex, 13) = "" Else .TextMatrix(rowIndex, 13) = Str(LineVatCodes(itemIndex))
                    End With
                Next

                ' The totals and _lastInvoiceNumber are read from the record the cursor is on and
                ' are overwritten on every pass. The values from the last matching record are the
                ' ones kept.
                txtNonImponibile.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(30010)), 2)
                txtIVA.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(28908)), 2)
                txtImponibile.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(30032)), 2)
                txtTotFattura.Text = FormatDecimal(sx_GetDouble(StringTable.GetString2(30056)), 2)
                _lastInvoiceNumber = sx_GetString(StringTable.GetString2(59848))    'Potrebbe essere diverso se le stampo più di una volta
                If _isBusy Then LastReference = sx_GetString(StringTable.GetString2(227130)).Trim()
            Else
                Exit Do
            End If

            sx_Skip(1)
            If sx_Eof() Then Exit Do
            recordOffset = recordOffset + 15
            recordCount += 1
        Loop

        sx_Close()

        Call BatchRunner.OpenReportExtraColumnBHTable("", 1)

        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

        ' Second pass over the whole grid: every row with a code whose column 11 reads above 500
        ' is looked up in another table. For example, "512.00" gives 12, and the formatted 12 is
        ' the seek key.
        With flexFatture
            For gridRow = 0 To .RowCount - 1
                If Trim(.TextMatrix(gridRow, 0)) <> "" Then
                    Dim amountText As String = Trim(.TextMatrix(gridRow, 11))
                    If Val(amountText) > 500 Then
                        amount = Val(amountText) - 500
                        Dim amountKeyText As String = amount
                        Dim lookupResult As String = Formatting.AmountFormatter.FormatDecimal(amountKeyText)
                        amount = amountKeyText
                        lookupKey = lookupResult
                        ' The cursor is selected again before every seek, in the order set by
                        ' sx_SetOrder above.
                        sx_Select(BatchRunner.QuaternaryCursor)
                        ' When the key is not found, a message showing the amount is displayed,
                        ' column 11 gets a fixed fallback string and column 12 is cleared.
                        ' Otherwise both columns take the stored value and description.
                        If sx_Seek(lookupKey) = 0 Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(30088) & Str(amount), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            lookupValue = StringTable.GetString2(30292)
                            lookupDescription = ""
                        Else
                            lookupDescription = sx_GetString(StringTable.GetString2(30308)).Trim
                            lookupValue = sx_GetString(StringTable.GetString2(30328)).Trim
                        End If
                        .TextMatrix(gridRow, 11) = lookupValue
                        .TextMatrix(gridRow, 12) = lookupDescription
                    End If
                End If
            Next
        End With

        sx_Close()

        ' Restoring rather than clearing the flag keeps a caller's 1 intact when this method is
        ' reached while _dataLoaded is already set.
        _dataLoaded = wasLoaded

    End Sub
#End Region

#Region "Form"

    Private Sub HandleFormClosing(ByVal sendr As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Only closes started by the user are handled. Whatever ExitCode and _closeRequested hold,
        ' such a close runs ValidateState and then leaves _dataLoaded at 1. Other close reasons do
        ' nothing here.
        If e.CloseReason = CloseReason.UserClosing Then
            If ExitCode = -1 And _closeRequested = 0 Then
                Call ValidateState()
                _dataLoaded = 1
            Else
                Call ValidateState()
                _dataLoaded = 1
            End If
        Else
        End If

    End Sub

    Private Sub HandleCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit

        ' The checks below run in order and the first match cancels the edit. A cancelled edit
        ' forces Update and Refresh so the grid redraws the unchanged cell.
        Dim articleCode As String = Trim(flexFatture.TextMatrix(e.RowIndex, 0))

        ' Rows whose code starts with either marker string may be edited only in columns 0 to 2.
        If e.ColumnIndex > 2 And (articleCode.StartsWith(StringTable.GetString2(31160)) Or articleCode.StartsWith(StringTable.GetString2(30530))) Then
            e.Cancel = 1
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' The quantity column is locked unless AppState.RecentFiles for the current document type
        ' is 0 or 4.
        If e.ColumnIndex = 5 And AppState.RecentFiles(_documentType) <> 0 And AppState.RecentFiles(_documentType) <> 4 Then
            e.Cancel = 1
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' Every column other than the code column stays locked until the row has a code.
        If e.ColumnIndex <> 0 And Len(Trim(flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
            e.Cancel = 1
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        If e.ColumnIndex = 1 And articleCode = "" Then
            Dim currentCode As String = Trim(flexFatture.TextMatrix(e.RowIndex, 0))
            If Not currentCode.StartsWith(StringTable.GetString2(31160).Trim()) AndAlso Not currentCode.StartsWith(StringTable.GetString2(30530).Trim()) Then
                e.Cancel = 1
                Exit Sub
            End If
        End If

        ' Price and column 13 are locked when column 13 holds a specific fixed string. In that
        ' case the user is also shown an information message.
        If (e.ColumnIndex = 2 Or e.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(e.RowIndex, 13)) = StringTable.GetString2(30566) Then
            e.Cancel = 1
            flexFatture.Update()
            flexFatture.Refresh()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(31640), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

    End Sub

    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        ' Handles CellEnter rather than a click. It overwrites _lastCellText with the trimmed text
        ' of each cell as it is entered.
        _lastCellText = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
    End Sub

#End Region

End Class
End Namespace
