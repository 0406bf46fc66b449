' Loads one stored invoice into the form by seeking its key in an indexed table, copying header
' fields and stored totals into text boxes and slicing fixed-width row strings into Rows,
' RowAmounts, RowVatCodes and the flexFatture grid. A second pass looks up row values above 500 in
' another table and replaces two grid columns with the result. _isBusy is raised during the load
' and then set back to its value on entry. FormClosing also raises _isBusy, which later silences
' the not-found warning. The delivery-date box is re-rendered as a date on validation, or cleared.
Imports System.ComponentModel
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports AmountTools
Imports SessionState
Imports Lookup

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Opens the invoice table, reads every consecutive matching record into the form, closes it,
    ''' then opens the second table for the column-11 lookups and finally fills the destination,
    ''' flexOrdini and flexPreventivi data from kArcFat.
    ''' </summary>
    Private Sub LoadInvoiceRows()
        Dim kArcFat As String, vDataReg As String, vWorkFat As String, vSearchKey As String
        Dim Impo As Decimal
        Dim vVal As String
        Dim i As Integer, dummyOfFact As Integer
        Dim vPagamento As String, vScadenze As String
        Dim vNetto As Decimal
        Dim vRiga As String
        Dim g As Integer
        Dim vRegCapogruppo As String
        Dim curRecord As Integer
        Dim vConsegnaData As String
        ' Captures the busy flag on entry so each exit path restores it instead of forcing it to
        ' False.
        Dim vIsClosing As Boolean = _isBusy

        _isBusy = True

        vConsegnaData = ""

        ' Characters 7 to 10 of the document date text become the year part of the seek key, so
        ' that text must hold a four-digit year in that position.
        Dim vAnno As String = Mid(txtDataDoc.Text, 7, 4)
        Data.BatchRunner.OpenTabSerieLockFileTable("", True)

        ' The seek key is BranchId formatted with a string-table pattern, then the year, then the
        ' typed invoice number; a result of 0 is treated as not found.
        If Apollo.ApolloAPI.sx_Seek(BranchId.ToString(StringTable.GetString2(1580)) & vAnno & InvoiceNumberTextBox.Text) = 0 Then
            Apollo.ApolloAPI.sx_Close()
            ' The warning and the focus change are skipped when the form was already busy on
            ' entry.
            If Not vIsClosing Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) & InvoiceNumberTextBox.Text, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                InvoiceNumberTextBox.Focus()
            End If
            _isBusy = vIsClosing
        Else
            curRecord = 0
            ' Each pass handles one record whose compared field equals InvoiceNumber; a later
            ' matching record overwrites the header and totals and fills the next block of grid
            ' rows. The loop ends on the first non-matching record, at end of file, or once
            ' curRecord reaches 1465.
            Do While True
                vRegCapogruppo = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                If vRegCapogruppo = InvoiceNumber And curRecord < 1465 Then
                    txtChange_Val.Text = Str$(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(56436)))
                    ' A stored value of zero is replaced by a fixed string-table value, so the box
                    ' never shows 0.
                    If Val(txtChange_Val.Text) = 0 Then txtChange_Val.Text = StringTable.GetString2(16796)

                    txtCliente.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59760)).Trim()

                    vConsegnaData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(97938)).Trim() 'CONSEGNA RICHIESTA

                    mskDeskConto.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim()
                    mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim()

                    _txtIndirizzo_0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim()
                    _txtIndirizzo_1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim()
                    _txtIndirizzo_2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim()

                    txtDestina0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim()
                    txtDestina1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim()

                    txtIndirizzoDesti0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91218)).Trim()
                    txtIndirizzoDesti1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91240)).Trim()
                    txtIndirizzoDesti2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91262)).Trim()

                    txtConsegnaRichiesta.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94650)).Trim() 'CONSEGNA RICHIESTA

                    txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                    txtNOTE1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29694)).Trim()
                    txtNOTE2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91306)).Trim()
                    txtNOTE3.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91320)).Trim()

                    txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim()
                    txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim()

                    TotalQuantityBox.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94822)).Trim()

                    ' i indexes grid rows from curRecord while g numbers the record's row fields 1
                    ' to 16; with curRecord = 15, grid row 20 takes row field 6.
                    For i = curRecord To curRecord + 15
                        g = 1 + (i - curRecord)
                        With flexFatture
                            ' Each row field is one fixed-width string read by position: 1-13,
                            ' 14-83, 84-99, 100-109, 115-119, 120, 121-136, 137-152, 153-159, 160
                            ' and 161-167.
                            vRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29806) & g.ToString(StringTable.GetString2(498)))

                            Rows(g).Field1 = Trim(Mid$(vRiga, 1, 13))
                            Rows(g).Field2 = Trim(Mid$(vRiga, 14, 70))

                            ' An empty first slice marks an unused row; every field is blanked and
                            ' the amount and code zeroed so nothing from an earlier record stays
                            ' in Rows(g).
                            If Trim(Rows(g).Field1) = "" Then
                                'ANNULLA LE VARIABILI
                                Rows(g).Field3 = ""
                                Rows(g).Field4 = ""
                                Rows(g).Field12 = ""
                                Rows(g).Field6 = ""
                                Rows(g).Field7 = StringTable.GetString2(1580)
                                Rows(g).Field8 = ""
                                Rows(g).Field10 = ""

                                Rows(g).Field9 = ""
                                Rows(g).Field11 = StringTable.GetString2(1580)

                                RowAmounts(g) = 0
                                RowVatCodes(g) = 0

                            Else
                                ' The amount field name uses the bare row number, while the code
                                ' field below uses the formatted number, so the two keys are built
                                ' differently.
                                RowAmounts(g) = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & Str(g).Trim()))
                                RowVatCodes(g) = CShort(AmountFormatter.ParseRoundedInt(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026) & g.ToString(StringTable.GetString2(498)))))
                                Rows(g).Field3 = AmountFormatter.FormatDecimal(CDec(Val(Mid$(vRiga, 84, 16))), 2)

                                ' When the 100-109 slice is numeric and non-zero, the 137-152
                                ' slice is shown as a two-decimal amount; otherwise it is copied
                                ' raw and untrimmed.
                                If Val(Mid$(vRiga, 100, 10)) <> 0 Then
                                    Rows(g).Field4 = Trim(Mid$(vRiga, 100, 10))
                                    Rows(g).Field10 = AmountFormatter.FormatDecimal(CDec(Val(Mid$(vRiga, 137, 16))), 2)
                                Else
                                    Rows(g).Field4 = Trim(Mid$(vRiga, 100, 10))
                                    Rows(g).Field10 = Mid$(vRiga, 137, 16)
                                End If

                                ' Val drops anything after the leading number, so a non-numeric
                                ' slice becomes 0 before normalising.
                                Rows(g).Field12 = AmountFormatter.NormalizeDecimalText(CStr(Val(Mid$(vRiga, 161, 7))))
                                Rows(g).Field6 = Trim(Mid$(vRiga, 115, 5))
                                If Mid$(vRiga, 120, 1) = StringTable.GetString2(1580) Then
                                    Rows(g).Field7 = StringTable.GetString2(1580)
                                Else
                                    Rows(g).Field7 = StringTable.GetString2(16796)
                                End If
                                ' This amount takes its decimal count from
                                ' AppState.PaymentTermsDays, not the fixed 2 used elsewhere.
                                Rows(g).Field8 = AmountFormatter.FormatDecimal(CDec(Val(Mid$(vRiga, 121, 16))), AppState.PaymentTermsDays)
                                Rows(g).Field9 = Trim(Mid$(vRiga, 153, 7))
                                If Mid$(vRiga, 160, 1) = StringTable.GetString2(1580) Then
                                    Rows(g).Field11 = StringTable.GetString2(1580)
                                Else
                                    Rows(g).Field11 = StringTable.GetString2(16796)
                                End If
                            End If

                            ' Grid columns do not follow field order: Field12 goes to column 2,
                            ' Field6 to 3, Field8 to 4, Field3 to 5, Field4 to 6 and Field10 to 7.
                            .TextMatrix(i, 0) = Rows(g).Field1
                            .TextMatrix(i, 1) = Rows(g).Field2

                            .TextMatrix(i, 5) = Trim(Rows(g).Field3)
                            .TextMatrix(i, 6) = Trim(Rows(g).Field4)
                            .TextMatrix(i, 7) = Trim(Rows(g).Field10)
                            .TextMatrix(i, 2) = Trim(Rows(g).Field12)
                            .TextMatrix(i, 3) = Rows(g).Field6
                            .TextMatrix(i, 4) = Trim(Rows(g).Field8)

                            ' The one-character flags are shown as one of two string-table values
                            ' in columns 9 and 10.
                            If Rows(g).Field7 = StringTable.GetString2(1580) Then
                                .TextMatrix(i, 9) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(i, 9) = StringTable.GetString2(8578)
                            End If

                            If Rows(g).Field11 = StringTable.GetString2(1580) Then
                                .TextMatrix(i, 10) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(i, 10) = StringTable.GetString2(8578)
                            End If

                            .TextMatrix(i, 8) = Rows(g).Field9

                            ' A zero amount leaves column 11 blank, which also keeps it out of the
                            ' lookup pass below.
                            If RowAmounts(g) <> 0 Then
                                .TextMatrix(i, 11) = AmountFormatter.FormatDecimal(RowAmounts(g), 2)
                            Else
                                .TextMatrix(i, 11) = ""
                            End If

                            ' Column 13 stays blank for empty rows and for rows whose code equals
                            ' a fixed string-table value.
                            If Trim(.TextMatrix(i, 0)) = Trim(StringTable.GetString2(30530)) Or Trim(.TextMatrix(i, 0)) = "" Then
                                .TextMatrix(i, 13) = ""
                            Else
                                .TextMatrix(i, 13) = Str$(RowVatCodes(g))
                            End If
                        End With
                    Next

                    ' Totals are read on every matching record, so the last matching record's
                    ' values are what remain on screen.
                    txtNonImponibile.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30010))), 2) 'NON IMPONIBILE
                    txtIVA.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28908))), 2) 'IMPOSTA IVA
                    txtImponibile.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30032))), 2) 'IMPONIBILE
                    txtTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))), 2) 'TOTALE FATTURA
                    txtRitenuta.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91512))), 2) 'TOTALE RIT.ACCONTO

                    txtContributi.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91532))), 2)
                    txtRivalsa.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91556))), 2)
                    vNetto = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91574)))
                    txtNetto.Text = AmountFormatter.FormatDecimal(vNetto, 2) 'NETTO A PAGARE
                    StampAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(94956)))
                    BaseTotal = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(94980)))
                    SurchargeBase = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91488)))
                    PaymentBase = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91664)))
                    PaymentDiscount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91688)))
                    txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(SurchargeBase, 2) 'IMPONIBILE RIVALSA
                    LastCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                    vScadenze = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91712)) 'scadenze
                    vPagamento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91736))
                Else
                    Exit Do
                End If

                ' Advances before testing end of file; curRecord then moves the next record's rows
                ' 15 grid rows further down.
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                curRecord += 15
                dummyOfFact += 1
            Loop

            Apollo.ApolloAPI.sx_Close()

            ' Second pass: the table is opened with a named index order so the seeks below match
            ' on that key.
            Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            With flexFatture
                For i = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 0)) <> "" Then
                        vVal = Trim$(.TextMatrix(i, 11))
                        ' Only amounts above 500 are looked up, with the excess as key; a cell of
                        ' 512 gives Impo = 12, which is formatted to build the search text.
                        If Val(vVal) > 500 Then
                            Impo = CDec(Val(vVal) - 500)
                            vSearchKey = Formatting.AmountFormatter.FormatDecimal(Impo)
                            ' The seek runs on QuaternaryCursor, so that cursor must belong to the
                            ' table opened above.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
                            ' When no record matches, the user sees the key amount, column 11 gets
                            ' a fixed string-table value and column 12 is cleared.
                            If Apollo.ApolloAPI.sx_Seek(vSearchKey) = 0 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(30088) & Str$(Impo), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                vWorkFat = StringTable.GetString2(30292)
                                vDataReg = ""
                            Else
                                vDataReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim() 'data registrazione
                                vWorkFat = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30328)).Trim()
                            End If

                            ' The looked-up values replace the amount text in column 11 and fill
                            ' column 12.
                            .TextMatrix(i, 11) = vWorkFat
                            .TextMatrix(i, 12) = vDataReg
                        End If
                    End If
                Next
            End With
            Apollo.ApolloAPI.sx_Close()

            LoadDestinations()

            ' The key for both schedule grids is InvoiceNumber plus a fixed string-table suffix.
            kArcFat = InvoiceNumber & StringTable.GetString2(330)

            ScheduleHelper.LoadGridRows(BranchId, kArcFat, flexOrdini)
            ScheduleHelper.FillGridRows(BranchId, kArcFat, flexPreventivi)

            _isBusy = vIsClosing
        End If
    End Sub

    ''' <summary>
    ''' Only user-initiated closes notify listeners and raise _isBusy; a LoadInvoiceRows call after
    ''' that keeps the flag raised and skips its not-found warning.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            If DialogResultCode = -1 AndAlso Not HasUnsavedChanges Then
                NotifyInvoiceChanged()
                _isBusy = True
            Else
                NotifyInvoiceChanged()
                _isBusy = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text of zero or one character is left as typed; longer text is parsed by CDate using the
    ''' current culture.
    ''' </summary>
    Private Sub ValidateDeliveryDate(sender As Object, e As CancelEventArgs) Handles txtConsegnaRichiesta.Validating
        Dim tmp As String

        tmp = txtConsegnaRichiesta.Text.Trim()
        If tmp.Length > 1 Then
            Try
                ' CStr(CDate(...)) re-renders the value in the culture's date format, so typed
                ' variants end up in one layout.
                txtConsegnaRichiesta.Text = CStr(CDate(tmp))
            Catch ex As Exception
                ' A parse failure clears the box instead of setting e.Cancel, so focus can always
                ' leave the field.
                txtConsegnaRichiesta.Text = ""
            End Try
        End If
    End Sub
End Class
End Namespace
