' Builds a three-part tally report in a grid control, with one pass for each document type "C",
' "V" and "L", in that order. Each pass walks nine page positions derived from the header row
' height. It scans the Setting144 records, looks each code up in the LastIndexThird table, and
' keeps the records whose Reg type matches the pass and whose date or month check reports a hit.
' GenerateTallyReport drives the passes and their totals. AddSectionRows writes the section
' headers once per pass and one detail row per kept record, and hands back that record's two
' amounts by reference. Both rely on the current-table selection of the sx_ routines, so each step
' reselects its table before it reads.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports AmountTools
Imports Calculations
Imports Data
Imports ElectronicInvoiceImport
Imports Formatting
Imports ModeRouting
Imports SessionState

Namespace Reporting
Partial Module FlexGridHelper


    Public Sub GenerateTallyReport(ByRef xGrid As UC_DataGridView)

        Dim w_lunghezza As Integer

        Dim cValoreIVAex, c_tmp, c_tmp1, c_app As String
        Dim tipodoc, cNumPag As String
        Dim codice, ref1, rag, desc, conto, contro, conto0, d0_1, iva0 As String
        Dim i, tot_col, conta, NumeroPagine As Integer
        Dim linee As Integer
        Dim stampa_documento As Boolean

        ' The suffix is the four characters of AppState.CurrentDateTimeText that start at position
        ' 7, so both names change with that text. Both are passed to the date and month range
        ' checks.
        cValoreIVAex = "ValoreIVAex" & Mid(AppState.CurrentDateTimeText, 7, 4)
        cNumPag = "NumPag" & Mid(AppState.CurrentDateTimeText, 7, 4)
        BatchRunner.AcquirePrimaryHandle("")
        BatchRunner.OpenReportTertiaryTable("", True)
        BatchRunner.OpenTables("", True)
        ' Passes run in the order C, V, L, and the label below is re-entered by GoTo for each next
        ' type.
        tipodoc = "C"
Stampa_altro_giornale:
        ' Because these are reset at the label, each pass starts with headers pending, no matched
        ' rows and zero totals. The Dim initialisers run again on every jump.
        stampa_documento = True
        conta = 0
        Dim qTot_dare_iva As Double = 0
        Dim qTot_dare As Double = 0
        Dim qTot_avere_iva As Double = 0
        Dim qTot_avere As Double = 0
        For NumeroPagine = 0 To 8 Step 1

            ' Positions run from HeaderRowHeight + 1 to HeaderRowHeight + 9. AddSectionRows
            ' chooses the sign, the amount fields and the codes from this value, and only
            ' positions 16 to 24 get specific handling.
            i = AppState.HeaderRowHeight + 1 + NumeroPagine
            tot_col = 0
            ModeRouter.ApplyMode(i, tot_col, "")
            ' When ApplyMode returns a column count of 3, the whole report ends at once and all
            ' tables are closed, even in the middle of a pass and without writing totals.
            If tot_col = 3 Then
                sx_CloseAll()
                Exit Sub
            End If

            'apri il documento di testo per determinare i movimenti contabili
            sx_Select(BatchRunner.Setting144)
            sx_GoTop()
            Do
                ' The table is reselected at the top of each iteration because the seek below
                ' makes LastIndexThird the current table.
                sx_Select(BatchRunner.Setting144)
                If sx_Eof() <> 0 Then
                    Exit Do
                End If

                codice = sx_GetString("Codice")
                ref1 = sx_GetString("Ref")
                rag = sx_GetString("Rag")
                desc = sx_GetString("Des").Trim

                sx_Select(BatchRunner.LastIndexThird)
                If sx_Seek(codice) = 0 Then
                    ' An unknown code only raises a warning; the record is skipped and the scan
                    ' goes on.
                    QuickMastro.MsgBoxOverrides.MsgBox("Codice inesistente: " & codice, vbExclamation, "ATTENZIONE!!")
                Else
                    conto = sx_GetString("ContoDare")
                    contro = sx_GetString("ContoAvere")
                    conto0 = sx_GetString("Codice")
                    d0_1 = UCase(sx_GetString("Reg"))
                    ' A space is appended before the first character is taken, so an empty Reg
                    ' yields " ". That value matches no type, so the record is ignored rather than
                    ' causing an error.
                    d0_1 = Mid(d0_1 & Space(1), 1, 1)
                    iva0 = sx_GetString("ValoreIVA")

                    If d0_1 = tipodoc Then

                        ' linee is cleared first, so only a 1 set by the range check marks the
                        ' record. Positions 21 to 24 check Ref by month; all other positions check
                        ' ContoAvere by date.
                        linee = 0
                        If i > 20 And i < 25 Then
                            DateChecks.IsMonthInRange(ref1, cValoreIVAex, cNumPag, linee)
                        Else
                            DateChecks.IsDateInRange(contro, cValoreIVAex, cNumPag, linee)
                        End If

                        If linee = 1 Then
                            conta = 1
                            ' stampa_documento goes in as True for the first hit of a pass and
                            ' comes back False, so the headers are written once per pass across
                            ' all nine positions. The two returned amounts are added to the pass's
                            ' debit and credit totals.
                            AddSectionRows(xGrid, stampa_documento, tipodoc, i, qTot_dare_iva, qTot_avere_iva)
                            qTot_dare += qTot_dare_iva
                            qTot_avere += qTot_avere_iva
                        End If

                    End If
                End If

                sx_Select(BatchRunner.Setting144)
                ' The skip happens after reselecting Setting144, because the current table may
                ' still be LastIndexThird.
                sx_Skip(1)

            Loop


            sx_Select(BatchRunner.Setting144)
            sx_Close()

        Next

        ' conta is 1 only when at least one record matched in this pass, so a pass with no hits
        ' writes no totals row.
        If conta = 1 Then

            PassGridReference(xGrid)

            'Definisci i totali
            c_app = AmountFormatter.FormatDecimal(qTot_dare, 2)
            w_lunghezza = Len(c_app)
            ' Left-padding to 16 characters right-aligns the text. For example, a 7-character
            ' amount gets 9 leading spaces, while text of 16 or more characters is left unchanged.
            If w_lunghezza < 16 Then
                c_app = Space(16 - w_lunghezza) & c_app
            End If

            c_tmp = AmountFormatter.FormatDecimal(qTot_avere, 2)
            w_lunghezza = Len(c_tmp)
            If w_lunghezza < 16 Then
                c_tmp = Space(16 - w_lunghezza) & c_tmp
            End If

            c_tmp1 = Space(90)
            ' The debit total falls under the first amount column of the detail rows and the
            ' credit total under the second, with one empty cell between them as in
            ' AddSectionRows.
            xGrid.AddItem(c_tmp1 & vbTab & c_tmp1 & vbTab & c_tmp1 & vbTab & c_tmp1 & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Totali" & vbTab & "Cassa corrente" & vbTab & c_app & vbTab & vbTab & c_tmp, -1)

            With xGrid
                AppHelpers.StyleGridCells(xGrid, .RowCount - 1, 0, .RowCount - 1, 6, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray
            End With
            qTot_dare_iva = 0
            qTot_dare = 0
            qTot_avere_iva = 0
            qTot_avere = 0

            PassGridReference(xGrid)
            xGrid.AddItem("", -1)


        End If

        ' The report ends after the L pass, and closing all tables here is the normal exit.
        If tipodoc = "L" Then
            sx_CloseAll()
            Exit Sub
        End If

        ' V is tested before C so that each pass advances only one step. In the opposite order, C
        ' would become V and then at once L, and the V pass would be skipped.
        If tipodoc = "V" Then
            tipodoc = "L"
        End If

        If tipodoc = "C" Then
            tipodoc = "V"
        End If

        GoTo Stampa_altro_giornale

    End Sub

    ''' <summary>
    ''' Writes one detail row for the record currently on Setting144, preceded by the section
    ''' headers when stampa_documento is True. valore_doc returns the signed sum of the nine Totale
    ''' fields for positions 17 to 20, and valore_impo returns that sum for positions 16 and 21 to
    ''' 24; the other value is 0.
    ''' </summary>
    Private Sub AddSectionRows(ByRef xgrid As UC_DataGridView, ByRef stampa_documento As Boolean, ByVal tipodoc As String, ByVal i As Integer, ByRef valore_doc As Decimal, ByRef valore_impo As Decimal)

        Dim w_lunghezza, w_perc As Integer
        Dim w_t, w_t_pp, w_qta1, w_qta2 As Decimal

        Dim c_app, c_tmp, c_tmp1, c_tmp2, c_ric, c_data, c_valuta, w_c_app, cEuroaItaliaIva As String
        Dim mc, c_mc, mvc, c_mvc, desc, d_pa, ref1, conto, contro, d0_0, ncds, ccav As String
        Dim painr, w_1, linee_documento As String
        Dim ripresa As Integer
        Dim c_documento_iva As String = ""

        ' The section caption depends on the pass type C, V or L; any other type leaves it empty.
        If tipodoc = "C" And stampa_documento Then
            c_documento_iva = "Corrispettivi"
        End If
        If tipodoc = "V" And stampa_documento Then
            c_documento_iva = "Fatture"
        End If
        If tipodoc = "L" And stampa_documento Then
            c_documento_iva = "Prima nota"
        End If

        If stampa_documento = True Then
            xgrid.ColWidth(7) = 90
            xgrid.ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
            ' Column 7 is widened and left-aligned before the " Cds " caption row is added in
            ' column 6.
            xgrid.AddItem("" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & " Cds ", -1)
            xgrid.AddItem(c_documento_iva & vbTab & c_documento_iva & vbTab & c_documento_iva & vbTab & c_documento_iva & vbTab & c_documento_iva & vbTab & c_documento_iva & vbTab & c_documento_iva, -1)

            With xgrid
                AppHelpers.StyleGridCells(xgrid, .RowCount - 1, 0, .RowCount - 1, 6, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                .CellAlign(.RowCount - 1, 0, .RowCount - 1, 6) = DataGridViewContentAlignment.MiddleCenter
            End With

            PassGridReference(xgrid)

            c_app = "Fornitore" & Space(9) & "Cod. Fiscale/Partita IVA" & Space(22)
            xgrid.AddItem(c_app & vbTab & c_app & vbTab & c_app & vbTab & c_app & vbTab & c_app & "", -1)

            c_app = "" & Space(9) & "" & Space(22) & ""
            xgrid.AddItem(c_app & vbTab & c_app & vbTab & c_app & vbTab & c_app & vbTab & c_app & "", -1)

            With xgrid
                ' The caption row and the padding row below it get the same styling. Both have a
                ' gray background across columns 0 to 7 and centered text from the third-last
                ' column to column 7.
                AppHelpers.StyleGridCells(xgrid, .RowCount - 2, 0, .RowCount - 2, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                AppHelpers.StyleGridCells(xgrid, .RowCount - 1, 0, .RowCount - 1, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                .CellBack(.RowCount - 2, 0, .RowCount - 1, 7) = Color.LightGray
                .CellAlign(.RowCount - 2, .ColumnCount - 3, .RowCount - 1, 7) = DataGridViewContentAlignment.MiddleCenter
            End With

            PassGridReference(xgrid)
        End If

        sx_Select(BatchRunner.Setting144)

        mc = sx_GetString("Rag")
        c_mc = AmountFormatter.NormalizeText(mc)
        mvc = sx_GetString("Codice")
        c_mvc = AmountFormatter.NormalizeTextSafe(mvc)
        desc = sx_GetString("RC")
        d_pa = sx_GetString("ValoreIVA")
        ref1 = sx_GetString("Ref")
        conto = sx_GetString("ContoDare")
        contro = sx_GetString("ContoAvere")
        ' Because the separators are empty, c_data is simply the first eight characters of
        ' ContoDare, or fewer if it is shorter. c_valuta is built the same way from ContoAvere.
        c_data = Mid(conto, 1, 2) & "" & Mid(conto, 3, 2) & "" & Mid(conto, 5, 4)
        c_valuta = Mid(contro, 1, 2) & "" & Mid(contro, 3, 2) & "" & Mid(contro, 5, 4)
        d0_0 = sx_GetString("")
        ' d0_0 is read by fixed positions: characters 1 to 7 go into the row as ncds, characters 8
        ' to 16 hold the amount, and character 17 is read into ccav.
        ncds = Mid(d0_0, 1, 7)
        ccav = Mid(d0_0, 17, 1)

        w_qta1 = 0
        w_qta2 = 0

        ' ValoreIVA is padded or cut to exactly 42 characters, which keeps the prefix test below
        ' and the cell width stable.
        d_pa = Mid(d_pa & Space(42), 1, 42)

        'verifica segno importo
        w_perc = 1
        ' Amounts are negated (w_perc = -1) when the text starts with "vcr", or at positions 17 to
        ' 24 when ccav is empty. ccav is empty only when d0_0 has fewer than 17 characters; a
        ' blank 17th character gives " " and keeps the sign positive.
        If Mid(d_pa, 1, 3) = "vcr" Then
            w_perc = -1
        End If
        If i >= 21 And i <= 24 And ccav = "" Then
            w_perc = -1
        End If
        If i >= 17 And i <= 20 And ccav = "" Then
            w_perc = -1
        End If

        painr = "430001xxxxx"
        ' w_1 defaults to eight spaces and becomes "06" at positions 16 to 24. painr keeps its
        ' default outside these cases and is passed with the raw code to ReadInvoiceLines.
        w_1 = Space(8)
        Select Case i
            Case 16
                painr = "430001xxxxx"
                w_1 = "06"
            Case 17
                painr = "430001xxxxx"
                w_1 = "06"
            Case 18
                painr = "4001xxxxx"
                w_1 = "06"
            Case 19
                painr = "46092xxxxx"
                w_1 = "06"
            Case 20
                painr = "44972xxxxx"
                w_1 = "06"
            Case 21
                painr = "430001xxxxx"
                w_1 = "06"
            Case 22
                painr = "4001xxxxx"
                w_1 = "06"
            Case 23
                painr = "46092xxxxx"
                w_1 = "06"
            Case 24
                painr = "44972xxxxx"
                w_1 = "06"
        End Select

        ' Positions 17 to 20 fill w_t and w_qta1, and positions 16 and 21 to 24 fill w_t_pp and
        ' w_qta2. At any other position all four stay 0.
        If i >= 17 And i <= 20 Then
            c_ric = Mid(d0_0, 8, 9)
            w_t = Val(AmountFormatter.DecodeAmountText(c_ric)) * w_perc
            ' Reads the fields Totale01 to Totale09, takes characters 8 to 16 of each as an amount
            ' and applies the sign. For example, two fields decoding to 10 and 5, with the rest 0,
            ' add -15 when w_perc is -1.
            For ripresa = 1 To 9
                c_tmp = "Totale" & ripresa.ToString("00")
                c_ric = sx_GetString(c_tmp)
                w_qta1 += Val(AmountFormatter.DecodeAmountText(Mid(c_ric, 8, 9))) * w_perc
            Next
        End If

        If (i >= 21 And i <= 24) Or i = 16 Then
            c_ric = Mid(d0_0, 8, 9)
            w_t_pp = Val(AmountFormatter.DecodeAmountText(c_ric)) * w_perc
            For ripresa = 1 To 9
                c_tmp = "Totale" & ripresa.ToString("00")
                c_ric = sx_GetString(c_tmp)
                w_qta2 += Val(AmountFormatter.DecodeAmountText(Mid(c_ric, 8, 9))) * w_perc
            Next
        End If

        c_tmp1 = AmountFormatter.FormatDecimal(w_t, 2)
        c_tmp = AmountFormatter.FormatDecimal(w_qta1, 2)
        c_app = AmountFormatter.FormatDecimal(w_t_pp, 2)
        c_tmp2 = AmountFormatter.FormatDecimal(w_qta2, 2)

        ' Uses the same 16-character right-alignment as the totals row, so the detail amounts line
        ' up with the totals.
        w_lunghezza = Len(c_tmp)
        If w_lunghezza < 16 Then
            w_c_app = Space(16 - w_lunghezza) & c_tmp
        Else
            w_c_app = c_tmp
        End If

        w_lunghezza = Len(c_tmp2)
        If w_lunghezza < 16 Then
            cEuroaItaliaIva = Space(16 - w_lunghezza) & c_tmp2
        Else
            cEuroaItaliaIva = c_tmp2
        End If

        linee_documento = ElectronicInvoiceImport.InvoiceUtilities.ReadInvoiceLines(mvc, painr)

        sx_Select(BatchRunner.Setting144)
        c_app = c_mvc & vbTab & vbTab & vbTab & w_1 & vbTab & vbTab & vbTab & c_mc & vbTab & vbTab & vbTab & c_valuta & vbTab & vbTab & vbTab & c_data & vbTab & vbTab & vbTab & ncds & vbTab & vbTab & vbTab & d_pa & vbTab & vbTab & vbTab
        ' The composed cell text is repeated in columns 0 to 4. It is followed by the first
        ' amount, an empty cell, the second amount and the invoice-lines text.
        xgrid.AddItem(c_app & vbTab & c_app & vbTab & c_app & vbTab & c_app & vbTab & c_app & vbTab & w_c_app & vbTab & vbTab & cEuroaItaliaIva & vbTab & linee_documento, -1)

        With xgrid
            AppHelpers.StyleGridCells(xgrid, .RowCount - 1, 0, .RowCount - 1, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
        End With

        ' This is cleared so that later records in the same pass skip the headers.
        stampa_documento = False

        valore_doc = w_qta1
        valore_impo = w_qta2
    End Sub


  End Module
End Namespace
