' Stamps invoice numbers onto matching records, saves the form's rate and check-box settings, and
' fills the invoice grid from stored rows, all through the sx_ record calls. ImportInvoiceNumbers
' removes duplicate PriceList entries and opens a table picked by SearchMode. For each entry whose
' TaxList value equals the client note, it seeks the number and rewrites every consecutive record
' carrying it. SaveTaxSettings writes the rates and flags into the record at position SearchMode
' of another table. OnImportClick requires a client, then LoadInvoiceRowsForClient runs an import
' dialog, copies fixed-width row strings from records keyed by invoice number plus client into
' _invoiceRows and flexFatture, and recalculates totals.
Imports Apollo
Imports Apollo.ApolloAPI
Imports RestSharp
Imports QuickMastro.MsgBoxOverrides

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits Form

#Region " Variabili "


#End Region

#Region " Private sub "

    ''' <summary>
    ''' PriceList and TaxList are read as parallel arrays from index 1 up to UBound(PriceList), so
    ''' index 0 is never looked at and TaxList must be at least as long as PriceList.
    ''' </summary>
    Private Sub ImportInvoiceNumbers()
        'Verifica eliminazione di numeri fattura doppi
        Dim n, h, y As Integer
        Dim tmTrasm As String
        Dim CodRit As String
        Dim yNumFA As Short = 0
        h = 0
        ' Each first occurrence is kept and later copies are blanked, e.g. {"5","7","5"} becomes
        ' {"5","7",""}; once a slot is blank it only blanks other blank slots, so no real value is
        ' lost.
        For n = 1 To UBound(PriceList)
            CodRit = PriceList(n)
            'Verifica ripetitività di amministrativo
            For y = 1 To UBound(PriceList)
                If CodRit = PriceList(y) And n <> y Then
                    PriceList(y) = ""
                End If
            Next
        Next
        ' Blank slots, including those blanked above, skip the scan and lookup but still reach the
        ' sx_Close at the end of the iteration.
        For n = 1 To UBound(PriceList)
            If Trim(PriceList(n)) <> "" Then

                ' Only SearchMode values 1 to 4 open a table; any other value leaves nothing
                ' opened for the seek below.
                Select Case SearchMode
                    Case 1
                        Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 2
                        Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 3
                        Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 4
                        Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                End Select


                ' The Then branch is empty, so the lookup runs only when TaxList(n) equals
                ' SessionState.AppState.ClientNote.
                If TaxList(n) <> SessionState.AppState.ClientNote Then
                Else

                    sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
                    ' Val reads only the leading number, so " 12abc" gives 12, and the number is
                    ' then formatted with the same string-table pattern used in the loop's
                    ' comparison, so both sides match in form.
                    If sx_Seek(Val(PriceList(n)).ToString(Resources2.StringTable.GetString2(894))) <> 0 Then
                        h = h + 1
                        If yNumFA = 0 Then
                            yNumFA = n
                        End If
                        ' Records sharing the key sit next to each other in the index order just
                        ' set, so the walk stops at the first record whose key field differs or at
                        ' end of file.
                        Do
                            tmTrasm = sx_GetString(Resources2.StringTable.GetString2(29616)).Trim
                            If tmTrasm <> Val(PriceList(n)).ToString(Resources2.StringTable.GetString2(894)) Then
                                Exit Do
                            End If
                            ' The invoice number box text, trimmed and with a fixed suffix
                            ' appended, is written into each matching record.
                            sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) & Resources2.StringTable.GetString2(330)))
                            ' Each record is committed before the skip, so every rewrite is saved
                            ' on its own as the cursor moves on.
                            sx_Commit()
                            sx_Skip(1)
                            If sx_Eof() <> 0 Then Exit Do
                        Loop
                    Else
                        ' A number with no record only produces a message naming the PriceList and
                        ' TaxList values; the loop goes on to the next entry.
                        MsgBox(Resources2.StringTable.GetString2(92802) & PriceList(n) & Resources2.StringTable.GetString2(666) & TaxList(n), vbInformation, Resources2.StringTable.GetString2(1720))
                    End If
                End If
            End If
            ' The table is closed after every entry and reopened by the Select Case on the next
            ' non-blank one.
            sx_Close()
        Next
        ' h counts entries that were found, so the closing message appears only when two or more
        ' were updated.
        If h > 1 Then
            MsgBox(Resources2.StringTable.GetString2(92864), vbInformation, Resources2.StringTable.GetString2(1720))
        End If

    End Sub
    ''' <summary>
    ''' Writes the text rates, the ENASARCO choice and six check-box flags into one record, then two
    ''' numeric reference rates, and closes the table.
    ''' </summary>
    Private Sub SaveTaxSettings()
        Dim ALTBollo As String
        Dim txtRivalsa As String
        Dim txtContrib As String
        Dim txtRit As String
        Dim txtIVA As String
        Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)
        ' The record is picked by position, using SearchMode as the record number.
        sx_Go(SearchMode)
        txtRivalsa = txtAliqRivalsa.Text
        txtContrib = txtAliqContrib.Text
        txtRit = txtAliqRitAcc.Text
        txtIVA = txtAliqIVA.Text
        ALTBollo = Resources2.StringTable.GetString2(360)
        ' ALTBollo keeps its default string unless optENASARCO is checked.
        If optENASARCO.Checked = True Then
            ALTBollo = Resources2.StringTable.GetString2(106)
        End If
        sx_Replace(Resources2.StringTable.GetString2(77546), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtContrib))
        sx_Replace(Resources2.StringTable.GetString2(77522), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRivalsa))
        sx_Replace(Resources2.StringTable.GetString2(77570), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRit))
        sx_Replace(Resources2.StringTable.GetString2(60770), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIVA))
        sx_Replace(Resources2.StringTable.GetString2(73486), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ALTBollo))
        ' Each check box writes one of the same two string-table values into its own field: one
        ' when checked, the other when unchecked or indeterminate.
        If chkRivIVA.CheckState = CheckState.Checked Then
            sx_Replace(Resources2.StringTable.GetString2(77380), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            sx_Replace(Resources2.StringTable.GetString2(77380), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If
        If chkRivContrib.CheckState = CheckState.Checked Then
            sx_Replace(Resources2.StringTable.GetString2(77402), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            sx_Replace(Resources2.StringTable.GetString2(77402), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If
        If chkRivRit.CheckState = CheckState.Checked Then
            sx_Replace(Resources2.StringTable.GetString2(77426), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            sx_Replace(Resources2.StringTable.GetString2(77426), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If
        If chkContrIVA.CheckState = CheckState.Checked Then
            sx_Replace(Resources2.StringTable.GetString2(77450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            sx_Replace(Resources2.StringTable.GetString2(77450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If
        If chkContriRit.CheckState = CheckState.Checked Then
            sx_Replace(Resources2.StringTable.GetString2(77474), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            sx_Replace(Resources2.StringTable.GetString2(77474), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        If chkTrattContrib.CheckState = CheckState.Checked Then
            sx_Replace(Resources2.StringTable.GetString2(77498), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
        Else
            sx_Replace(Resources2.StringTable.GetString2(77498), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
        End If

        ' Val stops at the first character it cannot read and returns 0 for empty text, so a blank
        ' rate box is stored as 0.
        sx_PutDouble(Resources2.StringTable.GetString2(77926), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)))
        sx_PutDouble(Resources2.StringTable.GetString2(77950), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)))
        sx_Close()
    End Sub

    ''' <summary>
    ''' Handles cmdPromemoria.Click; when the load finishes, focus moves to the grid so the imported
    ''' rows can be edited at once.
    ''' </summary>
    Private Sub OnImportClick(sender As Object, e As EventArgs) Handles cmdPromemoria.Click
        ' A client made only of spaces counts as missing, and the load is not started.
        If Trim(txtCliente.Text) = "" Then
            MsgBox(Resources2.StringTable.GetString2(93238), vbInformation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        LoadInvoiceRowsForClient()
        flexFatture.Focus()
    End Sub

    ''' <summary>
    ''' Row strings are read from records matching invoice number and client and placed in the first
    ''' free grid rows; rows already filled in the grid are left unchanged.
    ''' </summary>
    Private Sub LoadInvoiceRowsForClient()
        Dim n As Integer
        Dim y As Integer
        Dim rws As Integer
        Dim i As Integer
        Dim rC As Integer = 1
        Dim riga As String
        Dim lstAnno As String
        Dim lstNumFatt As String
        Dim txCliente, txNumFT As String
        ' The import dialog is shown modally and disposed before any table is opened, so the read
        ' below sees whatever the dialog wrote.
        Dim frmf As New AccountImport5.ImportForm
        frmf.ImportaDati(txtCliente.Text, InvoiceNumberBox.Text)
        frmf.FrameImport.Visible = True
        frmf.ShowDialog()
        frmf.Close()
        frmf.Dispose()

        txCliente = txtCliente.Text
        txNumFT = InvoiceNumberBox.Text

        Data.BatchRunner.OpenReportExtraColumnACTable(Resources2.StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
        ' The seek key is the invoice number text followed by the client text, e.g. "12" and
        ' "ROSSI" give "12ROSSI"; with no match nothing is loaded, but the tables are still closed
        ' and totals recalculated.
        If sx_Seek(InvoiceNumberBox.Text & txCliente) <> 0 Then
            rC = 1
            rws = 0
            For n = 0 To flexFatture.RowCount - 1
                ' If no row is blank, rws stays 0; filled rows are skipped, so the import writes
                ' from the last row.
                If Trim(flexFatture.TextMatrix(n, 0)) = "" Then
                    rws = n
                    Exit For
                End If
            Next
            ' One record is read per pass, and the walk ends at the first record whose invoice
            ' number or client no longer matches, or at end of file.
            Do
                sx_Select(Data.BatchRunner.ReportExtraColumnACArea)
                lstNumFatt = sx_GetString(Resources2.StringTable.GetString2(93306)).Trim
                lstAnno = sx_GetString(Resources2.StringTable.GetString2(29648)).Trim

                ' rC starts at 1 and grows by 15 per record, so the limit allows at most 98
                ' records: the 98th has rC 1456 and the next would have 1471.
                If lstNumFatt = txNumFT And txCliente = lstAnno And rC < 1465 Then
                    ' Each record is read for 16 row slots, i going from 1 to 16, each read from a
                    ' field named by a fixed prefix plus i formatted with a string-table pattern.
                    For y = rC To rC + 15
                        i = 1 + (y - rC)
                        riga = sx_GetString(Resources2.StringTable.GetString2(29806) & i.ToString(Resources2.StringTable.GetString2(498)))
                        ' A row string is fixed-width: code 1-13, description 14-83, taxable
                        ' 84-99, VAT 100-109, discount 115-119, flag 120, VAT to the cent 121-136,
                        ' net price 137-152, base price 153-159, flag 160, quantity 161-167.
                        _invoiceRows(i).Field1 = Trim(Mid(riga, 1, 13))
                        _invoiceRows(i).Field2 = Trim(Mid(riga, 14, 70))
                        ' A blank code marks an empty slot: its fields are reset, nothing is
                        ' written to the grid and rws does not move.
                        If Trim(_invoiceRows(i).Field1) = "" Then
                            _invoiceRows(i).Field3 = ""                           'imponibile
                            _invoiceRows(i).Field4 = ""                            'iva
                            _invoiceRows(i).Field12 = ""                   'quantità
                            _invoiceRows(i).Field6 = ""                           'sconto
                            _invoiceRows(i).Field7 = Resources2.StringTable.GetString2(1580)           'iva
                            _invoiceRows(i).Field8 = ""                            'iva calcolata al centesimo
                            _invoiceRows(i).Field10 = ""                           'prezzo al netto dello sconto e senza iva
                            _invoiceRows(i).Field9 = ""                           'prezzo base
                            _invoiceRows(i).Field11 = Resources2.StringTable.GetString2(1580)           'iva
                        Else
                            ' Val of the 16-character slice becomes a Decimal shown with 2
                            ' decimals, e.g. "      1234.5    " gives 1234.50.
                            _invoiceRows(i).Field3 = Formatting.AmountFormatter.FormatDecimal(New Decimal(Val(Mid(riga, 84, 16))), 2)     'imponibile
                            ' When the VAT slice reads as zero, the net price is copied as the raw
                            ' 16 characters, spaces included, instead of being formatted.
                            If Val(Mid(riga, 100, 10)) <> 0 Then
                                _invoiceRows(i).Field4 = Trim(Mid(riga, 100, 10))                            'iva
                                _invoiceRows(i).Field10 = Formatting.AmountFormatter.FormatDecimal(New Decimal(Val(Mid(riga, 137, 16))), 2)           'prezzo al netto dello sconto e senza iva
                            Else
                                _invoiceRows(i).Field4 = Trim(Mid(riga, 100, 10))
                                _invoiceRows(i).Field10 = Mid(riga, 137, 16)
                            End If
                            _invoiceRows(i).Field12 = Formatting.AmountFormatter.FormatDecimal(New Decimal(Val(Mid(riga, 161, 7))), 2)   'quantità
                            _invoiceRows(i).Field6 = Trim(Mid(riga, 115, 5))                           'sconto
                            ' Only the exact flag value is kept; any other character, a space
                            ' included, is stored as the second value.
                            If Mid(riga, 120, 1) = Resources2.StringTable.GetString2(1580) Then
                                _invoiceRows(i).Field7 = Resources2.StringTable.GetString2(1580)                'iva
                            Else
                                _invoiceRows(i).Field7 = Resources2.StringTable.GetString2(16796)                'iva
                            End If

                            ' The decimal places here come from
                            ' SessionState.AppState.PaymentTermsDays, not the fixed 2 used for the
                            ' other amounts.
                            _invoiceRows(i).Field8 = Formatting.AmountFormatter.FormatDecimal(New Decimal(Val(Mid(riga, 121, 16))), SessionState.AppState.PaymentTermsDays)          'iva calcolata al centesimo
                            _invoiceRows(i).Field9 = Trim(Mid(riga, 153, 7))                           'prezzo base
                            If Mid(riga, 160, 1) = Resources2.StringTable.GetString2(1580) Then
                                _invoiceRows(i).Field11 = Resources2.StringTable.GetString2(1580)                'iva
                            Else
                                _invoiceRows(i).Field11 = Resources2.StringTable.GetString2(16796)                'iva
                            End If

                            ' rws skips grid rows that already hold a code, stopping at the last
                            ' row index at the latest.
                            Do While rws < flexFatture.RowCount - 1 AndAlso Trim(flexFatture.TextMatrix(rws, 0)) <> ""
                                rws += 1
                            Loop
                            ' Grid columns do not follow field order: quantity goes to 2, discount
                            ' to 3, VAT to the cent to 4, taxable to 5, VAT to 6 and net price to
                            ' 7.
                            flexFatture.TextMatrix(rws, 0) = _invoiceRows(i).Field1              'codice articolo
                            flexFatture.TextMatrix(rws, 1) = _invoiceRows(i).Field2                                                                          ' articolo
                            flexFatture.TextMatrix(rws, 5) = _invoiceRows(i).Field3                             'imponibile
                            flexFatture.TextMatrix(rws, 6) = _invoiceRows(i).Field4                              'iva
                            flexFatture.TextMatrix(rws, 7) = _invoiceRows(i).Field10                              'importo scontato senza iva
                            flexFatture.TextMatrix(rws, 2) = _invoiceRows(i).Field12                              'quantita
                            flexFatture.TextMatrix(rws, 3) = _invoiceRows(i).Field6                              'sconto
                            flexFatture.TextMatrix(rws, 4) = _invoiceRows(i).Field8                              'iva calcolata al centesimo

                            ' In the grid the second flag value is shown as another string-table
                            ' value, not the one stored in _invoiceRows.
                            If _invoiceRows(i).Field7 = Resources2.StringTable.GetString2(1580) Then
                                flexFatture.TextMatrix(rws, 9) = Resources2.StringTable.GetString2(1580)                                      'iva
                            Else
                                flexFatture.TextMatrix(rws, 9) = Resources2.StringTable.GetString2(8578)                                      'iva
                            End If

                            If _invoiceRows(i).Field11 = Resources2.StringTable.GetString2(1580) Then
                                flexFatture.TextMatrix(rws, 10) = Resources2.StringTable.GetString2(1580)                    'iva bool
                            Else
                                flexFatture.TextMatrix(rws, 10) = Resources2.StringTable.GetString2(8578)                    'iva bool
                            End If
                            ' The next row is tried next, and the skip loop above moves further if
                            ' that row is filled.
                            rws = rws + 1
                        End If
                    Next
                Else
                    Exit Do
                End If

                ' The cursor moves to the next record in the order set by the invoice-and-client
                ' index.
                sx_Skip(1)
                If sx_Eof() <> 0 Then Exit Do
                ' rC moves by 15 while each record is read for 16 slots; it only feeds the record
                ' limit in the condition above.
                rC = rC + 15
            Loop
        End If
        ' All areas are closed before RecalculateTotals, which then works only from the grid
        ' contents just filled.
        sx_CloseAll()
        RecalculateTotals(False)
    End Sub

#End Region

End Class
End Namespace
