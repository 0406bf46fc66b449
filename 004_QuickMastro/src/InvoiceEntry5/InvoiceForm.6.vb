' Loads a stored invoice into the form's fields and grid, proposes the next invoice number, and
' responds when the supplier box is edited. ImportInvoiceLines seeks the invoice by a key, then
' copies header fields and up to 16 grid rows from each consecutive matching record. It then turns
' coded values in grid column 11 into a code and description looked up in a second table.
' SuggestNextInvoiceNumber filters the same table and adds one to the last number it finds. While
' loading, the shared _isLoading flag is raised, so the supplier Validating handler skips its
' refresh as fields are filled from code.
Imports System.ComponentModel
Imports Apollo
Imports QuickMastro
Imports Data
Imports AmountTools
Imports Accounting
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'attributi FatturaAcquisto
    '-------------------------------------------------------------------------
    '-------------------------------------------------------------------------


    Private Sub ImportInvoiceLines()

        Dim strKey As String
        Dim TagAreaRegistro As Integer
        Dim s, p As Integer
        Dim strInfoDestin As String

        Dim Riga As String
        Dim strOperazione As String
        Dim Descrizione As String
        Dim Codice As String
        Dim strRiferimento As String = ""
        Dim i As Integer
        Dim Prezzo_Totale As String

        ' The previous flag value is kept so both exit paths can restore it; when the routine runs
        ' inside another load, the caller's loading state survives.
        Dim isLoadingSave As Boolean = _isLoading 'variabile privata di stato
        _isLoading = True

        Dim strDesk As String
        Dim Newcodice_ As Decimal

        Dim cod_pag As String

        ' Opens the table that the following sx_Seek, sx_GetString and sx_Skip calls act on; both
        ' branches close it again.
        Call BatchRunner.OpenReportExtraColumnALTable("", True)

        ' The key joins the formatted RegistrationNumber, characters 7 to 10 of txtDataDoc and the
        ' typed invoice number, so all three must match the stored key.
        strKey = RegistrationNumber.ToString(StringTable.GetString2(1580)) & Mid(txtDataDoc.Text, 7, 4) & InvoiceNumberBox.Text

        ' A zero result is handled as not found: the table is closed and, outside a load, the user
        ' is told and sent back to the number box.
        If ApolloAPI.sx_Seek(strKey) = 0 Then

            ApolloAPI.sx_Close()
            If Not isLoadingSave Then
                MsgBox(StringTable.GetString2(29882) & InvoiceNumberBox.Text, vbExclamation + vbOKOnly, StringTable.GetString2(1720))
                InvoiceNumberBox.Focus()
            End If
            _isLoading = isLoadingSave
        Else

            'carica dati registro
            '-------------------------------------------------------------------------------------

            TagAreaRegistro = 0
            ' Captured before the loop because txtDataDoc is overwritten from each record further
            ' down; comparing against this copy keeps every pass tied to the year that was
            ' searched.
            Dim annoDoc As String = Mid(txtDataDoc.Text, 7, 4)
            cod_pag = ""

            ' Reads consecutive records from the seek position. It stops at the first record whose
            ' year, operation number or registration number differs, at end of file, or once
            ' TagAreaRegistro reaches the cap.
            Do

                Riga = ApolloAPI.sx_GetString(StringTable.GetString2(59744))
                strOperazione = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(29616)), 1, 5)

                Dim rD As String = ApolloAPI.sx_GetString(StringTable.GetString2(29676))

                ' TagAreaRegistro grows by 15 per record, so the values 0, 15 … 975 pass and 990
                ' fails, which allows at most 66 records. The header fields below are rewritten on
                ' each pass, so the last matching record's values remain.
                If (Mid(rD, 7, 4) = annoDoc) And (Mid(strOperazione, 1, 5) = OperationNumber) And (Val(Riga) = RegistrationNumber) And (TagAreaRegistro < 985) Then

                    ' A stored zero is shown as a fixed default string rather than as "0".
                    txtChange_Val.Text = Str(ApolloAPI.sx_GetDouble(StringTable.GetString2(56436)))
                    If Val(txtChange_Val.Text) = 0 Then txtChange_Val.Text = StringTable.GetString2(16796)

                    ' Kept for the payment combo selection after the loop; a later matching record
                    ' overwrites it.
                    cod_pag = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(90406)))

                    txtFornitore.Text = ApolloAPI.sx_GetString(StringTable.GetString2(59760)).Trim
                    mskDeskConto.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                    mskDeskContoExtra.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim

                    _txtIndirizzo_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim
                    _txtIndirizzo_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim
                    _txtIndirizzo_2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim
                    CeeCode.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94630)).Trim

                    _txtDestina_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim
                    _txtDestina_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim
                    _txtIndirizzoDesti_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91218)).Trim
                    _txtIndirizzoDesti_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91240)).Trim
                    _txtIndirizzoDesti_2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91262)).Trim
                    txtDataSped.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94650)).Trim
                    txtDataDoc.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29676)).Trim
                    txtNOTE1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29694)).Trim
                    txtNOTE2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91306)).Trim
                    txtNOTE3.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91320)).Trim

                    txtCodFiscale.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim
                    txtPIVA.Text = ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim
                    txtConsegnaRichiesta.Text = ApolloAPI.sx_GetString(StringTable.GetString2(100064)).Trim
                    txtConsegnaPrevista.Text = ApolloAPI.sx_GetString(StringTable.GetString2(100086)).Trim
                    txtRiferimento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(100106)).Trim

                    '-------------------------------------------------------------------------------------------
                    For s = TagAreaRegistro To TagAreaRegistro + 15

                        ' p runs 1 to 16 within each record; it forms the field-name suffix and
                        ' indexes _invoiceRows, _amounts and _lineStatuses, which are reused for
                        ' every record.
                        p = 1 + (s - TagAreaRegistro)
                        With flexFatture
                            ' The field is a fixed-width line sliced by position: 1-13 code, 14-83
                            ' description, 84-99, 100-109, 115-119, flag at 120, 121-136, 137-152,
                            ' 153-159, flag at 160, 161-167.
                            strInfoDestin = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & Format(p, StringTable.GetString2(498)))
                            _invoiceRows(p).Field1 = Trim(Mid(strInfoDestin, 1, 13))
                            _invoiceRows(p).Field2 = Trim(Mid(strInfoDestin, 14, 70))

                            ' A blank code marks an empty slot: text fields are cleared, both
                            ' flags get the same string as the unset flag value, and amount and
                            ' status become zero.
                            If Trim(_invoiceRows(p).Field1) = "" Then
                                _invoiceRows(p).Field3 = ""
                                _invoiceRows(p).Field4 = ""
                                _invoiceRows(p).Field12 = ""
                                _invoiceRows(p).Field6 = ""
                                _invoiceRows(p).Field7 = StringTable.GetString2(1580)
                                _invoiceRows(p).Field8 = ""
                                _invoiceRows(p).Field10 = ""
                                _invoiceRows(p).Field9 = ""
                                _invoiceRows(p).Field11 = StringTable.GetString2(1580)
                                _amounts(p) = 0
                                _lineStatuses(p) = 0
                            Else
                                ' The amount field name uses p as is, while the status field name
                                ' uses p formatted with the pattern string.
                                _amounts(p) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & p)
                                _lineStatuses(p) = AmountFormatter.ParseRoundedInt(ApolloAPI.sx_GetString(StringTable.GetString2(29026) & Format(p, StringTable.GetString2(498))))
                                _invoiceRows(p).Field3 = AmountFormatter.FormatDecimal(Val(Mid(strInfoDestin, 84, 16)), 2)
                                ' A nonzero value at 100-109 keeps only its whole part (text
                                ' "12.7" gives 12), and 137-152 is formatted to two decimals;
                                ' otherwise both are copied raw.
                                If Val(Mid(strInfoDestin, 100, 10)) <> 0 Then
                                    _invoiceRows(p).Field4 = Int(Val(Mid(strInfoDestin, 100, 10)))
                                    _invoiceRows(p).Field10 = AmountFormatter.FormatDecimal(Val(Mid(strInfoDestin, 137, 16)), 2)
                                Else
                                    _invoiceRows(p).Field4 = Trim(Mid(strInfoDestin, 100, 10))
                                    _invoiceRows(p).Field10 = Mid(strInfoDestin, 137, 16)
                                End If

                                ' Val reads 161-167 as a number, so non-numeric text becomes 0
                                ' before normalizing.
                                _invoiceRows(p).Field12 = AmountFormatter.NormalizeDecimalText(CStr(Val(Mid(strInfoDestin, 161, 7))))
                                _invoiceRows(p).Field6 = Trim(Mid(strInfoDestin, 115, 5))

                                If Mid(strInfoDestin, 120, 1) = StringTable.GetString2(1580) Then
                                    _invoiceRows(p).Field7 = StringTable.GetString2(1580)
                                Else
                                    _invoiceRows(p).Field7 = StringTable.GetString2(16796)
                                End If

                                ' The number of decimals comes from AppState.PaymentTermsDays, not
                                ' a fixed 2.
                                _invoiceRows(p).Field8 = AmountFormatter.FormatDecimal(Val(Mid(strInfoDestin, 121, 16)), AppState.PaymentTermsDays)
                                _invoiceRows(p).Field9 = Trim(Mid(strInfoDestin, 153, 7))

                                If Mid(strInfoDestin, 160, 1) = StringTable.GetString2(1580) Then
                                    _invoiceRows(p).Field11 = StringTable.GetString2(1580)
                                Else
                                    _invoiceRows(p).Field11 = StringTable.GetString2(16796)
                                End If

                            End If

                            ' Grid columns do not follow field numbering: Field12 goes to column
                            ' 2, Field6 to 3, Field8 to 4, Field3 to 5, Field4 to 6 and Field10 to
                            ' 7.
                            .TextMatrix(s, 0) = _invoiceRows(p).Field1
                            .TextMatrix(s, 1) = _invoiceRows(p).Field2
                            .TextMatrix(s, 5) = Trim(_invoiceRows(p).Field3)
                            .TextMatrix(s, 6) = Trim(_invoiceRows(p).Field4)
                            .TextMatrix(s, 7) = Trim(_invoiceRows(p).Field10)
                            .TextMatrix(s, 2) = Trim(_invoiceRows(p).Field12)
                            .TextMatrix(s, 3) = _invoiceRows(p).Field6
                            .TextMatrix(s, 4) = Trim(_invoiceRows(p).Field8)

                            ' Columns 9 and 10 show one of two display strings depending on
                            ' whether the flag holds the unset value.
                            If _invoiceRows(p).Field7 = StringTable.GetString2(1580) Then
                                .TextMatrix(s, 9) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(s, 9) = StringTable.GetString2(8578)
                            End If

                            If _invoiceRows(p).Field11 = StringTable.GetString2(1580) Then
                                .TextMatrix(s, 10) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(s, 10) = StringTable.GetString2(8578)
                            End If

                            ' A zero amount leaves column 11 empty, so the coded-entry pass below
                            ' finds nothing to look up for that row.
                            If _amounts(p) <> 0 Then
                                .TextMatrix(s, 11) = AmountFormatter.FormatDecimal(_amounts(p), 2)
                            Else
                                .TextMatrix(s, 11) = ""
                            End If

                            ' Column 13 shows the status only for rows whose code is neither blank
                            ' nor equal to one particular string.
                            If Trim(.TextMatrix(s, 0)) = Trim(StringTable.GetString2(30530)) Or Trim(.TextMatrix(s, 0)) = "" Then
                                .TextMatrix(s, 13) = ""
                            Else
                                .TextMatrix(s, 13) = Str(_lineStatuses(p))
                            End If

                        End With

                    Next


                    ' Totals come from the current record, so with several matching records the
                    ' last one's totals remain.
                    With txtNonImponibile
                        .Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30010)), 2)
                    End With

                    With txtIVA
                        .Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(28908)), 2)
                    End With

                    With txtImponibile
                        .Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)), 2)
                    End With

                    With txtTotFattura
                        .Text = AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)), 2)
                    End With

                    strRiferimento = ApolloAPI.sx_GetString(StringTable.GetString2(59848))

                Else
                    Exit Do
                End If

                ' Advances before the end-of-file test, so the record just read is always
                ' processed and the loop ends after the final one.
                Call ApolloAPI.sx_Skip(1)

                If ApolloAPI.sx_Eof() Then Exit Do

                TagAreaRegistro = TagAreaRegistro + 15
                i = i + 1

            Loop

            'chiude file
            ApolloAPI.sx_CloseAll()

            ' nel caso la fattura sia precedentemente già presente in archivio, seleziona la pagamento legato al codice pagamento corrente
            '----------------------------------------------------------------------------------------
            If cmbPagamento.Items.Count > 0 Then
                ' Picks the first combo item equal to the stored payment code; if none matches,
                ' the current selection is left as it was.
                For index = 0 To cmbPagamento.Items.Count - 1
                    If cod_pag = cmbPagamento.Items.Item(index) Then
                        cmbPagamento.SelectedIndex = index
                        Exit For
                    End If
                Next
            End If



            ' Conversioni delle descrizioni aggiuntive di fattura
            '-------------------------------------------------------------------------
            Call BatchRunner.OpenReportExtraColumnBHTable("", True)
            ' Sets the index order used by the sx_Seek on article numbers below.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

            With flexFatture
                ' Only rows with a code in column 0 are examined.
                For r = 0 To .RowCount - 1

                    If Trim(.TextMatrix(r, 0)) <> "" Then

                        Prezzo_Totale = Trim(.TextMatrix(r, 11))

                        ' A value in column 11 above 500 is a coded entry, not an amount. The part
                        ' above 500 is the article number to look up, so 512 becomes 12 before
                        ' FormatDecimal. A value of exactly 500 stays an amount.
                        If Val(Prezzo_Totale) > 500 Then

                            Newcodice_ = Val(Prezzo_Totale) - 500

                            ' The article number is formatted through FormatDecimal with its
                            ' default arguments to form the seek key.
                            strDesk = Formatting.AmountFormatter.FormatDecimal(Newcodice_)

                            ' The lookup cursor is selected before seeking so the search runs on
                            ' the second table.
                            ApolloAPI.sx_Select(BatchRunner.QuaternaryCursor)
                            ' When the article is not found, a fixed code string and an empty
                            ' description are written after the message.
                            If ApolloAPI.sx_Seek(strDesk) = 0 Then
                                MsgBox(StringTable.GetString2(30088) & Str(Newcodice_), vbOKOnly + vbCritical, StringTable.GetString2(1720))
                                Codice = StringTable.GetString2(30292)
                                Descrizione = ""
                            Else
                                Descrizione = ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
                                Codice = ApolloAPI.sx_GetString(StringTable.GetString2(30328)).Trim
                            End If

                            ' Column 11 now holds the article code in place of the coded number.
                            .TextMatrix(r, 11) = Codice
                            .TextMatrix(r, 12) = Descrizione
                        End If

                    End If

                Next
            End With

            ApolloAPI.sx_Close()

            ' Restored only after the lookup table is closed, so supplier validation stays
            ' suppressed for the whole load.
            _isLoading = isLoadingSave

        End If

    End Sub

    ''' <summary>
    ''' Proposes an invoice number by filtering the opened table on a value built from
    ''' AppState.ClientNote and the registration number, then adding one to the operation number of
    ''' the last filtered record. With no records, it falls back to _customerName, or to a default
    ''' string when that is blank.
    ''' </summary>
    Private Sub SuggestNextInvoiceNumber()

        Dim strKey, Tipo_Doc As String
        Dim NumCod As String
        Dim risQuery As Integer
        Dim nRecord As Integer

        Call BatchRunner.OpenReportExtraColumnALTable("", True)

        strKey = StringTable.GetString2(54502) & AppState.ClientNote

        ' Characters 1-2, 4-5 and 7-10 of strKey are joined with a separator string and wrapped in
        ' a delimiter string to form a value for the filter expression.
        NumCod = StringTable.GetString2(1978) & Mid(strKey, 1, 2) & StringTable.GetString2(684) & Mid(strKey, 4, 2) & StringTable.GetString2(684) & Mid(strKey, 7, 4) & StringTable.GetString2(1978)

        Tipo_Doc = StringTable.GetString2(54522) & NumCod & StringTable.GetString2(55328) & RegistrationNumber.ToString(StringTable.GetString2(1580)) & StringTable.GetString2(55372)

        ' The same expression is used as the filter and as the query, and nRecord counts the
        ' query's matches.
        ApolloAPI.sx_SetFilter(Tipo_Doc)

        risQuery = ApolloAPI.sx_Query(Tipo_Doc)
        nRecord = ApolloAPI.sx_QueryRecCount()

        ' An empty table or an empty query both take the fallback; Val turns non-numeric text into
        ' 0 before the pattern formatting.
        If (ApolloAPI.sx_RecCount() = 0) Or (nRecord = 0) Then
            NumCod = _customerName
            If Trim(NumCod) = "" Then NumCod = StringTable.GetString2(16796)
            NumCod = Val(NumCod).ToString(StringTable.GetString2(894))
        Else

            'incremento numero fattura
            ApolloAPI.sx_GoBottom()
            ' The last record in the current order supplies the highest number; a stored "00041"
            ' gives 41, then 42 after formatting.
            NumCod = Val(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
            NumCod = (CDbl(NumCod) + 1).ToString(StringTable.GetString2(894))
        End If

        ApolloAPI.sx_Close()

        InvoiceNumberBox.Text = NumCod

    End Sub

    ''' <summary>
    ''' Validating handler for the supplier box: during a load it does nothing. Otherwise, a
    ''' non-blank supplier refreshes the related data, and a blank one clears the account, address
    ''' and tax fields. Cancel is read and written back unchanged, so this handler never blocks
    ''' leaving the box.
    ''' </summary>
    Private Sub ValidateSupplier(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFornitore.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not _isLoading Then
            If Trim(txtFornitore.Text) <> "" Then
                Call RefreshSupplierData()
            Else
                mskDeskConto.Text = ""
                mskDeskContoExtra.Text = ""
                _txtIndirizzo_0.Text = ""
                _txtIndirizzo_1.Text = ""
                _txtIndirizzo_2.Text = ""
                txtCodFiscale.Text = ""
                txtPIVA.Text = ""
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Calls SelectSupplier only outside a load; the flag is checked again so that other callers
    ''' get the same guard as ValidateSupplier.
    ''' </summary>
    Private Sub RefreshSupplierData()
        If Not _isLoading Then
            SelectSupplier()
        End If
    End Sub

End Class
End Namespace
