' Builds a seven-column, read-only grid report that has twelve monthly rows in each of two
' sections, followed by summary rows, and then offers to export the grid to a file. Figures come
' from table records reached through BatchRunner and the sx_ cursor calls. Each read uses
' whichever cursor was opened or selected last, so the order of open, select, go and close calls
' matters. When AppState.PeriodType equals GetString2(16802), the month records other than 3, 6, 9
' and 12 are first overwritten with zeros and committed. Totals from the first section stay alive
' into the second and feed the final yearly row. Header text comes from a separate record, and the
' finished grid is handed to ExcelExport.
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports Data
Imports SessionState
Imports CsvSupport
Imports AmountTools
Imports ApolloFormatting

Namespace StatementReports
Module ReportExporter
    ''' <summary>
    ''' All state lives in local variables, so nothing carries over between calls. The first-section
    ''' totals (impvers, tot_impimp, tot_imparz, tot_ccp, SALDOFINALE) are never reset before the
    ''' second section, because the last row reuses them.
    ''' </summary>
    Public Sub BuildStatementGrid()
        Dim tot_importototale As Decimal = 0
        Dim str_TOTALE As String = ""
        Dim str_SALDO As String = ""
        Dim app_causale As String = ""
        Dim app_importo As Decimal
        Dim app_STR_iva As String = ""
        Dim str_differenza As String = ""
        Dim app_STR_totale As String = ""
        Dim app_STR_imponibile As String = ""
        Dim app_STR_imposta As String = ""
        Dim app_STR_saldo As String = ""
        Dim str_aliquota As String = ""
        Dim str_accantonamento As String = ""
        Dim str_imponibile As String = ""
        Dim appstrdatapag As String = ""
        Dim appnumdoc As String = ""
        Dim impaccant As Decimal
        Dim impaverecs1 As Decimal
        Dim impcs1ddare As Decimal
        Dim tot_avere As Decimal
        Dim tot_versato As Decimal
        Dim tot_dovuto As Decimal
        Dim app_ragsoc_cliente As String = ""
        Dim app_RIGA_FINALE As String = ""
        Dim app_RIGA As String = ""
        Dim app_ragsoc_fornitore As String = ""
        Dim str_importoquote_dp As String = ""
        Dim str_importototale As String = ""
        Dim str_importoquote_ccp As String = ""
        Dim str_imptotale As String = ""
        Dim str_saldo_riga As String = ""
        Dim str_imparz As String = ""
        Dim str_impimp As String = ""
        Dim appimptot As Decimal
        Dim importoquote_ccp As Decimal
        Dim appimpivare As Decimal
        Dim appimptotale As Decimal
        Dim appimpivaimp As Decimal
        Dim appimpimp As Decimal
        Dim appimparz As Decimal
        Dim appimpiva As Decimal
        Dim importototale As Decimal
        Dim importo4 As Decimal
        Dim importo3 As Decimal
        Dim importo2 As Decimal
        Dim importo1 As Decimal
        Dim appconto As String = ""
        Dim i As Integer
        Dim importoquote_dp As Decimal
        Dim SALDOFINALE As Decimal
        Dim impvers As Decimal
        Dim tot_ccp As Decimal
        Dim tot_imptotale As Decimal
        Dim tot_progressivo As Decimal
        Dim appimprol As Decimal
        Dim tot_impimp As Decimal
        Dim tot_imparz As Decimal
        Dim passfin As Integer
        Dim quotefin As Integer
        Dim impfin As Integer
        Dim totalfin As Integer
        Dim lfin As Integer
        Dim app_descrizioni As String = ""
        Dim totale_finale As String = ""
        Dim DESTINAZIONE As String = ""
        Dim REFERENTE As String = ""
        Dim impdifferenza As Decimal
        Dim varg As QuickMastro.DateFormatter = New QuickMastro.DateFormatter

        ' Reads two text fields from the first record of this table and then closes it.
        ' totale_finale is later inserted into the second section's header row.
        BatchRunner.ProcessFifthQueue("", True)
        sx_GoTop()
        totale_finale = sx_GetString(GetString2(389292))
        app_descrizioni = sx_GetString(GetString2(389306))
        sx_Close()

        lfin = 0
        ' Each count is first read from a field and then replaced by sx_RecCount for the same
        ' table. The four counts are added into lfin.
        BatchRunner.OpenReportBranchColumnTable("", True)
        sx_GoBottom()
        totalfin = sx_GetDouble(GetString2(135022))
        totalfin = sx_RecCount
        sx_Close()

        BatchRunner.OpenReportSectionColumnTable("", True)
        sx_GoBottom()
        impfin = sx_GetDouble(GetString2(135022))
        impfin = sx_RecCount
        sx_Close()

        BatchRunner.OpenReportRegionColumnTable("", True)
        quotefin = sx_GetDouble(GetString2(135022))
        quotefin = sx_RecCount
        sx_Close()

        BatchRunner.OpenReportOwnerColumnTable("", True)
        passfin = sx_GetDouble(GetString2(135022))
        passfin = sx_RecCount
        sx_Close()

        lfin = totalfin + impfin + quotefin + passfin
        '''''''''''''''''''''''''''''''''''
        ' -------- GRIGLIA STAMPA
        ''''''''''''''''''''''''''''''''''
        Dim ogg As New UC_FLEXGRID.UC_DataGridView
        Dim appid As Integer
        Dim intest1, intest2, intest3, intest4, intest5, intest6, intest7, intest8, intest9 As Object
        Dim titolo, sottotitolo, intestazione As String
        Dim res As Integer
        Dim stmp, nomefile As String
        Dim dlg As SaveFileDialog
        Dim esito As DialogResult

        ' The grid is configured before any rows are added. Hidden row and column headers mean
        ' every heading in the report is an ordinary row built with AddItem.
        With ogg
            .IsNewTable = False
            .GridColor = System.Drawing.Color.LightGray
            .SetGridStyle = 1
            .CellBackColor = System.Drawing.Color.White
            .BackgroundColor = System.Drawing.Color.White
            .DefaultCellStyle.BackColor = System.Drawing.Color.White
            .DefaultCellStyle.ForeColor = System.Drawing.Color.Black
            .DefaultCellStyle.Font = New Font(GetString2(26250), 10.0F, FontStyle.Regular)
            .Font = New Font(GetString2(26250), 10.0F, FontStyle.Regular)
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            ' Seven columns, with the first one wider for the row labels. Every row string below
            ' is built for this layout.
            .ColumnCount = 7
            .RowCount = 0
            .ClearMergeCells(-1)
            .ReadOnly = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .ColWidth(0) = 200
            .ColWidth(1) = 140
            .ColWidth(2) = 140
            .ColWidth(3) = 140
            .ColWidth(4) = 140
            .ColWidth(5) = 140
            .ColWidth(6) = 140
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
        End With

        DESTINAZIONE = ""
        REFERENTE = ""

        ' Opens the table that the period block selects through BatchRunner.LastIndexFourth. Here
        ' it is opened with GetString2(70), and before the second section it is opened again with
        ' an empty argument.
        BatchRunner.OpenReportCodeColumnTable(GetString2(70), True)

        tot_imparz = 0
        tot_impimp = 0
        appimprol = 0
        tot_progressivo = 0
        tot_imptotale = 0
        tot_ccp = 0
        impvers = 0
        SALDOFINALE = 0
        importoquote_dp = 0

        ' PeriodType is compared with a string here but with the integers 1 to 4 further down, so
        ' both forms of comparison depend on the value it holds.
        If AppState.PeriodType = GetString2(16802) Then
            For i = 1 To 12

                sx_Select(BatchRunner.LastIndexFourth)
                sx_Go(i)

                ' Clears every month that is not a quarter end (3, 6, 9, 12). For example, record
                ' 5 has its numeric fields set to 0 and its text fields replaced, while record 6
                ' keeps its stored values.
                Select Case i
                    Case 1, 2, 4, 5, 7, 8, 10, 11

                        sx_PutDouble(GetString2(787772), 0)
                        sx_PutDouble(GetString2(674458), 0)
                        sx_PutDouble(GetString2(674480), 0)
                        sx_PutDouble(GetString2(674496), 0)

                        sx_PutDouble(GetString2(787790), 0)
                        sx_PutDouble(GetString2(787806), 0)
                        sx_PutDouble(GetString2(787824), 0)
                        sx_PutDouble(GetString2(787840), 0)
                        sx_PutDouble(GetString2(753172), 0)
                        ' Text fields are written as bytes through ByteConverter.ToDefaultBytes
                        ' with a length argument of 1024. Numeric fields use sx_PutDouble.
                        sx_Replace(GetString2(942594), 1024, ByteConverter.ToDefaultBytes(GetString2(463620)))
                        sx_PutDouble(GetString2(270480), 0)

                        sx_PutDouble(GetString2(753410), 0)
                        sx_Replace(GetString2(942726), 1024, ByteConverter.ToDefaultBytes(GetString2(480)))

                        sx_Replace(GetString2(942742), 1024, ByteConverter.ToDefaultBytes(""))
                        sx_Replace(GetString2(942762), 1024, ByteConverter.ToDefaultBytes(""))

                        sx_Replace(GetString2(674520), 1024, ByteConverter.ToDefaultBytes(GetString2(463620)))
                        ' The commit happens for each record, so the reads in the loops below
                        ' already see the zeroed values.
                        sx_Commit()

                End Select

            Next
        End If

        ' First section. For each month, four amounts are read from one source, and the rest of
        ' the figures come from record i of the LastIndexFourth table.
        For i = 1 To 12
            ' Chooses the source of the four amounts. If UnitOfMeasure matches, or characters 9-10
            ' of CurrencyCode differ from ClientNote, a file is opened by the key built in
            ' appconto and its cursor is stored in FourthCursor. Otherwise the extra-column table
            ' is used.
            If AppState.UnitOfMeasure = GetString2(360) Or Mid(AppState.CurrencyCode, 9, 2) <> AppState.ClientNote Then
                appconto = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & Mid(AppState.CurrencyCode, 9, 2)
                BatchRunner.FourthCursor = CShort(BatchRunner.TryOpenUniqueFile(appconto, "", GetString2(396)))
            Else
                BatchRunner.OpenReportExtraColumnQTable("", True)
            End If

            sx_Go(i)
            ' Val parses the leading numeric part of each string using '.' as the decimal mark and
            ' returns 0 for text that does not start with a number. The Double result is then
            ' converted to Decimal.
            importo1 = (Val(sx_GetString(GetString2(942538))))
            importo2 = (Val(sx_GetString(GetString2(942552))))
            importo3 = (Val(sx_GetString(GetString2(942566))))
            importo4 = (Val(sx_GetString(GetString2(942580))))
            sx_Close()

            ' The amount source has just been closed, so the cursor has to be selected again and
            ' moved to record i before the stored figures are read.
            sx_Select(BatchRunner.LastIndexFourth)
            sx_Go(i)

            ' importo3 is left out of importototale on purpose, because it enters only the row
            ' balance appimptot below.
            importototale = importo1 + importo2 + importo4

            appimpiva = CDec(sx_GetDouble(GetString2(674458)))
            appimparz = CDec(sx_GetDouble(GetString2(787790)))
            appimpimp = CDec(sx_GetDouble(GetString2(787806)))
            appimpivaimp = CDec(sx_GetDouble(GetString2(674496)))
            appimptotale = CDec(sx_GetDouble(GetString2(270480)))
            appimpivare = CDec(sx_GetDouble(GetString2(674480)))
            importoquote_ccp = CDec(sx_GetDouble(GetString2(753410)))
            importoquote_dp = CDec(sx_GetDouble(GetString2(270498)))

            ' Both stored amounts are negated. appimpivare is then subtracted from appimpivaimp
            ' with a floor of zero. For example, appimpivaimp 500 with a stored -200 gives 500 -
            ' 200 = 300, while appimpivaimp 150 gives 0.
            appimpiva = appimpiva * -1

            appimpivare = appimpivare * -1

            If appimpivaimp < appimpivare Then
                appimpivaimp = 0
            Else
                appimpivaimp = appimpivaimp - appimpivare
            End If

            ' Only positive totals are kept. The one month that matches PeriodType (1 → January, 2
            ' → March, 3 → June, 4 → December) becomes impvers. For any other PeriodType, impvers
            ' stays 0.
            If appimptotale > 0 Then
                If AppState.PeriodType = 1 And i = 1 Then
                    impvers = appimptotale
                    appimprol = appimprol + impvers
                End If
                If AppState.PeriodType = 2 And i = 3 Then
                    impvers = appimptotale
                    appimprol = appimprol + impvers
                End If
                If AppState.PeriodType = 3 And i = 6 Then
                    impvers = appimptotale
                    appimprol = appimprol + impvers
                End If
                If AppState.PeriodType = 4 And i = 12 Then
                    impvers = appimptotale
                    appimprol = appimprol + impvers
                End If
            Else
                appimptotale = 0
            End If

            ' The row balance combines the month's figures. For example, importototale 100,
            ' importo3 20, appimparz 10, appimptotale 0 and appimpimp 30 give 100 + 20 + 10 + 0 -
            ' 30 = 100.
            appimptot = importototale + importo3 + appimparz + appimptotale - appimpimp

            ' These strings are cleared on every iteration, so a zero value leaves its cell empty
            ' instead of repeating the previous month's text.
            str_impimp = ""
            str_imparz = ""
            str_saldo_riga = ""
            str_imptotale = ""
            str_importoquote_ccp = ""
            str_importototale = ""
            str_importoquote_dp = ""

            ' Each figure is formatted with GetString2(60400) only when it is non-zero. Zeros show
            ' as blank cells.
            If appimptotale <> 0 Then
                str_imptotale = varg.Format(appimptotale, GetString2(60400))
            End If

            If appimpimp <> 0 Then
                ' appimpimp is subtracted in the balance, so it is displayed with its sign
                ' flipped. The totals row and the final row flip tot_impimp the same way.
                str_impimp = varg.Format(appimpimp * -1, GetString2(60400))
            End If

            If appimparz <> 0 Then
                str_imparz = varg.Format(appimparz, GetString2(60400))
            End If

            If appimptot <> 0 Then
                str_saldo_riga = varg.Format(appimptot, GetString2(60400))
            End If

            If importoquote_ccp <> 0 Then
                str_importoquote_ccp = varg.Format(importoquote_ccp, GetString2(60400))
            End If

            If importototale <> 0 Then
                str_importototale = varg.Format(importototale, GetString2(60400))
            End If

            If importoquote_dp <> 0 Then
                str_importoquote_dp = varg.Format(importoquote_dp, GetString2(60400))
            End If

            ' The label is built from the two-digit month number (i.ToString with GetString2(498))
            ' and ClientNote, then formatted. Its first character is then upper-cased.
            app_ragsoc_fornitore = varg.Format(GetString2(189230) & i.ToString(GetString2(498)) & GetString2(666) & AppState.ClientNote, GetString2(190016))

            app_ragsoc_fornitore = UCase(Mid(app_ragsoc_fornitore, 1, 1)) & Mid(app_ragsoc_fornitore, 2, Len(app_ragsoc_fornitore) - 1)

            ' Quarter-end months get an extra suffix, so rows 3, 6, 9 and 12 are marked in both
            ' sections.
            Select Case i
                Case 3
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314366)
                Case 6
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314398)
                Case 9
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314432)
                Case 12
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314468)
            End Select

            ' Row cell order: label, importoquote_dp, imptotale, impimp, imparz, importoquote_ccp,
            ' importototale, row balance. Every cell is joined by GetString2(11550).
            app_RIGA = app_ragsoc_fornitore & GetString2(11550) & str_importoquote_dp & GetString2(11550) & _
                       str_imptotale & GetString2(11550) & str_impimp & GetString2(11550)

            app_RIGA = app_RIGA & str_imparz & GetString2(11550) & str_importoquote_ccp & GetString2(11550) & str_importototale & GetString2(11550) & str_saldo_riga

            With ogg
                ' The year band and the section heading are added only before the first month. The
                ' year is taken from characters 7-10 of CurrencyCode.
                If i = 1 Then
                    Dim riga_anno As String = GetString2(1314502) & Mid(AppState.CurrencyCode, 7, 4)
                    appid = ogg.AddItem(riga_anno & GetString2(11550) & riga_anno & GetString2(11550) & riga_anno & GetString2(11550) & riga_anno _
                           & GetString2(11550) & riga_anno & GetString2(11550) & riga_anno, -1)

                    ' The year band repeats the same text in each cell and then merges columns 0
                    ' to 5, so it reads as a single banner.
                    ogg.SetMergeCells(appid, 0, 5)
                    ogg.CellBack(appid, 0, appid, ogg.ColumnCount - 1) = System.Drawing.Color.LightGray

                    app_RIGA_FINALE = GetString2(1314592)
                    appid = .AddItem(app_RIGA_FINALE, -1)
                    ogg.CellFont(appid, 0, appid, ogg.ColumnCount - 1, CInt(ogg.DefaultCellStyle.Font.Size - 1)) = FontStyle.Regular
                    ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter
                    ogg.CellBack(appid, 0, appid, ogg.ColumnCount - 1) = System.Drawing.Color.LightGray

                End If

                appid = .AddItem(app_RIGA, -1)
                ' Numbers are right-aligned from column 1 onward, and the label column keeps the
                ' default alignment.
                ogg.CellAlign(appid, 1, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight
            End With

            ' Running totals for the first-section totals row and for the final yearly row.
            tot_imptotale = tot_imptotale + appimptotale
            tot_imparz = tot_imparz + appimparz
            tot_impimp = tot_impimp + appimpimp
            tot_ccp = tot_ccp + importoquote_ccp
            tot_importototale = tot_importototale + importototale
            tot_progressivo = tot_progressivo + appimptot

            ' SALDOFINALE is December's row balance, not the sum of the monthly balances held in
            ' tot_progressivo.
            If i = 12 Then
                SALDOFINALE = appimptot
            End If

        Next

        ' The totals row shows impvers, the single period-end amount, in the imptotale column
        ' instead of tot_imptotale. A value of zero or less leaves that cell blank.
        If impvers > 0 Then
            str_imptotale = varg.Format(impvers, GetString2(60400))
        Else
            str_imptotale = ""
        End If

        ' Unlike the month rows, the totals row formats its sums even when they are zero.
        app_RIGA = GetString2(618270) & str_imptotale & GetString2(11550) & varg.Format(tot_impimp * -1, GetString2(60400)) & GetString2(11550)
        app_RIGA = app_RIGA & varg.Format(tot_imparz, GetString2(60400)) & GetString2(11550) & varg.Format(tot_ccp, GetString2(60400)) & GetString2(11550) & _
                   varg.Format(tot_importototale, GetString2(60400)) & GetString2(11550)

        appid = ogg.AddItem(app_RIGA, -1)
        ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight

        ' All cursors are closed between sections, and two rows built from GetString2(480)
        ' separate them.
        sx_CloseAll()
        ogg.AddItem(GetString2(480), -1)
        ogg.AddItem(GetString2(480), -1)

        BatchRunner.OpenReportCodeColumnTable("", True)

        ' Only the second-section accumulators are reset here. The first-section totals are still
        ' needed for the last row.
        tot_dovuto = 0
        tot_versato = 0
        tot_progressivo = 0
        tot_avere = 0
        impcs1ddare = 0
        impaverecs1 = 0
        importoquote_ccp = 0

        ' Second section, with the same month loop and the same source choice as the first. The
        ' four amounts are read here too, but the row is built from the stored figures.
        For i = 1 To 12
            If AppState.UnitOfMeasure = GetString2(360) Or Mid(AppState.CurrencyCode, 9, 2) <> AppState.ClientNote Then
                appconto = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & Mid(AppState.CurrencyCode, 9, 2)
                BatchRunner.FourthCursor = CShort(BatchRunner.TryOpenUniqueFile(appconto, "", GetString2(396)))
            Else
                BatchRunner.OpenReportExtraColumnQTable("", True)
            End If

            sx_Go(i)
            importo1 = (Val(sx_GetString(GetString2(942538))))
            importo2 = (Val(sx_GetString(GetString2(942552))))
            importo3 = (Val(sx_GetString(GetString2(942566))))
            importo4 = (Val(sx_GetString(GetString2(942580))))
            sx_Close()

            sx_Select(BatchRunner.LastIndexFourth)
            sx_Go(i)

            ' impaccant and importoquote_ccp both read the same field. The three trimmed text
            ' fields are copied into cells after the placeholder checks below.
            appimpiva = CDec(sx_GetDouble(GetString2(674458)))
            appimpivare = CDec(sx_GetDouble(GetString2(674480)))
            appimpivaimp = CDec(sx_GetDouble(GetString2(674496)))
            impaccant = CDec(sx_GetDouble(GetString2(753172)))
            appnumdoc = sx_GetString(GetString2(942594))
            appstrdatapag = sx_GetString(GetString2(674520))
            importoquote_ccp = CDec(sx_GetDouble(GetString2(753172)))
            str_imponibile = sx_GetString(GetString2(942726)).Trim
            str_accantonamento = sx_GetString(GetString2(942742)).Trim
            str_aliquota = sx_GetString(GetString2(942762)).Trim

            ' Here appimpiva keeps its stored sign, and only appimpivare is negated.
            appimpiva = appimpiva
            appimpivare = appimpivare * -1

            ' Amount due, floored at zero. For example, appimpivaimp 500, appimpiva 300 and a
            ' stored -50 (which becomes 50) give 500 - 300 - 50 = 150.
            appimptotale = appimpivaimp - appimpiva - appimpivare
            If appimptotale < 0 Then
                appimptotale = 0
            End If

            ' Applies only to months with positive appimpiva. In the GetString2(16802) period
            ' mode, months 1 to 11 add appimpivare into impcs1ddare and month 12 sets impaverecs1.
            ' In any other mode appimpivare is zeroed, so it drops out of this row and out of
            ' tot_avere.
            If appimpiva > 0 Then
                If AppState.PeriodType = GetString2(16802) Then
                    If Not (i = 12) Then
                        impcs1ddare = impcs1ddare + appimpivare
                    Else
                        impaverecs1 = appimpivare
                    End If
                Else
                    appimpivare = 0
                    impcs1ddare = 0
                End If
            Else

            End If

            ' Text without the GetString2(666) separator is padded with eight spaces, so the
            ' substrings cannot run past the end. It is then split 2-2-4 with that separator
            ' inserted, so "12345678" becomes "12", "34" and "5678" joined by it.
            If Not appstrdatapag.Contains(GetString2(666)) Then
                appstrdatapag = appstrdatapag & Space(8)
                appstrdatapag = appstrdatapag.Substring(0, 2) & GetString2(666) & appstrdatapag.Substring(2, 2) & GetString2(666) & appstrdatapag.Substring(4, 4)
            End If

            ' The date cell is blanked when the text equals either of the two GetString2 values or
            ' is blank.
            If appstrdatapag <> GetString2(463620) And appstrdatapag <> GetString2(942778) And Trim(appstrdatapag) <> "" Then
            Else
                appstrdatapag = ""
            End If

            ' Field contents that equal these GetString2 values are shown as empty cells.
            If str_aliquota = GetString2(36966) Then
                str_aliquota = ""
            End If

            If str_imponibile = GetString2(894) Then
                str_imponibile = ""
            End If

            If str_accantonamento = GetString2(894) Then
                str_accantonamento = ""
            End If

            str_imptotale = ""
            app_STR_saldo = ""
            app_STR_imposta = ""
            app_STR_imponibile = ""
            app_STR_totale = ""
            str_differenza = ""

            ' Same rule as in the first section: each figure gets text only when it is non-zero,
            ' or only when it is positive where the test is "> 0".
            If appimptotale <> 0 Then
                str_imptotale = varg.Format(appimptotale, GetString2(60400))
            End If

            If appimpiva > 0 Then
                app_STR_saldo = varg.Format(appimpiva, GetString2(60400))
            End If

            If appimpivare > 0 Then
                app_STR_imposta = varg.Format(appimpivare, GetString2(60400))
            End If

            If appimpivaimp <> 0 Then
                app_STR_imponibile = varg.Format(appimpivaimp, GetString2(60400))
            End If

            ' A difference is shown only when appimpiva is positive and the amount in appimpivaimp
            ' falls short of appimpiva + appimpivare. For example, 300 + 50 against 200 gives 150.
            ' The value left after December is used again after the loop.
            If appimpiva > 0 And appimpivaimp < appimpiva + appimpivare Then
                impdifferenza = appimpivare + appimpiva - appimpivaimp
                str_differenza = varg.Format(impdifferenza, GetString2(60400))
            Else
                impdifferenza = 0
                str_differenza = ""
            End If

            app_ragsoc_fornitore = varg.Format(GetString2(189230) & i.ToString(GetString2(498)) & GetString2(666) & AppState.ClientNote, GetString2(190016))
            app_ragsoc_fornitore = UCase(Mid(app_ragsoc_fornitore, 1, 1)) & Mid(app_ragsoc_fornitore, 2, Len(app_ragsoc_fornitore) - 1)

            Select Case i
                Case 3
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314366)
                Case 6
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314398)
                Case 9
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314432)
                Case 12
                    app_ragsoc_fornitore = app_ragsoc_fornitore & GetString2(1314468)
            End Select

            ' The total cell is appimpivare + appimpiva, filled in only when that sum is positive.
            If appimpivare + appimpiva > 0 Then
                app_STR_totale = varg.Format(appimpivare + appimpiva, GetString2(60400))
            End If

            ' Row cell order: label, appimpiva, appimpivare, their total, appimpivaimp, date, then
            ' the three stored text fields, and finally the difference.
            app_RIGA = app_ragsoc_fornitore & GetString2(11550) & app_STR_saldo & GetString2(11550)
            app_RIGA = app_RIGA & app_STR_imposta & GetString2(11550) & app_STR_totale & GetString2(11550)
            app_RIGA = app_RIGA & app_STR_imponibile & GetString2(11550) & appstrdatapag & GetString2(11550)
            app_RIGA = app_RIGA & str_imponibile & GetString2(11550) & str_accantonamento & GetString2(11550) & str_differenza

            ' This section's heading row puts the trimmed totale_finale between two fixed strings.
            If i = 1 Then
                Dim riga_anno As String = GetString2(1314834) & Mid(AppState.CurrencyCode, 7, 4)
                appid = ogg.AddItem(riga_anno & GetString2(11550) & riga_anno & GetString2(11550) & riga_anno & GetString2(11550) & riga_anno _
                       & GetString2(11550) & riga_anno & GetString2(11550) & riga_anno, -1)

                ogg.SetMergeCells(appid, 0, 5)
                ogg.CellBack(appid, 0, appid, ogg.ColumnCount - 1) = System.Drawing.Color.LightGray

                app_RIGA_FINALE = GetString2(1314918) & totale_finale.Trim & GetString2(1315018)
                appid = ogg.AddItem(app_RIGA_FINALE, -1)
                ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter

                ogg.CellFont(appid, 0, appid, ogg.ColumnCount - 1, CInt(ogg.DefaultCellStyle.Font.Size - 1)) = FontStyle.Regular
                ogg.CellBack(appid, 0, appid, ogg.ColumnCount - 1) = System.Drawing.Color.LightGray

            End If

            appid = ogg.AddItem(app_RIGA, -1)
            ogg.CellAlign(appid, 1, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight

            ' tot_versato adds appimpivaimp for every month, while the other two totals add only
            ' their positive values.
            tot_dovuto = tot_dovuto + appimptotale
            tot_versato = tot_versato + appimpivaimp

            If appimpiva > 0 Then
                tot_progressivo = tot_progressivo + appimpiva
            End If

            If appimpivare > 0 Then
                tot_avere = tot_avere + appimpivare
            End If

        Next

        ''''''''''
        ' ''' SALDI FINALI
        ''''''''''
        impaccant = CDec(sx_GetDouble(GetString2(753172)))
        ' These two reads happen before the cursor moves, so they take the record the loop visited
        ' last, month 12.
        app_STR_iva = sx_GetString(GetString2(942594)).Trim

        ' Record 13 follows the twelve month records, and the remaining summary fields are read
        ' from it.
        sx_Select(BatchRunner.LastIndexFourth)
        sx_Go(13)

        app_importo = CDec(sx_GetDouble(GetString2(753172)))

        app_causale = sx_GetString(GetString2(674520)).Trim
        str_imponibile = sx_GetString(GetString2(942726)).Trim
        str_accantonamento = sx_GetString(GetString2(942742)).Trim
        str_aliquota = sx_GetString(GetString2(942762)).Trim

        If app_causale <> GetString2(463620) And app_causale <> GetString2(942778) And Trim(app_causale) <> "" Then
        Else
            app_causale = ""
        End If

        If str_imponibile = GetString2(894) Then
            str_imponibile = ""
        End If

        If str_accantonamento <> GetString2(894) Then
            str_accantonamento = ""
        End If

        str_SALDO = ""
        If impaccant <> 0 Then
            str_SALDO = varg.Format(impaccant, GetString2(60400))
        End If

        str_TOTALE = ""
        If app_importo <> 0 Then
            str_TOTALE = varg.Format(app_importo, GetString2(60400))
        End If

        ' The December difference is reduced by impaccant. When that difference is zero,
        ' str_differenza is already empty from the last iteration.
        If impdifferenza <> 0 Then
            str_differenza = varg.Format(impdifferenza - impaccant, GetString2(60400))
        End If

        ' Summary row: a fixed label, the impaccant amount, the stored text from month 12, and
        ' then the adjusted difference. Column 3 is shaded to set it apart.
        app_RIGA = GetString2(1315228)
        app_RIGA = app_RIGA & str_SALDO & GetString2(11550) & app_STR_iva & GetString2(519852) & str_differenza

        appid = ogg.AddItem(app_RIGA, -1)
        ogg.CellAlign(appid, 3, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight

        ogg.CellBack(appid, 3, appid, 3) = System.Drawing.Color.LightGray

        ' impaccant is added after the summary row is built, so the totals row below counts it in
        ' tot_versato.
        tot_versato = tot_versato + impaccant

        ' Totals row: the positive appimpiva sum, the positive appimpivare sum, the two added
        ' together, and tot_versato.
        app_RIGA = GetString2(1190506) & varg.Format(tot_progressivo, GetString2(60400)) & GetString2(11550)

        app_RIGA = app_RIGA & varg.Format(tot_avere, GetString2(60400)) & GetString2(11550) & varg.Format(tot_progressivo + tot_avere, GetString2(60400)) & GetString2(11550)

        app_RIGA = app_RIGA & varg.Format(tot_versato, GetString2(60400))

        appid = ogg.AddItem(app_RIGA, -1)
        ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight

        ' Only in the GetString2(16802) mode: a heading and a row showing the sum for months 1 to
        ' 11 (impcs1ddare), the month-12 value (impaverecs1) and tot_avere.
        If AppState.PeriodType = GetString2(16802) Then
            ogg.AddItem(GetString2(480), -1)
            ogg.AddItem(GetString2(480), -1)

            app_RIGA_FINALE = GetString2(1315270)
            app_RIGA = varg.Format(impcs1ddare, GetString2(60400)) & GetString2(11550) & varg.Format(impaverecs1, GetString2(60400)) & GetString2(11550) _
                       & varg.Format(tot_avere, GetString2(60400))

            appid = ogg.AddItem(app_RIGA_FINALE, -1)
            ogg.CellFont(appid, 0, appid, ogg.ColumnCount - 1, CInt(ogg.DefaultCellStyle.Font.Size - 1)) = FontStyle.Regular
            ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter
            ogg.CellBack(appid, 0, appid, ogg.ColumnCount - 1) = System.Drawing.Color.LightGray

            appid = ogg.AddItem(app_RIGA, -1)
            ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight

        End If

        ogg.AddItem(GetString2(480), -1)
        ogg.AddItem(GetString2(480), -1)

        ' Yearly summary heading, using the same year characters 7-10 of CurrencyCode.
        app_RIGA_FINALE = GetString2(1315386) & Mid(AppState.CurrencyCode, 7, 4)

        appid = ogg.AddItem(app_RIGA_FINALE, -1)

        ogg.CellFont(appid, 0, appid, ogg.ColumnCount - 1, CInt(ogg.DefaultCellStyle.Font.Size - 1)) = FontStyle.Regular
        ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter
        ogg.CellBack(appid, 0, appid, ogg.ColumnCount - 1) = System.Drawing.Color.LightGray

        ' Mixes the two sections: impvers, tot_impimp (sign flipped), tot_imparz, tot_ccp and
        ' SALDOFINALE come from the first loop, and tot_versato and tot_avere come from the
        ' second.
        app_RIGA = varg.Format(impvers, GetString2(60400)) & GetString2(11550) & _
                   varg.Format(tot_impimp * -1, GetString2(60400)) & GetString2(11550) & _
                   varg.Format(tot_imparz, GetString2(60400)) & GetString2(11550) & varg.Format(tot_versato, GetString2(60400)) & GetString2(11550) & _
                   varg.Format(tot_avere, GetString2(60400)) & GetString2(11550) & varg.Format(tot_ccp, GetString2(60400)) & GetString2(11550) & _
                   varg.Format(SALDOFINALE, GetString2(60400))

        appid = ogg.AddItem(app_RIGA, -1)
        ogg.CellAlign(appid, 0, appid, ogg.ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight

        ' Only the LastIndexFourth cursor is closed here. sx_CloseAll was called only between the
        ' two sections.
        sx_Select(BatchRunner.LastIndexFourth)
        sx_Close()

        ' Header text is read from record 1 of the table this call opens, and the cursor is closed
        ' before the dialog is shown.
        BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        intest1 = sx_GetString(GetString2(79050)).Trim
        intest2 = sx_GetString(GetString2(104080)).Trim
        intest3 = sx_GetString(GetString2(104088)).Trim
        intest4 = sx_GetString(GetString2(104096)).Trim
        intest5 = sx_GetString(GetString2(104104)).Trim
        intest6 = sx_GetString(GetString2(104112)).Trim
        intest7 = sx_GetString(GetString2(104120)).Trim
        intest8 = sx_GetString(GetString2(104130)).Trim
        intest9 = sx_GetString(GetString2(104140)).Trim
        sx_Close()

        titolo = ""
        sottotitolo = GetString2(1315608)
        ' The header joins intest1 to intest5 with fixed GetString2 strings. intest1 and intest4
        ' are trimmed again with Trim.
        intestazione = Trim(intest1) & GetString2(2238) & (GetString2(104234) + intest2 + GetString2(104250) + intest3 + GetString2(59918) + Trim(intest4) + GetString2(480) + intest5)

        res = 0
        stmp = ""

        dlg = New SaveFileDialog
        ' Characters 1-2, 4-5 and 7-10 of CurrentDateTimeText are appended, so the characters at
        ' positions 3 and 6 are dropped. For example, "ab/cd/efgh" contributes "abcdefgh".
        dlg.FileName = AppState.DefaultFileName & GetString2(1315638) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        dlg.Filter = GetString2(103976)

        ' From here any runtime error, whether in the dialog, the export or the open call, is
        ' skipped and execution goes on with the next statement. A failed export shows its own
        ' message and returns False, and the file is then not opened.
        On Error Resume Next
        esito = dlg.ShowDialog()
        ' Export runs only when the dialog returns OK with a non-blank name. A cancelled dialog
        ' leaves the grid built but not saved.
        If esito = DialogResult.OK And dlg.FileName.Trim <> "" Then
            nomefile = UCase(Trim(dlg.FileName))
            If nomefile = "" Then
                Exit Sub
            End If
            ' The export and the open call both receive dlg.FileName as the user chose it, not the
            ' upper-cased copy in nomefile.
            Dim esportato As Boolean = ExcelExport.ExportGridToFile(dlg.FileName, ogg, True, titolo, sottotitolo, Nothing, intestazione, Nothing, Nothing, False, 0, "", False, -1, 0)
            If esportato Then AppHelpers.OpenFileExternally(dlg.FileName, "")
        End If

    End Sub
End Module
End Namespace
