' Builds the VAT-register grid on this form from a table of stock movements: one row per article,
' optional detail rows, and a closing totals row. BuildRegisterGrid first resets the grid and lays
' out its 30 columns according to the form's checkboxes and register options. It then opens the
' report tables through BatchRunner, optionally narrows the movement set with a query, and walks
' that set record by record. Each record is tested against the article-code and goods-group
' filters; accepted records have their twenty register figures combined into net quantities and a
' valuation, and are appended as tab-separated strings. A progress dialog stays open for the whole
' scan and closes just before the finished grid is shown.
Imports Apollo.ApolloAPI
Imports Data

Namespace VatRegisters
    Partial Friend Class VatRegisterForm
        Inherits System.Windows.Forms.Form

        Public Sub BuildRegisterGrid()
            Dim bIsGruppoMerc As Boolean
            Dim cMerceologica As String
            Dim cFormatValo As String
            Dim cFormatPriz As String
            Dim cRowToAdd As String
            Dim cFilter As String
            ' Alternates between 1 and 2 each time a new article row starts; rows added while it
            ' is 2 get a WhiteSmoke background, so all rows of one article share one shade and
            ' neighbouring articles differ.
            Dim cPrezzoQta As Short

            ' Running footer sums, one per register figure: VA/NT/ES/ES2 collect registers 1-4,
            ' the STorn set registers 5-8, the PT set registers 9-12, the DD set registers 13-16
            ' and the NC set registers 17-20.
            Dim nTotVA As Decimal
            Dim nTotNT As Decimal
            Dim nTotES As Decimal
            Dim nTotES2 As Decimal
            Dim nTotVASTorn As Decimal
            Dim nTotNTSTorn As Decimal
            Dim nTotESSTorn As Decimal
            Dim nTotES2STorn As Decimal
            Dim nTotVAPT As Decimal
            Dim nTotNTPT As Decimal
            Dim nTotESPT As Decimal
            Dim nTotES2PT As Decimal
            Dim nTotVADD As Decimal
            Dim nTotNTDD As Decimal
            Dim nTotESDD As Decimal
            Dim nTotES2DD As Decimal
            Dim nTotVANC As Decimal
            Dim nTotNTNC As Decimal
            Dim nTotESNC As Decimal
            Dim nTotES2NC As Decimal
            ' Footer totals of valuation and net quantity, accumulated in the same branch as the
            ' register sums.
            Dim nTotalVal As Decimal
            Dim nTotalQta As Decimal

            ' Per-movement net quantity and its valuation, recomputed for every accepted record
            ' and not carried between records.
            Dim nTotMov As Decimal
            Dim nTotCorrettivo As Decimal

            Dim fPicture As New ProgressDialogs.ProgressForm
            fPicture.labeltop.Text = "Attendere..stampa in corso."
            fPicture.Text = "Stampa in corso"
            fPicture.ProgressBar.Value = 1
            ' The percentage label is Value divided by Maximum times 100, truncated by Int; Str
            ' puts a leading space before the positive result.
            fPicture.labelfondo.Text = Str(Int(fPicture.ProgressBar.Value / fPicture.ProgressBar.Maximum * 100)) & "%"
            fPicture.Show()
            fPicture.Refresh()
            Application.DoEvents()

            ' One formatter instance turns every decimal figure into its display string, using the
            ' patterns chosen inside the loop.
            Dim cFormat As New QuickMastro.DateFormatter
            Dim bCount As Boolean = False

            ' Any group other than the literal "(tutti)" turns on the goods-group filter; the name
            ' is trimmed and then padded or cut to exactly 15 characters, so "ABC" becomes "ABC"
            ' followed by 12 spaces, ready to prefix the seek key.
            If cmbGruppo.Text <> "(tutti)" Then
                bIsGruppoMerc = True
                cMerceologica = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)
            Else
                bIsGruppoMerc = False
                cMerceologica = ""
            End If

            'Inizializzo la flexgrid
            Dim cFontSize As Integer = 8
            With gridRegIVA
                .SetGridStyle = 3
            End With
            ' Header cells use a font one point smaller than the 8-point cell font.
            gridRegIVA.ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", cFontSize - 1)
            gridRegIVA.RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", cFontSize - 1)
            gridRegIVA.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", cFontSize)
            gridRegIVA.ColumnCount = 8
            gridRegIVA.FixedRows = 1
            gridRegIVA.Font = New Font("Microsoft Sans Serif", cFontSize, FontStyle.Regular)
            ' Clearing the grid, its merged cells and its rows first lets the method run again on
            ' a grid that already holds an earlier result.
            gridRegIVA.Clear()
            With gridRegIVA
                .ClearMergeCells(-1)
                .RowCount = 0
                ' The indices used from here on, for widths, headers, formats and hidden state,
                ' all assume these 30 columns.
                .Cols = 30
                .FixedRows = 1
                .FixedCols = 0
                .ColWidth(0) = 130
                .ColWidth(1) = 600
                .ColWidth(2) = 140
                .ColWidth(3) = 50
                .ColWidth(4) = 110   'costo del prodotto
                .ColWidth(5) = 75    'da donde siamo partiti
                .ColWidth(6) = 80
                .ColWidth(7) = 95    'registro IVA 1
                .ColWidth(8) = 95
                .ColWidth(9) = 95
                .ColWidth(10) = 95   'registro IVA 4
                .ColWidth(11) = 95
                .ColWidth(12) = 95
                .ColWidth(13) = 95
                .ColWidth(14) = 95
                .ColWidth(15) = 95
                .ColWidth(16) = 95
                .ColWidth(17) = 95
                .ColWidth(18) = 95
                .ColWidth(19) = 95
                .ColWidth(20) = 95
                .ColWidth(21) = 95
                .ColWidth(22) = 95
                .ColWidth(23) = 95
                .ColWidth(24) = 95
                .ColWidth(25) = 95
                .ColWidth(26) = 95
                .ColWidth(27) = 95
                .ColWidth(28) = 100  'valorizzazione
                .ColWidth(29) = 95   'qta
            End With
            ' The same ColumnWeights setting later picks the number of decimals for quantities;
            ' above 2, which means three or four decimals, columns 7 to 27 are widened to 100
            ' instead of 90, overriding the widths set just above.
            If SessionState.AppState.ColumnWeights(PageCounter) > 2 Then
                With gridRegIVA
                    For ind As Integer = 7 To 27
                        .ColWidth(ind) = 100
                    Next
                End With
            Else
                With gridRegIVA
                    For ind As Integer = 7 To 27
                        .ColWidth(ind) = 90
                    Next
                End With
            End If


            With gridRegIVA
                .HeaderTextValue(0, "codice")
                .HeaderTextValue(1, "descrizione")
                .HeaderTextValue(2, "EAN/ID")
                .HeaderTextValue(3, "gr.i.")
                ' The price header follows chkLastPrice, the same checkbox that later replaces the
                ' movement price with the last purchase price.
                If chkLastPrice.Checked = True Then
                    .HeaderTextValue(4, "ultimo prezzo")
                Else
                    .HeaderTextValue(4, "prezzo medio")
                End If
                .DecimalSeparator = "."
                .ColDataType(4) = GetType(Double)
                .ColNumFormat(4) = "#########0.00"
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                ' Columns 6 to 28 share right alignment, a Double data type and a two-decimal
                ' display format, with the "." separator set just above.
                For ind As Integer = 6 To 28
                    .ColAlignment(ind) = DataGridViewContentAlignment.MiddleRight
                    .ColDataType(ind) = GetType(Double)
                    .ColNumFormat(ind) = "#########0.00"
                Next

                .HeaderTextValue(5, "valorizzazione di partenza")
                .HeaderTextValue(6, "partenza")
                .HeaderTextValue(7, "Registro IVA 1")
                .HeaderTextValue(8, "Registro IVA 2")
                .HeaderTextValue(9, "Registro IVA 3")
                .HeaderTextValue(10, "Registro IVA 4")
                .HeaderTextValue(11, "Registro IVA 5")
                .HeaderTextValue(12, "Registro IVA 6")
                .HeaderTextValue(13, "Registro IVA 7")
                .HeaderTextValue(14, "Registro IVA 8")
                .HeaderTextValue(15, "Registro IVA 9")
                .HeaderTextValue(16, "Registro IVA 10")
                .HeaderTextValue(17, "Registro IVA 11")
                .HeaderTextValue(18, "Registro IVA 12")
                .HeaderTextValue(19, "Registro IVA 13")
                .HeaderTextValue(20, "Registro IVA 14")
                .HeaderTextValue(21, "Registro IVA 15")
                .HeaderTextValue(22, "Registro IVA 16")

                .HeaderTextValue(23, "Registro IVA 17")
                .HeaderTextValue(24, "Registro IVA 18")
                .HeaderTextValue(25, "Registro IVA 19")
                .HeaderTextValue(26, "Registro IVA 20")
                .HeaderTextValue(27, "Registro IVA 21")
                .HeaderTextValue(28, "val.")
                .HeaderTextValue(29, "qta")
                ' Columns 4-6, 28 and 29 start hidden and every register column starts visible;
                ' the checkboxes below then hide or reveal particular columns, so this reset has
                ' to stay before them.
                .ColHidden(4) = True
                .ColHidden(5) = True
                .ColHidden(6) = True
                .ExtendLastCol = False
                .ColHidden(7) = False
                .ColHidden(11) = False
                .ColHidden(15) = False
                .ColHidden(19) = False
                .ColHidden(23) = False

                .ColHidden(8) = False
                .ColHidden(9) = False
                .ColHidden(10) = False

                .ColHidden(12) = False
                .ColHidden(13) = False
                .ColHidden(14) = False

                .ColHidden(16) = False
                .ColHidden(17) = False
                .ColHidden(18) = False

                .ColHidden(20) = False
                .ColHidden(21) = False
                .ColHidden(22) = False


                .ColHidden(20) = False
                .ColHidden(24) = False
                .ColHidden(25) = False
                .ColHidden(26) = False
                .ColHidden(28) = True 'valorizzazione
                .ColHidden(29) = True
                '--------------------------------------------
                If chkShowCodEAN.CheckState = CheckState.Unchecked Then
                    .ColHidden(2) = True         'Nascondo la colonna con il codice ean
                Else
                    .ColHidden(2) = False
                End If

                ' Showing prices reveals both the unit-price column and column 28; when unchecked,
                ' both keep the hidden state set above.
                If chkPrezzo.CheckState = CheckState.Checked Then
                    .ColHidden(4) = False         'valorizzazione del prodotto
                    .ColHidden(28) = False
                End If
                ' When a single register is requested, each unchecked option hides its five
                ' columns at a stride of four: option k hides 7+k, 11+k, 15+k, 19+k and 23+k. For
                ' example, an unchecked option 2 hides 9, 13, 17, 21 and 25.
                If chkTuttiRegistri.CheckState = CheckState.Unchecked Then
                    If _OptRegNum_0.Checked <> True Then
                        .ColHidden(7) = True
                        .ColHidden(11) = True
                        .ColHidden(15) = True
                        .ColHidden(19) = True
                        .ColHidden(23) = True
                    End If
                    If _OptRegNum_1.Checked <> True Then
                        .ColHidden(8) = True
                        .ColHidden(12) = True
                        .ColHidden(16) = True
                        .ColHidden(20) = True
                        .ColHidden(24) = True
                    End If
                    If _OptRegNum_2.Checked <> True Then
                        .ColHidden(9) = True
                        .ColHidden(13) = True
                        .ColHidden(17) = True
                        .ColHidden(21) = True
                        .ColHidden(25) = True
                    End If
                    If _OptRegNum_3.Checked <> True Then
                        .ColHidden(10) = True
                        .ColHidden(14) = True
                        .ColHidden(18) = True
                        .ColHidden(22) = True
                        .ColHidden(26) = True
                    End If

                End If
            End With
            ''----------------------------------------------
            With gridRegIVA
                ' The grid is set up for single-cell selection with no sorting and kept hidden
                ' while rows are appended; it becomes visible only after the totals row is added.
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 24

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ExtendLastCol = False

                For Each col As DataGridViewColumn In .Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                .Visible = False
            End With
            ''---------------------------------------------

            'Inizializzo i Files che mi servono
            BatchRunner.OpenReportTertiaryTable("", True)
            ' The tertiary table opened above serves the document lookups inside the loop, and the
            ' AF table is the movement source scanned below; sx_CloseAll closes the open tables
            ' after the loop.
            BatchRunner.OpenReportExtraColumnAOTable("", True)
            BatchRunner.OpenReportExtraColumnAFTable("", True)

            ' nTotRec is the denominator of the progress percentage; when the filter below
            ' applies, it is replaced by the query's own count so the percentage tracks only the
            ' filtered records.
            Dim nTotRec As Integer = sx_RecCount()
            If chkNoMov.CheckState = CheckState.Checked Then
                'escludo i movimenti che mi hanno rettificato la giacenza
                cFilter = "Appo_Chiave = '' and Mov_Chiave != Appo_Chiave and (Mov_Origine = 0 OR Mov_Origine = 9 OR Mov_Origine = 10 OR Mov_Origine = 99)"
                sx_SetFilter(cFilter)
                Dim nRecv As Integer = sx_Query(cFilter)
                nTotRec = sx_QueryRecCount()
            End If


            ' The toggle starts at 2, so the first article flips it to 1 and stays unshaded, the
            ' second flips it back to 2 and is shaded, and so on.
            cPrezzoQta = 2
            ' sx_ calls act on the work area last chosen with sx_Select, which is why the code
            ' reselects the movement area before reading fields and before skipping.
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_GoTop()

            'azzero le variabili che mi serviranno per il prossimo ciclo di stampa
            Dim cArtPrec As String = "" 'descrizione articolo precedente
            Dim bVariaArt As Boolean = False

            Dim cCodiceArt As String

            ' Compared as-is with the trimmed article field, so a match needs the field to hold
            ' the same upper-case text; an empty box lets every article through.
            cCodiceArt = Trim(UCase(txtCodArticolo.Text))

            ' These sums feed only the footer row built after the loop.
            nTotVA = 0   'totali della riga
            nTotNT = 0
            nTotES = 0
            nTotES2 = 0
            nTotVASTorn = 0
            nTotNTSTorn = 0
            nTotESSTorn = 0
            nTotES2STorn = 0
            nTotVAPT = 0
            nTotNTPT = 0
            nTotESPT = 0
            nTotES2PT = 0
            nTotVADD = 0
            nTotNTDD = 0
            nTotESDD = 0
            nTotES2DD = 0
            nTotVANC = 0
            nTotNTNC = 0
            nTotESNC = 0
            nTotES2NC = 0
            nTotalVal = 0
            nTotalQta = 0

            ' xXcount counts loop passes, including the final pass that finds end of file;
            ' xPercProgressOld keeps the last percentage shown, so the dialog is redrawn only when
            ' the whole-number percentage changes.
            Dim xXcount As Integer = 0
            Dim xPercProgress As Integer = 0
            Dim xPercProgressOld As Integer = 0

            Do
                xXcount += 1
                ' The first pass skips the update because both percentages are still 0. With
                ' nTotRec = 200, pass 3 gives Int(3 / 200 * 100) = Int(1.5) = 1 and pass 4 gives
                ' 2; results are clamped to 1..100, which covers the extra end-of-file pass
                ' pushing the ratio past 100.
                If xXcount > 1 Or xPercProgress <> xPercProgressOld Then
                    xPercProgress = Int(xXcount / nTotRec * 100)
                    If xPercProgress = 0 Then xPercProgress = 1
                    If xPercProgress > 100 Then xPercProgress = 100
                    If xPercProgress <> xPercProgressOld Then
                        fPicture.ProgressBar.Maximum = 100
                        fPicture.ProgressBar.Value = xPercProgress
                        fPicture.labeltop.Text = "Elaborazione movimenti in corso."
                        fPicture.labelfondo.Text = Str(Int(fPicture.ProgressBar.Value / fPicture.ProgressBar.Maximum * 100)) & "%"
                        fPicture.Show()
                        fPicture.Refresh()
                        xPercProgressOld = xPercProgress
                    End If
                End If
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ' End of file is tested after the progress update, so the last pass only refreshes
                ' the dialog before leaving the loop.
                If sx_Eof() <> 0 Then Exit Do


                ' The article code is trimmed here, which matters both for the 13-character
                ' padding of the group key and for the comparison with the previous article.
                Dim cArticolo As String = sx_GetString("32").Trim
                Dim cDescrizione As String = sx_GetString(Apollo.VO_FieldsMov.Mov_Articolo)

                Dim nPrezzo As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_Prezzo)
                Dim cPerc As String = sx_GetString(Apollo.VO_FieldsMov.Mov_Valori).Trim
                Dim cNote01 As String = sx_GetString("31")
                Dim cNumDocTrasf As String = sx_GetString(Apollo.VO_FieldsMov.Mov_ChiaveMag).Trim
                Dim cGRaggruppati As String = sx_GetString(Apollo.VO_FieldsMov.Mov_Magazzino)
                Dim cNredoc As String = sx_GetString(Apollo.VO_FieldsMov.Mov_Magazzino2)
                Dim cCodeEAN As String = sx_GetString("Mov_CodiceEAN")

                Dim cNum As String = sx_GetString(Apollo.VO_FieldsMov.Mov_Numero)
                Dim nPrezLast As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_UltimoPrezzo)

                ' Decides whether this movement is kept; it starts True and the filters below may
                ' switch it.
                Dim bOnlyAutoMov As Boolean = True

                'verifico che ci sia un articolo 
                If cCodiceArt <> "" And cCodiceArt <> cArticolo Then bOnlyAutoMov = False
                'Verifico che ci sia un gruppo e se esclude o include articoli
                If bIsGruppoMerc = True Then
                    Dim cChiaveGrMerc As String
                    ' The seek key is the 15-character group followed by the article padded or cut
                    ' to 13 characters, looked up on the primary cursor. A hit keeps the movement
                    ' unless chkEsclude is ticked; a miss keeps it only when chkEsclude is ticked,
                    ' so the same group can either select or remove its articles.
                    sx_Select(BatchRunner.PrimaryCursor)
                    cChiaveGrMerc = cMerceologica & Mid(cArticolo & Space(13), 1, 13)
                    If sx_Seek(cChiaveGrMerc) <> 0 Then
                        If chkEsclude.Checked = False Then
                            'il gruppo è da stampare
                            bOnlyAutoMov = True
                        Else
                            'il gruppo non va stampato
                            bOnlyAutoMov = False
                        End If
                    Else
                        If chkEsclude.Checked = False Then
                            'il gruppo non va stampato
                            bOnlyAutoMov = False
                        Else
                            'il gruppo è da stampare
                            bOnlyAutoMov = True
                        End If
                    End If
                End If

                ' Returns to the movement area, because the seek above left the primary cursor
                ' selected and the register reads below would otherwise come from it.
                sx_Select(BatchRunner.ReportExtraColumnAFArea)

                'il movimento è quello di un'articolo di interesse
                If bOnlyAutoMov = True Then
                    ' The last purchase price replaces the movement price only when the box is
                    ' ticked and that price is non-zero; a zero last price keeps Mov_Prezzo.
                    If chkLastPrice.Checked = True And nPrezLast <> 0 Then
                        'uso l'ultimo prezzo di acquisto
                        nPrezzo = nPrezLast
                    End If

                    ' RegIVA1..20 land in nTotRegIVA_0..19. Below they are paired as 0-4, 1-5,
                    ' 2-6, 3-7 for the Giac figures and as 8-12, 9-13, 10-14, 11-15 for the PT
                    ' figures, while 16-19 are shown as read.
                    Dim nTotRegIVA_0 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA1)
                    Dim nTotRegIVA_1 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA2)
                    Dim nTotRegIVA_2 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA3)
                    Dim nTotRegIVA_3 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA4)
                    Dim nTotRegIVA_4 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA5)
                    Dim nTotRegIVA_5 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA6)
                    Dim nTotRegIVA_6 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA7)
                    Dim nTotRegIVA_7 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA8)
                    Dim nTotRegIVA_8 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA9)
                    Dim nTotRegIVA_9 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA10)

                    Dim nTotRegIVA_10 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA11)
                    Dim nTotRegIVA_11 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA12)
                    Dim nTotRegIVA_12 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA13)
                    Dim nTotRegIVA_13 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA14)
                    Dim nTotRegIVA_14 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA15)

                    Dim nTotRegIVA_15 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA16)
                    Dim nTotRegIVA_16 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA17)
                    Dim nTotRegIVA_17 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA18)
                    Dim nTotRegIVA_18 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA19)
                    Dim nTotRegIVA_19 As Decimal = sx_GetDouble(Apollo.VO_FieldsMov.Mov_RegIVA20)


                    ' Valuation format follows PaymentTermsDays: 0 gives no decimals; 1, 3 and 4
                    ' give that many; any other value, 2 included, keeps the two-decimal default.
                    cFormatValo = "##########.00"
                    Select Case SessionState.AppState.PaymentTermsDays
                        Case Is = 0
                            cFormatValo = "##########"
                        Case Is = 1
                            cFormatValo = "#########0.0"
                        Case Is = 3
                            cFormatValo = "#########0.000"
                        Case Is = 4
                            cFormatValo = "#########0.0000"
                    End Select

                    ' Quantity format follows ColumnWeights for the current page with the same
                    ' mapping, where case 2 repeats the default. Both patterns are reassigned for
                    ' every accepted movement, and the footer after the loop reuses whatever they
                    ' last received here.
                    cFormatPriz = "##########.00"
                    Select Case SessionState.AppState.ColumnWeights(PageCounter)
                        Case Is = 0
                            cFormatPriz = "##########"
                        Case Is = 1
                            cFormatPriz = "#########0.0"
                        Case Is = 2
                            cFormatPriz = "##########.00"
                        Case Is = 3
                            cFormatPriz = "#########0.000"
                        Case Is = 4
                            cFormatPriz = "#########0.0000"
                    End Select

                    ' Each register figure is formatted once. The Giac strings are registers 1-4
                    ' minus 5-8 and the PT strings are registers 9-12 minus 13-16; for example,
                    ' nTotRegIVA_0 = 10 and nTotRegIVA_4 = 3 make ncVaGiac the formatted 7.
                    Dim ncVa As String = cFormat.Format(nTotRegIVA_0, cFormatPriz)
                    Dim ncNt As String = cFormat.Format(nTotRegIVA_1, cFormatPriz)
                    Dim ncES As String = cFormat.Format(nTotRegIVA_2, cFormatPriz)
                    Dim ncES2 As String = cFormat.Format(nTotRegIVA_3, cFormatPriz)
                    Dim ncVaSTorn As String = cFormat.Format(nTotRegIVA_4, cFormatPriz)
                    Dim ncNtSTorn As String = cFormat.Format(nTotRegIVA_5, cFormatPriz)
                    Dim ncESSTorn As String = cFormat.Format(nTotRegIVA_6, cFormatPriz)
                    Dim ncES2STorn As String = cFormat.Format(nTotRegIVA_7, cFormatPriz)
                    Dim ncVaGiac As String = cFormat.Format(nTotRegIVA_0 - nTotRegIVA_4, cFormatPriz)
                    Dim ncNtGiac As String = cFormat.Format(nTotRegIVA_1 - nTotRegIVA_5, cFormatPriz)
                    Dim ncESGiac As String = cFormat.Format(nTotRegIVA_2 - nTotRegIVA_6, cFormatPriz)
                    Dim ncES2Giac As String = cFormat.Format(nTotRegIVA_3 - nTotRegIVA_7, cFormatPriz)
                    Dim ncVaPT As String = cFormat.Format(nTotRegIVA_8 - nTotRegIVA_12, cFormatPriz)
                    Dim ncNtPT As String = cFormat.Format(nTotRegIVA_9 - nTotRegIVA_13, cFormatPriz)
                    Dim ncESPT As String = cFormat.Format(nTotRegIVA_10 - nTotRegIVA_14, cFormatPriz)
                    Dim ncES2PT As String = cFormat.Format(nTotRegIVA_11 - nTotRegIVA_15, cFormatPriz)
                    Dim ncVaNC As String = cFormat.Format(nTotRegIVA_16, cFormatPriz)
                    Dim ncNtNC As String = cFormat.Format(nTotRegIVA_17, cFormatPriz)
                    Dim ncESNC As String = cFormat.Format(nTotRegIVA_18, cFormatPriz)
                    Dim ncES2NC As String = cFormat.Format(nTotRegIVA_19, cFormatPriz)


                    'totale dell'elemento di riferimento
                    Dim nTotElemento1 As Decimal = (nTotRegIVA_8 - nTotRegIVA_12) + (nTotRegIVA_9 - nTotRegIVA_13) + (nTotRegIVA_10 - nTotRegIVA_14) + (nTotRegIVA_11 - nTotRegIVA_15)
                    ' nTotElemento1 sums the four 8-12 style differences and nTotElemento2 the
                    ' four 0-4 style differences. For example, registers 0..3 = 10, 5, 0, 0 and
                    ' 4..7 = 3, 1, 0, 0 give nTotElemento2 = 7 + 4 = 11.
                    Dim nTotElemento2 As Decimal = (nTotRegIVA_0 - nTotRegIVA_4) + (nTotRegIVA_1 - nTotRegIVA_5) + (nTotRegIVA_2 - nTotRegIVA_6) + (nTotRegIVA_3 - nTotRegIVA_7)

                    ' When not all registers are requested, both sums are narrowed to the pair
                    ' belonging to the ticked option; if no option is ticked, they keep the
                    ' four-register sums. With option 0 in the example above, nTotElemento2
                    ' becomes 7.
                    If chkTuttiRegistri.Checked = False Then
                        If _OptRegNum_0.Checked = True Then
                            nTotElemento1 = nTotRegIVA_8 - nTotRegIVA_12
                            nTotElemento2 = nTotRegIVA_0 - nTotRegIVA_4
                        End If
                        If _OptRegNum_1.Checked = True Then
                            nTotElemento1 = nTotRegIVA_9 - nTotRegIVA_13
                            nTotElemento2 = nTotRegIVA_1 - nTotRegIVA_5
                        End If
                        If _OptRegNum_2.Checked = True Then
                            nTotElemento1 = nTotRegIVA_10 - nTotRegIVA_14
                            nTotElemento2 = nTotRegIVA_2 - nTotRegIVA_6
                        End If
                        If _OptRegNum_3.Checked = True Then
                            nTotElemento1 = nTotRegIVA_11 - nTotRegIVA_15
                            nTotElemento2 = nTotRegIVA_3 - nTotRegIVA_7
                        End If
                    End If

                    ' Net quantity adds both elements, but the valuation uses only nTotElemento2,
                    ' rounded to two decimals with Math.Round's default to-even rule. Price 2.50
                    ' times 7 gives 17.50, while a product of 0.125 would round to 0.12.
                    nTotMov = nTotElemento2 + nTotElemento1
                    nTotCorrettivo = Math.Round(nPrezzo * nTotElemento2, 2)

                    Dim nTotali_Valori As String = cFormat.Format(nTotCorrettivo, cFormatValo)

                    'escludo gli articoli giacenti a 0
                    If chkEscludiGiacenzaZero.Checked = True And nTotElemento2 = 0 Then
                        ' The zero-stock test reads nTotElemento2 after the register narrowing, so
                        ' an article can be dropped under one register option and kept under
                        ' another.
                        bOnlyAutoMov = False
                    End If

                    If bOnlyAutoMov = True Then
                        Dim cStampaQtaTot As String = cFormat.Format(nTotMov, cFormatPriz)
                        ' bCount becomes True once any listed register, a list that leaves out 0,
                        ' 4, 8, 12 and 16, is non-zero for an accepted article; nothing resets it
                        ' inside the loop.
                        If nTotRegIVA_1 <> 0 Or nTotRegIVA_2 <> 0 Or nTotRegIVA_3 <> 0 Or nTotRegIVA_5 <> 0 Or
                            nTotRegIVA_6 <> 0 Or nTotRegIVA_7 <> 0 Or nTotRegIVA_9 <> 0 Or nTotRegIVA_10 <> 0 Or
                            nTotRegIVA_11 <> 0 Or nTotRegIVA_13 <> 0 Or nTotRegIVA_14 <> 0 Or nTotRegIVA_15 <> 0 Or
                            nTotRegIVA_17 <> 0 Or nTotRegIVA_18 <> 0 Or nTotRegIVA_19 <> 0 Then
                            bCount = True
                        End If

                        Dim cNumFat As String = ""
                        Dim cNumFatRedoc As String
                        Dim cNumdDevTrasf As String
                        Dim cNote02 As String
                        ' Movement numbers starting with "LV" (the padding lets Mid work on short
                        ' numbers) blank the group, EAN and document fields and zero the price.
                        ' nTotCorrettivo was already computed, so the valuation keeps the original
                        ' price while the displayed price becomes 0.
                        If Mid(cNum & Space(10), 1, 2) = "LV" Then
                            cGRaggruppati = ""
                            nPrezzo = 0
                            cNumdDevTrasf = ""
                            cNumDocTrasf = "0"
                            cNredoc = ""
                            cCodeEAN = ""
                            cNote02 = ""
                        End If
                        ' Val returns 0 for a zero or non-numeric document number, so only a
                        ' positive number triggers the lookup; the key is the number padded or cut
                        ' to 7 characters, and a hit reads List_DF from the tertiary table.
                        If Val(cNumDocTrasf) > 0 Then
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            If sx_Seek(Mid(cNumDocTrasf & Space(10), 1, 7)) <> 0 Then
                                cNumFat = sx_GetString(Apollo.VO_FieldsListAcq.List_DF)
                            End If
                        End If
                        ' Same 7-character key rule applied to cNredoc, skipped when it is blank.
                        If Trim(cNredoc) <> "" Then
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            If sx_Seek(Mid(cNredoc & Space(10), 1, 7)) <> 0 Then
                                cNumFatRedoc = sx_GetString(Apollo.VO_FieldsListAcq.List_DF)
                            End If
                        End If

                        ' True here means the row is suppressed, not built.
                        Dim bBuildRow As Boolean = False

                        Dim ncUltPriz As String = cFormat.Format(nPrezzo, cFormatValo)

                        ' A new article is detected only against the last article that opened a
                        ' row, so movements of one article are grouped only when consecutive: A,
                        ' B, A yields three article rows. The new row holds code, description,
                        ' EAN, group, price, cPerc and the code again in columns 0-6, then the
                        ' twenty register strings from column 7, then net quantity, valuation and
                        ' cNredoc.
                        If cArticolo <> cArtPrec Then
                            'il movimento è quello di un'articolo di interesse 
                            cArtPrec = cArticolo
                            'Aggiungo la riga alla flexgrid
                            cRowToAdd = cArticolo & vbTab & cDescrizione & vbTab &
                                                            cCodeEAN & vbTab &
                                                            cGRaggruppati & vbTab &
                                                            ncUltPriz & vbTab &
                                                            cPerc & vbTab &
                                                            cArticolo & vbTab &
                                                            ncVa & vbTab & ncNt & vbTab & ncES & vbTab & ncES2 & vbTab &
                                                            ncVaSTorn & vbTab & ncNtSTorn & vbTab & ncESSTorn & vbTab & ncES2STorn & vbTab &
                                                            ncVaGiac & vbTab & ncNtGiac & vbTab & ncESGiac & vbTab & ncES2Giac & vbTab &
                                                            ncVaPT & vbTab & ncNtPT & vbTab & ncESPT & vbTab & ncES2PT & vbTab &
                                                            ncVaNC & vbTab & ncNtNC & vbTab & ncESNC & vbTab & ncES2NC & vbTab &
                                                            cStampaQtaTot & vbTab & nTotali_Valori & vbTab & cNredoc
                            ' The toggle flips only for a new article, so any detail rows that
                            ' follow inherit the shade of their article row.
                            If cPrezzoQta = 1 Then
                                cPrezzoQta = 2
                            Else
                                cPrezzoQta = 1
                            End If


                            ' Footer sums accumulate only here, once per article row; later
                            ' movements of the same article add nothing to them.
                            nTotalQta = nTotalQta + nTotMov
                            nTotalVal = nTotalVal + nTotCorrettivo
                            '----

                            'totali registro iva
                            nTotVA = nTotVA + nTotRegIVA_0
                            nTotNT = nTotNT + nTotRegIVA_1
                            nTotES = nTotES + nTotRegIVA_2
                            nTotES2 = nTotES2 + nTotRegIVA_3

                            nTotVASTorn = nTotVASTorn + nTotRegIVA_4
                            nTotNTSTorn = nTotNTSTorn + nTotRegIVA_5
                            nTotESSTorn = nTotESSTorn + nTotRegIVA_6
                            nTotES2STorn = nTotES2STorn + nTotRegIVA_7

                            nTotVAPT = nTotVAPT + nTotRegIVA_8
                            nTotNTPT = nTotNTPT + nTotRegIVA_9
                            nTotESPT = nTotESPT + nTotRegIVA_10
                            nTotES2PT = nTotES2PT + nTotRegIVA_11

                            nTotVADD = nTotVADD + nTotRegIVA_12
                            nTotNTDD = nTotNTDD + nTotRegIVA_13
                            nTotESDD = nTotESDD + nTotRegIVA_14
                            nTotES2DD = nTotES2DD + nTotRegIVA_15

                            nTotVANC = nTotVANC + nTotRegIVA_16
                            nTotNTNC = nTotNTNC + nTotRegIVA_17
                            nTotESNC = nTotESNC + nTotRegIVA_18
                            nTotES2NC = nTotES2NC + nTotRegIVA_19

                        Else
                            'se il movimento è con lo stesso articolo

                            cRowToAdd = "" & vbTab & cDescrizione & vbTab & vbTab & vbTab & vbTab & vbTab & cArticolo & cNote01
                            ' When single row per article is on, detail rows are not added.
                            If chkRigaSingola.CheckState = CheckState.Checked Then
                                'con la riga singola per articolo non aggiungo la riga
                                bBuildRow = True
                            End If

                        End If

                        ' A detail row carries only the description and, in column 6, the article
                        ' code joined to the note field. It is appended unless single-row mode
                        ' suppressed it, and only after some article has opened a row: movements
                        ' with a blank code seen before the first real article leave cArtPrec
                        ' empty and are dropped.
                        If Len(cArtPrec) > 0 And bBuildRow = False Then
                            'aggiungo la riga alla flexgrid
                            gridRegIVA.AddItem(cRowToAdd, -1)
                            ' The shading spans the whole new row, from column 0 to Cols - 1, and
                            ' uses the toggle's current value.
                            If cPrezzoQta = 2 Then
                                With gridRegIVA
                                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = System.Drawing.Color.WhiteSmoke
                                End With
                            End If
                        End If
                    End If
                End If
                'passo al movimento successivo
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ' Skip(1) advances the movement area; the loop ends on the next pass, when sx_Eof
                ' reports end of file.
                sx_Skip(1)
            Loop

            'chiudo tutti i files
            sx_CloseAll()

            ' Footer strings repeat the per-row arithmetic on the summed totals: Giac is registers
            ' 1-4 minus 5-8 and PT is registers 9-12 minus 13-16. They are formatted with
            ' cFormatPriz as last set in the loop, and the valuation total uses cFormatValo.
            Dim ncVAFoot As String = cFormat.Format(nTotVA, cFormatPriz)
            Dim ncNTFoot As String = cFormat.Format(nTotNT, cFormatPriz)
            Dim ncESFoot As String = cFormat.Format(nTotES, cFormatPriz)
            Dim ncES2Foot As String = cFormat.Format(nTotES2, cFormatPriz)
            Dim ncVASTornFoot As String = cFormat.Format(nTotVASTorn, cFormatPriz)
            Dim ncNTSTornFoot As String = cFormat.Format(nTotNTSTorn, cFormatPriz)
            Dim ncESSTornFoot As String = cFormat.Format(nTotESSTorn, cFormatPriz)
            Dim ncES2STornFoot As String = cFormat.Format(nTotES2STorn, cFormatPriz)
            Dim ncVAGiacFoot As String = cFormat.Format(nTotVA - nTotVASTorn, cFormatPriz)
            Dim ncNTGiacFoot As String = cFormat.Format(nTotNT - nTotNTSTorn, cFormatPriz)
            Dim ncESGiacFoot As String = cFormat.Format(nTotES - nTotESSTorn, cFormatPriz)
            Dim ncES2GiacFoot As String = cFormat.Format(nTotES2 - nTotES2STorn, cFormatPriz)
            Dim ncVAPTFoot As String = cFormat.Format(nTotVAPT - nTotVADD, cFormatPriz)
            Dim ncNTPTFoot As String = cFormat.Format(nTotNTPT - nTotNTDD, cFormatPriz)
            Dim ncESPTFoot As String = cFormat.Format(nTotESPT - nTotESDD, cFormatPriz)
            Dim ncES2PTFoot As String = cFormat.Format(nTotES2PT - nTotES2DD, cFormatPriz)

            Dim ncVANCFoot As String = cFormat.Format(nTotVANC, cFormatPriz)
            Dim ncNTNCFoot As String = cFormat.Format(nTotNTNC, cFormatPriz)
            Dim ncESNCFoot As String = cFormat.Format(nTotESNC, cFormatPriz)
            Dim ncES2NCFoot As String = cFormat.Format(nTotES2NC, cFormatPriz)

            Dim ncnTotVAlo As String = cFormat.Format(nTotalVal, cFormatValo)
            Dim ncnTotQtaFoot As String = cFormat.Format(nTotalQta, cFormatPriz)

            cRowToAdd = "Totali" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & ncVAFoot & vbTab & ncNTFoot & vbTab & ncESFoot & vbTab & ncES2Foot & vbTab &
                                                            ncVASTornFoot & vbTab & ncNTSTornFoot & vbTab & ncESSTornFoot & vbTab & ncES2STornFoot & vbTab &
                                                            ncVAGiacFoot & vbTab & ncNTGiacFoot & vbTab & ncESGiacFoot & vbTab & ncES2GiacFoot & vbTab &
                                                            ncVAPTFoot & vbTab & ncNTPTFoot & vbTab & ncESPTFoot & vbTab & ncES2PTFoot & vbTab &
                                                            ncVANCFoot & vbTab & ncNTNCFoot & vbTab & ncESNCFoot & vbTab & ncES2NCFoot & vbTab &
                                                            ncnTotQtaFoot & vbTab & ncnTotVAlo

            ' The totals row begins with "Totali" and seven tabs so that its first figure lands in
            ' column 7, like the article rows, and it ends with the quantity and valuation totals;
            ' it is appended without shading.
            gridRegIVA.AddItem(cRowToAdd, -1)

            ' The dialog closes only after every row, the totals row included, is in place, and
            ' the grid is then made visible.
            fPicture.Close()
            gridRegIVA.Visible = True

        End Sub

    End Class
End Namespace
