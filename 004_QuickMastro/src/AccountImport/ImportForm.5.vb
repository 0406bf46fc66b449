' Checks one row of the flexFatture invoice grid against the account grid flexConti and turns it
' into eleven posting slots in _records and _rowLabels. Slot 0 holds the invoice total on the
' master account, slots 1 to 9 hold up to nine revenue lines, and slot 10 holds the column 27
' amount on the counter account. An account code that flexConti lacks, or an amount above
' AppState.Increment, shows a message and returns False. Each revenue slot is then passed to
' UpdateDocumentRow while a BatchRunner table is open, and that table is closed afterwards. The
' final result comes from ProcessInvoiceRow(a), called while every form field set here is still in
' place.
Imports ClinicLedger
Imports Connections
Imports Data
Imports Formatting
Imports SessionState

Namespace AccountImport
Partial Friend Class ImportForm
    Inherits Form

#Region " Processo PI"

    ''' <summary>
    ''' Here a is a row index into flexFatture. The method returns False on the first lookup or
    ''' limit failure, and otherwise returns whatever ProcessInvoiceRow(a) returns.
    ''' </summary>
    Private Function ValidateInvoiceRow(ByVal a As Integer) As Boolean
        ValidateInvoiceRow = True

        'variabili di conto e controconto
        Dim codice As String
        Dim tmp As String

        'variabili di costo e ricavo
        Dim riga As Integer
        Dim totaleFattura As Decimal
        ' Nothing in this method assigns indiceRiga, so it keeps its default until the rounding
        ' branch reads it.
        Dim indiceRiga As Decimal
        Dim segno As String

        With flexFatture

            '-------------cerco il conto sul masterino -----------
            codice = UCase(Trim(.TextMatrix(a, 0)))

            ' The selection and cursor of flexConti are reset to cell 0,0 before the search, so
            ' the search starts from a known position.
            flexConti.ColSel = 0
            flexConti.Col = 0
            flexConti.RowSel = 0
            flexConti.Row = 0

            ' Searches column 0 of flexConti for the code. A result of -1 means no match, and any
            ' other result is the matching row, whose last column supplies the account value.
            riga = flexConti.FindRow(codice, -1, 0, True, True)
            If riga = -1 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(133462) & codice & Resources2.StringTable.GetString2(133560), vbInformation, Resources2.StringTable.GetString2(1720))
                ValidateInvoiceRow = False
                Exit Function
            End If
            ' The last column of flexConti holds the value that is posted. Column 1 holds the code
            ' that later feeds the period tags and the mismatch message.
            _masterAccountCode = flexConti.TextMatrix(riga, flexConti.Cols - 1)
            _textValue4 = UCase(Trim(flexConti.TextMatrix(riga, 1)))


            'qua cerco il conto del controconto corrispondente alla fattura corrente
            codice = UCase(Trim(.TextMatrix(a, 26)))
            flexConti.ColSel = 0
            flexConti.Col = 0
            flexConti.RowSel = 0
            flexConti.Row = 0
            ' The counter account in column 26 is optional. A blank code leaves tmp empty, so slot
            ' 10 is posted with no account. A non-blank code that is not found stops validation.
            riga = flexConti.FindRow(codice, -1, 0, True, True)
            If riga = -1 Then
                If codice <> "" Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(133664) & codice & Resources2.StringTable.GetString2(133754), vbInformation, Resources2.StringTable.GetString2(1720))
                    ValidateInvoiceRow = False
                    Exit Function
                Else
                    tmp = ""
                End If
            Else
                tmp = flexConti.TextMatrix(riga, flexConti.Cols - 1)
            End If

            ' Column 66 is read only when the grid has at least 67 columns, so narrower grids do
            ' not index past the end.
            If flexFatture.Cols - 1 >= 66 Then
                _textValue15 = Trim(UCase(flexFatture.TextMatrix(a, 66))) 'VP_Tipo_Cliente
            Else
                _textValue15 = ""
            End If

            'qui cerco i conti di ricavo

            Dim conto1 As String, conto2 As String, conto3 As String
            Dim conto4 As String, conto5 As String, conto6 As String
            Dim conto7 As String, conto8 As String, conto9 As String
            Dim appAddr As String

            conto1 = "" : conto2 = "" : conto3 = "" : conto4 = ""
            conto5 = "" : conto6 = "" : conto7 = "" : conto8 = "" : conto9 = ""

            Dim indice As Integer, i2 As Integer

            ' Revenue account codes sit every fourth column, from 28 to 60. Each non-blank code
            ' must exist in flexConti, and a blank code leaves its contoN empty. For example, slot
            ' 3 reads column 28 + 4 × 2 = 36.
            For indice = 1 To 9
                Select Case indice
                    Case 1
                        codice = UCase(Trim(.TextMatrix(a, 28)))  'conto ricavo1
                    Case 2
                        codice = UCase(Trim(.TextMatrix(a, 32)))  'conto ricavo2
                    Case 3
                        codice = UCase(Trim(.TextMatrix(a, 36)))  'conto ricavo3
                    Case 4
                        codice = UCase(Trim(.TextMatrix(a, 40)))  'conto ricavo4
                    Case 5
                        codice = UCase(Trim(.TextMatrix(a, 44)))  'conto ricavo5
                    Case 6
                        codice = UCase(Trim(.TextMatrix(a, 48)))  'conto ricavo6
                    Case 7
                        codice = UCase(Trim(.TextMatrix(a, 52)))  'conto ricavo7
                    Case 8
                        codice = UCase(Trim(.TextMatrix(a, 56)))  'conto ricavo8
                    Case 9
                        codice = UCase(Trim(.TextMatrix(a, 60)))  'conto ricavo9
                End Select

                If codice <> "" Then
                    riga = flexConti.FindRow(codice, -1, 0, True, True)
                    If riga = -1 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(133986) & codice & Resources2.StringTable.GetString2(134056), vbInformation, Resources2.StringTable.GetString2(1720))
                        ValidateInvoiceRow = False
                        Exit Function
                    End If
                    appAddr = flexConti.TextMatrix(riga, flexConti.Cols - 1)

                    Select Case indice
                        Case 1
                            conto1 = appAddr
                        Case 2
                            conto2 = appAddr
                        Case 3
                            conto3 = appAddr
                        Case 4
                            conto4 = appAddr
                        Case 5
                            conto5 = appAddr
                        Case 6
                            conto6 = appAddr
                        Case 7
                            conto7 = appAddr
                        Case 8
                            conto8 = appAddr
                        Case 9
                            conto9 = appAddr
                    End Select
                End If

            Next indice

            ' All eleven slots are cleared first, so values left from the previous invoice row
            ' cannot leak into this one. Part6 is not cleared here because it is assigned for
            ' every slot further down.
            For i2 = 0 To 10
                _records(i2).Part1 = ""
                _records(i2).Part3 = ""
                _records(i2).Part7 = ""
                _records(i2).Part2 = ""
                _records(i2).Part4 = ""
                _records(i2).Part5 = Resources2.StringTable.GetString2(360)
                _rowLabels(i2) = ""
            Next i2

            ' Column 4 selects the sign. Slot 10 and revenue slots 1 to 9 use segno, while slot 0
            ' gets the other of the two values, so the total sits on the opposite side.
            _currentCode = UCase(Trim(.TextMatrix(a, 4)))
            If _currentCode = Resources2.StringTable.GetString2(54278) Then
                segno = Resources2.StringTable.GetString2(46)
            Else
                segno = Resources2.StringTable.GetString2(64)
            End If

            Dim codless As String
            Dim codauxless As String
            codless = .TextMatrix(a, 1)
            _textValue11 = codless
            codauxless = _textValue4

            'qui cerco il conto del costo
            _textValue2 = UCase(Trim(.TextMatrix(a, 3))) 'VP_conto_costo

            ' Both tags combine the column 1 code of the master account, the last invoice number
            ' formatted with a resource pattern, and the cost code from column 3. The registry is
            ' padded with one space and cut to two characters, so "A" becomes "A " and an empty
            ' registry becomes a single space.
            _textValue10 = LedgerOperations.BuildPeriodTag(codauxless, Val(_lastInvoiceNumber).ToString(Resources2.StringTable.GetString2(894)), Mid(_selectedRegistry & Space(1), 1, 2), _textValue2)
            _lineReference = LedgerOperations.BuildPeriodTagWithPrefix(_currentCode, codauxless, Val(_lastInvoiceNumber).ToString(Resources2.StringTable.GetString2(894)), Mid(_selectedRegistry & Space(1), 1, 2), _textValue2)

            totaleFattura = Val(.TextMatrix(a, 5)) 'VP_p_costo

            ' Slot 0 posts the column 5 invoice total on the master account, rounded to two
            ' decimals.
            _records(0).Part1 = _masterAccountCode  'totale fattura

            If segno = Resources2.StringTable.GetString2(64) Then
                _records(0).Part6 = Resources2.StringTable.GetString2(46)
            Else
                _records(0).Part6 = Resources2.StringTable.GetString2(64)
            End If
            _records(0).Part2 = AmountFormatter.FormatDecimalPlaces(totaleFattura, 2)
            _records(0).Part3 = ""
            _records(0).Part4 = ""
            _rowLabels(0) = ""


            'variabili per l'ultimo rigo
            Dim rigore As Decimal
            ' The column 27 amount goes to slot 10 on the counter account. It is also the target
            ' that the summed slot values are compared with in the rounding step.
            rigore = Val(.TextMatrix(a, 27)) 'VP_Iva

            _records(10).Part1 = tmp
            _records(10).Part6 = segno
            _records(10).Part2 = AmountFormatter.FormatDecimalPlaces(rigore, 2)
            _records(10).Part3 = ""
            _records(10).Part4 = ""
            _rowLabels(10) = ""

            For indice = 1 To 9
                _records(indice).Part6 = segno
            Next indice

            ' Each revenue slot k takes its amount, customer and description from columns 29, 30
            ' and 31 plus 4 × (k − 1). A slot is filled only when the amount is non-zero and the
            ' customer is not blank. Otherwise the slot stays empty even if its account code was
            ' found.
            If Val(.TextMatrix(a, 29)) <> 0 And Trim(.TextMatrix(a, 30)) <> "" Then
                _records(1).Part1 = conto1
                _records(1).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 29)), 2)
                _records(1).Part3 = .TextMatrix(a, 30)   ' cliente
                _rowLabels(1) = .TextMatrix(a, 30)
                _records(1).Part4 = .TextMatrix(a, 31)   ' descr
            End If

            If Val(.TextMatrix(a, 33)) <> 0 And Trim(.TextMatrix(a, 34)) <> "" Then
                _records(2).Part1 = conto2
                _records(2).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 33)), 2)
                _records(2).Part3 = .TextMatrix(a, 34)  ' cliente
                _rowLabels(2) = .TextMatrix(a, 34)
                _records(2).Part4 = .TextMatrix(a, 35)   ' descr
            End If

            If Val(.TextMatrix(a, 37)) <> 0 And Trim(.TextMatrix(a, 38)) <> "" Then
                _records(3).Part1 = conto3
                _records(3).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 37)), 2)
                _records(3).Part3 = .TextMatrix(a, 38)  'cliente
                _rowLabels(3) = .TextMatrix(a, 38)
                _records(3).Part4 = .TextMatrix(a, 39)   'desc
            End If

            If Val(.TextMatrix(a, 41)) <> 0 And Trim(.TextMatrix(a, 42)) <> "" Then
                _records(4).Part1 = conto4
                _records(4).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 41)), 2)
                _records(4).Part3 = .TextMatrix(a, 42)  'cliente
                _rowLabels(4) = .TextMatrix(a, 42)
                _records(4).Part4 = .TextMatrix(a, 43)   'desc
            End If
            If Val(.TextMatrix(a, 45)) <> 0 And Trim(.TextMatrix(a, 46)) <> "" Then
                _records(5).Part1 = conto5
                _records(5).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 45)), 2)
                _records(5).Part3 = .TextMatrix(a, 46)  'cliente
                _rowLabels(5) = .TextMatrix(a, 46)
                _records(5).Part4 = .TextMatrix(a, 47)   'desc
            End If

            If Val(.TextMatrix(a, 49)) <> 0 And Trim(.TextMatrix(a, 50)) <> "" Then
                _records(6).Part1 = conto6
                _records(6).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 49)), 2)
                _records(6).Part3 = .TextMatrix(a, 50)  'cliente
                _rowLabels(6) = .TextMatrix(a, 50)
                _records(6).Part4 = .TextMatrix(a, 51)   'desc
            End If

            If Val(.TextMatrix(a, 53)) <> 0 And Trim(.TextMatrix(a, 54)) <> "" Then
                _records(7).Part1 = conto7
                _records(7).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 53)), 2)
                _records(7).Part3 = .TextMatrix(a, 54)  'cliente
                _rowLabels(7) = .TextMatrix(a, 54)
                _records(7).Part4 = .TextMatrix(a, 55)   'desc
            End If

            If Val(.TextMatrix(a, 57)) <> 0 And Trim(.TextMatrix(a, 58)) <> "" Then
                _records(8).Part1 = conto8
                _records(8).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 57)), 2)
                _records(8).Part3 = .TextMatrix(a, 58)  'cliente
                _rowLabels(8) = .TextMatrix(a, 58)
                _records(8).Part4 = .TextMatrix(a, 59)   'desc
            End If

            If Val(.TextMatrix(a, 61)) <> 0 And Trim(.TextMatrix(a, 62)) <> "" Then
                _records(9).Part1 = conto9
                _records(9).Part2 = AmountFormatter.FormatDecimalPlaces(Val(.TextMatrix(a, 61)), 2)
                _records(9).Part3 = .TextMatrix(a, 62)  'cliente
                _rowLabels(9) = .TextMatrix(a, 62)
                _records(9).Part4 = .TextMatrix(a, 63)   'desc
            End If

            '***********************************************************
            '*********** FINE GESTIONE MULTICLIENTE ********************
            '***********************************************************

            LicenseVerifier.RunProcess(AppState.FormSubheadText, False, False, False)
            ' The BatchRunner table is opened and the Apollo indexes are closed before the
            ' per-slot updates. The table stays open until the sx_Select and sx_Close calls after
            ' the loop.
            BatchRunner.OpenReportDateColumnTable(Resources2.StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_CloseIndexes()

            '********************************************************************
            '******************** INIZIO MULTICLIENTE ***************************
            '********************************************************************

            Dim k As Integer
            Dim cliente As String, descrizione As String

            ' All nine slots are passed to UpdateDocumentRow, including empty ones. A customer
            ' that does not evaluate to a non-zero number (Val gives 0) is upper-cased and
            ' trimmed, and its description is trimmed. Numeric customers are passed as they are.
            For k = 1 To 9
                If Val(_records(k).Part3) = 0 Then
                    _records(k).Part3 = UCase(Trim(_records(k).Part3))
                    _rowLabels(k) = UCase(Trim(_rowLabels(k)))
                    _records(k).Part4 = Trim(_records(k).Part4)
                End If
                cliente = _rowLabels(k) 'cliente
                descrizione = _records(k).Part4 'descrizione
                UpdateDocumentRow(cliente, descrizione)
            Next

            ' Selects the work area recorded by BatchRunner so that sx_Close closes that table and
            ' no other.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
            Apollo.ApolloAPI.sx_Close()

            LicenseVerifier.RunProcess(AppState.FormSubheadText, False, False, False)

            Dim totRicavi As Decimal, totIva As Decimal

            ' The limit check runs after the UpdateDocumentRow calls, so a slot over
            ' AppState.Increment still leaves those updates done when False is returned.
            For k = 1 To 9
                If Val(_records(k).Part2) > AppState.Increment Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment & Resources2.StringTable.GetString2(134226), vbExclamation, Resources2.StringTable.GetString2(1720))
                    ValidateInvoiceRow = False

                    Exit Function
                End If

                ' Part4 is added to totIva only for slots whose label evaluates to a non-zero
                ' number, while every slot's Part2 is added to totRicavi.
                If Val(_rowLabels(k)) <> 0 Then
                    totIva += Val(_records(k).Part4) 'rigo iva di ricavo
                End If
                totRicavi += Val(_records(k).Part2) 'rigo ricavo
            Next

            ' The invoice total is checked against the same limit as the lines. When it passes,
            ' the method ends with ProcessInvoiceRow whether or not the balancing step below
            ' changes anything.
            If totaleFattura > AppState.Increment Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134112) & AppState.Increment & Resources2.StringTable.GetString2(134226), vbExclamation, Resources2.StringTable.GetString2(1720))
                ValidateInvoiceRow = False
                Exit Function
            Else
                ' An adjustment is considered only when the rounded slot sums miss the invoice
                ' total and the summed Part4 values also miss the column 27 amount.
                If Math.Round((totIva + totRicavi), 2) <> Math.Round(totaleFattura, 2) Then  'se il totale fattura non quadra con il totale dei ric e dell'iva
                    If Math.Round(totIva, 2) <> Math.Round(rigore, 2) Then
                        'calcolo la differenza
                        Dim DifferenzaDareAvere As Decimal
                        ' The difference is the column 27 amount minus totIva. For example, 22.00
                        ' − 21.95 gives 0.05, which is under 0.08, so it is absorbed.
                        DifferenzaDareAvere = Math.Round((Math.Round(rigore, 2) - Math.Round(totIva, 2)), 2)
                        If Math.Abs(DifferenzaDareAvere) < 0.08 Then
                            ' With a positive indiceRiga, the difference is added to that slot's
                            ' Part4. Otherwise it is subtracted from slot 0. In the example, a
                            ' total of 100.00 becomes 99.95.
                            If indiceRiga > 0 Then
                                Dim nuovoRigore As Decimal
                                nuovoRigore = Math.Round(Val(_records(indiceRiga).Part4) + DifferenzaDareAvere, 2)

                                _records(indiceRiga).Part4 = AmountFormatter.FormatDecimalPlaces(nuovoRigore, 2)
                            Else
                                Dim ricavo As Decimal
                                ricavo = Math.Round(Val(_records(0).Part2) - DifferenzaDareAvere, 2)

                                _records(0).Part2 = AmountFormatter.FormatDecimalPlaces(ricavo, 2)
                            End If
                        Else
                            ' A difference of 0.08 or more only raises a critical message. The
                            ' return value is not set to False here, so ProcessInvoiceRow still
                            ' runs.
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(134280) & DifferenzaDareAvere & Resources2.StringTable.GetString2(134336) & _lastInvoiceNumber & Resources2.StringTable.GetString2(480) & codauxless & Resources2.StringTable.GetString2(134350), vbCritical, Resources2.StringTable.GetString2(53912))
                        End If
                    End If
                End If

                ' The result of ProcessInvoiceRow decides the outcome for a row that passed every
                ' check, using the slots and fields filled above.
                ValidateInvoiceRow = ProcessInvoiceRow(a)
            End If

            '********************************************************************
            '********************** FINE MULTICLIENTE ***************************
            '********************************************************************

        End With 'flexFatture

    End Function

#End Region

End Class
End Namespace
