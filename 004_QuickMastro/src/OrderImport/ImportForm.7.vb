' Imports order rows from the flexOrdini grid in two layers. ImportOrders walks the grid, and at
' each row whose first column equals a marker string it checks the row's date against the two
' filter boxes and seeks the row's code in the table chosen by ImportPhase. ImportOrderLine then
' reads that header row, looks up the client, and fills the shared slot arrays (Labels,
' Quantities, Amounts and the others) from the following rows with the same code, ending with a
' computed totals slot. The two methods share the row index i by reference: ImportOrderLine moves
' it to the next marker row or past the end, and ImportOrders steps one row itself only when no
' import succeeded. ImportOrders clears LineCount and the slot arrays before each marker row, and
' returns the count of imported orders, or -1 when its error flag is set at the end.
Imports QuickMastro
Imports Resources2

Namespace OrderImport

    Partial Friend Class ImportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Walks the order grid row by row, lets ImportOrderLine consume each qualifying order
        ''' block, counts the successes and keeps the progress bar and window title updated as it
        ''' goes.
        ''' </summary>
        Private Function ImportOrders() As Integer

            Dim i As Integer
            Dim ncol As Integer
            Dim NewOrder As Boolean
            Dim Gi As Integer
            Dim OrdiniImportati As Integer
            Dim RowInit As Integer
            Dim LastRowSc As Integer
            Dim ConsegnaLiquida As Integer
            Dim TestCliente As String

            Dim myd As Integer
            Dim myM As Integer
            Dim mya As Integer
            Dim myg As Integer
            Dim myM1 As Integer
            Dim mya1 As Integer
            Dim myg1 As Integer
            Dim mya2 As Integer
            Dim myg2 As Integer

            Dim CurrIva
            Dim TipoRighe As String

            On Error GoTo errCalc

            ' Preset to -1, then overwritten at the end with the count or -1, depending on
            ' ImportaErrore.
            ImportOrders = -1

            OrdiniImportati = 0
            NewOrder = False

            Dim ImportaErrore As Boolean
            ImportaErrore = False

            TestCliente = txtLastOrder.Text

            With flexOrdini
                ' Runs only when the grid has at least one row beyond row 0; otherwise the tables
                ' are closed and the function returns 0.
                If .RowCount - 1 > 0 Then
                    LastRowSc = .RowCount - 1
                    ncol = .Cols - 1
                    labeltop.Text = StringTable.GetString2(567988) & Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                    Me.Text = StringTable.GetString2(130072)
                    ProgressBar.Value = 1
                    ProgressBar.Refresh()
                    FrameImporta.Visible = True
                    RowInit = 1
                    Dim RowMax As Integer = .RowCount - 1
                    Dim LastPercValue As Integer = 0
                    Dim CurrPercValue As Integer = 0

                    ' Shared state is reset before the run so nothing from a previous import
                    ' carries over.
                    LastOrderMark = ""

                    ProgressStep = 1

                    ' ImportPhase picks which table is opened here. The Select Case before the
                    ' seek must pick the matching area, and a phase outside 1–4 opens nothing.
                    Select Case ImportPhase
                        Case 1
                            Data.BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
                    End Select

                    ' i starts at zero, the default for an Integer, so row 0 is examined too. It
                    ' advances either inside ImportOrderLine, by reference, or at the bottom of
                    ' this loop.
                    Do While i <= .RowCount - 1
                        ' Skipped on the very first pass, where RowInit is 1 and both percentages
                        ' are 0. Example: with 200 rows RowMax is 199, so at RowInit 50 the value
                        ' is Int(50 / 200 * 100) = 25. It is clamped to 1..100, and the bar and
                        ' label are redrawn only when it changes.
                        If RowInit > 1 Or Not (LastPercValue = CurrPercValue) Then
                            CurrPercValue = Int(RowInit / (RowMax + 1) * 100)
                            If CurrPercValue = 0 Then CurrPercValue = 1
                            If CurrPercValue > 100 Then
                                CurrPercValue = 100
                            End If

                            If Not (CurrPercValue = LastPercValue) Then
                                ProgressBar.Maximum = 100
                                ProgressBar.Value = CurrPercValue
                                labeltop.Text = StringTable.GetString2(130072) & Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                LastPercValue = CurrPercValue
                                Me.Refresh()
                            End If
                        End If

                        ImportaErrore = False

                        ' Assumes the row will not be consumed. Only a successful ImportOrderLine
                        ' clears this flag, and a flag still set makes the loop step one row.
                        NewOrder = True
                        CurrIva = Trim(.TextMatrix(i, 0))

                        ' Only rows whose first column equals this marker string start an order;
                        ' any other row is passed over.
                        If CurrIva = StringTable.GetString2(313896) Then

                            ' Clears the 300 shared slots and the slot counter so that
                            ' ImportOrderLine fills a fresh order from slot 1.
                            LineCount = 0
                            For Gi = 1 To 300
                                Labels(Gi) = ""             'Vettore Codici articolo
                                Quantities(Gi) = ""
                                LineTotals(Gi) = ""
                                Amounts(Gi) = ""
                                DiscountAmounts(Gi) = ""
                                Quantities2(Gi) = ""
                                Descriptions(Gi) = ""
                                ItemTypes(Gi) = ""
                                Units(Gi) = ""
                            Next Gi

                            Dim strCodiceArt As String
                            Dim strQtaRiga As String

                            strCodiceArt = Trim(.TextMatrix(i, 1))
                            ' Column 1 serves both as the seek key and, through Val and the format
                            ' string, as the order number text.
                            strQtaRiga = Val(Trim(.TextMatrix(i, 1))).ToString(StringTable.GetString2(894))

                            ImportStatus = StringTable.GetString2(50548)

                            ConsegnaLiquida = 0
                            OrderNumberText = strQtaRiga
                            TipoRighe = Trim(.TextMatrix(i, 3))

                            ' Each date text is cut at fixed character positions 1–2, 4–5 and
                            ' 7–10, so the boxes and column 3 are read in a separator-delimited
                            ' layout of that width. Val turns a missing or non-numeric part into
                            ' 0.
                            myM = Val(Mid(txtDataFiltro1.Text, 1, 2))
                            mya = Val(Mid(txtDataFiltro1.Text, 4, 2))
                            myg = Val(Mid(txtDataFiltro1.Text, 7, 4))

                            myM1 = Val(Mid(txtDataFiltro2.Text, 1, 2))
                            mya1 = Val(Mid(txtDataFiltro2.Text, 4, 2))
                            myg1 = Val(Mid(txtDataFiltro2.Text, 7, 4))

                            myg2 = Val(Mid(TipoRighe, 1, 2))
                            mya2 = Val(Mid(TipoRighe, 4, 2))
                            myd = Val(Mid(TipoRighe, 7, 4))

                            ConsegnaLiquida = 0
                            ' The row's parts come first, then those of the first and the second
                            ' filter box, each in the order chars 7–10, 4–5, 1–2. ConsegnaLiquida
                            ' is zeroed before the call and read afterwards, and only a value of 1
                            ' lets the row go on.
                            Call Calculations.DateChecks.IsDatePartsInRange(ConsegnaLiquida, myd, mya2, myg2, myg, mya, myM, myg1, mya1, myM1)

                            If ConsegnaLiquida = 1 Then
                                ' Selects the work area opened for the same phase, so the seek
                                ' below runs against that table.
                                Select Case ImportPhase

                                    Case 1
                                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorFive)
                                    Case 2
                                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
                                    Case 3
                                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)

                                    Case 4
                                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)

                                End Select


                                ' Sets the index order by a tag name so the seek on the row's
                                ' column-1 code uses that index. The order is built only when
                                ' sx_Seek returns zero.
                                Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(190076)))
                                If Apollo.ApolloAPI.sx_Seek(strCodiceArt) = 0 Then
                                    ' On success ImportOrderLine moves i past the whole order
                                    ' block. On failure it leaves i unchanged, and the flag below
                                    ' then makes the loop step one row.
                                    If ImportOrderLine(i) Then
                                        NewOrder = False
                                        OrdiniImportati = OrdiniImportati + 1
                                    Else
                                        ImportaErrore = True

                                    End If
                                End If
                            End If

                        End If

                        ' Keeps the loop moving when no import consumed rows, so non-marker rows,
                        ' out-of-range dates and failed lookups each advance by exactly one.
                        If NewOrder Then
                            i = i + 1
                        End If

                        ' RowInit counts passes rather than grid rows and only drives the progress
                        ' percentage.
                        RowInit = RowInit + 1

                    Loop
                End If

            End With

            ' Closes the tables opened during the run before the result is decided.
            Apollo.ApolloAPI.sx_CloseAll()
            FrameImporta.Visible = False
            If Not (ImportaErrore) Then
                ImportOrders = OrdiniImportati

            Else
                ImportOrders = -1
            End If
            Exit Function

errCalc:
            ' Resume Next shows the error and carries on at the statement after the failing one,
            ' so one bad row does not stop the run.
            MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Resume Next
        End Function

        ''' <summary>
        ''' Builds one order from marker row i and the rows below it. Header values and client data
        ''' go into shared fields, item rows go into the slot arrays after LineCount, and on success
        ''' i moves to the next marker row or past the grid. Returns False without moving i when the
        ''' client is missing or a quantity is too large.
        ''' </summary>
        Private Function ImportOrderLine(ByRef i As Integer) As Boolean

            Dim Gi2 As Integer
            Dim ris As Integer

            Dim CodIva As String
            Dim CodIvaAggiuntivo As String = ""

            Dim GiRiga As Integer       'contatore righe di ordine
            ' Receives the lines of a product's multi-line text from SplitIntoLines; index 1 holds
            ' the first line.
            Dim ArrayCodici(100) As String

            Dim NRec As Integer
            Dim CurCli As String

            Dim h As Short
            Dim IncFlex As Integer
            Dim i3 As Integer
            Dim RigaProdotto As Integer
            Dim SwScontiRighe As Integer

            Dim CodClienteestrattaDaLegge As String
            Dim PartitaIvaDaLegge As String
            Dim Termine1 As String
            Dim CodiciIvaProdotto As String
            Dim ConsegnaProdotto As String
            Dim Totale_Ord_cod As String
            Dim testResult As String
            Dim TotaleRigaDaLegge As Decimal
            Dim Testo_Totale_Ord_cod_Imp As String
            Dim totsco As Decimal
            Dim sconto_tot As Decimal
            Dim ValRighe As String
            Dim DeficitOrd_cod As Decimal
            Dim Somma_Old_Sconto_tot As Decimal
            Dim PercentualeNuova As Decimal
            Dim SOnewOrd_cod As String

            On Error GoTo errCalc

            ImportOrderLine = False

            Gi2 = i

            ' Default code from the form. It fills blank discount cells and is compared with the
            ' computed totals percentage.
            CodIva = Trim(txtCodIVADefault.Text)

            With flexOrdini

                ' Column 1 of the header row is the code that item rows must repeat; column 2 is
                ' the key looked up in flexClienti.
                CodClienteestrattaDaLegge = Trim(.TextMatrix(i, 1))
                PartitaIvaDaLegge = .TextMatrix(i, 2)

                ItemNote = Trim(.TextMatrix(i, 9))
                ' The header carries eight consecutive values from FirstDataColumn: five text
                ' fields, then the base and extra amounts at offsets 6 and 7.
                OrderFieldValue = .TextMatrix(i, FirstDataColumn)

                OrderCodeText = StringTable.GetString2(568056) & CodClienteestrattaDaLegge
                OrderNumberKey = StringTable.GetString2(568096) & PartitaIvaDaLegge

                OrderField4 = .TextMatrix(i, FirstDataColumn + 1)
                OrderField3 = .TextMatrix(i, FirstDataColumn + 2)
                OrderField5 = .TextMatrix(i, FirstDataColumn + 3)
                OrderField6 = .TextMatrix(i, FirstDataColumn + 4)
                OrderField7 = .TextMatrix(i, FirstDataColumn + 5)

                BaseAmount = Val(.TextMatrix(i, FirstDataColumn + 6))
                ExtraAmount = Val(.TextMatrix(i, FirstDataColumn + 7))

                GiRiga = 0
                ris = -1

                h = flexClienti.RowCount - 1

                ' A negative result means the client key was not found. The miss is logged to
                ' frmCheckup and the function returns False, leaving i and the slots untouched.
                ris = flexClienti.FindRow(PartitaIvaDaLegge, -1, 0, False, False)

                If ris < 0 Then
                    Call My.Forms.frmCheckup.AddGridRow(StringTable.GetString2(568138) & PartitaIvaDaLegge, "", False)
                    Exit Function
                End If

                ClientKey = flexClienti.TextMatrix(ris, ClientCodeColumn)

                ClientCode = flexClienti.TextMatrix(ris, 2)
                ClientPhone = flexClienti.TextMatrix(ris, 6)

                ' The address is columns 7 and 8 joined by a fixed separator string.
                ClientAddress = Trim(flexClienti.TextMatrix(ris, 7)) & StringTable.GetString2(480) & Trim(flexClienti.TextMatrix(ris, 8))

                ClientZip = Trim(flexClienti.TextMatrix(ris, 10))

                ClientName = flexClienti.TextMatrix(ris, 11)
                ClientCity = flexClienti.TextMatrix(ris, 12)
                ClientRegion = flexClienti.TextMatrix(ris, 13)
                ClientEmail = flexClienti.TextMatrix(ris, 14)

                ImportStatus = StringTable.GetString2(50548)

                ProductLabel = .TextMatrix(i, 3)

                OrderProductCode = Trim(.TextMatrix(i, 1))

                CurCli = CStr(ClientCode)

                PendingValue = ""

                ' Scans forward from the header in batches of up to 15 rows until the next marker
                ' row or the end of the grid.
                Do While Gi2 <= .RowCount - 1

                    ' On the first pass a batch runs only when the header's column 1 is not blank.
                    ' Later passes always run, because Gi2 has moved past i.
                    If Gi2 > i OrElse Not Trim(.TextMatrix(Gi2, 1)) = "" Then

                        ' Continues from the slots already filled, so each batch appends rather
                        ' than overwrites.
                        GiRiga = LineCount 'contatore totali ordine del Cliente

                        For IncFlex = 1 To 15

                            Gi2 = Gi2 + 1

                            ' Stops the batch at the grid end or at the next order's marker row,
                            ' leaving Gi2 on that row for the checks below.
                            If Gi2 > .RowCount - 1 Then Exit For
                            If Trim(.TextMatrix(Gi2, 0)) = StringTable.GetString2(313896) Then Exit For


                            ' Only rows that repeat the header's code and have a product code in
                            ' column 11 become slots; other rows use no slot.
                            If CodClienteestrattaDaLegge = Trim(.TextMatrix(Gi2, 1)) Then
                                If Not Trim(.TextMatrix(Gi2, 11)) = "" Then         'check se prodotto valido in anagrafe

                                    GiRiga = GiRiga + 1
                                    Termine1 = Trim(.TextMatrix(Gi2, 21))
                                    Labels(GiRiga) = .TextMatrix(Gi2, 11)

                                    Quantities(GiRiga) = .TextMatrix(Gi2, 14)      'Qta Ordinata Copia Originale
                                    Quantities2(GiRiga) = Trim(.TextMatrix(Gi2, 15))

                                    ' LineTotals keeps the raw column-15 value as the multiplier
                                    ' for the line total below; Quantities2 is later overwritten
                                    ' with that total.
                                    LineTotals(GiRiga) = Quantities2(GiRiga)

                                    'sconti sul prezzo
                                    Amounts(GiRiga) = UCase(Trim(.TextMatrix(Gi2, 16)))         'sconti 1 e 2
                                    ' A blank discount cell takes the default code text, whose
                                    ' numeric value then acts as the percentage.
                                    If Trim(Amounts(GiRiga)) = "" Then Amounts(GiRiga) = CodIva

                                    ' A column-15 value above SessionState.AppState.Increment
                                    ' aborts the whole order with a message and returns False.
                                    If Val(Quantities2(GiRiga)) > SessionState.AppState.Increment Then

                                        MsgBox(StringTable.GetString2(134112) & CStr(SessionState.AppState.Increment) & StringTable.GetString2(152954), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))

                                        Exit Function
                                    End If

                                    ' The lookup uses the column-11 code before an optional
                                    ' column-21 value replaces Labels for this slot.
                                    RigaProdotto = flexProdotti.FindRow(Labels(GiRiga), -1, 0, False, False)

                                    If Termine1 <> "" Then Labels(GiRiga) = Termine1

                                    If Not (RigaProdotto = -1) Then
                                        CodiciIvaProdotto = Trim(flexProdotti.TextMatrix(RigaProdotto, 13))
                                        ' Column 13 of the product row is split into lines. The
                                        ' first line becomes the description, and each further
                                        ' non-blank line gets its own text-only slot.
                                        NRec = SplitIntoLines(ArrayCodici, CodiciIvaProdotto)

                                        Descriptions(GiRiga) = ArrayCodici(1)
                                        Units(GiRiga) = Trim(flexProdotti.TextMatrix(RigaProdotto, 22))

                                        ConsegnaProdotto = Trim(flexProdotti.TextMatrix(RigaProdotto, 8))
                                        ItemTypes(GiRiga) = ConsegnaProdotto       'aggiungo allo scaglione log. la consegna

                                        Totale_Ord_cod = Labels(GiRiga)
                                        testResult = Trim(flexProdotti.TextMatrix(RigaProdotto, 6))

                                        ' Example: column 15 = 12.5 and column 14 = 3 give 37.50.
                                        ' With a discount text of 10 the discount is 37.5 * 10 /
                                        ' 100 = 3.75, stored formatted only when both the amount
                                        ' and the percentage are non-zero.
                                        TotaleRigaDaLegge = Math.Round(Val(LineTotals(GiRiga)) * Val(Quantities(GiRiga)), 2)
                                        Testo_Totale_Ord_cod_Imp = Formatting.AmountFormatter.FormatDecimalPlaces(TotaleRigaDaLegge, 2)

                                        totsco = Val(DiscountAmounts(GiRiga))
                                        sconto_tot = Val(Amounts(GiRiga))
                                        totsco = TotaleRigaDaLegge * (sconto_tot / 100)

                                        DiscountAmounts(GiRiga) = ""

                                        If totsco <> 0 And sconto_tot <> 0 Then

                                            ValRighe = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(totsco, 2), 2)
                                            DiscountAmounts(GiRiga) = ValRighe
                                        End If

                                        Quantities2(GiRiga) = Testo_Totale_Ord_cod_Imp

                                        SwScontiRighe = BaseOffset
                                        If NRec > 1 Then

                                            For i3 = 2 To NRec
                                                CodIvaAggiuntivo = ArrayCodici(i3)

                                                If Not Trim(CodIvaAggiuntivo) = "" Then

                                                    ' Each extra line takes the next slot, with a fixed
                                                    ' label and every numeric field blank.
                                                    GiRiga = GiRiga + 1
                                                    Labels(GiRiga) = StringTable.GetString2(30530)

                                                    Descriptions(GiRiga) = CodIvaAggiuntivo

                                                    Amounts(GiRiga) = ""
                                                    LineTotals(GiRiga) = ""
                                                    Quantities(GiRiga) = ""
                                                    DiscountAmounts(GiRiga) = ""
                                                    Quantities2(GiRiga) = ""
                                                    ItemTypes(GiRiga) = ""
                                                    Units(GiRiga) = ""
                                                End If

                                            Next
                                        End If
                                    Else
                                        ' Unknown product codes are logged to frmCheckup. The slot
                                        ' already counted keeps its raw values but has no
                                        ' description, unit or computed total.
                                        Call My.Forms.frmCheckup.AddGridRow(StringTable.GetString2(153032) & Labels(GiRiga) & StringTable.GetString2(153056), "", False)
                                    End If

                                End If
                            End If

                        Next IncFlex
                    End If

                    ' Adds the totals slot once, when at least one slot exists, BaseAmount is
                    ' non-zero and the scan reached the next marker or the grid end. A batch that
                    ' ran out of its 15 rows leaves Gi2 on an ordinary row and skips this.
                    If GiRiga > 0 And Not (BaseAmount = 0) AndAlso (Gi2 > .RowCount - 1 OrElse Trim(.TextMatrix(Gi2, 0)) = StringTable.GetString2(313896)) Then
                        DeficitOrd_cod = Val(CodIva)
                        Somma_Old_Sconto_tot = Math.Round(BaseAmount + ExtraAmount, 2)

                        ' Example: base 100 and extra 22 give 122 / 100 = 1.22, so the percentage
                        ' is 22. If the default code's value is positive and within 0.07 of it
                        ' (21.93 to 22.07 for a code of 22), the code text is used instead. Str
                        ' adds a leading space, which Trim removes.
                        PercentualeNuova = (Math.Round(Somma_Old_Sconto_tot / BaseAmount, 2) - 1) * 100
                        SOnewOrd_cod = Trim(Str(PercentualeNuova))

                        If DeficitOrd_cod > 0 And (PercentualeNuova <= DeficitOrd_cod + 0.07 And PercentualeNuova >= DeficitOrd_cod - 0.07) Then
                            SOnewOrd_cod = CodIva
                        End If

                        ' The totals slot holds the percentage in Amounts, the base in LineTotals
                        ' and Quantities2, the extra in DiscountAmounts, and DefaultUnit as its
                        ' unit.
                        GiRiga = GiRiga + 1

                        Labels(GiRiga) = StringTable.GetString2(31160)
                        Descriptions(GiRiga) = StringTable.GetString2(568262)
                        Amounts(GiRiga) = SOnewOrd_cod
                        LineTotals(GiRiga) = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(BaseAmount, 2), 2)

                        Quantities(GiRiga) = StringTable.GetString2(16796)
                        DiscountAmounts(GiRiga) = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(ExtraAmount, 2), 2)
                        Quantities2(GiRiga) = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(BaseAmount, 2), 2)

                        ItemTypes(GiRiga) = ""
                        Units(GiRiga) = DefaultUnit
                    End If

                    ' Saved back to the shared counter so the next batch continues after the last
                    ' filled slot.
                    LineCount = GiRiga

                    If Gi2 > (.RowCount - 1) Then Exit Do
                    If Trim(.TextMatrix(Gi2, 0)) = StringTable.GetString2(313896) Then Exit Do

                Loop

            End With

            ' ComputeTotals and AppendNextRecord run only after the whole block has been read
            ' without an early exit.
            Call ComputeTotals()

            Call AppendNextRecord()
            ImportOrderLine = True
            ' Moves the caller's index to the next marker row or past the grid end. Math.Max makes
            ' it advance by at least one even when no item rows were read, so the caller's loop
            ' always progresses.
            i = Math.Max(Gi2, i + 1)
            Exit Function
' Any error ends the function with a False result.
errCalc:
            ' The caller treats False as a failed order and, since i was not moved, steps one row
            ' on by itself.
            MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ImportOrderLine = False
            Exit Function

        End Function

    End Class
End Namespace
