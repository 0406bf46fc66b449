' Loads a stored invoice into this form and handles a few of its controls, reading and seeking
' records through the ApolloAPI sx_ calls, which act on whichever work area is currently selected.
' LoadInvoices reads header values and line items from consecutive records of the second-pass
' cursor into the grid and the line arrays, then reopens another table to turn column-11 codes
' above 500 into looked-up texts. SearchInvoiceNumber accepts a typed invoice number only when it
' is not yet used and sits next to an existing number. The other handlers open the customer
' editor, show or hide its button, and repaint grid rows on scroll.
Imports Apollo

Namespace Invoicing9
Partial Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Expects SecondPassCursor to be open and positioned on the document's first record, and
    ''' closes it before opening a lookup table. The busy flag is set to True, and its earlier value
    ''' is kept in mm_OrigineRichiamo.
    ''' </summary>
    Private Sub LoadInvoices()
        Dim mm_i As Integer = 0
        Dim mm_shift As Integer
        Dim mm_first As Integer = 1
        Dim mm_s1 As String
        Dim mm_docInterno As String
        Dim mm_vettore As String
        Dim mm_numDoc As Integer
        Dim mm_tipoDocumento As String
        Dim mm_annoDoc As String
        Dim mm_codicecli As String


        Dim mm_OrigineRichiamo As Boolean


        ' Clears slots 1 to 1480 of the four line arrays so that lines from a previously loaded
        ' document do not survive, which means each array needs at least 1481 elements.
        For mm_shift = 1 To 1480
            LineCodes(mm_shift) = ""
            LineDescriptions(mm_shift) = ""
            LineUnits(mm_shift) = ""
            LineQuantities(mm_shift) = ""
        Next


        ApolloAPI.sx_Select(Data.BatchRunner.SecondPassCursor)

        ' The internal document value and the document number of the first record are kept as the
        ' key; the loop stops at the first record whose key differs. Val returns 0 for non-numeric
        ' text.
        mm_docInterno = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
        mm_annoDoc = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
        mm_vettore = UCase(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(97938)).Trim)
        mm_numDoc = Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29664)))

        mm_tipoDocumento = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29632))

        mm_codicecli = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim

        mm_OrigineRichiamo = _isBusy
        _isBusy = True

        mm_first = 1

        ' Each record of the same document fills one block of grid rows. The loop ends on a key
        ' change, on end of file, or when mm_first reaches 1465.
        Do

            mm_s1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
            ' mm_shift is reused here to hold this record's document number before it becomes the
            ' row index below.
            mm_shift = Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29664)).Trim)

            ' The mm_first bound keeps each 16-row block inside the 1480-slot arrays. mm_first
            ' takes the values 1, 16, 31 and so on, so the last accepted start is 1456, which
            ' writes up to row 1471. The next start, 1471, fails the test.
            If mm_s1 = mm_docInterno And mm_numDoc = mm_shift And mm_first < 1465 Then
                ' Header fields are rewritten from every matching record, so the last matching
                ' record's values remain. A zero value is replaced by a fixed resource text.
                txtChange_Val.Text = Str(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(56436)))
                If Val(txtChange_Val.Text) = 0 Then txtChange_Val.Text = Resources2.StringTable.GetString2(16796)


                txtCliente.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim


                Dim mm_scade As String
                Dim mm_scadeR As String

                Dim mm_importoScad As Decimal
                Dim mm_dateScad As String
                Dim mm_counter As Integer
                ' Reads four due-date and amount field pairs, named by appending 1 to 4 to two
                ' prefixes. For example, mm_counter 0 reads the fields that end in "1".
                For mm_counter = 0 To 3
                    mm_scade = Resources2.StringTable.GetString2(94842) & (mm_counter + 1)
                    mm_scadeR = Resources2.StringTable.GetString2(91760) & (mm_counter + 1)
                    mm_dateScad = ApolloAPI.sx_GetString(mm_scade).Trim
                    mm_importoScad = CDec(ApolloAPI.sx_GetDouble(mm_scadeR))

                    ' With a blank date the slot is unchecked, its date is set to the current date
                    ' text, and its amount is set to a default text. Otherwise the stored date and
                    ' a two-decimal amount are shown.
                    If mm_dateScad = "" Then

                        Select Case mm_counter
                            Case 0
                                chkScade0.Checked = False
                                txtScade0.Text = SessionState.AppState.CurrentDateTimeText
                                txtRataScad0.Text = Resources2.StringTable.GetString2(31134)
                            Case 1
                                chkScade1.Checked = False
                                txtScade1.Text = SessionState.AppState.CurrentDateTimeText
                                txtRataScad1.Text = Resources2.StringTable.GetString2(31134)
                            Case 2
                                chkScade2.Checked = False
                                txtScade2.Text = SessionState.AppState.CurrentDateTimeText
                                txtRataScad2.Text = Resources2.StringTable.GetString2(31134)
                            Case 3
                                chkScade3.Checked = False
                                txtScade3.Text = SessionState.AppState.CurrentDateTimeText
                                txtRataScad3.Text = Resources2.StringTable.GetString2(31134)
                        End Select
                    Else

                        Select Case mm_counter

                            Case 0
                                chkScade0.Checked = True
                                txtScade0.Text = mm_dateScad
                                txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(mm_importoScad, 2)
                            Case 1
                                chkScade1.Checked = True
                                txtScade1.Text = mm_dateScad
                                txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(mm_importoScad, 2)
                            Case 2
                                chkScade2.Checked = True
                                txtScade2.Text = mm_dateScad
                                txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(mm_importoScad, 2)
                            Case 3
                                chkScade3.Checked = True
                                txtScade3.Text = mm_dateScad
                                txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(mm_importoScad, 2)
                        End Select
                    End If

                Next
                ' These option buttons get the same values for every record, whatever its
                ' contents.
                optFattura.Checked = True
                optNota.Checked = False

                txtDataDoc.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))


                For mm_shift = mm_first To mm_first + 15
                    mm_counter = 1 + (mm_shift - mm_first)
                    With flexFatture
                        Dim mm_s As String


                        mm_s = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & Format$(mm_counter, Resources2.StringTable.GetString2(498)))

                        ' The line field is fixed-width: positions 1 to 13, 14 to 83, and further
                        ' slices up to position 190. Mid$ returns short or empty text for a short
                        ' string, so such a line gives blanks instead of an error.
                        _invoiceRows(mm_counter).Field1 = Trim(Mid$(mm_s, 1, 13))
                        _invoiceRows(mm_counter).Field2 = Trim(Mid$(mm_s, 14, 70))
                        LineCodes(mm_shift) = Trim(Mid$(mm_s, 168, 10))
                        LineDescriptions(mm_shift) = Trim(Mid$(mm_s, 178, 10))
                        LineQuantities(mm_shift) = Trim(Mid$(mm_s, 188, 2))
                        LineUnits(mm_shift) = Trim(Mid$(mm_s, 190, 1))

                        ' A blank first slice marks an unused line. All of its row fields are
                        ' cleared or defaulted, and its amount and package count are set to 0. It
                        ' then jumps to A100, so the grid row is still overwritten.
                        If Trim(_invoiceRows(mm_counter).Field1) = "" Then
                            _invoiceRows(mm_counter).Field3 = ""
                            _invoiceRows(mm_counter).Field4 = ""
                            _invoiceRows(mm_counter).Field12 = ""
                            _invoiceRows(mm_counter).Field6 = ""
                            _invoiceRows(mm_counter).Field7 = Resources2.StringTable.GetString2(1580)
                            _invoiceRows(mm_counter).Field8 = ""
                            _invoiceRows(mm_counter).Field10 = ""
                            _invoiceRows(mm_counter).Field9 = ""
                            _invoiceRows(mm_counter).Field11 = Resources2.StringTable.GetString2(1580)
                            AmountList(mm_counter) = 0
                            PackageCounts(mm_counter) = 0
                            GoTo A100
                        End If
                        ' The amount field name appends the bare counter, while the package-count
                        ' name uses the formatted counter. CShort throws if the rounded count is
                        ' outside the Short range.
                        AmountList(mm_counter) = CDec(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(29994) & mm_counter))
                        PackageCounts(mm_counter) = CShort(Formatting.AmountFormatter.ParseRoundedInt(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026) & Format$(mm_counter, Resources2.StringTable.GetString2(498)))))


                        _invoiceRows(mm_counter).Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid$(mm_s, 84, 16)), 2)

                        ' When positions 100 to 109 hold a nonzero number, its integer part is
                        ' shown and positions 137 to 152 are formatted to two decimals. Otherwise
                        ' both slices are kept as raw text.
                        If Val(Mid$(mm_s, 100, 10)) <> 0 Then
                            _invoiceRows(mm_counter).Field4 = Int(Val(Mid$(mm_s, 100, 10)))
                            _invoiceRows(mm_counter).Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid$(mm_s, 137, 16)), 2)
                        Else
                            _invoiceRows(mm_counter).Field4 = Trim(Mid$(mm_s, 100, 10))
                            _invoiceRows(mm_counter).Field10 = Mid$(mm_s, 137, 16)
                        End If


                        _invoiceRows(mm_counter).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid$(mm_s, 161, 7)))

                        _invoiceRows(mm_counter).Field6 = Trim(Mid$(mm_s, 115, 5))
                        ' Field7 becomes one of two resource texts, depending on whether position
                        ' 120 equals the first one. Field11 is set the same way from position 160.
                        If Mid$(mm_s, 120, 1) = Resources2.StringTable.GetString2(1580) Then
                            _invoiceRows(mm_counter).Field7 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(mm_counter).Field7 = Resources2.StringTable.GetString2(16796)
                        End If

                        ' The number of decimals here comes from PaymentTermsDays and not from a
                        ' fixed 2.
                        _invoiceRows(mm_counter).Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid$(mm_s, 121, 16)), SessionState.AppState.PaymentTermsDays)
                        _invoiceRows(mm_counter).Field9 = Trim(Mid$(mm_s, 153, 7))
                        If Mid$(mm_s, 160, 1) = Resources2.StringTable.GetString2(1580) Then
                            _invoiceRows(mm_counter).Field11 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(mm_counter).Field11 = Resources2.StringTable.GetString2(16796)
                        End If

' Both paths meet here. Grid columns do not follow field order: for example, Field12 goes to
' column 2 and Field10 to column 7.
A100:

                        .TextMatrix(mm_shift, 0) = _invoiceRows(mm_counter).Field1
                        .TextMatrix(mm_shift, 1) = _invoiceRows(mm_counter).Field2
                        .TextMatrix(mm_shift, 5) = (_invoiceRows(mm_counter).Field3)
                        .TextMatrix(mm_shift, 6) = _invoiceRows(mm_counter).Field4
                        .TextMatrix(mm_shift, 7) = _invoiceRows(mm_counter).Field10
                        .TextMatrix(mm_shift, 2) = _invoiceRows(mm_counter).Field12
                        .TextMatrix(mm_shift, 3) = _invoiceRows(mm_counter).Field6
                        .TextMatrix(mm_shift, 4) = _invoiceRows(mm_counter).Field8
                        .TextMatrix(mm_shift, 9) = _invoiceRows(mm_counter).Field7
                        .TextMatrix(mm_shift, 10) = _invoiceRows(mm_counter).Field11
                        ' A zero amount shows a resource text instead of a formatted number.
                        If Val(AmountList(mm_counter)) <> 0 Then
                            .TextMatrix(mm_shift, 11) = Formatting.AmountFormatter.FormatDecimal(AmountList(mm_counter), 2)
                        Else
                            .TextMatrix(mm_shift, 11) = Resources2.StringTable.GetString2(480)
                        End If


                        ' Column 13 shows a placeholder when the code is blank or equals a given
                        ' resource text, and the package count otherwise. Str$ puts a leading
                        ' space before non-negative numbers.
                        If Trim(.TextMatrix(mm_shift, 0)) = Trim(Resources2.StringTable.GetString2(30530)) Or Trim(.TextMatrix(mm_shift, 0)) = "" Then
                            .TextMatrix(mm_shift, 13) = Resources2.StringTable.GetString2(1580)
                        Else
                            .TextMatrix(mm_shift, 13) = Str$(PackageCounts(mm_counter))
                        End If
                    End With
                Next
            Else
                Exit Do
            End If

            ' The cursor is selected again so that the skip and the end-of-file test act on it
            ' whatever area is selected at this point.
            ApolloAPI.sx_Select(Data.BatchRunner.SecondPassCursor)
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() <> 0 Then
                Exit Do
            End If

            ' Blocks are 16 rows but start 15 apart, so the last row of one block is written again
            ' by the first line of the next record.
            mm_first = mm_first + 15
            mm_i = mm_i + 1
        Loop

        ApolloAPI.sx_Select(Data.BatchRunner.SecondPassCursor)
        ' Closes the line cursor before a different table is opened and indexed for the code
        ' lookups.
        ApolloAPI.sx_Close()

        ' Sets the index order by tag so that the sx_Seek calls below search that index.
        Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))

        Dim wsc24 As String
        Dim wsc25 As String

        wsc24 = ""
        wsc25 = ""

        With flexFatture
            ' Starts at row 1, so grid row 0 is never read, and skips rows with a blank code.
            For i = 1 To .RowCount - 1
                If Trim(.TextMatrix(i, 0)) <> "" Then
                    Dim wsc14 As String
                    wsc14 = Trim(.TextMatrix(i, 11))
                    ' Column 11 values above 500 are lookup references, and the key is the value
                    ' minus 500. For example, 503 seeks FormatDecimal(3) in the quaternary cursor.
                    If Val(wsc14) > 500 Then

                        Dim fix501 As Decimal
                        fix501 = Val(wsc14) - 500
                        Dim fix502 As String = Formatting.AmountFormatter.FormatDecimal(fix501)
                        Dim vcode As String = fix502
                        ' An sx_Seek result of 0 means the key was not found. A message then shows
                        ' the reduced code, column 11 gets a resource text, and column 12 is
                        ' cleared.
                        ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
                        If ApolloAPI.sx_Seek(vcode) = 0 Then
                            RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(30088) & Str(fix501), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            wsc25 = Resources2.StringTable.GetString2(30292)
                            wsc24 = ""
                        Else
                            wsc24 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                            wsc25 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30328)).Trim
                        End If

                        ' The numeric code in column 11 is replaced by the looked-up text, and
                        ' column 12 receives the second looked-up field.
                        .TextMatrix(i, 11) = wsc25
                        .TextMatrix(i, 12) = wsc24

                    End If
                End If
            Next
        End With


        ' Closes whichever area is selected at this point; when at least one lookup ran, that is
        ' QuaternaryCursor.
        ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Opens the account editor modally for the typed customer code. Dispose is needed because a
    ''' form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub OpenCustomerDialog(sender As Object, e As EventArgs) Handles btnModCliente.Click
        Dim customerForm As New Invoicing2.AccountEntryForm()
        customerForm.LoadAccount(txtCliente.Text)
        customerForm.ShowDialog()
        customerForm.Dispose()
    End Sub

    Private Sub UpdateCustomerButtonVisibility(sender As Object, e As EventArgs) Handles txtCliente.Validated
        ' The button is shown only for a 7-character code whose value exceeds 1000001. For
        ' example, "1000002" shows it, while "1000001" and "0123456" (value 123456) hide it.
        If txtCliente.Text.Trim.Length = 7 AndAlso Val(txtCliente.Text.Trim) > 1000001 Then
            btnModCliente.Visible = True
        Else
            btnModCliente.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Accepts a typed number only when it is not yet stored and at least one of its neighbours is.
    ''' </summary>
    Private Sub SearchInvoiceNumber(sender As Object, e As EventArgs) Handles cmdEmptyNumero.Click
        Dim missingCount As Integer
        Dim recCount As Integer
        Dim queryResult As Integer
        Dim numText As String
        Dim nextNum As String
        Dim prevNum As String
        ' If the box is cancelled or the text is not numeric, Val gives 0, and the number is
        ' rejected by the check below.
        Dim numero As Integer = CInt(Val(InputBox(Resources2.StringTable.GetString2(98342), Resources2.StringTable.GetString2(89810), InvoiceNumberBox.Text)))

        If numero < 1 Then
            RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(98480), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        Else
            ' The number and its two neighbours are formatted with the same resource format so
            ' that they match the index keys.
            prevNum = (numero - 1).ToString(Resources2.StringTable.GetString2(894))
            nextNum = (numero + 1).ToString(Resources2.StringTable.GetString2(894))
            numText = numero.ToString(Resources2.StringTable.GetString2(894))

            ' SearchMode 1 to 4 chooses which table to open. Any other value opens nothing, and
            ' the calls below then act on whatever area is selected.
            Select Case SearchMode
                Case 1
                    Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                Case 2
                    Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                Case 3
                    Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                Case 4
                    Data.BatchRunner.RunSenaryScanWithRetry("", True)
            End Select

            ' The filter text wraps ClientNote in two resource texts and is applied both as a
            ' filter and as a query whose count is kept.
            Dim filter As String = Resources2.StringTable.GetString2(98538) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1978)
            ApolloAPI.sx_SetFilter(filter)
            queryResult = ApolloAPI.sx_Query(filter)
            recCount = ApolloAPI.sx_QueryRecCount()

            ' A nonzero seek means the number already exists, so it is refused.
            If ApolloAPI.sx_Seek(numText) <> 0 Then
                ApolloAPI.sx_Close()
                RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(98590), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Else
                ' With no records after filtering, GoBottom leaves the cursor at end of file, or
                ' the query count is below 1; either case shows an error.
                ApolloAPI.sx_GoBottom()
                If ApolloAPI.sx_Eof() Or recCount < 1 Then
                    ApolloAPI.sx_Close()
                    RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(98658), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Else
                    ' Counts the neighbours that are missing. For example, for 50, if 49 exists
                    ' and 51 does not, the count is 1 and 50 is accepted; if both are missing, the
                    ' count is 2 and it is refused.
                    missingCount = 0
                    If ApolloAPI.sx_Seek(prevNum) = 0 Then missingCount = missingCount + 1
                    If ApolloAPI.sx_Seek(nextNum) = 0 Then missingCount = missingCount + 1
                    ApolloAPI.sx_Close()

                    If missingCount < 2 Then
                        InvoiceNumberBox.Text = numText
                        ' On acceptance, the number is written to the box and IsEanMode is set.
                        IsEanMode = True
                    Else
                        RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(98760), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub OnGridScroll(sender As Object, e As ScrollEventArgs) Handles flexFatture.Scroll
        ' Repaints the rows that are currently visible after every scroll of the grid.
        Lookup.ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub

End Class
End Namespace
