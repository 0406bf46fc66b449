' Recomputes every invoice total from the rows of the flexFatture grid whenever a cell or a header
' field changes. It first normalises the cell just edited, then refreshes a per-row cache of
' article data from the article table. It walks the rows once to price each row and to build the
' taxable, non-taxable, withholding, contribution and rivalsa bases. A second pass groups the row
' amounts by VAT code and recomputes VAT per group, and that result replaces the per-row VAT sum.
' Rivalsa, contribution and withholding are then derived in that fixed order, since each can feed
' the next one's base, before totals, instalments and weights go back to the form.
Imports Apollo
Imports AmountTools
Imports App.VatDetails
Imports Calculation
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing4
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Passing a = True forces the recalculation even when validation is suppressed or no
        ''' control has focus, and the current grid cell is then treated as just edited. Otherwise
        ''' the work runs only when _suppressValidation is False and some control is active.
        ''' </summary>
        Private Sub RecalculateTotals(Optional ByVal a As Boolean = False)

            Dim rig_str As String = ""

            ' The alert text is built by appending one string-table entry per checked option, in
            ' this order, so both entries appear when both options are checked.
            If chkIVAEsigDiff.Checked Then
                rig_str = rig_str & StringTable.GetString2(93356)
            End If

            If chkSplitPayment.Checked Then
                rig_str = rig_str & StringTable.GetString2(93390)
            End If

            ' A non-empty result is wrapped in a prefix entry and a suffix entry, then shown. With
            ' neither option checked the label is hidden rather than cleared.
            If rig_str <> "" Then
                rig_str = StringTable.GetString2(93424) & rig_str & StringTable.GetString2(93458)
                LabelAlertIvaDiffSplit.Text = rig_str
                LabelAlertIvaDiffSplit.Visible = True
            Else
                LabelAlertIvaDiffSplit.Visible = False
            End If

            ' Column 9 and column 10 hold the per-row flags read at the end of the row loop. Each
            ' column is hidden while its rate field parses to zero, and Val makes empty or
            ' non-numeric text count as zero.
            If Val(txtAliqRitAcc.Text) = 0 Then
                flexFatture.ColHidden(9) = True
            Else
                flexFatture.ColHidden(9) = False
            End If

            If Val(txtAliqContrib.Text) = 0 Then
                flexFatture.ColHidden(10) = True
            Else
                flexFatture.ColHidden(10) = False
            End If

            Dim Netto, TotFattura, BaseCalcolo, Ritenuta, Rivalsa, Contributo, ImpIva, riporto2, Imp As Decimal
            Dim NumIva, flagContr, flagRit As Integer
            Dim Dato As String
            Dim ImpostaApp, appImposta, decImporto As Decimal
            Dim Bando1 As Boolean
            Dim un As Integer
            Dim IvaOrig, AppoPrezzo1 As Decimal
            Dim aliqTabella, descriziobe, codiceinTB As String
            Dim appoPesoLordo, appoPesoNetto, uIva As Decimal
            Dim AppoScalaIva, CodiceIva, descrRiga As String
            Dim QtaImp, Prezzo As Decimal
            Dim rig, codArticolo As String
            Dim rigaIn As Integer
            Dim AppocodArt As String
            Dim NumRig, NumRig2 As Integer
            Dim pesolordo, pesonetto, uao, ImpContrib, ImpRitAcc As Decimal
            Dim PrezzoForm, ImportoForm As String
            Dim ivatot, NonImponibile, Imponibile, TotSconto, TotLordo As Decimal
            Dim AppoSconto, codice_str, codice As String
            Dim riga, colonna As Integer

            ' IvaCodAliq keeps, per grid row, the rate looked up for table-based codes so the
            ' grouping pass can reuse it. It is indexed by row number, so it covers rows 0 to
            ' 1480.
            Dim IvaCodAliq(1480) As Decimal
            Dim PrezzoIvato As String
            Dim ImpAliq As Decimal
            Dim RigheDaLeggere(1480, 2) As String
            Dim exitbando As Integer
            ' V, W, X1 and Y are parallel buckets holding the code, the looked-up rate, the summed
            ' amount and the computed VAT. They are used from index 1, so at most 100 distinct
            ' codes are grouped.
            Dim V(100) As String
            Dim W(100) As Decimal
            Dim X1(100) As Decimal
            Dim Y(100) As Decimal
            Dim AliquotaIva, ImponRicalc, IvaRicalc, ImponAliquota, IvaAliquota, totqta, decRigaIva As Decimal
            Dim decimale_str As String
            Dim AppoProcesso As String

            If (_suppressValidation = False AndAlso Me.ActiveControl IsNot Nothing) Or a = True Then

                With flexFatture
                    Dim PercIva As Decimal
                    Dim qtaTesto As String

                    ' OrElse matters here: when a is True, ActiveControl may be Nothing and must
                    ' not be dereferenced. Otherwise the edit handling runs only when the active
                    ' control's name matches the stored entry.
                    If a = True OrElse Me.ActiveControl.Name = StringTable.GetString2(30504) Then

                        colonna = .CurrentCell.ColumnIndex
                        riga = .CurrentCell.RowIndex

                        ' Rows whose code column equals one particular entry skip the code, price
                        ' and amount normalisation below, but column 2 is still normalised for
                        ' them.
                        If Trim(flexFatture.TextMatrix(riga, 0)) <> Trim(StringTable.GetString2(30530)) Then
                            ' Editing column 6 resolves the typed code through VatRateForm. The
                            ' description is preset to a sentinel entry before PopulateForm; if it
                            ' is still the sentinel afterwards, the code was not resolved and the
                            ' dialog lets the user pick one. The code and description then go into
                            ' columns 6 and 7, and LoadGridRows reloads before totals are
                            ' computed.
                            If colonna = 6 Then
                                codice = flexFatture.TextMatrix(riga, colonna)
                                codice = Replace(codice, StringTable.GetString2(1308), StringTable.GetString2(480))
                                Dim x As New VatRateForm
                                x.SelectedCode = Trim(codice)
                                x.SelectedDescription = StringTable.GetString2(30560)
                                x.PopulateForm()
                                If x.SelectedDescription = StringTable.GetString2(30560) Then
                                    x.ShowDialog()
                                End If
                                codice_str = Trim(x.SelectedCode)
                                Dim descrizione_str As String
                                descrizione_str = x.SelectedDescription
                                flexFatture.TextMatrix(riga, colonna) = codice_str
                                .TextMatrix(riga, colonna + 1) = descrizione_str
                                x.Close()
                                x.Dispose()
                                LoadGridRows()
                            End If

                            ' Column 4 is rounded to AppState.PaymentTermsDays decimals and column
                            ' 5 to 2 decimals. Passing the text through Val drops its formatting
                            ' before FormatDecimalField rebuilds it in a 15-wide field, which is
                            ' written back through AppoProcesso.
                            If colonna = 4 Then
                                decimale_str = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(riga, 4), AppState.PaymentTermsDays)
                                'Non ritorno il decimale perchè potrei generare delle differenze tra prezzo e prezzo in griglia
                                decimale_str = Val(decimale_str)
                                DecimalFieldFormatter.FormatDecimalField(decimale_str, AppoProcesso, 15, AppState.PaymentTermsDays)
                                flexFatture.TextMatrix(riga, 4) = AppoProcesso
                            End If

                            If colonna = 5 Then
                                decimale_str = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(riga, 5), 2)
                                'Non ritorno il decimale perchè potrei generare delle differenze tra prezzo e prezzo in griglia
                                decimale_str = Val(decimale_str)
                                DecimalFieldFormatter.FormatDecimalField(decimale_str, AppoProcesso, 15, 2)
                                flexFatture.TextMatrix(riga, 5) = AppoProcesso
                            End If
                        End If

                        ' Column 2 is rounded to the decimals set for the current ModeIndex in
                        ' AppState.ColumnWeights. Unlike columns 4 and 5, it is stored without
                        ' being reformatted.
                        If colonna = 2 Then
                            decimale_str = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(riga, colonna), AppState.ColumnWeights(ModeIndex))
                            flexFatture.TextMatrix(riga, colonna) = decimale_str
                        End If

                    End If

                    ' All accumulators restart at zero, so each call derives its totals from the
                    ' grid alone and never from a previous call.
                    totqta = 0
                    decRigaIva = 0
                    TotLordo = 0
                    TotSconto = 0
                    Imponibile = 0
                    NonImponibile = 0
                    ivatot = 0
                    ImportoForm = StringTable.GetString2(480)
                    PrezzoForm = StringTable.GetString2(480)
                    ImpRitAcc = 0
                    ImpContrib = 0
                    uao = 0
                    ImpAliq = 0
                    pesonetto = 0
                    pesolordo = 0
                    NumRig2 = 0

                    ' DatiArticoliRiga acts as a per-row cache of the article code and two numeric
                    ' fields. A row is queued for lookup only when its non-empty code no longer
                    ' matches the cached code, so unchanged rows need no table access. Str stores
                    ' the row index with a leading space for positive numbers, and Val reads it
                    ' back.
                    For NumRig = 0 To .RowCount - 1
                        AppocodArt = .TextMatrix(NumRig, 0)
                        If Trim(AppocodArt) <> "" And Trim(AppocodArt) <> Trim(StringTable.GetString2(30530)) Then
                            If DatiArticoliRiga(NumRig, 1) <> AppocodArt Then
                                RigheDaLeggere(NumRig2, 1) = AppocodArt
                                RigheDaLeggere(NumRig2, 2) = Str(NumRig)
                                NumRig2 = NumRig2 + 1
                            End If
                        End If
                    Next

                    ' The article table is opened once for the whole batch and closed after it. A
                    ' failed seek leaves the cache entry stale, so that row is queued again on the
                    ' next call and adds no weight.
                    If NumRig2 > 0 Then
                        BatchRunner.OpenReportExtraColumnAFTable("", True)
                        For NumRig = 0 To NumRig2 - 1
                            If ApolloAPI.sx_Seek(RigheDaLeggere(NumRig, 1)) Then
                                rigaIn = CInt(Val(RigheDaLeggere(NumRig, 2)))
                                codArticolo = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                                pesonetto = ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))
                                pesolordo = ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))
                                DatiArticoliRiga(rigaIn, 1) = codArticolo
                                ' The two numbers are stored as normalised text. They are read
                                ' back with Val and multiplied by the row quantity.
                                DatiArticoliRiga(rigaIn, 2) = AmountFormatter.NormalizeDecimalText(pesonetto)
                                DatiArticoliRiga(rigaIn, 3) = AmountFormatter.NormalizeDecimalText(pesolordo)
                            End If
                        Next
                        ApolloAPI.sx_Close()
                    End If

                    ' These variables served as lookup buffers above and are reset here so they
                    ' can act as weight totals.
                    pesonetto = 0
                    pesolordo = 0

                    ' Main pass: each non-empty row yields its amount IvaOrig, which feeds the
                    ' taxable or non-taxable total, the rivalsa, withholding and contribution
                    ' bases, and its own VAT cell. IvaCodAliq is zeroed for every row, empty rows
                    ' included, so stale rates never reach the grouping pass.
                    For NumRig = 0 To .RowCount - 1
                        IvaCodAliq(NumRig) = 0
                        rig = .TextMatrix(NumRig, 0)
                        If Len(Trim(rig)) > 0 Then
                            ' The price is rounded to the same decimals used when column 4 is
                            ' formatted, so the figure used in the calculation is the one
                            ' displayed.
                            Prezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(NumRig, 4), AppState.PaymentTermsDays))
                            qtaTesto = .TextMatrix(NumRig, 2)
                            QtaImp = Val(AmountFormatter.NormalizeDecimalText(qtaTesto))
                            descrRiga = .TextMatrix(NumRig, 3)
                            ' For ordinary codes, the code in column 6 is itself the rate: a code
                            ' of 22 gives PercIva 22. Codes with a special first character are
                            ' replaced by a table lookup below.
                            PercIva = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(NumRig, 6)))
                            CodiceIva = Trim(.TextMatrix(NumRig, 6))

                            ' Column 11 holds a percentage taken off the price. When its first
                            ' character matches a given entry, the percentage is read from column
                            ' 12 instead.
                            AppoScalaIva = UCase(Trim(.TextMatrix(NumRig, 11)))
                            If Mid(AppoScalaIva, 1, 1) = StringTable.GetString2(106) Then
                                uIva = Val(.TextMatrix(NumRig, 12))
                            Else
                                uIva = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(NumRig, 11)))
                            End If

                            ' Column 13 is cleared when the quantity is zero. For rows carrying
                            ' one particular code, a negative value there is replaced by a fixed
                            ' entry.
                            If QtaImp = 0 Then
                                .TextMatrix(NumRig, 13) = ""
                            Else
                                If Trim(.TextMatrix(NumRig, 0)) = Trim(StringTable.GetString2(31160)) Then
                                    If Val(.TextMatrix(NumRig, 13)) < 0 Then
                                        .TextMatrix(NumRig, 13) = StringTable.GetString2(16796)
                                    End If
                                End If
                            End If

                            ' decRigaIva is a per-row multiplier taken from column 13; one
                            ' specific entry forces it to 1 and also keeps the row out of the
                            ' quantity total. When AppState.BatchNote matches a given entry, the
                            ' total counts quantity times multiplier, so 3 units with a multiplier
                            ' of 12 add 36; otherwise they add just 3.
                            decRigaIva = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(NumRig, 13)))

                            If .TextMatrix(NumRig, 13) = StringTable.GetString2(30566) Then
                                decRigaIva = 1
                            End If
                            If Trim(.TextMatrix(NumRig, 13)) <> StringTable.GetString2(30566) Then
                                If AppState.BatchNote = StringTable.GetString2(30576) Then
                                    totqta = totqta + (QtaImp * decRigaIva)
                                Else
                                    totqta = totqta + QtaImp
                                End If
                            End If

                            ' Weights use the cached per-unit values only if the cache still
                            ' belongs to this row's code. They are multiplied by the quantity
                            ' before the column 13 multiplier is applied further down.
                            appoPesoNetto = 0
                            appoPesoLordo = 0
                            If DatiArticoliRiga(NumRig, 1) = rig Then
                                appoPesoNetto = Val(DatiArticoliRiga(NumRig, 2)) * QtaImp
                                appoPesoLordo = Val(DatiArticoliRiga(NumRig, 3)) * QtaImp
                            End If
                            pesonetto += appoPesoNetto
                            pesolordo += appoPesoLordo

                            ' Codes starting with a specific character are looked up in a table
                            ' that is opened for this row and closed right after. The rate is
                            ' parsed from the second field read. An unknown code shows a warning
                            ' and leaves that field empty, so PercIva becomes 0.
                            If Mid(CodiceIva, 1, 1) = StringTable.GetString2(46) Then

                                BatchRunner.OpenReportDateColumnTable("", True)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                                codiceinTB = ""
                                descriziobe = ""
                                aliqTabella = ""

                                If ApolloAPI.sx_Seek(CodiceIva) Then
                                    codiceinTB = ApolloAPI.sx_GetString(StringTable.GetString2(30584)).Trim
                                    descriziobe = ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim
                                    aliqTabella = ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim
                                Else
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30654) & CodiceIva & StringTable.GetString2(30744), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    codiceinTB = StringTable.GetString2(30804)
                                End If
                                ApolloAPI.sx_Close()

                                ' Table-based codes are refused when the AppState flag for the
                                ' current ModeIndex (1 to 4) is off. The user is told, the rate
                                ' becomes 0 and columns 6 and 7 are reset, so the row counts as
                                ' non-taxable.
                                exitbando = 0
                                If AppState.IsMultiSelect = False And ModeIndex = 1 Then
                                    exitbando = 1
                                End If
                                If AppState.IsSearchEnabled = False And ModeIndex = 2 Then
                                    exitbando = 1
                                End If
                                If AppState.AllowDelete = False And ModeIndex = 3 Then
                                    exitbando = 1
                                End If
                                If AppState.AllowCreate = False And ModeIndex = 4 Then
                                    exitbando = 1
                                End If
                                If exitbando = 1 Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30818), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                    PercIva = 0
                                    AppoSconto = ""
                                    flexFatture.TextMatrix(NumRig, 6) = StringTable.GetString2(480)
                                    flexFatture.TextMatrix(NumRig, 7) = StringTable.GetString2(480)
                                Else
                                    PercIva = Val(descriziobe)
                                End If
                                ' The rate is stored per row so the grouping pass can apply it to
                                ' the summed amount of this code.
                                IvaCodAliq(NumRig) = PercIva
                            End If

                            ' From here on, the quantity includes the column 13 multiplier when
                            ' BatchNote matches, so the amount is priced per multiplied unit.
                            If AppState.BatchNote = StringTable.GetString2(30576) Then
                                QtaImp = QtaImp * decRigaIva
                            End If

                            ' Worked example: price 100, a column 11 percentage of 10 and quantity
                            ' 3 give ImpAliq 10, a net unit price of 90 and IvaOrig 270. They also
                            ' add 30 to TotSconto and 300 to TotLordo. The per-unit reduction
                            ' keeps 6 decimals, while the row figures are rounded to 2.
                            If uIva <> 0 Then
                                ImpAliq = Math.Round(Prezzo * uIva / 100, 6)
                                AppoPrezzo1 = Prezzo - ImpAliq
                                IvaOrig = Math.Round(AppoPrezzo1 * QtaImp, 2)
                                TotSconto = TotSconto + Math.Round(ImpAliq * QtaImp, 2)
                                TotLordo = TotLordo + Math.Round(Prezzo * QtaImp, 2)
                            Else
                                IvaOrig = Math.Round(Prezzo * QtaImp, 2)
                            End If

                            'trovo le aliquote
                            For un = 1 To 100
                                ' Scans _vatTable for this code, matching equal text or, for codes
                                ' that parse to a nonzero number, an equal numeric value, so 22
                                ' and 22.00 match. Only the first match counts. If that entry's
                                ' second column equals a given entry, the row amount joins uao,
                                ' the base later used for rivalsa.
                                Bando1 = False

                                If Val(CodiceIva) <> 0 Then
                                    If Val(CodiceIva) = Val(_vatTable(1, un)) Then
                                        Bando1 = True
                                    End If
                                End If
                                If _vatTable(1, un) = CodiceIva Or Bando1 = True Then
                                    If _vatTable(2, un) = StringTable.GetString2(106) Then
                                        uao = uao + IvaOrig
                                    End If
                                    Exit For
                                End If
                            Next

                            ' Row VAT truncates rate times amount to one decimal before dividing
                            ' by 100. For example, rate 22 on 10.37 gives 228.14, truncated to
                            ' 228.1, then 2.281 before RoundAmount. These per-row values only fill
                            ' column 7, because ivatot is replaced by the grouped result further
                            ' down.
                            If PercIva > 0 Then
                                .CellAlign(NumRig, 7, NumRig, 7) = DataGridViewContentAlignment.MiddleRight
                                Imponibile = Imponibile + IvaOrig
                                decImporto = Fix(PercIva * IvaOrig * 10)
                                decImporto = decImporto / 10
                                appImposta = Math.Round(decImporto / 100, 3)
                                ImpostaApp = AppHelpers.RoundAmount(appImposta)
                                ivatot = ivatot + ImpostaApp

                                DecimalFieldFormatter.FormatDecimalField(PercIva, Dato, 6, 2)
                                DecimalFieldFormatter.FormatDecimalField(ImpostaApp, PrezzoIvato, 15, 2)

                                ' Table-based codes keep the text the lookup left in column 6,
                                ' while other codes are written back trimmed.
                                If Mid(CodiceIva, 1, 1) <> StringTable.GetString2(46) Then
                                    .TextMatrix(NumRig, 6) = CodiceIva
                                End If
                                .TextMatrix(NumRig, 7) = PrezzoIvato
                            Else
                                ' Zero-rate rows keep text such as a description in column 7,
                                ' hence the left alignment, and their amount is non-taxable.
                                .CellAlign(NumRig, 7, NumRig, 7) = DataGridViewContentAlignment.MiddleLeft
                                NonImponibile = NonImponibile + IvaOrig
                            End If

                            ' A nonzero value in column 9 adds the row amount to the withholding
                            ' base, and one in column 10 adds it to the contribution base.
                            flagRit = CInt(Val(flexFatture.TextMatrix(NumRig, 9)))
                            If flagRit <> 0 Then
                                ImpRitAcc = ImpRitAcc + IvaOrig
                            End If

                            flagContr = CInt(Val(flexFatture.TextMatrix(NumRig, 10)))
                            If flagContr <> 0 Then
                                ImpContrib = ImpContrib + IvaOrig
                            End If

                            ' Rows whose code starts with a given entry have their price and
                            ' amount replaced by a fixed entry. Other rows are reformatted, and
                            ' that formatted column 5 text is what the grouping pass reads back.
                            If rig.StartsWith(StringTable.GetString2(30530)) Then
                                .TextMatrix(NumRig, 4) = StringTable.GetString2(480)
                                .TextMatrix(NumRig, 5) = StringTable.GetString2(480)
                            Else
                                DecimalFieldFormatter.FormatDecimalField(Prezzo, PrezzoForm, 15, AppState.PaymentTermsDays)
                                .TextMatrix(NumRig, 4) = PrezzoForm

                                DecimalFieldFormatter.FormatDecimalField(IvaOrig, ImportoForm, 15, 2)
                                .TextMatrix(NumRig, 5) = ImportoForm
                            End If
                        End If
                    Next

                    For NumIva = 1 To 100
                        V(NumIva) = ""
                        W(NumIva) = 0
                        X1(NumIva) = 0
                        Y(NumIva) = 0
                    Next

                    ' Grouping pass: each row's amount goes into the first bucket whose code
                    ' equals its column 6 text, or else into the first empty bucket. Buckets
                    ' therefore fill in first-seen order with no gaps. Rows with an empty code are
                    ' not grouped, and a 101st distinct code finds no bucket.
                    For NumRig = 0 To .RowCount - 1
                        If Len(Trim(.TextMatrix(NumRig, 0))) > 0 Then
                            Dato = .TextMatrix(NumRig, 6)
                            Imp = Val(AmountFormatter.RoundToDecimals(.TextMatrix(NumRig, 5), 2))
                            For NumIva = 1 To 100
                                If Dato <> "" And (Dato = V(NumIva) Or V(NumIva) = "") Then
                                    V(NumIva) = Dato
                                    ' Only table-based codes need W; for ordinary codes the rate
                                    ' is parsed from V again.
                                    If Mid(Dato, 1, 1) = StringTable.GetString2(46) Then
                                        W(NumIva) = IvaCodAliq(NumRig)
                                    End If

                                    X1(NumIva) = X1(NumIva) + Imp
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                    ' Each bucket with a positive numeric code or a table-based code gets VAT on
                    ' its rounded sum. Ordinary codes use the same one-decimal truncation as the
                    ' rows, while table codes use a plain two-decimal rounding of the looked-up
                    ' rate. For example, two rows of 10.37 at code 22 sum to 20.74, giving 456.28,
                    ' truncated to 456.2, then 4.562. The grouped VAT is the one kept.
                    riporto2 = 0
                    For NumIva = 1 To 100
                        If V(NumIva) = "" Then
                            Exit For
                        End If
                        If Val(V(NumIva)) > 0 Or Mid(V(NumIva), 1, 1) = StringTable.GetString2(46) Then
                            ImpIva = Math.Round(X1(NumIva), 2)
                            If Mid(V(NumIva), 1, 1) = StringTable.GetString2(46) Then
                                Y(NumIva) = Math.Round(ImpIva * (W(NumIva) / 100), 2)
                            Else
                                decImporto = Fix(Val(V(NumIva)) * ImpIva * 10)
                                decImporto = decImporto / 10
                                appImposta = Math.Round(decImporto / 100, 3)
                                Y(NumIva) = AppHelpers.RoundAmount(appImposta)
                            End If
                            riporto2 = riporto2 + Y(NumIva)
                        End If
                    Next

                    ivatot = riporto2
                End With

                ' Header-level fields are reset on every call. _vatAmount, _totalAmount and
                ' _taxableAmount end up holding the rivalsa, contribution and withholding bases
                ' after their reference percentages are applied.
                Contributo = 0
                Rivalsa = 0
                Ritenuta = 0
                BaseCalcolo = 0
                _vatAmount = 0
                _totalAmount = 0
                _taxableAmount = 0
                _withholdingAmount = 0

                ' Rivalsa scales uao by the reference percentage, rounded to 4 places, and then
                ' applies the rate. For example, uao 1000, reference 100 and rate 4 give a base of
                ' 1000 and a rivalsa of 40.
                If Val(txtAliqRivalsa.Text) > 0 Then
                    _vatAmount = Math.Round(uao * (Val(txtAliqRifRivalsa.Text) / 100), 4)
                    Rivalsa = Math.Round(Val(txtAliqRivalsa.Text) * _vatAmount / 100, 2)
                End If

                ' The contribution comes after rivalsa because chkRivContrib can add rivalsa to
                ' its base. A contribution base of 500 with reference 100 and rate 4 gives 20.
                If Val(txtAliqContrib.Text) > 0 Then
                    BaseCalcolo = ImpContrib
                    If chkRivContrib.Checked Then
                        BaseCalcolo = BaseCalcolo + Rivalsa
                    End If
                    _totalAmount = Math.Round(BaseCalcolo * (Val(txtAliqRifContrib.Text) / 100), 4)
                    Contributo = Math.Round(Val(txtAliqContrib.Text) * _totalAmount / 100, 2)
                End If

                ' Withholding comes last because its base can include both rivalsa and the
                ' contribution. It is kept to 4 decimals and rounded to 2 only when the net is
                ' computed.
                If Val(txtAliqRitAcc.Text) > 0 Then
                    BaseCalcolo = ImpRitAcc
                    If chkRivRit.Checked Then
                        BaseCalcolo = BaseCalcolo + Rivalsa
                    End If
                    If chkContriRit.Checked Then
                        BaseCalcolo = BaseCalcolo + Contributo
                    End If
                    _taxableAmount = Math.Round(BaseCalcolo * (Val(txtAliqRifRitenuta.Text) / 100), 4)
                    Ritenuta = Math.Round(Val(txtAliqRitAcc.Text) * _taxableAmount / 100, 4)
                End If

                ' With a positive header VAT rate, the contribution and rivalsa become taxable
                ' when their boxes are checked, with their VAT stored in _discountAmount and
                ' _contributionAmount using the same truncation. Otherwise they become
                ' non-taxable.
                If Val(txtAliqIVA.Text) > 0 Then
                    If chkContrIVA.Checked Then
                        decImporto = Fix(Val(txtAliqIVA.Text) * Contributo * 10)
                        decImporto = decImporto / 10
                        _discountAmount = Math.Round(decImporto / 100, 3)
                        _discountAmount = Math.Round(_discountAmount, 2)
                        Imponibile = Imponibile + Contributo
                    Else
                        _discountAmount = 0
                        NonImponibile = NonImponibile + Contributo
                    End If

                    If chkRivIVA.Checked Then
                        decImporto = Fix(Val(txtAliqIVA.Text) * Rivalsa * 10)
                        decImporto = decImporto / 10
                        _contributionAmount = Math.Round(decImporto / 100, 3)
                        _contributionAmount = Math.Round(_contributionAmount, 2)
                        Imponibile = Imponibile + Rivalsa
                    Else
                        _contributionAmount = 0
                        NonImponibile = NonImponibile + Rivalsa
                    End If

                    ' And binds tighter than Or, so this block runs when a checked addition is
                    ' nonzero. The bucket whose numeric code equals the header rate has its VAT
                    ' removed and recomputed on its sum plus the taxable additions, so they share
                    ' one rounding. For example, a bucket of 1000 at 22 with a contribution of 40
                    ' is recomputed on 1040, giving 228.80. If no bucket matches, only the
                    ' additions are taxed.
                    If chkContrIVA.Checked And Contributo <> 0 Or chkRivIVA.Checked And Rivalsa <> 0 Then
                        AliquotaIva = Val(txtAliqIVA.Text)
                        ImponAliquota = 0
                        IvaAliquota = 0
                        For NumIva = 1 To 100
                            If V(NumIva) = "" Then
                                Exit For
                            End If
                            If Val(V(NumIva)) > 0 And Val(V(NumIva)) = AliquotaIva Then
                                ImponAliquota = Math.Round(X1(NumIva), 2)
                                IvaAliquota = Y(NumIva)
                                Exit For
                            End If
                        Next
                        ivatot = Math.Round(ivatot - IvaAliquota, 2)
                        ImponRicalc = ImponAliquota
                        If chkRivIVA.CheckState = CheckState.Checked Then
                            ImponRicalc = ImponRicalc + Rivalsa
                        End If
                        If chkContrIVA.CheckState = CheckState.Checked Then
                            ImponRicalc = ImponRicalc + Contributo
                        End If
                        decImporto = Fix(AliquotaIva * ImponRicalc * 10)
                        decImporto = decImporto / 10
                        appImposta = Math.Round(decImporto / 100, 3)
                        IvaRicalc = AppHelpers.RoundAmount(appImposta)
                        ivatot = ivatot + IvaRicalc
                    End If
                    ' _withholdingAmount takes whichever base was assigned last: the withholding
                    ' base if that rate is positive, else the contribution base, else 0.
                    _withholdingAmount = BaseCalcolo
                Else
                    ' Without a header VAT rate, rivalsa is always non-taxable, while the
                    ' contribution is added only when chkTrattContrib is unchecked.
                    NonImponibile = NonImponibile + Rivalsa
                    If chkTrattContrib.CheckState = CheckState.Unchecked Then
                        NonImponibile = NonImponibile + Contributo
                    End If
                End If

                ' Each component is rounded to 2 before summing, so the total matches the
                ' displayed parts. The net subtracts the withholding and, when chkTrattContrib is
                ' checked, the contribution. For example, taxable 1040, VAT 228.80 and withholding
                ' 208 give a total of 1268.80 and a net of 1060.80.
                TotFattura = Math.Round(Imponibile, 2) + Math.Round(NonImponibile, 2) + Math.Round(ivatot, 2)
                Netto = TotFattura - Math.Round(Ritenuta, 2)
                If chkTrattContrib.Checked Then
                    Netto = Netto - Math.Round(Contributo, 2)
                End If

                txtImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(Imponibile, 2), 2)
                txtNonImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(NonImponibile, 2), 2)
                txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(_vatAmount, 2), 2)
                txtIVA.Text = AmountFormatter.FormatDecimal(Math.Round(ivatot, 2), 2)
                txtTotFattura.Text = AmountFormatter.FormatDecimal(Math.Round(TotFattura, 2), 2)
                txtNetto.Text = AmountFormatter.FormatDecimal(Math.Round(Netto, 2), 2)
                txtRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(Rivalsa, 2), 2)
                txtContributi.Text = AmountFormatter.FormatDecimal(Math.Round(Contributo, 2), 2)
                txtRitenuta.Text = AmountFormatter.FormatDecimal(Math.Round(Ritenuta, 2), 2)
                txtTotSconto.Text = AmountFormatter.FormatDecimal(Math.Round(TotSconto, 2), 2)
                ' _weightFactor receives the gross total before the column 11 reductions.
                _weightFactor = TotLordo

                ' The quantity total is shown unless the AppState.RecentFiles value for this mode
                ' is 0, 3 or 4. With chkColli checked, the box keeps whatever it already holds.
                If AppState.RecentFiles(ModeIndex) <> 0 And AppState.RecentFiles(ModeIndex) <> 3 And AppState.RecentFiles(ModeIndex) <> 4 Then
                    TotalQuantityBox.Visible = True
                    QuantityLabel.Visible = True
                    If Not chkColli.Checked Then
                        TotalQuantityBox.Text = AmountFormatter.FormatDecimal(Math.Round(totqta, 2), 2)
                    End If
                End If

                ' Each label embeds the raw rate text between two fixed entries, so it shows
                ' exactly what was typed.
                lblContributi.Text = StringTable.GetString2(672) & txtAliqContrib.Text & StringTable.GetString2(93468)
                lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
                lblRivalsa.Text = StringTable.GetString2(672) & txtAliqRivalsa.Text & StringTable.GetString2(93468)

                ' Each of the four instalments works both ways. A nonzero percentage sets the
                ' amount from the net, so 50% of 1060.80 gives 530.40. A zero percentage with a
                ' nonzero amount sets the percentage instead, so 265.20 of 1060.80 gives 25.00. A
                ' zero net skips this reverse step to avoid dividing by zero.
                If Not chkNoScadAliq.Checked Then
                    Dim percRata0 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata0.Text, 2))
                    Dim percRata1 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata1.Text, 2))
                    Dim percRata2 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata2.Text, 2))
                    Dim percRata3 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata3.Text, 2))

                    If percRata0 <> 0 Then
                        txtRataScad0.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * percRata0 / 100, 2), 2)
                    Else
                        If Val(txtRataScad0.Text) <> 0 And Netto <> 0 Then
                            txtAliqRata0.Text = AmountFormatter.FormatDecimal(Val(txtRataScad0.Text) / Netto * 100, 2)
                        End If
                    End If

                    If percRata1 <> 0 Then
                        txtRataScad1.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * percRata1 / 100, 2), 2)
                    Else
                        If Val(txtRataScad1.Text) <> 0 And Netto <> 0 Then
                            txtAliqRata1.Text = AmountFormatter.FormatDecimal(Val(txtRataScad1.Text) / Netto * 100, 2)
                        End If
                    End If

                    If percRata2 <> 0 Then
                        txtRataScad2.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * percRata2 / 100, 2), 2)
                    Else
                        If Val(txtRataScad2.Text) <> 0 And Netto <> 0 Then
                            txtAliqRata2.Text = AmountFormatter.FormatDecimal(Val(txtRataScad2.Text) / Netto * 100, 2)
                        End If
                    End If

                    If percRata3 <> 0 Then
                        txtRataScad3.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * percRata3 / 100, 2), 2)
                    Else
                        If Val(txtRataScad3.Text) <> 0 And Netto <> 0 Then
                            txtAliqRata3.Text = AmountFormatter.FormatDecimal(Val(txtRataScad3.Text) / Netto * 100, 2)
                        End If
                    End If
                End If

                ' Weight totals are written only when chkCalcoloPeso is checked; otherwise these
                ' fields keep their previous values.
                If chkCalcoloPeso.Checked Then
                    txtPesoNetto.Text = AmountFormatter.FormatDecimal(pesonetto, 2)
                    txtPesoLordo.Text = AmountFormatter.FormatDecimal(pesolordo, 2)
                End If

                ' This runs only inside the guarded block, once all totals and instalment amounts
                ' are on the form.
                RecalculateInstallments(0)
            End If

        End Sub

    End Class
End Namespace
