' Imports one row of the order grid into the form's parallel line-slot arrays, checking its
' customer, destination and articles against the accounts and articles grids, and then totals the
' slots. ImportOrderRow copies the matched account row into shared form fields. It appends one
' slot per filled article group after _currentBlockCount and works out the per-line amounts and
' discounts. It then passes the coded discounts to TryAddRecord while the report table is open,
' and finally calls ComputeTotals and WriteOrderRow. The slot arrays and _currentBlockCount are
' shared state, so ComputeTotals depends on ImportOrderRow having filled them first.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Namespace AccountImport4
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Revenue account per slot, indexed like the other slot arrays; filled from column 6 of the
    ''' matched article row, including its "30530" follow-on rows.
    ''' </summary>
    Private _revenueAccounts() As String

    ''' <summary>
    ''' Empty, or " TARGA " followed by account column 10 and a trailing space.
    ''' </summary>
    Private _plateText As String
    ''' <summary>
    ''' Account column 11, a space, then account column 9.
    ''' </summary>
    Private _postalLine As String

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' COPIO LA RIGA DAL FLEXGRID ORDINI AL FLEXGRID CONTINUA
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ImportOrderRow(a As Int32) As Boolean
        Dim x As Int32
        Dim xRitorno As Boolean = True
        Dim rowIndex As Integer 'SONO SICURO CHE E INTERO
        Dim wb As String
        Dim add As String
        Dim xArticolo As String
        Dim flexCOrri As UC_FLEXGRID.UC_DataGridView
        Dim yNumeScort As String

        flexCOrri = flexOrdini
        yNumeScort = UCase(Trim(flexCOrri.TextMatrix(a, 0)))
        flexConti.ColSel = 0
        flexConti.Col = 0
        flexConti.RowSel = 0
        flexConti.Row = 0
        rowIndex = flexConti.FindRow(yNumeScort, -1, 0, True, True)
        If rowIndex = -1 Then
            QuickMastro.MsgBoxOverrides.MsgBox("NUMERATORE [" & yNumeScort & "] NON DEFINITO", vbInformation, Me.Text)
            xRitorno = False
            Return xRitorno
        End If
        ' The last account column is stored as read; the other account fields are trimmed.
        _contoValue = flexConti.TextMatrix(rowIndex, flexConti.Cols - 1)

        _contiCode = UCase(Trim(flexConti.TextMatrix(rowIndex, 1)))
        _ivaCode = Trim(flexConti.TextMatrix(rowIndex, 6))
        _contoDescription = Trim(flexConti.TextMatrix(rowIndex, 5))
        _city = Trim(flexConti.TextMatrix(rowIndex, 8))
        _postalLine = Trim(flexConti.TextMatrix(rowIndex, 11)) & " " & Trim(flexConti.TextMatrix(rowIndex, 9))
        _plateText = Trim(flexConti.TextMatrix(rowIndex, 10))
        _referenceCode = Trim(flexConti.TextMatrix(rowIndex, 30))
        If _plateText <> "" Then _plateText = " TARGA " & Trim(flexConti.TextMatrix(rowIndex, 10)) & " "
        _paymentTerms = Trim(flexConti.TextMatrix(rowIndex, 13))

        '****************************************
        ' CONTROLL DEL CODICE DI DESTINAZIONE
        '****************************************
        If Not _isApplyingSettings Then
            ' A destination code is checked only while not applying settings; a blank code is
            ' allowed and skips the lookup, but an unknown non-blank code aborts the import with
            ' False.
            wb = UCase(Trim(flexCOrri.TextMatrix(a, 26)))
            flexConti.ColSel = 0
            flexConti.Col = 0
            flexConti.RowSel = 0
            flexConti.Row = 0
            rowIndex = flexConti.FindRow(wb, -1, 0, True, True)
            add = ""
            If rowIndex = -1 Then
                If wb <> "" Then
                    QuickMastro.MsgBoxOverrides.MsgBox("CODICE DI DESTINAZIONE [" & wb & "] NON DEFINITO", vbInformation, Me.Text)
                    xRitorno = False
                    Return xRitorno
                Else
                    add = ""
                    GoTo obbt32
                End If
            End If
            add = flexConti.TextMatrix(rowIndex, flexConti.Cols - 1)
        End If
obbt32:
        _currentSourceName = "CLIENTI"

        '****************************************
        ' CONTROLL DEL NUMERATORE DEL DOCUMENTO
        '****************************************
        yNumeScort = flexCOrri.TextMatrix(a, 4)
        _savedInt5 = CInt(Val(flexCOrri.TextMatrix(a, 76)))

        _causale = yNumeScort
        xArticolo = _contiCode

        '*************************************************************
        ' CERCO L'ARTICOLO E INSERISCO LE RIGHE NELL'ARRAY
        '*************************************************************
        _clientSearchKey = UCase(Trim(flexCOrri.TextMatrix(a, 3)))
        Dim yImpo As String
        Dim xScon As Decimal
        ' x starts at the current block count, so new slots are appended after earlier ones; if
        ' column 0 is blank, x stays 0 and the block count is reset to zero below.
        If Trim(flexCOrri.TextMatrix(a, 0)) <> "" Then
            x = _currentBlockCount
            ' Each of the 15 article groups i reads code 4+i, quantity 19+i, amount 34+i, discount
            ' 49+i, note 64+i, cash discount 79+i and colli 94+i; for i=1 that is columns 5, 20,
            ' 35, 50, 65, 80 and 95.
            For i = 1 To 15
                If Trim(flexCOrri.TextMatrix(a, 4 + i)) <> "" Then
                    x = x + 1
                    _articleCodes(x) = Trim(flexCOrri.TextMatrix(a, 4 + i)) ' CODICE
                    _quantitySlots(x) = flexCOrri.TextMatrix(a, 19 + i) 'Qta
                    _priceSlots(x) = Trim(flexCOrri.TextMatrix(a, 34 + i)) 'prezzo
                    _codeSlots(x) = UCase(Trim(flexCOrri.TextMatrix(a, 49 + i))) 'SCONTI
                    _discounts(x) = "0" 'COLLI

                    ' The raw grid amount is checked before any arithmetic; returning here skips
                    ' the block-count update and the totals.
                    If Val(_priceSlots(x)) > SessionState.AppState.Increment Then
                        QuickMastro.MsgBoxOverrides.MsgBox("VERIFICA IL PREZZO DELL'ARTICOLO." & vbCrLf & "PRONTEZZA DEL PREZZO: " & SessionState.AppState.Increment, vbExclamation, Me.Text)
                        xRitorno = False
                        Return xRitorno
                    End If
                    '********************************************************************
                    ' E LA STESSA IDENTICA ROUTE IN LOAD ARTICOLO SELEZIONATO. RICORDARSI
                    ' DI VERIFICARE QUELLO CHE ANDREBBE COPIATO IN CASO DI MODIFICHE.
                    ' VEDI MODIFICA 85 E 86 08.08.2024
                    '********************************************************************
                    flexArticoli.FixedRows = 0
                    flexArticoli.ColSel = 0
                    flexArticoli.Col = 0
                    flexArticoli.RowSel = 0
                    flexArticoli.Row = 0
                    rowIndex = flexArticoli.FindRow(_articleCodes(x), -1, 0, False, False)
                    Dim foundCode As String
                    Dim articleCode As String
                    Dim articleIva As String
                    Dim revenueAccount As String
                    If rowIndex <> -1 Then
                        foundCode = Trim(flexArticoli.TextMatrix(rowIndex, 0))
                        articleCode = _articleCodes(x)
                        ' The search result counts only if trimmed column 0 equals the code
                        ' exactly; otherwise the article is treated as missing.
                        If foundCode <> articleCode Then rowIndex = -1
                    End If
                    If rowIndex <> -1 Then
                        articleCode = _articleCodes(x)
                        articleIva = Trim(flexArticoli.TextMatrix(rowIndex, 5))
                        revenueAccount = Trim(flexArticoli.TextMatrix(rowIndex, 6))
                        _articleNames(x) = Trim(flexArticoli.TextMatrix(rowIndex, 2))
                        _categorySlots(x) = articleIva
                        _codeSlots(x) = UCase(Trim(flexCOrri.TextMatrix(a, 49 + i))) 'SCONTI
                        ' The quantity is rounded to ColumnWeights(_decimalPlacesIndex) decimals,
                        ' and Trim removes the leading space that Str puts before positive
                        ' numbers.
                        _quantitySlots(x) = Str(Math.Round(Val(flexCOrri.TextMatrix(a, 19 + i)), SessionState.AppState.ColumnWeights(_decimalPlacesIndex))).Trim  'Qta
                        _discounts(x) = "0" 'COLLI
                        _noteSlots(x) = Trim(flexCOrri.TextMatrix(a, 64 + i))
                        ' Column 34+i holds the line amount, so dividing it by the rounded
                        ' quantity gives the unit price kept in _lineTotals, e.g. 100 / 4 = 25.
                        _lineTotals(x) = Str(Val(flexCOrri.TextMatrix(a, 34 + i)) / Val(_quantitySlots(x))).Trim 'prezzo
                        If _isApplyingSettings Then
                            _barcodeSlots(x) = Trim(flexCOrri.TextMatrix(a, 79 + i))
                            If flexCOrri.ColumCount > 100 Then _discounts(x) = flexCOrri.TextMatrix(a, 94 + i)
                        End If

                        Dim yPrezzo As Decimal
                        Dim yPerScontoCassa As Decimal
                        Dim yPrezzoCassa As Decimal

                        yPrezzo = Math.Round(Val(_lineTotals(x)), SessionState.AppState.PaymentTermsDays)
                        ' A non-zero cash-discount slot is a percentage taken off the unit price,
                        ' e.g. 25 at 10 gives 25 - 2.5 = 22.5, rounded to PaymentTermsDays
                        ' decimals.
                        If Val(_barcodeSlots(x)) <> 0 Then
                            yPerScontoCassa = Val(_barcodeSlots(x) / 100)
                            yPrezzoCassa = Val(_lineTotals(x))
                            yPrezzo = Math.Round(yPrezzoCassa - (yPrezzoCassa * yPerScontoCassa), SessionState.AppState.PaymentTermsDays)
                        End If
                        _revenueAccounts(x) = revenueAccount 'CONTO RICAVI
                        ' When the option is checked and colli is non-zero, colli also multiplies
                        ' the amount: 22.5 × 2 × 4 = 180; otherwise 22.5 × 4 = 90.
                        If chkInvertiColli.Checked Then
                            If Val(_discounts(x)) <> 0 Then
                                xScon = CDec(Math.Round(yPrezzo * Val(_discounts(x)) * Val(_quantitySlots(x)), SessionState.AppState.PaymentTermsDays))
                            Else
                                xScon = CDec(Math.Round(yPrezzo * Val(_quantitySlots(x)), SessionState.AppState.PaymentTermsDays))
                            End If
                        Else
                            xScon = CDec(Math.Round(yPrezzo * Val(_quantitySlots(x)), SessionState.AppState.PaymentTermsDays))
                        End If

                        Dim yImpoStr As String
                        Dim yImpoVal As Double
                        yImpoVal = CDec(xScon)
                        ' The line amount becomes two-decimal text, which is stored in the price
                        ' slot further down.
                        yImpoStr = Formatting.AmountFormatter.FormatDecimalPlaces(yImpoVal, 2)
                        xScon = yImpoVal
                        yImpo = yImpoStr

                        Dim yImpoScontoRigaND As Decimal
                        Dim PercentualeSconto As Decimal
                        Dim yImpoScontoRigaND_Str As String

                        yImpoScontoRigaND = Val(_noteSlots(x))
                        PercentualeSconto = Val(_codeSlots(x))
                        ' CALCOLO DELLO SCONTO PER IMPORTO RIGA
                        yImpoScontoRigaND = xScon * (PercentualeSconto / 100)
                        ' The discount slot's percentage of the line amount replaces the note slot
                        ' only when both are non-zero, e.g. 90 at 10 gives "9.00"; otherwise the
                        ' note slot keeps the grid note from column 64+i.
                        If yImpoScontoRigaND <> 0 And PercentualeSconto <> 0 Then
                            yImpoVal = Math.Round(yImpoScontoRigaND, 2)
                            yImpoScontoRigaND_Str = Formatting.AmountFormatter.FormatDecimalPlaces(yImpoVal, 2)
                            _noteSlots(x) = yImpoScontoRigaND_Str
                        End If

                        _priceSlots(x) = yImpo

                        ' Following article rows whose untrimmed column 0 equals the same code
                        ' become extra slots coded "30530". They carry the name, raw quantity, VAT
                        ' and revenue account, and ComputeTotals leaves them out.
                        Do While rowIndex < flexArticoli.RowCount - 1
                            If flexArticoli.TextMatrix(rowIndex + 1, 0) <> articleCode Then Exit Do
                            x = x + 1
                            rowIndex = rowIndex + 1
                            _articleCodes(x) = "30530"
                            _articleNames(x) = Trim(flexArticoli.TextMatrix(rowIndex, 2))
                            _quantitySlots(x) = flexCOrri.TextMatrix(a, 19 + i)
                            _codeSlots(x) = ""
                            _lineTotals(x) = ""
                            _discounts(x) = ""
                            _noteSlots(x) = ""
                            _priceSlots(x) = ""
                            _categorySlots(x) = articleIva
                            _revenueAccounts(x) = revenueAccount
                            _barcodeSlots(x) = ""
                        Loop
                    Else
                        ' A missing article only produces a message: its slot keeps the raw grid
                        ' values, the loop continues and the function can still return True.
                        QuickMastro.MsgBoxOverrides.MsgBox("CODICE [" & _articleCodes(x) & "] ARTICOLO NON ESISTENTE", vbInformation, Me.Text)
                    End If
                End If
            Next
        End If

        _currentBlockCount = x
        ' The report table is opened before the TryAddRecord loop and closed through its area
        ' after it, so every TryAddRecord call runs while it is open.
        Data.BatchRunner.OpenReportDateColumnTable("", True)
        Dim xApp As String
        Dim esiste As Boolean
        Dim inserted As Boolean
        esiste = False
        For i = 1 To _currentBlockCount
            ' Only non-numeric discount codes (Val gives 0) are upper-cased; numeric percentages
            ' stay as written, and blank slots are skipped.
            If Val(_codeSlots(i)) = 0 Then _codeSlots(i) = UCase(Trim(_codeSlots(i)))
            wb = _codeSlots(i)
            xApp = _noteSlots(i)
            If Trim(wb) <> "" Then
                inserted = TryAddRecord(wb, xApp)
                ' esiste latches True after the first successful TryAddRecord, so RunProcess runs
                ' at most once per imported row.
                If Not esiste Then esiste = inserted
            End If
        Next

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
        Apollo.ApolloAPI.sx_Close()
        If esiste Then
            Connections.LicenseVerifier.RunProcess(SessionState.AppState.FormSubheadText, False, False, False)
        End If
        flexCOrri = Nothing
        ' Totals are recomputed over all slots before the same grid row is written back with
        ' WriteOrderRow.
        ComputeTotals()
        WriteOrderRow(a)
        Return xRitorno
    End Function


    '************************************
    ' CALCOLO I TOTALI
    '************************************
    Private Sub ComputeTotals()
        ' Rebuilds the totals from slot 0 through _currentBlockCount, skipping blank and "30530"
        ' slots. It works from the unit price in _lineTotals rather than the formatted price slot.
        Dim i As Int32
        Dim xSconto As Decimal
        Dim xQta As Decimal
        Dim xPrezzo As Decimal
        Dim xTipo As String
        Dim xImponibile As Decimal
        Dim xImpostaC As Decimal
        Dim xNotaC As Decimal
        Dim xImponibile22 As Decimal
        Dim xScontoR As Decimal
        Dim xCodice As String
        Dim xSconta As Decimal
        xSconta = 0

        For i = 0 To _currentBlockCount
            If Len(Trim(_articleCodes(i))) > 0 And Trim(_articleCodes(i)) <> Trim("30530") Then
                xPrezzo = Val(_lineTotals(i))
                xTipo = Val(_codeSlots(i))
                xCodice = Trim(_codeSlots(i))
                ' Rounded quantities are added here, not amounts, so _savedDecimal1 ends up as the
                ' total quantity.
                If Trim(_articleCodes(i)) <> Trim("30530") Then xImponibile += Math.Round(Val(_quantitySlots(i)), SessionState.AppState.ColumnWeights(_decimalPlacesIndex))
                Dim yPerScontoCassa As Decimal
                ' The cash discount is recomputed from the unit price, e.g. 25 at 10 gives xScont
                ' 2.5 and a net price of 22.5 rounded to four decimals.
                yPerScontoCassa = Val(_barcodeSlots(i)) / 100
                Dim xScont As Decimal
                Dim xPrezzoCassa As Decimal
                xPrezzoCassa = Val(_lineTotals(i))
                xScont = xPrezzoCassa * yPerScontoCassa
                Dim PrezzoMenoSconto As Decimal
                PrezzoMenoSconto = Math.Round(xPrezzoCassa - xScont, 4)

                xQta = Val(_quantitySlots(i))
                ' Colli multiplies the quantity under the same rule ImportOrderRow uses for the
                ' line amount.
                If chkInvertiColli.Checked Then
                    If Val(_discounts(i)) <> 0 Then
                        xQta = xQta * Val(_discounts(i))
                    End If
                End If
                ' With net 22.5 and quantity 4, xSconta is 90 and xScontoR, the cash discount for
                ' the line, is 2.5 × 4 = 10.
                xSconta = PrezzoMenoSconto * Math.Round(xQta, SessionState.AppState.PaymentTermsDays)
                xScontoR = Math.Round(xScont * Math.Round(xQta, SessionState.AppState.PaymentTermsDays), 2)
                ' xTipo holds the numeric discount percentage as text and is compared as a number.
                ' Lines with a positive percentage add their amount to xImponibile22 and their
                ' note-slot discount to xImpostaC; all other lines add to xNotaC.
                If xTipo > 0 Then
                    xImponibile22 += CDec(xSconta)
                    xImpostaC += Val(_noteSlots(i))
                Else
                    xNotaC += CDec(xSconta)
                End If
                xSconto += CDec(xScontoR)
            End If
        Next
        _savedDecimal1 = Math.Round(xImponibile, SessionState.AppState.PaymentTermsDays)
        ' In the example with discount "10": _grandTotal = 90 + 0 + 9 = 99, _savedDecimal3 = 90,
        ' _savedDecimal5 = 9 and _savedDecimal6 = 10.
        _grandTotal = Math.Round(xImponibile22 + xNotaC + xImpostaC, 2)
        _savedDecimal3 = Math.Round(xImponibile22, 2)
        _exemptAmount = Math.Round(xNotaC, 2)
        _savedDecimal5 = Math.Round(CDec(xImpostaC), 2)
        _savedDecimal6 = Math.Round(CDec(xSconto), 2)
    End Sub

End Class
End Namespace
