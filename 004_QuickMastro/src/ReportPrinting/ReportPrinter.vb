' Builds a per-account summary of posted movements and shows it in the export form's grid.
' PrintReport first calls DeterminaImporti, which empties the accumulation table, walks the
' movement records of four consecutive modes, splits each record's nine lines into amount
' categories and adds them per account and per month into that table. PrintReport then reads the
' table back in NUMOBB order into a ten-column grid and appends a totals row and footer rows.
' BOOTStTATO then fills the last column with each row's share of the column-8 total. Both routines
' work through the shared Apollo work-area state, so each select, seek and close must happen in
' the order shown.
Imports System.ComponentModel
Imports Apollo
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports GridExport
Imports ModeRouting
Imports ProgressDialogs
Imports Resources2
Imports SessionState

Namespace ReportPrinting
    Module ReportPrinter
        Private Const TB As String = vbTab
        ''' <summary>
        ''' Field-name tables indexed 1 to 12 by month, filled by DeterminaImporti before it reads
        ''' or writes the monthly amount fields; slot 0 and slots 13 to 15 stay Nothing.
        ''' </summary>
        Private CampiRibImp As String() = New String(15) {}
        Private CampiDataPag As String() = New String(15) {}
        Private CampiTotMese As String() = New String(15) {}

        ''' <summary>
        ''' Rebuilds the accumulation table, then lists its records in FLibro.FlexPrint. PCON "2"
        ''' switches the titles and the export tag to the income-statement form, and any other value
        ''' gives the balance-sheet form. stasca picks the current column before sorting, and
        ''' DESCONT is passed on to DeterminaImporti as its account filter. iAnno is not read here.
        ''' </summary>
        Public Sub PrintReport(ByRef FLibro As PrintExportForm, ByRef iAnno As Integer, stasca As String, PCON As String, DESCONT As String)
            Dim ccausa As String
            Dim idiff As Decimal
            Dim iRec As Integer
            Dim riga As Integer
            Dim i As Integer
            Dim scomp As String
            Dim descobbl As String
            Dim v(12) As Double
            Dim c0(12) As String
            Dim Aadd1() As Decimal
            Dim aa1 As Decimal
            Dim aa5 As Decimal
            Dim aa4 As Decimal
            Dim aa3 As Decimal
            Dim aa2 As Decimal
            Dim amov As Decimal
            Dim rows As List(Of String)
            Dim imposobb As Decimal
            Dim strq As String
            Dim tStatoLibro As String
            Dim numobbsol As Decimal
            Dim ipoI As Integer

            ' Must run first: everything below reads the table that this call empties and refills.
            ' Its return value is not checked, so the listing shows whatever rows were committed
            ' before any early exit.
            DeterminaImporti(PCON, DESCONT)

            ' Reads DESCAUSEST from the first record of the amount-column table; that name is both
            ' a row to leave out of the listing and the label of the last footer row.
            BatchRunner.OpenReportAmountColumnTable("", True)
            ApolloAPI.sx_Go(1)
            descobbl = ApolloAPI.sx_GetString("DESCAUSEST")
            ApolloAPI.sx_Close()
            ' With no name set, the label falls back to PATRIMONIALE and no COMPANN text is shown
            ' beside it.
            If descobbl = "" Then
                descobbl = "PATRIMONIALE"
                scomp = ""
            Else
                ' Otherwise the name is looked up by the STATOPA tag in the tertiary table, and
                ' its trimmed COMPANN text, or an empty string when the seek fails, goes beside it
                ' in the footer.
                BatchRunner.OpenReportTertiaryTable("", True)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("STATOPA"))
                If ApolloAPI.sx_Seek(descobbl) <> 0 Then
                    scomp = ApolloAPI.sx_GetString("COMPANN").Trim()
                Else
                    scomp = ""
                End If
                ApolloAPI.sx_Close()
            End If

            ' Progress is set by hand to fixed steps, 11 here and 18 before the percentages; the
            ' label is Value over Maximum times 100, truncated.
            Dim lstopr As New ProgressForm
            lstopr.labeltop.Text = "Letture Movimenti"
            lstopr.ProgressBar.Value = 11
            lstopr.labelfondo.Text = Str(Int((lstopr.ProgressBar.Value / lstopr.ProgressBar.Maximum) * 100)) + "%"
            lstopr.Show()
            lstopr.Refresh()
            For i = 1 To 12
                v(i) = 0
                c0(i) = ""
            Next
            Dim kt As Integer
            ' Ten columns: 0 account code, 1 description, 2 record count, 3 to 8 amounts, 9
            ' percentage. Column 1 gets the wide 400 width for the description text.
            With FLibro.FlexPrint
                .ColumCount = 10
                .set_ColWidth(0, 75)
                .set_ColWidth(1, 400)
                .set_ColWidth(2, 70)
                .set_ColWidth(3, 110)
                .set_ColWidth(4, 110)
                .set_ColWidth(5, 110)
                .set_ColWidth(6, 110)
                .set_ColWidth(7, 110)
                .set_ColWidth(8, 110)
                .set_ColWidth(9, 60)
                .FixedRows = 1
                If PCON = "2" Then
                    tStatoLibro = "CONTO ECONOMICO" + AppState.SpacerThirty
                    FLibro.Text = "RIEPILOGO MOVIMENTI CONTO ECONOMICO"
                    FLibro.ExportFileTag = "IMPORTO RICAVI"
                Else
                    tStatoLibro = "STATO PATRIMONIALE" + AppState.SpacerThirty
                    FLibro.Text = "RIEPILOGO MOVIMENTI STATO PATRIMONIALE"
                    FLibro.ExportFileTag = "VALORE"
                End If

                ' Columns 3 to 8 carry month names as headers, while the values placed under them
                ' are the per-account totals written by DeterminaImporti, in the order set at the
                ' row-building step.
                .HeaderTextValue(0, "CODICE")
                .HeaderTextValue(1, tStatoLibro)
                .HeaderTextValue(2, "CONTO")
                .HeaderTextValue(3, "GENNAIO")
                .HeaderTextValue(4, "FEBBRAIO")
                .HeaderTextValue(5, "MARZO")
                .HeaderTextValue(6, "APRILE")
                .HeaderTextValue(7, "MAGGIO")
                .HeaderTextValue(8, "GIUGNO")
                .HeaderTextValue(9, "%")
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 28
                .set_ColAlignment(1, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .DecimalSeparator = ","
                ' Column 2 holds whole counts shown with n0; columns 3 to 9 are right-aligned
                ' doubles with two decimals and a comma as decimal separator.
                .set_ColDataType(2, GetType(Integer))
                .set_ColNumFormat(2, "n0")
                For kt = 3 To 9
                    .set_ColAlignment(kt, Windows.Forms.DataGridViewContentAlignment.MiddleRight)
                    .set_ColDataType(kt, GetType(Double))
                    .set_ColNumFormat(kt, "n2")
                Next
                'imposti tutti allineamento centro per gli head testate 
                For kt = 0 To 9
                    .Columns(kt).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                Next
            End With

            ' Rows are gathered as tab-separated strings and handed to the grid in one AddItems
            ' call after the loop.
            rows = New List(Of String)()
            BatchRunner.OpenReportExtraColumnAHTable("", True)
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAHArea)
            ' Records are read in NUMOBB tag order; the later Sort_Manuale call decides the final
            ' row order.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("NUMOBB"))
            ApolloAPI.sx_GoTop()

            ' Aadd1 is indexed by grid column, so Aadd1(8) is the column-8 total; ReDim gives 13
            ' zeroed slots.
            ReDim Aadd1(12)
            ' An empty table ends the report with a warning, and the grid is not made visible on
            ' this path.
            If ApolloAPI.sx_Eof() <> 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Nessun dato da elaborare. Verificare che l'utente disopnga dei diritti di lettura sulle tabelle.", MsgBoxStyle.Exclamation, "Attenzione")
                ApolloAPI.sx_Close()
                lstopr.Close()
            Else
                Do
                    ' imposobb and amov read the same IMPOSOBB field; amov is the one placed in
                    ' the row.
                    imposobb = ApolloAPI.sx_GetDouble("IMPOSOBB")
                    strq = ApolloAPI.sx_GetString("DESCOBB")
                    ccausa = ApolloAPI.sx_GetString("COBBLIGO")
                    aa1 = ApolloAPI.sx_GetDouble("AMOVAVZ1")
                    aa2 = ApolloAPI.sx_GetDouble("AMOVAVZ2")
                    aa3 = ApolloAPI.sx_GetDouble("AMOVAVZ3")
                    aa4 = ApolloAPI.sx_GetDouble("AMOVAVZ4")
                    aa5 = ApolloAPI.sx_GetDouble("AMOVAVZ5")
                    amov = ApolloAPI.sx_GetDouble("IMPOSOBB")
                    numobbsol = ApolloAPI.sx_GetDouble("NUMOBBSOL")
                    ' The record whose DESCOBB equals the DESCAUSEST name is left out of the list
                    ' and out of iRec, which counts the listed rows.
                    If strq <> descobbl Then
                        With FLibro.FlexPrint
                            ' Row layout by column: DESCOBB, COBBLIGO, NUMOBBSOL, AMOVAVZ1,
                            ' AMOVAVZ2, AMOVAVZ3, IMPOSOBB, AMOVAVZ5, AMOVAVZ4, then 0 as a
                            ' placeholder that BOOTStTATO overwrites. AMOVAVZ4 thus lands in
                            ' column 8, the base of the percentages.
                            rows.Add(strq + TB + ccausa + TB + numobbsol.ToString("n0") + TB + aa1.ToString("n2") + TB + aa2.ToString("n2") + TB + aa3.ToString("n2") + TB + amov.ToString("n2") + TB + aa5.ToString("n2") + TB + aa4.ToString("n2") + TB + 0.ToString("n2"))
                            iRec += 1
                        End With
                    End If
                    ' Skip comes before the Eof test, so the body runs at least once; the Eof
                    ' check before the Do makes that first pass valid.
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop

                For ipoI = 2 To 8
                    Aadd1(ipoI) = 0
                Next

                With FLibro.FlexPrint
                    .AddItems(rows, -1)
                    ' Sums columns 2 to 9 over every grid row by converting each cell's text to
                    ' Decimal, skipping blank cells. Column 9 holds only the 0 placeholder at this
                    ' point, so Aadd1(9) ends as 0. Example: column-8 cells 250 and 750 give
                    ' Aadd1(8) = 1000.
                    For riga = 0 To .RowCount - 1
                        For ipoI = 2 To 9
                            If Trim(.get_TextMatrix(riga, ipoI)) <> "" Then
                                Aadd1(ipoI) += .get_TextMatrix(riga, ipoI)
                            End If
                        Next
                    Next

                    ' idiff, the column-8 total, is the denominator for every percentage.
                    idiff = Aadd1(8)

                    ' Row 0 is made current, and stasca then picks the current column: ORD column
                    ' 0, INC column 1, IMP column 8; any other value leaves column 0.
                    .RowSel = 0
                    .Row = 0
                    .ColSel = 0
                    .Col = 0

                    If stasca = "ORD" Then
                        .ColSel = 0
                        .Col = 0
                    End If

                    If stasca = "INC" Then
                        .ColSel = 1
                        .Col = 1
                    End If

                    If stasca = "IMP" Then
                        .ColSel = 8
                        .Col = 8
                    End If
                    ' Sorting happens before the footer rows are added, so the totals and labels
                    ' stay below the data.
                    .Sort_Manuale(New Integer(0) {}, ListSortDirection.Ascending, 0)
                    ' Totals row: count total in column 2 with n0, amount totals in 3 to 8 and
                    ' Aadd1(9) in 9. Its column 8 equals idiff, so BOOTStTATO gives it a share of
                    ' 1,00 when idiff is not zero.
                    .AddItem("TOTALI" + TB + TB + Aadd1(2).ToString("n0") + TB + Aadd1(3).ToString("n2") + TB + Aadd1(4).ToString("n2") + TB + Aadd1(5).ToString("n2") + TB + Aadd1(6).ToString("n2") + TB + Aadd1(7).ToString("n2") + TB + Aadd1(8).ToString("n2") + TB + Aadd1(9).ToString("n2"), -1)
                    If PCON = "2" Then
                        ' The count row uses iRec, the number of listed records, not the NUMOBBSOL
                        ' total.
                        .AddItem("N. RICAVI INSERITI" + TB + iRec.ToString("n0"), -1)
                    Else
                        .AddItem("N. RATE INSERITE" + TB + iRec.ToString("n0"), -1)
                    End If
                    ' These four rows after the totals are the ones BOOTStTATO leaves untouched;
                    ' adding or removing a footer row here changes which rows get a percentage.
                    .AddItem("", -1)
                    .AddItem("Totali al netto saldo iniziale", -1)
                    .AddItem(descobbl + TB + scomp, -1)
                End With

                ApolloAPI.sx_Close()
                lstopr.ProgressBar.Value = 18
                lstopr.labelfondo.Text = Str(Int((lstopr.ProgressBar.Value / lstopr.ProgressBar.Maximum) * 100)) + "%"
                lstopr.Show()
                lstopr.Refresh()
                ' Percentages are filled after the footer rows exist, since BOOTStTATO measures
                ' its range from the end of the grid.
                Call BOOTStTATO(FLibro, idiff)

                lstopr.Close()
                FLibro.FlexPrint.Visible = True
            End If

        End Sub


        ''' <summary>
        ''' Writes into column 9 of each covered row its column-8 value divided by tot, with two
        ''' decimals. The value is a fraction, not multiplied by 100: 250 over a tot of 1000 shows
        ''' 0,25. A zero tot or a blank column-8 cell gives 0, so no division by zero is attempted.
        ''' </summary>
        Private Sub BOOTStTATO(ByRef FLibro As PrintExportForm, tot As Decimal)
            Dim I As Integer
            Dim PERC0 As Decimal
            With FLibro.FlexPrint
                ' RowCount - 5 as the inclusive bound leaves out the last four rows (count row,
                ' blank row and two label rows), while the TOTALI row just above them is included.
                For I = 0 To .RowCount - 5
                    If tot <> 0 And .get_TextMatrix(I, 8) <> "" Then
                        PERC0 = AmountFormatter.ParseDecimalOrZero(.get_TextMatrix(I, 8)) / tot
                    Else
                        PERC0 = 0
                    End If
                    .set_TextMatrix(I, 9, PERC0.ToString("n2"))
                Next
            End With
        End Sub

        ''' <summary>
        ''' Rebuilds the accumulation table from the movement records. Returns 0 when it finishes,
        ''' when ModeRouter reports 3, or when the user cancels on an unknown line type; returns -1
        ''' when the user cancels, or cannot continue, on an account that no lookup finds. Each
        ''' early exit closes all Apollo areas and the progress form first, and rows committed
        ''' before it stay in the table.
        ''' </summary>
        Private Function DeterminaImporti(ByVal PCON As String, DESCONT As String) As Short
            Dim pc0, pc1 As Integer
            Dim kres As Short
            Dim sMese As String
            Dim f As Integer
            Dim numobbsol As Integer
            Dim imposobb, amov5, amov4, amov3, amov2, amov1 As Decimal
            Dim codExt, codAlt, descConto, ccausa As String
            Dim trovato As Integer
            Dim impSegno As Decimal
            Dim segno As Integer
            Dim campo2 As String
            Dim np As Integer
            Dim statoSegno, rigaCont As String
            Dim avz1, avz2, avz3, impos, ribimp As Decimal
            Dim segnoCap As Object
            Dim importo As Decimal
            Dim conto, str4, Dtamov, codi, ddata As String
            Dim npp, npi, pROGtmp, iTrow, ip0 As Integer
            Dim modemov As String
            Dim limitaz As Integer
            Dim campo1 As String
            Dim includi As Boolean
            Dim tipoRiga(15) As String
            Dim contoRiga(15) As String
            Dim impRiga(15) As Decimal
            Dim codIvaRiga(15) As String
            Dim flag1Riga(15) As String
            Dim flag2Riga(15) As String
            Dim ribRiga(15) As String
            Dim TSM(15) As Decimal
            Dim TSV(15) As Decimal
            Dim TSD(15) As Decimal
            ' The field names must be in place before the first record, since both the read loop
            ' and the write-back loop go through these tables.
            CampiRibImp(1) = "RIBIMP1"
            CampiRibImp(2) = "RIBIMP2"
            CampiRibImp(3) = "RIBIMP3"
            CampiRibImp(4) = "RIBIMP4"
            CampiRibImp(5) = "RIBIMP5"
            CampiRibImp(6) = "RIBIMP6"
            CampiRibImp(7) = "RIBIMP7"
            CampiRibImp(8) = "RIBIMP8"
            CampiRibImp(9) = "RIBIMP9"
            CampiRibImp(10) = "RIBIMP10"
            CampiRibImp(11) = "RIBIMP11"
            CampiRibImp(12) = "RIBIMP12"
            CampiDataPag(1) = "DATAPAG1"
            CampiDataPag(2) = "DATAPAG2"
            CampiDataPag(3) = "DATAPAG3"
            CampiDataPag(4) = "DATAPAG4"
            CampiDataPag(5) = "DATAPAG5"
            CampiDataPag(6) = "DATAPAG6"
            CampiDataPag(7) = "DATAPAG7"
            CampiDataPag(8) = "DATAPAG8"
            CampiDataPag(9) = "DATAPAG9"
            CampiDataPag(10) = "DATAPAG10"
            CampiDataPag(11) = "DATAPAG11"
            CampiDataPag(12) = "DATAPAG12"
            CampiTotMese(1) = "TOTPMESE1"
            CampiTotMese(2) = "TOTPMESE2"
            CampiTotMese(3) = "TOTPMESE3"
            CampiTotMese(4) = "TOTPMESE4"
            CampiTotMese(5) = "TOTPMESE5"
            CampiTotMese(6) = "TOTPMESE6"
            CampiTotMese(7) = "TOTPMESE7"
            CampiTotMese(8) = "TOTPMESE8"
            CampiTotMese(9) = "TOTPMESE9"
            CampiTotMese(10) = "TOTPMESE10"
            CampiTotMese(11) = "TOTPMESE11"
            CampiTotMese(12) = "TOTPMESE12"
            BatchRunner.RunOrderedPageBatch("", True)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("STATOPA"))
            ' Zap and Pack empty the accumulation table so every run totals from zero; without
            ' them a second run would add the same movements onto the records left by the first.
            BatchRunner.OpenReportExtraColumnAHTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_Zap()
            ApolloAPI.sx_Pack()
            BatchRunner.OpenReportTertiaryTable("", True)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("STATOPA"))
            ' limitaz is the first of four mode numbers to process: 17 to 20 normally, 21 to 24
            ' when PCON is "2". It also picks the progress label and the sign-character test
            ' below.
            limitaz = 17
            If PCON = "2" Then
                limitaz = 21
            End If

            Dim lstopr As New ProgressForm
            lstopr.labeltop.Text = "Letture  Saldi"
            lstopr.Text = StringTable.GetString2(1179546)
            lstopr.ProgressBar.Value = 1
            lstopr.labelfondo.Text = Str(Int((lstopr.ProgressBar.Value / lstopr.ProgressBar.Maximum) * 100)) + "%"
            lstopr.Show()
            lstopr.Refresh()

            If limitaz = 17 Then
                modemov = " MANUALE"
            Else
                modemov = "MOVIMENTO "
            End If

            ' Each pass applies one mode through ModeRouter and then reads the Setting144 area
            ' from the top; a pROGtmp of 3 back from ApplyMode ends the whole run with result 0.
            For ip0 = 0 To 3
                iTrow = limitaz + ip0
                pROGtmp = 0
                ModeRouter.ApplyMode(iTrow, pROGtmp, "")
                If pROGtmp = 3 Then
                    ApolloAPI.sx_CloseAll()
                    kres = 0
                    lstopr.Close()
                    GoTo ESCI_Det_Importi
                End If
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("STATOPA"))
                ApolloAPI.sx_GoTop()
                ' npi is the record count used for the progress percentage.
                npi = ApolloAPI.sx_RecCount()
                npp = 0
                ApolloAPI.sx_Select(BatchRunner.Setting144)

                Do While Not ApolloAPI.sx_Eof()
                    npp += 1
                    ' On the first record of a pass pc0 equals pc1, so the bar is first updated on
                    ' the second record. The percent is Int(npp / npi * 100) clamped to 1..100;
                    ' record 37 of 200 gives 18.
                    If npp > 1 Or Not pc0 = pc1 Then
                        pc1 = Int((npp / npi) * 100)
                        If pc1 = 0 Then pc1 = 1
                        If pc1 > 100 Then pc1 = 100
                        lstopr.ProgressBar.Maximum = 100
                        lstopr.ProgressBar.Value = pc1
                        lstopr.labeltop.Text = modemov
                        lstopr.labelfondo.Text = Str(Int((lstopr.ProgressBar.Value / lstopr.ProgressBar.Maximum) * 100)) + "%"
                        pc0 = pc1
                        lstopr.Show()
                        lstopr.Refresh()
                    End If
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ccausa = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    ddata = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    codi = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    ' Dtamov rebuilds ddata as two characters, separator, two characters,
                    ' separator, four characters; sMese later takes its characters 4 and 5, which
                    ' with a one-character separator are ddata's characters 3 and 4.
                    Dtamov = Mid(ddata, 1, 2) + StringTable.GetString2(666) + Mid(ddata, 3, 2) + StringTable.GetString2(666) + Mid(ddata, 5, 4)
                    ' The header field is fixed-width: characters 1 to 7 are the account code, 8
                    ' to 16 the amount passed through DecodeAmountText and Val, and 17 the sign
                    ' character.
                    str4 = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    conto = Mid(str4, 1, 7)
                    importo = Val(AmountFormatter.DecodeAmountText(Mid(str4, 8, 9)))
                    segnoCap = Mid(str4, 17, 1)
                    ribimp = 0
                    impos = 0
                    avz3 = 0
                    avz2 = 0
                    avz1 = 0
                    rigaCont = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    ' Padding with 17 spaces makes a short field yield a blank sign character
                    ' instead of an empty string, which falls through to segno = 1.
                    statoSegno = Mid(rigaCont + Space(17), 17, 1)
                    ' Each record carries nine lines, a type field and a fixed-width line field
                    ' per slot, with field names built from a prefix plus the slot number 1 to 9.
                    For np = 1 To 9
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        campo1 = StringTable.GetString2(135162) + Trim(Str(np))
                        tipoRiga(np) = ApolloAPI.sx_GetString(campo1).Trim()
                        campo2 = StringTable.GetString2(134930) + Trim(Str(np))
                        ' Line layout: 1-7 account, 8-16 amount, 17-19 code, 20-28 second amount,
                        ' 29 and 30 single-character flags.
                        str4 = ApolloAPI.sx_GetString(campo2)
                        contoRiga(np) = Mid(str4, 1, 7)
                        impRiga(np) = Val(AmountFormatter.DecodeAmountText(Mid(str4, 8, 9)))
                        codIvaRiga(np) = Mid(str4, 17, 3)
                        flag1Riga(np) = Mid(str4, 29, 1)
                        flag2Riga(np) = Mid(str4, 30, 1)
                        ribRiga(np) = AmountFormatter.DecodeAmountText(Mid(str4, 20, 9))
                        ' The sign rule depends on the mode range: from 21 up the sign character
                        ' is compared with one table string, below 21 with another; a match gives
                        ' -1, anything else +1.
                        If Not (limitaz < 21) Then
                            If statoSegno = StringTable.GetString2(46) Then
                                segno = -1
                            Else
                                segno = 1
                            End If
                        Else
                            If statoSegno = StringTable.GetString2(64) Then
                                segno = -1
                            Else
                                segno = 1
                            End If
                        End If
                        impSegno = impRiga(np) * segno
                        ' This runs once per line, nine times per record, and segno is the same on
                        ' every pass, so with segno -1 importo flips nine times and ends negated:
                        ' 100 becomes -100.
                        importo = importo * segno
                        ' A line whose type starts with the table character, is numeric and above
                        ' zero, or is blank in its first six characters counts toward ribimp and
                        ' impos; an empty type pads to six spaces and so lands here.
                        If Mid(tipoRiga(np) + Space(1), 1, 1) = StringTable.GetString2(342) Or Val(tipoRiga(np)) > 0 Or Mid(tipoRiga(np) + Space(6), 1, 6) = Space(6) Then
                            ribimp += Val(ribRiga(np)) * segno
                            impos = impos + impSegno
                        Else
                            ' Other types are matched by first character to avz2, avz3 or avz1;
                            ' trovato records whether any matched.
                            trovato = 0
                            If Mid(tipoRiga(np) + Space(1), 1, 1) = StringTable.GetString2(360) Then
                                avz2 = avz2 + impSegno
                                trovato = 1
                            End If
                            If Mid(tipoRiga(np) + Space(1), 1, 1) = StringTable.GetString2(330) Then
                                avz3 = avz3 + impSegno
                                trovato = 1
                            End If
                            If Mid(tipoRiga(np) + Space(1), 1, 1) = StringTable.GetString2(70) Then
                                avz1 = avz1 + impSegno
                                trovato = 1
                            End If
                            ' An unmatched type asks the user: Cancel ends the run with result 0,
                            ' while OK drops this line's amount and continues.
                            If trovato = 0 Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(386254) + tipoRiga(np) + StringTable.GetString2(386988) + AmountFormatter.NormalizeTextSafe(ccausa), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Attenzione") = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    kres = 0
                                    lstopr.Close()
                                    GoTo ESCI_Det_Importi
                                End If
                            End If
                        End If
                    Next
                    ' The account is looked up in the accumulation table only to choose the branch
                    ' that resolves its description and codes.
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAHArea)
                    If ApolloAPI.sx_Seek(conto) = 0 Then
                        If limitaz > 16 Then
                            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            ' An account missing from AnagraficaArea asks the user. Cancel stops
                            ' with result -1; OK takes the COMPANN text from ReportTertiaryTableArea and
                            ' sets codAlt and codExt to spaces, so the DESCONT filter below treats
                            ' codAlt as blank.
                            If ApolloAPI.sx_Seek(conto) = 0 Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1178656) + conto + StringTable.GetString2(1178820) + ccausa, MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    kres = -1
                                    lstopr.Close()
                                    GoTo ESCI_Det_Importi
                                End If
                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                ApolloAPI.sx_Seek(conto)
                                descConto = ApolloAPI.sx_GetString("COMPANN")
                                codAlt = Space(11)
                                codExt = Space(16)
                            Else
                                ' Found in ThirdCursor2: the description and both codes come from
                                ' its fields.
                                descConto = ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                                codAlt = ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                                codExt = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                            End If
                        Else
                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            If ApolloAPI.sx_Seek(conto) <> 0 Then
                                descConto = ApolloAPI.sx_GetString("COMPANN")
                                codAlt = Space(11)
                                codExt = Space(16)
                            Else
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1178656) + conto + StringTable.GetString2(1178820) + ccausa, MsgBoxStyle.Exclamation, "Attenzione")
                                ApolloAPI.sx_CloseAll()
                                kres = -1
                                lstopr.Close()
                                GoTo ESCI_Det_Importi
                            End If
                        End If
                    Else
                        ' An account already in the accumulation table is resolved the same way:
                        ' ThirdCursor2 first, then on OK the COMPANN text from the tertiary table
                        ' with blank codes, and on Cancel result -1.
                        ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                        If ApolloAPI.sx_Seek(conto) = 0 Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1178656) + conto + StringTable.GetString2(1178820) + ccausa, MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                                ApolloAPI.sx_CloseAll()
                                kres = -1
                                lstopr.Close()
                                GoTo ESCI_Det_Importi
                            End If
                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            ApolloAPI.sx_Seek(conto)
                            descConto = ApolloAPI.sx_GetString("COMPANN")
                            codAlt = Space(11)
                            codExt = Space(16)
                        Else
                            descConto = ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                            codAlt = ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                            codExt = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                        End If
                    End If
                    ' DESCONT filters accounts by codAlt: one table value keeps only accounts with
                    ' a non-blank codAlt, another keeps only blank ones, and any other value keeps
                    ' all.
                    includi = True
                    If DESCONT = StringTable.GetString2(271438) Then
                        If Trim(codAlt) = "" Then includi = False
                    End If
                    If DESCONT = StringTable.GetString2(271406) Then
                        If Trim(codAlt) <> "" Then includi = False
                    End If
                    If includi Then
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAHArea)
                        ' Existing account totals are loaded to be added to; a new account gets a
                        ' blank record with code, description and both codes written, and zero
                        ' running totals.
                        If ApolloAPI.sx_Seek(conto) <> 0 Then
                            amov1 = ApolloAPI.sx_GetDouble("AMOVAVZ1")
                            amov2 = ApolloAPI.sx_GetDouble("AMOVAVZ2")
                            amov3 = ApolloAPI.sx_GetDouble("AMOVAVZ3")
                            amov4 = ApolloAPI.sx_GetDouble("AMOVAVZ4")
                            amov5 = ApolloAPI.sx_GetDouble("AMOVAVZ5")
                            imposobb = ApolloAPI.sx_GetDouble("IMPOSOBB")
                            numobbsol = CInt(ApolloAPI.sx_GetDouble("NUMOBBSOL"))
                        Else
                            ApolloAPI.sx_AppendBlank()
                            ' DESCOBB takes the account code and COBBLIGO the description, which
                            ' is why PrintReport shows DESCOBB under CODICE.
                            ApolloAPI.sx_Replace("DESCOBB", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(conto))
                            ApolloAPI.sx_Replace("COBBLIGO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(descConto))
                            ApolloAPI.sx_Replace(StringTable.GetString2(1178886), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codExt))
                            ApolloAPI.sx_Replace(StringTable.GetString2(153898), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codAlt))
                            amov1 = 0
                            amov2 = 0
                            amov3 = 0
                            amov4 = 0
                            amov5 = 0
                            imposobb = 0
                            numobbsol = 0
                        End If
                        ' Monthly totals are read from whichever record is current after the seek
                        ' or the append.
                        For f = 1 To 12
                            TSM(f) = ApolloAPI.sx_GetDouble(CampiTotMese(f))
                            TSV(f) = ApolloAPI.sx_GetDouble(CampiRibImp(f))
                            TSD(f) = ApolloAPI.sx_GetDouble(CampiDataPag(f))
                        Next
                        ' The month number from the movement date picks the slot: characters
                        ' reading 03 add to slot 3. Slots 0 and 13 to 15 exist in the arrays but
                        ' are never written back, and a value above 15 falls outside the arrays.
                        sMese = Val(Mid(Dtamov, 4, 2))
                        TSM(sMese) = TSM(sMese) + importo
                        TSV(sMese) = TSV(sMese) + ribimp
                        TSD(sMese) = TSD(sMese) + impos
                        ' Per-account totals: AMOVAVZ4 sums importo, AMOVAVZ5 ribimp, IMPOSOBB
                        ' impos, AMOVAVZ1 to 3 the avz amounts, and NUMOBBSOL counts the
                        ' movements.
                        amov4 = amov4 + importo
                        amov5 = amov5 + ribimp
                        imposobb = imposobb + impos
                        amov3 = amov3 + avz3
                        amov1 = amov1 + avz1
                        amov2 = amov2 + avz2
                        numobbsol += 1
                        ' Reselects the accumulation area, since the lookups above may have left
                        ' another area current, before the values are put and committed.
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAHArea)
                        ApolloAPI.sx_PutDouble("AMOVAVZ1", CDbl(amov1))
                        ApolloAPI.sx_PutDouble("AMOVAVZ2", CDbl(amov2))
                        ApolloAPI.sx_PutDouble("AMOVAVZ3", CDbl(amov3))
                        ApolloAPI.sx_PutDouble("AMOVAVZ4", CDbl(amov4))
                        ApolloAPI.sx_PutDouble("AMOVAVZ5", CDbl(amov5))
                        ApolloAPI.sx_PutDouble("IMPOSOBB", CDbl(imposobb))
                        ApolloAPI.sx_PutDouble("NUMOBBSOL", numobbsol)
                        ApolloAPI.sx_Commit()
                        ' Monthly fields are written back in the same layout they were read, with
                        ' a commit after each month.
                        For f = 1 To 12
                            ApolloAPI.sx_PutDouble(CampiTotMese(f), CDbl(TSM(f)))
                            ApolloAPI.sx_PutDouble(CampiDataPag(f), CDbl(TSD(f)))
                            ApolloAPI.sx_PutDouble(CampiRibImp(f), CDbl(TSV(f)))
                            ApolloAPI.sx_Commit()
                        Next
                    End If
                    ' Setting144 must be current again before Skip, since the pointer being
                    ' advanced is the movement cursor.
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_Close()
            Next

            ' Normal end: each area is closed by name, then CloseAll, and the result is 0.
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAHArea)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_CloseAll()
            lstopr.Close()
            kres = 0
' Every early exit jumps here after closing the areas and the progress form, so kres carries the 0
' or -1 set just before the jump.
ESCI_Det_Importi:
            Return kres

        End Function
    End Module
End Namespace
