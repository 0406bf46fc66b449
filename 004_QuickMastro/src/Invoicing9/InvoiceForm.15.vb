' Turns the invoice grid and the form's header, payment and total boxes into records of a document
' archive through the ApolloAPI table calls, and can repeat this for a list of customer codes held
' in NoteLines. ExportInvoice checks the form and can refresh grid prices for each customer. It
' copies the coded grid rows into the 1-based _invoiceRows, AmountList and PackageCounts slots and
' checks the installments against the net total. It then takes the next document number and writes
' one header record for every 15 lines. Afterwards it reads a bank record, runs the form's
' follow-up routines and may offer a print preview, reporting the outcome through IError.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Data
Imports AmountTools
Imports Formatting
Imports ReportPrinting2
Imports Resources2
Imports SessionState
Imports CodeValues
Imports ApolloFormatting

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Works directly on live form state: txtCliente may be replaced and the totals recomputed as
    ''' side effects. Each early Exit Sub leaves IError set and skips any customers still left in
    ''' NoteLines, while documents written in earlier passes stay in the archive.
    ''' </summary>
    Private Sub ExportInvoice(ByRef IError As Integer)
        '--------------------------------------------------------------
        'Genera il documento a partire dalle righe della griglia
        'e lo registra nell'archivio dei documenti.
        'Condizioni di uscita dalla funzione:
        '1 - Generazione con esito positivo
        '99 - Generazione con esito negativo
        '--------------------------------------------------------------
        '
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim r As Integer
        Dim ra As Integer
        Dim CodiceDoc As String
        Dim CodRiga As String
        Dim CliOrd As String
        Dim CodClie As String
        Dim CliRagSoc As String
        Dim Valore As Decimal
        Dim CampoNumero As String
        Dim Appoggio As String
        Dim M1 As String
        Dim Inizio As Integer
        Dim NumBlocco As Integer
        Dim ArData() As Decimal
        Dim ArEmail() As String
        ' Counts the non-blank NoteLines entries. It is later reduced by one so that it serves as
        ' the last index of the pass loop.
        Dim NumTotScadenze As Integer = 0
        ' x0 is 0 when the NoteLines list drives the passes and 1 when a single pass uses the
        ' customer already on the form.
        Dim x0 As Integer

        ' Totals are recomputed first so that txtNetto and the other total boxes read further down
        ' match the grid as it is now.
        RecalculateTotals(False)
        ' A blank customer box passes this check only when NoteLines(0) holds a code.
        If Trim(txtCliente.Text) = "" And Trim(NoteLines(0)) = "" Then
            MsgBox(StringTable.GetString2(29288), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            IError = 99
        ElseIf Not IsDate(txtDataDoc.Text) Then
            MsgBox(StringTable.GetString2(29392), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            IError = 99
        ElseIf Not IsDate(txtScade0.Text) Or Not IsDate(txtScade1.Text) Or Not IsDate(txtScade2.Text) Or Not IsDate(txtScade3.Text) Then
            MsgBox(StringTable.GetString2(94378), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            IError = 99
        Else
            ' NoteLines is counted only while IsBusy is set. Otherwise NumTotScadenze stays 0 and
            ' a single pass runs for the customer on the form.
            If IsBusy Then
                For k = 0 To UBound(NoteLines)
                    If Trim(NoteLines(k)) <> "" Then
                        NumTotScadenze = NumTotScadenze + 1
                    End If
                Next
            End If
            x0 = 1
            ' With N non-blank entries the loop runs ra = 0 to N-1 and reads NoteLines(ra) by
            ' position, so the codes are expected at the start of the array. For example, three
            ' codes in slots 0 to 2 give three passes.
            If NumTotScadenze > 0 Then
                x0 = 0
                NumTotScadenze = NumTotScadenze - 1
            Else
                NumTotScadenze = 0
            End If

            CampoNumero = ""
            ReDim ArData(0 To 4)
            ReDim ArEmail(0 To 4)

            ' Each pass builds and writes one complete document. j, i, Inizio and NumBlocco are
            ' reset inside the pass, so no slot or block numbering carries over from the previous
            ' customer.
            For ra = 0 To NumTotScadenze

                j = 0
                i = 0
                If x0 = 0 Then
                    txtCliente.Text = Trim(NoteLines(ra))
                    'Vengono caricati i dati del cliente corrente
                    _isBusy = True
                    LoadCustomerData()
                    _isBusy = False
                End If

                With flexFatture
                    '------------------------------------------------------------------------------
                    '---------------- Verifica Tipo Listini per le Linee
                    If x0 = 0 And chkMultiConListini.Checked Then
                        ' Two tables are opened here. The Counter64 area is reselected before
                        ' every row, because a lookup miss switches the current area to
                        ' ReportExtraColumnAFArea.
                        BatchRunner.OpenReportExtraColumnAFTable("", True)
                        BatchRunner.RunPrimaryIndexedBatch("", True)
                        For r = 0 To .RowCount - 1
                            ' Keys are fixed width: the code is padded or cut to 13 characters and
                            ' the customer to 7. For example "C0012345" becomes "C001234", while
                            ' "AB12" becomes "AB12" plus nine spaces.
                            CodClie = Mid(Trim(.TextMatrix(r, 0)) & Space(13), 1, 13)
                            CliRagSoc = Mid(Trim(txtCliente.Text) & Space(7), 1, 7)

                            ' Rows with a blank code, or with one of two reserved codes from the
                            ' string table, keep their current price.
                            If Trim(CodClie) <> "" And Trim(CodClie) <> Trim(StringTable.GetString2(31160)) And Trim(CodClie) <> Trim(StringTable.GetString2(30530)) Then
                                ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
                                Dim Xpf As String
                                ' The key prefix is a fixed string plus ContribTypeCode when that
                                ' is set, and otherwise the 7-character customer, so a non-empty
                                ' ContribTypeCode takes precedence over the customer code in the
                                ' key.
                                If ContribTypeCode <> "" Then
                                    Xpf = StringTable.GetString2(31362) & ContribTypeCode
                                Else
                                    Xpf = CliRagSoc
                                End If
                                'associazione prodotto-cliente
                                If ApolloAPI.sx_Seek(Xpf & CodClie) <> 0 Then
                                    Valore = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(31378)))
                                Else
                                    '--- Cerco nei Prodotti
                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                    If ApolloAPI.sx_Seek(CodClie) <> 0 Then
                                        Valore = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(28878)))
                                    Else
                                        MsgBox(StringTable.GetString2(61274) & CodClie, MsgBoxStyle.Information, StringTable.GetString2(53912))
                                        Valore = CDec(StringTable.GetString2(31134))
                                    End If
                                End If
                                ' Column 4 is overwritten for every row that passed the code test,
                                ' so any value typed there before is replaced.
                                .TextMatrix(r, 4) = CStr(Valore)
                            End If
                        Next
                        ' Each area is selected before its sx_Close. The totals are then
                        ' recomputed after the new column 4 values.
                        ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
                        ApolloAPI.sx_Close()
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        ApolloAPI.sx_Close()
                        RecalculateTotals(False)
                    End If
                    '---------------- Verifica Tipo Listini per le Linee
                    '------------------------------------------------------------------------------

                    '------------------------------------------------------------------------------
                    '---------------- Preparazione delle Linee del documento
                    Do
                        ' Do...Loop Until tests after the body, so row 0 is read before RowCount
                        ' is compared.
                        CodRiga = Trim(.TextMatrix(i, 0))
                        If Trim(CodRiga) <> "" Then
                            'Le Linee della Fattura vengono inserite nell'array principale
                            j = j + 1
                            ' Grid columns map to slot fields as 0 to Field1, 1 to Field2, 2 to
                            ' Field12, 3 to Field6, 5 to Field3 (rounded to 2 decimals) and 6 to
                            ' Field4. Field5 is always five spaces.
                            _invoiceRows(j).Field5 = Space(5)
                            _invoiceRows(j).Field1 = .TextMatrix(i, 0)
                            _invoiceRows(j).Field2 = .TextMatrix(i, 1)
                            _invoiceRows(j).Field12 = AmountFormatter.NormalizeDecimalText((.TextMatrix(i, 2)))
                            _invoiceRows(j).Field6 = .TextMatrix(i, 3)
                            _invoiceRows(j).Field3 = AmountFormatter.RoundToDecimals(.TextMatrix(i, 5), 2)
                            _invoiceRows(j).Field4 = .TextMatrix(i, 6)
                            Dim x9 As String
                            x9 = Trim(.TextMatrix(i, 11))
                            ' When the first character of column 11 matches a marker string, the
                            ' stored amount is 500 plus column 12, so a column 12 of "22" gives
                            ' 522. Otherwise column 11's own value is used.
                            If Mid(x9, 1, 1) = StringTable.GetString2(106) Then
                                AmountList(j) = CDec(500 + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 12))))
                            Else
                                AmountList(j) = CDec(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 11))))
                            End If
                            ' Val of a blank cell gives 0, and CShort throws an OverflowException
                            ' above 32767.
                            PackageCounts(j) = CShort(Val(.TextMatrix(i, 13)))

                            ' Column 7 is normalized as a number only when Field4 holds a non-zero
                            ' value. Otherwise it is kept as trimmed text.
                            If Val(_invoiceRows(j).Field4) <> 0 Then
                                _invoiceRows(j).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 7))
                            Else
                                _invoiceRows(j).Field10 = Trim(.TextMatrix(i, 7))
                            End If

                            ' Columns 9 and 10 are each reduced to one of two flag strings, and a
                            ' zero or blank cell gives the first one. The record layout later cuts
                            ' these flags to one character.
                            If Val(.TextMatrix(i, 9)) = 0 Then
                                _invoiceRows(j).Field7 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(j).Field7 = StringTable.GetString2(16796)
                            End If

                            ' Column 4 is rounded to the number of decimals given by
                            ' AppState.PaymentTermsDays, read as a Short.
                            _invoiceRows(j).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(i, 4), CShort(AppState.PaymentTermsDays))
                            If Val(.TextMatrix(i, 10)) = 0 Then
                                _invoiceRows(j).Field11 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(j).Field11 = StringTable.GetString2(16796)
                            End If
                        End If
                        i = i + 1
                    Loop Until i > .RowCount - 1
                End With

                ' A pass with no coded rows aborts the whole export, including any customers still
                ' waiting in NoteLines.
                If j = 0 Then
                    MsgBox(StringTable.GetString2(59302), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    IError = 99
                    Exit Sub
                End If
                '---------------- Preparazione delle Linee del documento
                '------------------------------------------------------------------------------

                '------------------------------------------------------------------------------
                '---------------- Verifica che le scadenze inserite siano valide
                '--- Somma le Scadenze
                Dim SommaScadenze As Decimal
                ' Only checked installments are summed. Unchecked boxes are ignored even if they
                ' hold amounts.
                SommaScadenze = 0
                If chkScade0.Checked Then
                    Valore = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                    SommaScadenze = SommaScadenze + Valore
                End If
                If chkScade1.Checked Then
                    Valore = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                    SommaScadenze = SommaScadenze + Valore
                End If
                If chkScade2.Checked Then
                    Valore = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                    SommaScadenze = SommaScadenze + Valore
                End If
                If chkScade3.Checked Then
                    Valore = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                    SommaScadenze = SommaScadenze + Valore
                End If
                Dim TotScad As Decimal
                TotScad = CDec(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))
                Dim linConSca As Decimal
                ' linConSca is the signed gap between the installments and the net total. The user
                ' sees it rounded to two decimals.
                linConSca = SommaScadenze - TotScad
                Dim linProScaRou As String
                linProScaRou = Math.Round(linConSca, 2).ToString(StringTable.GetString2(1490))
                ' The error needs all three conditions: a non-zero sum, a mismatch at two decimals
                ' and a gap above 0.05. Installments of 500.00 + 500.03 against a net of 1000.00
                ' leave a gap of 0.03 and pass, while 1000.10 leaves 0.10 and is rejected. With no
                ' checked installment the sum is 0 and the check is skipped.
                If SommaScadenze <> 0 And Math.Round(SommaScadenze, 2) <> Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Math.Round(linConSca, 2)) > 0.05D Then
                    MsgBox(StringTable.GetString2(91918) & linProScaRou & StringTable.GetString2(92044), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    IError = 99
                    Exit Sub
                End If
                '------------------------------------------------------------------------------

                '---------------- Apertura del Database
                If Trim(ArticleFilter) <> "" AndAlso File.Exists(ArticleFilter) Then
                    CliOrd = AppHelpers.NextProgressiveNumber()
                Else
                    CliOrd = ""
                End If
                '
                Inizio = 1
                NumBlocco = 1

                '------- Apre l'archivio del corrispondente tipo di documento
                '------- per determinare il prossimo Numero del documento
                Select Case SearchMode
                    Case 1
                        BatchRunner.RunTertiaryScanWithRetry(StringTable.GetString2(70), True)
                    Case 2
                        BatchRunner.RunQuaternaryScanWithRetry(StringTable.GetString2(70), True)
                    Case 3
                        BatchRunner.RunQuinaryScanWithRetry(StringTable.GetString2(70), True)
                    Case 4
                        BatchRunner.RunSenaryScanWithRetry(StringTable.GetString2(70), True)
                End Select

                '---- Fissa il filtro principale
                Dim FILTMF As String
                Dim QueryDoc As String
                Dim qqQueryDoc As Integer
                Dim qqGetCount As Integer
                ' The query uses characters 1–2, 4–5 and 7–10 of FILTMF, with separators between
                ' them, so it depends on FILTMF having its parts at those fixed positions.
                FILTMF = StringTable.GetString2(54502) & AppState.ClientNote
                QueryDoc = StringTable.GetString2(1978) & Mid(FILTMF, 1, 2) & StringTable.GetString2(684) & Mid(FILTMF, 4, 2) & StringTable.GetString2(684) & Mid(FILTMF, 7, 4) & StringTable.GetString2(1978)
                QueryDoc = StringTable.GetString2(54522) & QueryDoc & StringTable.GetString2(54702)
                '
                ApolloAPI.sx_SetFilter(QueryDoc)
                '
                qqQueryDoc = ApolloAPI.sx_Query(QueryDoc)
                qqGetCount = ApolloAPI.sx_QueryRecCount()
                '
                ApolloAPI.sx_GoBottom()
                ' An empty filtered set leaves the number to InvoiceNumberBox. Otherwise the last
                ' matching record drives the date warning and the next number.
                If ApolloAPI.sx_Eof() <> 0 Then
                    CampoNumero = Val(InvoiceNumberBox.Text).ToString(StringTable.GetString2(894))
                Else
                    ' The date-order warning is given only for new documents, not while
                    ' IsEditingRow is set.
                    If Not IsEditingRow Then
                        Dim Appoggio0 As String
                        Appoggio0 = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                        If Trim(Appoggio0) <> "" Then
                            Dim previousDate As Date
                            Dim nextDate As Date
                            previousDate = CDate(Appoggio0)
                            nextDate = CDate(txtDataDoc.Text)
                            ' DateDiff(Day, next, previous) is positive when the last stored
                            ' document is dated after the new one. A last document five days later
                            ' gives 5 and asks for confirmation, and Cancel closes the archive and
                            ' ends with 99.
                            If DateDiff(DateInterval.Day, nextDate, previousDate) > 0 Then
                                If MsgBox(StringTable.GetString2(60858), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    IError = 99
                                    ApolloAPI.sx_Close()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' Unless IsEanMode is set, the number is the last record's number plus one, so
                    ' 41 becomes 42 before formatting. When IsEanMode is set, the typed number is
                    ' kept.
                    If Not IsEanMode Then
                        Dim temp0 As Integer
                        temp0 = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(29616))))
                        CampoNumero = (temp0 + 1).ToString(StringTable.GetString2(894))
                    Else
                        CampoNumero = Val(InvoiceNumberBox.Text).ToString(StringTable.GetString2(894))
                    End If
                End If
                ' When IsGridFilled is false, the computed number is shown in InvoiceNumberBox.
                ' When it is true, the box wins, so the seek below tests the number that will
                ' actually be written.
                If Not IsGridFilled Then InvoiceNumberBox.Text = CampoNumero Else CampoNumero = InvoiceNumberBox.Text
                'Apre e scrive all'interno del file
                If j > 0 Then
                    '---- Verifica se la Chiave esiste o no
                    If ApolloAPI.sx_Seek(CampoNumero) <> 0 Then
                        MsgBox(StringTable.GetString2(94516) & CampoNumero, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ApolloAPI.sx_CloseAll()
                        IError = CInt(StringTable.GetString2(61058))
                        Exit Sub
                    End If
                    ' Each iteration appends one header record with the full header and totals
                    ' plus up to 15 lines. A document with j = 32 becomes three records, blocks 1,
                    ' 2 and 3, holding slots 1–15, 16–30 and 31–32, all under the same
                    ' CampoNumero.
                    Do
                        '----------------------------------------------------------------
                        'inserisce la linea di testata
                        ApolloAPI.sx_AppendBlank()

                        '----------------------------------------------------------------
                        'Compila i singoli campi dell'intestazione
                        ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(CampoNumero))
                        ' The block number goes through AmountFormatter.FormatPaddedValue with
                        ' width 2 and tells the records of one document apart.
                        ApolloAPI.sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(NumBlocco), 2)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29648), 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(CliOrd))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29926), 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91086), 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91106), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91130), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91154), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                        ' A blank CeeBox2 is replaced by a default from the string table before it
                        ' is stored.
                        Appoggio = Trim(UCase(CeeBox2.Text))
                        If Appoggio = "" Then
                            Appoggio = StringTable.GetString2(360)
                        End If
                        ApolloAPI.sx_Replace(StringTable.GetString2(94630), 1024, ByteConverter.ToDefaultBytes(Appoggio))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(txtDestina0.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(txtDestina1.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91218), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91240), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91262), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(94650), 1024, ByteConverter.ToDefaultBytes(txtDataSped.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(cmbVettore.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(90406), 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(90428), 1024, ByteConverter.ToDefaultBytes(txtCodPagamento.Text))

                        ' The document date is written to these four fields and to two more
                        ' further down.
                        ApolloAPI.sx_Replace(StringTable.GetString2(94670), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(94686), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(94702), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(94718), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                        ' These four numeric fields start at zero in every header record.
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94734), 0)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94756), 0)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94778), 0)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94800), 0)
                        Dim Quta As String
                        ' The quantity total is stored as the text of its Val, so a non-numeric
                        ' box gives "0".
                        Quta = Val(AmountFormatter.NormalizeDecimalText(TotalQuantityBox2.Text)).ToString
                        ApolloAPI.sx_Replace(StringTable.GetString2(94822), 1024, ByteConverter.ToDefaultBytes(Quta))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(56436), Val(txtChange_Val.Text))
                        ' k is the next free installment slot, and checked installments are packed
                        ' into slots 1, 2 and so on in box order. With only chkScade1 and
                        ' chkScade3 checked they land in slots 1 and 2, and slots 3 and 4 keep the
                        ' blank record's values.
                        k = 1
                        Dim genScad As String
                        Dim genScadVal As String
                        For l = 0 To 3
                            ' Both field names end in the slot number k, not in the loop index l.
                            genScad = StringTable.GetString2(91760) & k.ToString
                            genScadVal = StringTable.GetString2(94842) & k.ToString
                            If l = 0 Then
                                If chkScade0.Checked Then
                                    ApolloAPI.sx_Replace(genScadVal, 1024, ByteConverter.ToDefaultBytes(txtScade0.Text))
                                    ApolloAPI.sx_PutDouble(genScad, Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                                    k = k + 1
                                End If
                            End If
                            If l = 1 Then
                                If chkScade1.Checked Then
                                    ApolloAPI.sx_Replace(genScadVal, 1024, ByteConverter.ToDefaultBytes(txtScade1.Text))
                                    ApolloAPI.sx_PutDouble(genScad, Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                                    k = k + 1
                                End If
                            End If
                            If l = 2 Then
                                If chkScade2.Checked Then
                                    ApolloAPI.sx_Replace(genScadVal, 1024, ByteConverter.ToDefaultBytes(txtScade2.Text))
                                    ApolloAPI.sx_PutDouble(genScad, Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                                    k = k + 1
                                End If

                            End If
                            If l = 3 Then
                                If chkScade3.Checked Then
                                    ApolloAPI.sx_Replace(genScadVal, 1024, ByteConverter.ToDefaultBytes(txtScade3.Text))
                                    ApolloAPI.sx_PutDouble(genScad, Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                                    k = k + 1
                                End If
                            End If

                        Next
                        ' The type field gets one of two string-table values, depending on
                        ' optFattura; the print preview below is given the same pair.
                        If optFattura.Checked Then
                            ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(50566)))
                        Else
                            ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94856)))
                        End If
                        ' This date field is the one read back from the last record for the
                        ' date-order warning above.
                        ApolloAPI.sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29694), 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91306), 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(100064), 1024, ByteConverter.ToDefaultBytes(txtConsegnaRichiesta.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(100086), 1024, ByteConverter.ToDefaultBytes(txtConsegnaPrevista.Text))

                        ApolloAPI.sx_Replace(StringTable.GetString2(100106), 1024, ByteConverter.ToDefaultBytes(txtRiferimento.Text))

                        'CREA I RECORD DI CORPO
                        Dim I1 As Integer
                        ' One header record holds the 15 lines from slot Inizio on, and only slots
                        ' up to j are written. CountLine1 restarts at 1 in every record, so the line
                        ' field names are numbered per record, not per document.
                        For I1 = Inizio To Inizio + 14
                            If I1 <= j Then

                                Dim CountLine1 As Integer
                                CountLine1 = 1 + (I1 - Inizio)

                                Dim d1 As String
                                ' Each field is padded with spaces and cut with Mid to a fixed
                                ' width: 13, 70, 16, 10, 5, 5, 1, 16, 16, 7, 1 and 7, 167
                                ' characters in all. A 90-character description is therefore cut
                                ' to 70 and the columns never shift.
                                d1 = Mid((_invoiceRows(I1).Field1 & Space(13)), 1, 13) & Mid((_invoiceRows(I1).Field2 & Space(70)), 1, 70) & Mid((_invoiceRows(I1).Field3 & Space(16)), 1, 16) & Mid((_invoiceRows(I1).Field4 & Space(10)), 1, 10) & Mid((_invoiceRows(I1).Field5 & Space(5)), 1, 5) & Mid((_invoiceRows(I1).Field6 & Space(5)), 1, 5) & Mid((_invoiceRows(I1).Field7 & Space(1)), 1, 1) & Mid((_invoiceRows(I1).Field8 & Space(16)), 1, 16) & Mid((_invoiceRows(I1).Field10 & Space(16)), 1, 16) & Mid((_invoiceRows(I1).Field9 & Space(7)), 1, 7) & Mid((_invoiceRows(I1).Field11 & Space(1)), 1, 1) & Mid((_invoiceRows(I1).Field12 & Space(7)), 1, 7)

                                'CREA I RECORD DI CORPO ARTICOLI
                                ApolloAPI.sx_Replace(StringTable.GetString2(29806) & CountLine1.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(d1 & Space(164)))
                                ' The line text above is written with 164 trailing spaces, 331
                                ' characters in all. The amount field name uses plain
                                ' CountLine1.ToString, while the text and package names use a
                                ' format string.
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(29994) & CountLine1.ToString, CDbl(AmountList(I1)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(29026) & CountLine1.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(PackageCounts(I1))))

                            End If

                        Next

                        Dim idm As Integer
                        ' The bank index is the numeric value of the first two characters of
                        ' cmbContoBancarioPG: "3 - ..." gives 3 and "12..." gives 12. Text with no
                        ' leading digits gives 0, which is replaced by 1, and the same index
                        ' positions the bank table later.
                        idm = CInt(Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2)))
                        If idm = 0 Then idm = 1
                        ApolloAPI.sx_Replace(StringTable.GetString2(91334), 1024, ByteConverter.ToDefaultBytes(idm.ToString.Trim))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94910), Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94932), RoundingFactor)

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(30010), Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(28908), Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(30032), Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(30056), Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(91512), Val(AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(91532), Val(AmountFormatter.NormalizeDecimalText(txtContributi.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(91556), Val(AmountFormatter.NormalizeDecimalText(txtRivalsa.Text)))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(91574), Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91588), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqRitAcc.Text)))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91606), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqRivalsa.Text)))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91624), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqContrib.Text)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91072), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29970), 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29946), 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(91488), CDbl(WithholdingTotal))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(91664), CDbl(TaxableTotal))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(91688), CDbl(IvaTotal))

                        ' j is the line count of the whole document, so every block record carries
                        ' that total rather than the count in its own block.
                        ApolloAPI.sx_PutInteger(StringTable.GetString2(29818), CShort(j))
                        ApolloAPI.sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94956), CDbl(NetTotal))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(94980), CDbl(DiscountTotal))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(95004), CDbl(ContributionsTotal))

                        ApolloAPI.sx_Replace(StringTable.GetString2(91646), 1024, ByteConverter.ToDefaultBytes(txtAliqIVA.Text))

                        Dim y As String
                        y = StringTable.GetString2(36966)
                        Dim z As String
                        z = StringTable.GetString2(36966)
                        ' y and z start from the same template string. When a checkbox is checked,
                        ' the Mid statement overwrites one position with the flag string:
                        ' positions 1 to 3 of y and 1 to 2 of z. Since the length is 1, only the
                        ' flag's first character is copied.
                        If chkRivRit.Checked Then Mid(y, 1, 1) = StringTable.GetString2(16796)
                        If chkRivIVA.Checked Then Mid(y, 2, 1) = StringTable.GetString2(16796)
                        If chkRivContrib.Checked Then Mid(y, 3, 1) = StringTable.GetString2(16796)
                        If chkContriRit.Checked Then Mid(z, 1, 1) = StringTable.GetString2(16796)
                        If chkContrIVA.Checked Then Mid(z, 2, 1) = StringTable.GetString2(16796)
                        Dim riga_det0 As String
                        riga_det0 = StringTable.GetString2(1580)
                        If chkTrattContrib.Checked Then riga_det0 = StringTable.GetString2(16796)

                        ApolloAPI.sx_Replace(StringTable.GetString2(91712), 1024, ByteConverter.ToDefaultBytes(z))
                        ApolloAPI.sx_Replace(StringTable.GetString2(91736), 1024, ByteConverter.ToDefaultBytes(y))
                        ApolloAPI.sx_Replace(StringTable.GetString2(77498), 1024, ByteConverter.ToDefaultBytes(riga_det0))

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(77926), Val(AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(77950), Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(77902), Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRitenuta.Text)))

                        ' Each block is stored before Inizio advances by 15, and the loop ends
                        ' once Inizio passes j.
                        ApolloAPI.sx_Commit()
                        Inizio = Inizio + 15
                        NumBlocco = NumBlocco + 1
                        '-- Controlla il nuovo valore di Inizio
                    Loop Until Inizio > j
                End If
                ' All work areas, including the document archive, are closed before the bank table
                ' is opened.
                ApolloAPI.sx_CloseAll()

                Dim idx As Integer
                idx = CInt(Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2)))
                If idx = 0 Then idx = 1
                BatchRunner.RunUnorderedBatch("", True)
                ' sx_Go moves to the record whose number is idx, so the combo's leading number is
                ' taken as a record number in the bank table.
                ApolloAPI.sx_Go(idx)
                Dim Conto As String = ApolloAPI.sx_GetString(StringTable.GetString2(9270)).Trim
                Dim Banca As String = ApolloAPI.sx_GetString(StringTable.GetString2(9280)).Trim
                Dim Indirizzo As String = ApolloAPI.sx_GetString(StringTable.GetString2(93864)).Trim

                ' CAB passes through DataHelper.DecodeField, while the other bank fields are only
                ' trimmed.
                Dim CAB As String = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(9258)).Trim)
                Dim ABI As String = ApolloAPI.sx_GetString(StringTable.GetString2(85588)).Trim
                ApolloAPI.sx_Close()

                ' Payments are applied only when IsTaxExempt. The document is saved whenever
                ' ArticleFilter is non-blank, with an empty CliOrd if its file was missing, and
                ' MarkInvoiceRows runs on every pass.
                If IsTaxExempt Then
                    ApplyPaymentsToBalances()
                End If
                If Trim(ArticleFilter) <> "" Then AppHelpers.SaveDocument(ArticleFilter, CliOrd)
                MarkInvoiceRows()
                ' When ExchangeRateText differs from SplitMode, it is stored, padded with 50
                ' spaces, in the record of the trimmed customer code. A customer that is not found
                ' leaves the table unchanged.
                If ExchangeRateText <> SplitMode Then
                    '------------------------------------------------------
                    Dim ABT As String
                    ABT = Trim(txtCliente.Text)
                    BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                    If ApolloAPI.sx_Seek(ABT) <> 0 Then
                        M1 = ExchangeRateText & Space(50)
                        ApolloAPI.sx_Replace(StringTable.GetString2(94010), 1024, ByteConverter.ToDefaultBytes(M1))
                        ApolloAPI.sx_Commit()
                    End If
                    ApolloAPI.sx_Close()
                End If

                ' The print preview is offered only for new documents, and only when KeepOriginalNumber
                ' is set. It opens the number shown in the box.
                If Not IsEditingRow And KeepOriginalNumber Then
                    If MsgBox(StringTable.GetString2(95024) & CodiceDoc, MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        Dim frisobc As New PrintPreviewForm
                        frisobc.Category = SearchMode
                        ' The preview gets the number from InvoiceNumberBox, formatted like
                        ' CampoNumero.
                        frisobc.BaseAddress = Val(InvoiceNumberBox.Text).ToString(StringTable.GetString2(894))
                        frisobc.DocumentType = If(optFattura.Checked, StringTable.GetString2(50566), StringTable.GetString2(94856))
                        frisobc.ShowDialog()
                    End If
                End If
            Next
            ' IError becomes 1 only after every pass has finished. AppState.LastRunStamp then
            ' takes the document date from txtDataDoc.
            IError = 1
            '------- Caso di generazione positivo
            '
            AppState.LastRunStamp = txtDataDoc.Text
            If Not IsEditingRow Then txtDataDoc.Focus()
        End If
    End Sub

End Class
End Namespace
