' Fills a ledger form's grid with the movements of one account, read year by year from per-year
' archive files across the form's date range. PopulateLedgerGrid first looks up the account in the
' tertiary table. Then, for each year whose file exists, it switches AppState.ClientNote and
' ArchiveYear to that year and calls FileSetup.rll_setfile. It reads the records through
' DatedRecordLoader.ReadDatedEntry and the form's filters, keeps running debit and credit totals,
' and adds all rows plus a footer in one batch. PopulateSummaryGrid runs the same year loop with a
' query selection and no filters, adding rows one at a time. Both put the caller's archive year
' back before returning, and RestoreArchiveYear does this on early exits.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports LedgerViewer
Imports ProgressDialogs
Imports Resources2
Imports SessionState
Imports DatedRecordStore
Imports Formatting
Imports Calculations
Imports FileServices
Imports Dialogs
Imports ModeRouting

Namespace LedgerReports
    Module LedgerGridModule
        ''' <summary>
        ''' Builds the detailed ledger view on frm, which must be supplied even though it is
        ''' optional, because its grid is touched on the first statement. Esito is set to 0 on entry
        ''' and to 3 when no row ended up shown. When DataPrimo is given, reading starts from that
        ''' date instead of the form's first date. Rows before the form's own first date are still
        ''' summed into the running totals but are not shown.
        ''' </summary>
        Sub PopulateLedgerGrid(ByRef Esito As Integer, Optional DataPrimo As String = "", Optional ByRef frm As LedgerForm = Nothing)
            ' Each entry is one row's fields joined by the separator string. All entries go to the
            ' grid in a single AddItems call after every year has been read. RigheEvidenziate
            ' holds 0-based positions within this list for rows to colour afterwards.
            Dim RigheGriglia As New List(Of String)
            Dim RigheEvidenziate As New List(Of Integer)
            Dim RigaTesto As String = ""
            Dim nextYear As Integer
            Dim I As Integer
            Dim segno As String
            Dim segno9 As String
            Dim segnoRiga As String
            Dim importo2 As String
            Dim siglaRiga As String
            Dim nomeCampo2 As String
            Dim importo1 As String
            Dim contoB As String
            Dim contoA As String
            Dim valoreCampo As String
            Dim nomeCampo As String
            Dim indiceCampo As Integer
            Dim testoNorm As String
            Dim modeValue As Integer
            Dim extraText As String
            Dim showRow As Boolean
            Dim ImportoAvere As String
            Dim NuAutonum As String
            Dim CausCar As String
            Dim CheckPartCap3 As String
            Dim NuCauPart As String
            Dim NuAnno As String
            Dim vavil2 As String
            Dim NuMese As String
            Dim vavil1 As String
            Dim ValoreSegno As String
            Dim DareAvere As String
            Dim RigaValida As Integer
            Dim DataConfronto As String
            Dim NrPart2 As String
            Dim NrPart1 As String
            Dim TmpPerc2 As Integer
            Dim TmpPerc3 As Integer
            Dim TstRigheMov As Integer
            Dim ReCountRigheMov As Integer
            Dim modelnomemov As String
            Dim dinizio6 As String
            Dim RigheAggiunte As Integer
            Dim drif7 As String
            Dim dinizio7 As String
            Dim AnnoFine As String
            Dim AnnoInizio As String
            Dim SegnoTotale As String
            Dim SegnoIniziale As String
            Dim SaldoTotale As Double
            Dim SaldoIniziale As Double
            Dim TipoMastro As String
            Dim TotAvere As Double
            Dim TotDare As Double
            Dim AvereIniziale As Double
            Dim DareIniziale As Double
            Dim ContoComodo As String
            Dim NomeConto As String = ""
            Esito = 0
            Dim cWhatPart As String
            Dim ShowFornitore As String
            Dim FiltroSigla As String
            Dim FiltroValore As String
            Dim ImportoA As Double
            Dim ImportoDa As Double
            Dim DataFine As String
            Dim DataInizio As String
            Dim CodiceConto As String
            Dim DataInizioOrig As String
            Dim EsitoMode As Integer
            Dim CodiceFornitore As String
            Dim ProgAvere As Double
            Dim ProgDare As Double
            Dim TipoLettura As Integer
            Dim ReadErr As Short
            Dim futilizFileImported As Integer
            Dim NumTrovate As Short
            Dim NrPart3 As Double
            Dim Diffpartita As String
            Dim ValCar As Double
            Dim OrdineAlternativo As Boolean
            Dim DataDocumento As String
            Dim frmP As ProgressForm
            ' The grid is emptied and laid out with 16 columns. Their order must match the 16
            ' fields joined into RigaTesto further down, so adding, removing or reordering a field
            ' means changing this setup as well. The grid is kept hidden while it is being filled.
            With frm.FlexGridMastri
                .RowCount = 0
                .Cols = 16
                .ColWidth(0) = 60
                .ColWidth(1) = 60
                .ColWidth(2) = 60
                .ColWidth(3) = 365
                .ColWidth(4) = 50
                .ColWidth(5) = 30
                .ColWidth(6) = 110
                .ColWidth(7) = 110
                .ColWidth(8) = 110
                .ColWidth(11) = 240
                .ColWidth(13) = 50
                .ColWidth(14) = 50
                .Font = New Font(StringTable.GetString(14926), 8, FontStyle.Regular)
                .DefaultCellStyle.Font = New Font(StringTable.GetString(14926), 8, FontStyle.Regular)
                .SetGridStyle = 3
                .ExtendLastCol = False
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString(14926), 7, FontStyle.Regular)
                .ColumnHeadersHeight = 30
                ' Columns 0 to 2 receive the three date fields of each row. Columns 6 to 8 receive
                ' the debit amount, the credit amount and the running difference. Their data types
                ' are set to match those values.
                .ColDataType(0) = GetType(System.DateTime)
                .ColDataType(1) = GetType(System.DateTime)
                .ColDataType(2) = GetType(System.DateTime)
                .HeaderTextValue(0, StringTable.GetString(259062))
                .HeaderTextValue(1, StringTable.GetString(122626))
                .HeaderTextValue(2, StringTable.GetString(1333014))
                .HeaderTextValue(3, StringTable.GetString(28800))
                .HeaderTextValue(4, StringTable.GetString(514862))
                .HeaderTextValue(5, StringTable.GetString(480))
                .HeaderTextValue(6, StringTable.GetString(254692))
                .HeaderTextValue(7, StringTable.GetString(254704))
                .HeaderTextValue(8, StringTable.GetString(1263930))
                .HeaderTextValue(11, StringTable.GetString(514934))
                .HeaderTextValue(12, StringTable.GetString(102682))
                .HeaderTextValue(13, StringTable.GetString(678748))
                .HeaderTextValue(14, StringTable.GetString(201408))
                .HeaderTextValue(15, StringTable.GetString(1333034))

                .DecimalSeparator = StringTable.GetString(17202)
                .ColDataType(6) = GetType(Decimal)
                .ColDataType(7) = GetType(Decimal)
                .ColDataType(8) = GetType(Decimal)
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(14) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(15) = DataGridViewContentAlignment.MiddleCenter
                ' Column 9 carries the running debit total and column 10 the running credit total.
                ' Column 12 carries NuMese and column 15 the archive note of the file the row came
                ' from. All four travel with the row without being shown. Column 13's visibility
                ' is decided later from ShowMaterial.
                .ColHidden(9) = True
                .ColHidden(10) = True
                .ColHidden(12) = True
                .ColHidden(15) = True
                .AutoResizeRows()
                .IsNewTable = True
                .Row = -1
                .Visible = False
            End With
            ' TipoLettura is not changed anywhere in this method. While it holds 11, each inner
            ' read loop makes a single pass, and the record scan advances with its own sx_Skip(1)
            ' calls.
            AppState.ReportKind = 9
            TipoLettura = 11
            ProgAvere = 0
            ProgDare = 0
            CodiceFornitore = Space(7)
            EsitoMode = 0
            ' The form's own first date is kept apart from DataInizio. When DataPrimo moves the
            ' reading start earlier, rows dated before this original date can still be hidden near
            ' the end of the record loop.
            DataInizioOrig = frm.FirstDate
            CodiceConto = frm.FirstAccount
            CodiceFornitore = frm.AccountCode
            DataInizio = frm.FirstDate
            DataFine = frm.LastDate
            ImportoDa = Val(frm.AmountFrom)
            ImportoA = Val(frm.AmountTo)
            FiltroValore = Trim(frm.FilterValue)
            FiltroSigla = Trim(frm.FilterCode)
            ' An empty DataPrimo leaves DataInizio at the form's first date. Any other value
            ' becomes the start used for the year range, for the starting seek and for
            ' ReadDatedEntry.
            If DataPrimo <> "" Then
                DataInizio = DataPrimo
            End If
            ShowFornitore = ""
            cWhatPart = ""
            ' The account lookup below reads from the tertiary table area. That area is closed
            ' again before the year loop, which opens other tables and relies on sx_Select to say
            ' which area later sx_ calls act on.
            Call BatchRunner.OpenReportTertiaryTable("", True)
            Call sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' A code shorter than 7 characters is not looked up. A non-empty code replaces
            ' CodiceConto, an empty one keeps the form's FirstAccount, and the name becomes a
            ' fixed prefix plus the code. The opening and total amounts stay at zero, so the
            ' footer labels show zero totals for such a code.
            If Len(CodiceFornitore) < 7 Then
                If CodiceFornitore <> "" Then
                    CodiceConto = Trim(CodiceFornitore)
                End If
                NomeConto = StringTable.GetString(1333064) & CodiceConto
                ContoComodo = ""
                DareIniziale = 0
                AvereIniziale = 0
                TotDare = 0
                TotAvere = 0
            Else
                ' The code treats a nonzero sx_Seek result as a hit. On a miss, NomeConto stays
                ' empty, CodiceConto keeps the form's FirstAccount and the Double totals keep
                ' their default of zero.
                If sx_Seek(CodiceFornitore) <> 0 Then
                    CodiceConto = sx_GetString(StringTable.GetString(127532))
                    NomeConto = sx_GetString(StringTable.GetString(44606))
                    TipoMastro = sx_GetString(StringTable.GetString(127542))
                    DareIniziale = sx_GetDouble(StringTable.GetString(127554))
                    AvereIniziale = sx_GetDouble(StringTable.GetString(127564))
                    TotDare = sx_GetDouble(StringTable.GetString(127574))
                    TotAvere = sx_GetDouble(StringTable.GetString(127584))
                    ' For either of the two TipoMastro values, a second table is opened and
                    ' searched by CodiceConto to build the cWhatPart suffix shown in the window
                    ' title. It is closed again and the tertiary area reselected, so that the
                    ' later close at this level acts on the intended table.
                    If TipoMastro = StringTable.GetString(58) Or TipoMastro = StringTable.GetString(330) Then
                        Call BatchRunner.RunOrderedPageBatch("", True)
                        If sx_Seek(CodiceConto) <> 0 Then
                            ShowFornitore = Trim(sx_GetString(StringTable.GetString(31592)))
                            cWhatPart = StringTable.GetString(1333100) & Trim(sx_GetString(StringTable.GetString(31600)))
                        End If
                        sx_Close()
                        Call sx_Select(BatchRunner.ReportTertiaryTableArea)
                    End If
                End If
            End If
            ' The window title combines the account code, the account name, the optional cWhatPart
            ' text and the effective date range. Because it uses DataInizio, a DataPrimo value
            ' appears in the title in place of the form's first date.
            frm.Text = StringTable.GetString(1333134) & CodiceFornitore & StringTable.GetString(480) & NomeConto.TrimEnd() & StringTable.GetString(480) & cWhatPart & Space(6) & StringTable.GetString(764024) & DataInizio & StringTable.GetString(59918) & DataFine
            frm.AccountName = Trim(NomeConto)
            frm.Frame.Text = CodiceFornitore & StringTable.GetString(480) & Trim(NomeConto)
            SaldoIniziale = DareIniziale - AvereIniziale
            SaldoTotale = TotDare - TotAvere
            If SaldoIniziale < 0 Then
                SaldoIniziale = AvereIniziale - DareIniziale
                SegnoIniziale = StringTable.GetString(46)
            Else
                SegnoIniziale = StringTable.GetString(64)
            End If
            If SaldoTotale < 0 Then
                SaldoTotale = TotAvere - TotDare
                SegnoTotale = StringTable.GetString(46)
            Else
                SegnoTotale = StringTable.GetString(64)
            End If
            ' The tertiary table is closed here because nothing more is read from it. Every table
            ' opened inside the year loop is opened afresh for each year.
            Call sx_Select(BatchRunner.ReportTertiaryTableArea)
            Call sx_Close()
            ' Column 13 is shown only when the form asks for material. The same flag, or a
            ' non-empty FiltroSigla, triggers the per-record lookups that fill that column's
            ' extraText.
            If frm.ShowMaterial Then
                frm.FlexGridMastri.ColHidden(13) = False
            Else
                frm.FlexGridMastri.ColHidden(13) = True
            End If
            ' Dates are handled as text with the year at characters 7 to 10, the month at 4 to 5
            ' and the day at 1 to 2. For example, "15/03/2023" yields "2023".
            AnnoInizio = Mid(DataInizio, 7, 4)
            AnnoFine = Mid(DataFine, 7, 4)
            ' This case pulls the start year back to the current archive year. With AnnoInizio
            ' "2025" and ClientNote "24", Val("25") equals 24 + 1, so AnnoInizio becomes the fixed
            ' prefix string followed by "24". Only the start year is affected, and only when
            ' UnitOfMeasure matches the tested value.
            If AppState.UnitOfMeasure = StringTable.GetString(360) Then
                If Val(Mid(AnnoInizio, 3, 2)) = Val(AppState.ClientNote) + 1 Then
                    AnnoInizio = StringTable.GetString(59736) & AppState.ClientNote
                End If
            End If
            ' dinizio7 walks through the years as 4-character text. drif7 keeps the archive note
            ' that was active on entry, and every way out of the method writes it back through
            ' ClientNote, ArchiveYear and rll_setfile.
            dinizio7 = AnnoInizio
            drif7 = AppState.ClientNote
            futilizFileImported = 0
            NumTrovate = 0
            RigheAggiunte = 0
            ' The ordering choice is read once and applies to every year. It selects the index
            ' tag, which of the two dates is compared against the end date, and the final grid
            ' selection.
            OrdineAlternativo = frm.AlternateOrder
            DataDocumento = ""
            ' One progress window is created and reused for all years. It is closed after the grid
            ' is filled, or by RestoreArchiveYear when the method leaves early.
            frmP = New ProgressForm
            Try
                ' The outer loop visits each year from AnnoInizio to AnnoFine inclusive. It
                ' advances the year at the bottom whether or not that year's file exists.
                Do
                    ' The archive file name ends with the last two digits of the year plus a fixed
                    ' suffix. For example, dinizio7 "2023" gives dinizio6 "23".
                    dinizio6 = Mid(dinizio7, 3, 2)
                    modelnomemov = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & dinizio6 & StringTable.GetString(90252)
                    ' A year with no archive file is skipped silently. None of the state switching
                    ' below happens for that year.
                    If Dir(modelnomemov) <> "" Then

                        frmP.labeltop.Text = StringTable.GetString(267240) & Trim(dinizio7)
                        frmP.Text = StringTable.GetString(266716)
                        frmP.ProgressBar.Value = 1
                        frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) & StringTable.GetString(118050)
                        frmP.Show()
                        frmP.Refresh()

                        ' The archive year must be switched, and rll_setfile called, before
                        ' OpenReportQuantityColumnTable. That way the table opened next belongs to
                        ' this year's file rather than to the year that was active on entry.
                        AppState.ClientNote = dinizio6
                        AppState.ArchiveYear = AppState.ClientNote
                        Call FileSetup.rll_setfile()
                        ' NotaCorrente is captured after the switch and written into hidden column
                        ' 15. Each row therefore records which yearly file it came from.
                        Dim NotaCorrente As String = AppState.ClientNote

                        ' The two tag names select the index order. The alternate order also makes
                        ' DataConfronto come from NrPart1 instead of NrPart2.
                        Call BatchRunner.OpenReportQuantityColumnTable("", True)
                        If OrdineAlternativo Then
                            Call sx_SetOrder(sx_TagArea(StringTable.GetString(190076)))
                        Else
                            Call sx_SetOrder(sx_TagArea(StringTable.GetString(30080)))
                        End If
                        ' The record count is taken only to scale the progress bar. It plays no
                        ' part in deciding how many records are read.
                        ReCountRigheMov = sx_RecCount()
                        TstRigheMov = 0
                        TmpPerc3 = 0
                        TmpPerc2 = 0
                        ' Turbo reading is enabled for the scan of this year's table and disabled
                        ' again with sx_SetTurboRead(0) before the table is closed.
                        Call sx_Select(BatchRunner.LastIndexThird)
                        Call sx_SetTurboRead(-1)
                        ' The seek tries progressively shorter keys until one matches, and
                        ' otherwise starts from the top. For DataInizio "15/03/2023" it tries
                        ' "20230315", then "202303", then "2023", and falls back to sx_GoTop.
                        If sx_Seek(Mid(DataInizio, 7, 4) & Mid(DataInizio, 4, 2) & Mid(DataInizio, 1, 2)) = 0 Then
                            If sx_Seek(Mid(DataInizio, 7, 4) & Mid(DataInizio, 4, 2)) = 0 Then
                                If sx_Seek(Mid(DataInizio, 7, 4)) = 0 Then
                                    sx_GoTop()
                                End If
                            End If
                        End If
                        ' This loop handles one record per pass. It ends at end of file, when the
                        ' date check reports a record past the end date, or on one of the early
                        ' exits.
                        Do
                            futilizFileImported = futilizFileImported + 1
                            TstRigheMov = TstRigheMov + 1
                            ' The percentage is recomputed per record, clamped to the range 1 to
                            ' 100, and pushed to the progress window only when it changes. For
                            ' example, record 250 of 1000 gives 25, so the bar is redrawn about a
                            ' hundred times at most, not once per record.
                            If TstRigheMov > 1 Or Not (TmpPerc2 = TmpPerc3) Then
                                TmpPerc3 = Int(TstRigheMov / ReCountRigheMov * 100)
                                If TmpPerc3 = 0 Then
                                    TmpPerc3 = 1
                                End If
                                If TmpPerc3 > 100 Then
                                    TmpPerc3 = 100
                                End If
                                If TmpPerc3 <> TmpPerc2 Then

                                    frmP.ProgressBar.Maximum = 100
                                    frmP.ProgressBar.Value = TmpPerc3
                                    frmP.labeltop.Text = StringTable.GetString(267240) & Trim(dinizio7)
                                    frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) & StringTable.GetString(118050)
                                    frmP.Show()
                                    frmP.Refresh()
                                    TmpPerc2 = TmpPerc3
                                End If
                            End If
                            ' The area is reselected before the end-of-file test because the
                            ' progress updates and lookups in earlier passes may have left another
                            ' area selected.
                            Call sx_Select(BatchRunner.LastIndexThird)
                            If sx_Eof() Then
                                Exit Do
                            End If
                            ' Read-and-filter loop. RigaValida ends at 1 only when the record
                            ' passes every active filter. With TipoLettura at 11 the loop always
                            ' exits after one pass, leaving RigaValida at 0 for a rejected record.
                            Do
                                ' The buffers are reset to fixed-width blanks before each read. No
                                ' value from the previous record can then survive when
                                ' ReadDatedEntry leaves a field untouched.
                                NrPart1 = Space(6)
                                NrPart2 = Space(6)
                                DataConfronto = Space(6)
                                NrPart3 = 0
                                RigaValida = 0
                                DareAvere = StringTable.GetString(480)
                                ValoreSegno = Space(5)
                                vavil1 = Space(25)
                                NuMese = Space(7)
                                vavil2 = Space(25)
                                NuAnno = Space(25)
                                NuCauPart = StringTable.GetString(360)

                                ' ReadDatedEntry fills the two dates, the description, the amount,
                                ' the debit/credit marker, ValoreSegno, RigaValida, the month and
                                ' year texts and CheckPartCap3 for the current record. It uses the
                                ' account code, the date range, the read type and the ordering
                                ' flag as inputs.
                                DatedRecordLoader.ReadDatedEntry(CodiceConto, NrPart1, NrPart2, vavil1, NrPart3, DareAvere, ValoreSegno, RigaValida, DataInizio, DataFine, TipoLettura, NuMese, NuAnno, CheckPartCap3, OrdineAlternativo)

                                ' DataConfronto is taken before the two date texts are cut down
                                ' below, so the end-date and start-date checks see the full value.
                                If OrdineAlternativo Then
                                    DataConfronto = NrPart1
                                Else
                                    DataConfronto = NrPart2
                                End If
                                ' Both date texts keep characters 1 to 4 and 7 to 8. For example,
                                ' "ABCDEFGH" becomes "ABCDGH". Characters 5 and 6 of the shortened
                                ' NrPart2 are later compared with drif7 to decide row colouring.
                                NrPart2 = Mid(NrPart2, 1, 4) & Mid(NrPart2, 7, 2)
                                NrPart1 = Mid(NrPart1, 1, 4) & Mid(NrPart1, 7, 2)
                                ' A record whose ValoreSegno reads as a negative number is
                                ' rejected before any other filter runs.
                                If Val(ValoreSegno) < 0 Then
                                    RigaValida = 0
                                End If
                                ' The value filter compares case-insensitively against the trimmed
                                ' CheckPartCap3. For example, "ab1" matches " AB1 ", while a blank
                                ' filter disables the check.
                                If (FiltroValore <> "") And (RigaValida = 1) Then
                                    If UCase(FiltroValore) <> UCase(Trim(CheckPartCap3)) Then
                                        RigaValida = 0
                                    End If
                                End If
                                If RigaValida = 1 Then
                                    With frm
                                        ' The three cause flags take precedence over the category
                                        ' flags; when any cause flag is set, the categories are
                                        ' not checked. Each cause flag that is set requires a
                                        ' particular first character in the record's cause field
                                        ' and a nonzero ValCar. A record therefore has to satisfy
                                        ' every cause flag that is on.
                                        If .FilterCauseA Or .FilterCauseB Or .FilterCauseC Then 'Da chiudere con saldo
                                            Call sx_Select(BatchRunner.LastIndexThird)
                                            ' ValCar is read from the current record. A zero
                                            ' ValCar fails every cause filter and, further down,
                                            ' skips the lookups in the cause table.
                                            ValCar = sx_GetDouble(StringTable.GetString(134974))
                                            NuCauPart = sx_GetString(StringTable.GetString(134916))
                                            NuCauPart = Mid(NuCauPart, 1, 1)
                                            If .FilterCauseA Then
                                                If NuCauPart <> StringTable.GetString(58) Or ValCar = 0 Then
                                                    RigaValida = 0
                                                End If
                                            End If
                                            If .FilterCauseB Then
                                                If NuCauPart <> StringTable.GetString(396) Or ValCar = 0 Then
                                                    RigaValida = 0
                                                End If
                                            End If
                                            If .FilterCauseC Then
                                                If NuCauPart <> StringTable.GetString(100) Or ValCar = 0 Then
                                                    RigaValida = 0
                                                End If
                                            End If
                                        Else
                                            ' The category filters combine with OR. RigaValida is
                                            ' cleared first, and any set flag whose prefix test
                                            ' matches sets it back to 1. With no category flag
                                            ' set, the record keeps its earlier verdict.
                                            If .FilterCategory1 Or .FilterCategory2 Or .FilterCategory3 Or .FilterCategory4 Or .FilterCategory5 Or .FilterCategory6 Or .FilterCategory7 Then
                                                RigaValida = 0
                                                ' CheckPartCap3 is padded with spaces before Mid, so
                                                ' each comparison sees a fixed-length prefix even
                                                ' when the code is shorter than 3, 4 or 5
                                                ' characters.
                                                If .FilterCategory1 And Mid(CheckPartCap3 & Space(3), 1, 3) = StringTable.GetString(332382) Then
                                                    RigaValida = 1
                                                End If
                                                If .FilterCategory2 And (Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318564) Or Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318576) Or Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318588) Or Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318600)) Then
                                                    RigaValida = 1
                                                End If
                                                If .FilterCategory3 And (Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318334) Or Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318346) Or Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318358) Or Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(318370)) Then
                                                    RigaValida = 1
                                                End If
                                                ' And binds tighter than Or here, so this reads as
                                                ' (flag and 4-character prefix match) or (flag and
                                                ' 5-character prefix match). With the flag off,
                                                ' neither side can match.
                                                If .FilterCategory4 And Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(279902) Or .FilterCategory4 And Mid(CheckPartCap3 & Space(5), 1, 5) = StringTable.GetString(282200) Then
                                                    RigaValida = 1
                                                End If
                                                If .FilterCategory6 And Mid(CheckPartCap3 & Space(4), 1, 4) = StringTable.GetString(279890) Or .FilterCategory6 And Mid(CheckPartCap3 & Space(5), 1, 5) = StringTable.GetString(282214) Then
                                                    RigaValida = 1
                                                End If
                                                ' Category 5 matches codes that begin with none of
                                                ' the listed prefixes. These are the 3-character one
                                                ' of category 1, the eight 4-character ones of
                                                ' categories 2 and 3, and the 4-character ones of
                                                ' categories 4 and 6. The 5-character prefixes of
                                                ' categories 4 and 6 are not excluded here.
                                                If .FilterCategory5 And Mid(CheckPartCap3 & Space(3), 1, 3) <> StringTable.GetString(332382) And (Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318564) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318576) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318588) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318600)) And (Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318334) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318346) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318358) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(318370)) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(279902) And Mid(CheckPartCap3 & Space(4), 1, 4) <> StringTable.GetString(279890) Then
                                                    RigaValida = 1
                                                End If
                                                ' Category 7 matches any code whose first five
                                                ' characters differ from both listed values,
                                                ' including codes shorter than five characters,
                                                ' because these are padded with spaces.
                                                If .FilterCategory7 And (Mid(CheckPartCap3 & Space(5), 1, 5) <> StringTable.GetString(282242) And Mid(CheckPartCap3 & Space(5), 1, 5) <> StringTable.GetString(515286)) Then
                                                    RigaValida = 1
                                                End If
                                            End If
                                        End If
                                    End With
                                    ' The amount range applies only when at least one bound is
                                    ' nonzero, and both bounds are inclusive. With 100 to 500, an
                                    ' amount of 250 passes while 600 is rejected. With only
                                    ' ImportoA set to 500, the range is 0 to 500.
                                    If RigaValida = 1 Then
                                        If ImportoDa = 0 And ImportoA = 0 Then
                                            Exit Do
                                        End If
                                        If ImportoDa <= NrPart3 And ImportoA >= NrPart3 Then
                                            Exit Do
                                        End If
                                    End If
                                    ' Reaching here means the amount range rejected the record or
                                    ' a filter above cleared it, so the record is marked rejected
                                    ' before the single-pass exit.
                                    RigaValida = 0
                                End If
                                If TipoLettura = 11 Then
                                    Exit Do
                                End If
                            Loop
                            ' DateChecks.IsSecondDateLater reports 1 for the current record
                            ' against DataFine. On 1, the scan of this year's file stops entirely
                            ' instead of skipping just that record, so it relies on the index
                            ' order chosen above.
                            ReadErr = 0
                            Call DateChecks.IsSecondDateLater(ReadErr, DataFine, DataConfronto)
                            If ReadErr = 1 Then
                                Exit Do
                            End If
                            ' A rejected record is passed over with a one-record skip, and the
                            ' loop then tests end of file at the top of the next pass.
                            If RigaValida = 0 And TipoLettura = 11 Then
                                Call sx_Select(BatchRunner.LastIndexThird)
                                Call sx_Skip(1)
                            Else
                                ' From here an accepted record is counted and added to the running
                                ' totals even if showRow later hides it. NumTrovate and the footer
                                ' totals therefore include rows hidden by FiltroSigla or by the
                                ' DataPrimo start date.
                                NumTrovate = NumTrovate + 1
                                Call sx_Select(BatchRunner.LastIndexThird)
                                ' CausCar is the key for the cause table lookup below. ValCar
                                ' decides whether that lookup happens, and the first character of
                                ' the cause field fills the cause column of the row.
                                CausCar = sx_GetString(StringTable.GetString(134854))
                                ValCar = sx_GetDouble(StringTable.GetString(134974))
                                NuCauPart = sx_GetString(StringTable.GetString(134916))
                                NuCauPart = Mid(NuCauPart, 1, 1)
                                ' The first branch sets one total and zeroes the other, which
                                ' gives the same result as adding to two zero totals. For example,
                                ' a debit of 100 then a credit of 30 gives ProgDare 100, ProgAvere
                                ' 30 and a difference of 70.
                                If ProgDare = 0 And ProgAvere = 0 Then
                                    If DareAvere = StringTable.GetString(64) Then
                                        ProgDare = NrPart3
                                        ProgAvere = 0
                                    Else
                                        ProgAvere = NrPart3
                                        ProgDare = 0
                                    End If
                                Else
                                    If DareAvere = StringTable.GetString(64) Then
                                        ProgDare = ProgDare + NrPart3
                                    Else
                                        ProgAvere = ProgAvere + NrPart3
                                    End If
                                End If
                                ' The amount goes into exactly one of the two amount columns,
                                ' debit when the marker matches the debit value and credit
                                ' otherwise. The other column gets the fixed filler string.
                                If DareAvere = StringTable.GetString(64) Then
                                    NuAutonum = NrPart3.ToString(StringTable.GetString(1490))
                                    ImportoAvere = StringTable.GetString(480)
                                Else
                                    NuAutonum = StringTable.GetString(480)
                                    ImportoAvere = NrPart3.ToString(StringTable.GetString(1490))
                                End If
                                ' These per-row values are reset so that a record skipping the
                                ' lookups below does not inherit extraText, DataDocumento or a
                                ' hidden state from the previous row.
                                showRow = True
                                extraText = ""
                                DataDocumento = ""
                                ' The extra lookups run only when material is shown or a sigla
                                ' filter is set, and only for records with a nonzero ValCar. Other
                                ' records show no document date and no extra text.
                                If (frm.ShowMaterial Or FiltroSigla <> "") And Not (ValCar = 0) Then
                                    EsitoMode = 0
                                    If Not (ValCar = 0) Then
                                        ' modeValue is the header row height plus ValCar, rounded
                                        ' by CInt to an Integer before ModeRouter.ApplyMode
                                        ' receives it.
                                        modeValue = CInt(AppState.HeaderRowHeight + ValCar)
                                    End If
                                    ModeRouter.ApplyMode(modeValue, EsitoMode, StringTable.GetString(480))
                                    ' EsitoMode 3 aborts the whole report. After the message,
                                    ' every table is closed and the archive year restored before
                                    ' leaving, and Esito keeps the 0 it was given on entry.
                                    If EsitoMode = 3 Then
                                        MsgBoxOverrides.MsgBox(StringTable.GetString(595616), MsgBoxStyle.Exclamation, "")
                                        Call sx_CloseAll()
                                        RestoreArchiveYear(drif7, frmP)
                                        Exit Sub
                                    End If
                                    ' Each accepted record reopens its lookup in Setting144
                                    ' ordered by the same tag as the main table. The search is
                                    ' keyed by CausCar from the current record.
                                    Call sx_Select(BatchRunner.Setting144)
                                    Call sx_SetOrder(sx_TagArea(StringTable.GetString(30080)))
                                    Dim RifDocumento As Object
                                    Dim DataGrezza As String
                                    ' A cause code missing from Setting144 also aborts the report.
                                    ' The dialog shows the missing code, and tables and archive
                                    ' year are restored as on the other early exits.
                                    If sx_Seek(CausCar) = 0 Then
                                        Call sx_CloseAll()
                                        Dim frmMsg As New MessageDialog
                                        frmMsg.lblTesto.Text = StringTable.GetString(251568) & CausCar
                                        frmMsg.ShowDialog()
                                        RestoreArchiveYear(drif7, frmP)
                                        Exit Sub
                                    End If
                                    RifDocumento = sx_GetString(StringTable.GetString(135036))
                                    DataGrezza = sx_GetString(StringTable.GetString(134882))
                                    ' The document date is rebuilt from characters 1 to 2, 3 to 4
                                    ' and 7 to 8 of the stored text with the separator string
                                    ' between them. For example, "ABCDEFGH" gives "AB", "CD" and
                                    ' "GH" joined by that separator.
                                    DataDocumento = Mid(DataGrezza, 1, 2) & StringTable.GetString(666) & Mid(DataGrezza, 3, 2) & StringTable.GetString(666) & Mid(DataGrezza, 7, 2)
                                    ' The normalised text becomes extraText, which fills column
                                    ' 13. That column is visible only when the form shows
                                    ' material.
                                    testoNorm = AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString(135010)))
                                    extraText = testoNorm
                                    ' The sigla filter reads a field whose name ends in the read
                                    ' type minus one. The row stays in the totals but is hidden
                                    ' when the trimmed sigla differs from FiltroSigla; the
                                    ' comparison is case-sensitive.
                                    If FiltroSigla <> "" Then
                                        indiceCampo = TipoLettura - 1
                                        Call sx_Select(BatchRunner.Setting144)
                                        ' For TipoLettura 11 the index is 10, and Trim removes the
                                        ' leading space Str puts before positive numbers. The
                                        ' field name therefore ends in "10", not " 10".
                                        nomeCampo = StringTable.GetString(134930) & Trim(Str(indiceCampo))
                                        valoreCampo = sx_GetString(nomeCampo)
                                        contoA = Mid(valoreCampo, 1, 7)
                                        contoB = Mid(valoreCampo, 1, 7)
                                        importo1 = AmountFormatter.FormatAmountText(Mid(valoreCampo, 8, 9))
                                        nomeCampo2 = StringTable.GetString(135162) & Trim(Str(indiceCampo))
                                        siglaRiga = sx_GetString(nomeCampo2).Trim()
                                        importo2 = AmountFormatter.FormatAmountText(Mid(valoreCampo, 20, 9))
                                        segnoRiga = Mid(valoreCampo, 30, 1)
                                        ' Only display is affected here. The amounts of this
                                        ' record have already gone into ProgDare and ProgAvere.
                                        If siglaRiga <> FiltroSigla Then
                                            showRow = False
                                        End If
                                    End If
                                    ' Setting144 is closed after each record's lookup. The main
                                    ' area is reselected so that the skip and end-of-file test at
                                    ' the bottom of the loop act on this year's table.
                                    Call sx_Select(BatchRunner.Setting144)
                                    Call sx_Close()
                                    Call sx_Select(BatchRunner.LastIndexThird)
                                End If
                                ' The running difference and both running totals are formatted
                                ' with the same pattern as the footer labels. Each row therefore
                                ' shows the balance reached after that record across every year
                                ' read so far.
                                Diffpartita = (ProgDare - ProgAvere).ToString(StringTable.GetString(1490))
                                segno9 = ProgDare.ToString(StringTable.GetString(1490))
                                segno = ProgAvere.ToString(StringTable.GetString(1490))
                                ' With DataPrimo set, a row is shown only when
                                ' IsSecondDateOnOrAfter reports success for DataConfronto against
                                ' the form's original first date. Earlier records still feed the
                                ' running totals.
                                If DataPrimo <> "" Then
                                    ReadErr = 0
                                    Call DateChecks.IsSecondDateOnOrAfter(ReadErr, DataInizioOrig, DataConfronto)
                                    If ReadErr = 0 Then
                                        showRow = False
                                    End If
                                End If
                                ' The 16 fields are joined in column order: two dates, document
                                ' date, description, ValoreSegno, cause, debit, credit,
                                ' difference, two running totals, year text, month text,
                                ' extraText, CheckPartCap3 and archive note.
                                If showRow Then
                                    Dim FormatoData As New DateFormatter
                                    RigaTesto = FormatoData.Format(NrPart2, StringTable.GetString(515300)) & StringTable.GetString(11550) &
                                        FormatoData.Format(NrPart1, StringTable.GetString(515300)) & StringTable.GetString(11550) &
                                        DataDocumento & StringTable.GetString(11550) &
                                        vavil1.TrimEnd() & StringTable.GetString(11550) &
                                        ValoreSegno & StringTable.GetString(11550) &
                                        NuCauPart & StringTable.GetString(11550) &
                                        NuAutonum & StringTable.GetString(11550) &
                                        ImportoAvere & StringTable.GetString(11550) &
                                        Diffpartita & StringTable.GetString(11550) &
                                        segno9 & StringTable.GetString(11550) &
                                        segno & StringTable.GetString(11550) &
                                        NuAnno.TrimEnd() & StringTable.GetString(11550) &
                                        NuMese & StringTable.GetString(11550) &
                                        extraText & StringTable.GetString(11550) &
                                        CheckPartCap3 & StringTable.GetString(11550) &
                                        NotaCorrente
                                    ' RigheAggiunte counts only shown rows. It provides the
                                    ' colouring positions and the final decision whether Esito
                                    ' becomes 3.
                                    RigheGriglia.Add(RigaTesto)
                                    RigheAggiunte = RigheAggiunte + 1
                                    ' A row whose characters 5 and 6 of the shortened NrPart2
                                    ' differ from the archive note active on entry is marked for
                                    ' colouring. Its 0-based position in RigheGriglia is recorded.
                                    If drif7 <> Mid(NrPart2, 5, 2) Then
                                        RigheEvidenziate.Add(RigheAggiunte - 1)
                                    End If
                                End If
                                ' After an accepted record, the skip happens here instead of in
                                ' the rejected branch. The end-of-file test then ends the record
                                ' loop without another pass.
                                Call sx_Select(BatchRunner.LastIndexThird)
                                If TipoLettura = 11 Then
                                    Call sx_Skip(1)
                                End If
                                If sx_Eof() Then
                                    Exit Do
                                End If
                            End If
                        Loop
                        ' Turbo reading is switched off before the year's table is closed. The
                        ' next year starts with a freshly opened table.
                        Call sx_Select(BatchRunner.LastIndexThird)
                        Call sx_SetTurboRead(0)
                        Call sx_Close()
                    End If
                    ' Years are compared as text, which orders correctly while both are 4-digit
                    ' strings. From "2022" to "2024" the loop handles 2022, 2023 and 2024, then
                    ' stops.
                    If Not (dinizio7 < AnnoFine) Then
                        Exit Do
                    End If
                    ' The next year comes from the numeric value. Trim drops the leading space
                    ' that Str adds, so "2023" becomes "2024".
                    nextYear = Val(dinizio7) + 1
                    dinizio7 = Trim(Str(nextYear))
                Loop
                ' In the alternate order, the selection moves to row 0 of column 1 and the
                ' running-difference column is hidden.
                If OrdineAlternativo Then
                    With frm.FlexGridMastri
                        .ColSel = 1
                        .Col = 1
                        .RowSel = 0
                        .Row = 0
                        .Visible = False
                        .ColHidden(8) = True
                    End With
                End If

                ' The archive year active on entry is restored before the labels are filled. Any
                ' code run after this method then sees the same yearly file it saw before.
                AppState.ClientNote = drif7
                AppState.ArchiveYear = AppState.ClientNote
                Call FileSetup.rll_setfile()

                ' The progressive labels show what was accepted in the range. The total labels
                ' show the account's stored totals from the tertiary table, and each difference is
                ' computed directly from its pair.
                frm.lblProgDare.Text = ProgDare.ToString(StringTable.GetString(1490))
                frm.lblProgAvere.Text = ProgAvere.ToString(StringTable.GetString(1490))
                frm.lblTotDare.Text = TotDare.ToString(StringTable.GetString(1490))
                frm.lblTotAvere.Text = TotAvere.ToString(StringTable.GetString(1490))
                frm.lblProgDiff.Text = (ProgDare - ProgAvere).ToString(StringTable.GetString(1490))
                frm.lblTotDiff.Text = (TotDare - TotAvere).ToString(StringTable.GetString(1490))
                ' NumTrovate counts accepted records, hidden ones included. futilizFileImported
                ' counts passes of the record loop across all years, including rejected records
                ' and the pass that meets end of file.
                frm.lblTrovate.Text = NumTrovate.ToString(StringTable.GetString(1586))
                frm.lblLette.Text = futilizFileImported.ToString(StringTable.GetString(1586))
                ' The footer row repeats the progressive debit, credit and difference after a
                ' fixed leading text. It is added last, after every data row.
                RigaTesto = StringTable.GetString(1333158) & frm.lblProgDare.Text & StringTable.GetString(11550) & frm.lblProgAvere.Text & StringTable.GetString(11550) & frm.lblProgDiff.Text & StringTable.GetString(11550) & StringTable.GetString(11550) & StringTable.GetString(11550) & StringTable.GetString(11550)
                RigheGriglia.Add(RigaTesto)
                frm.FlexGridMastri.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                frm.FlexGridMastri.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                ' Auto-sizing is turned off before the bulk add, and the whole list goes to the
                ' grid in one AddItems call.
                frm.FlexGridMastri.AddItems(RigheGriglia, -1)
                ' Each marked position has every column's text coloured dark red by moving the
                ' current cell across the row.
                For Each rigaEvid As Integer In RigheEvidenziate
                    With frm.FlexGridMastri
                        For I = 0 To .Cols - 1
                            .Row = rigaEvid
                            .Col = I
                            .CellForeColor = ColorTranslator.FromOle(RGB(160, 18, 18))
                        Next
                    End With
                Next
                ' Rows are resized once after all rows and colours are in place, then the grid
                ' hidden at the start is shown.
                frm.FlexGridMastri.AutoResizeRows()
                frm.FlexGridMastri.Visible = True
                frm.Refresh()
                ' The progress window is shown once more and then closed on the normal path.
                frmP.ProgressBar.Maximum = 20
                frmP.Show()
                frmP.Refresh()
                frmP.Close()
                ' Esito 3 signals that no row was shown, even if records were read and counted
                ' into the totals. All tables are closed in that case.
                If RigheAggiunte = 0 Then
                    Call sx_CloseAll()
                    Esito = 3
                End If
            Catch ex As Exception
                ' Any exception is reported in a message box, after which every table is closed
                ' and the archive year restored. Esito keeps whatever value it had when the
                ' exception occurred.
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString(1720))
                Call sx_CloseAll()
                RestoreArchiveYear(drif7, frmP)
            End Try
        End Sub

        ''' <summary>
        ''' Puts the given archive note back into ClientNote and ArchiveYear, then calls rll_setfile
        ''' so later file access uses that year again. Finally it closes the progress window. Both
        ''' methods rely on this pairing after switching years in their loops.
        ''' </summary>
        Private Sub RestoreArchiveYear(ByVal annoArchivio As String, ByVal frmP As ProgressForm)
            AppState.ClientNote = annoArchivio
            AppState.ArchiveYear = AppState.ClientNote
            Call FileSetup.rll_setfile()
            frmP.Close()
        End Sub

        ''' <summary>
        ''' Fills the form's grid with a simpler 12-column ledger for the account. It uses the same
        ''' year loop and running totals but selects records with a date query instead of a seek and
        ''' applies no form filters. It returns 3 when no row was added; otherwise the Short result
        ''' keeps its default of 0.
        ''' </summary>
        Function PopulateSummaryGrid(ByRef frm As LedgerForm) As Short
            Dim nextYear As Integer
            Dim I As Integer
            Dim segno As String
            Dim segno9 As String
            Dim ImportoAvere As String
            Dim ImportoDare As String
            Dim CheckPartCap3 As String
            Dim NuCauPart As String
            Dim NuAnno As String
            Dim vavil2 As String
            Dim NuMese As String
            Dim vavil1 As String
            Dim ValoreSegno As String
            Dim DareAvere As String
            Dim RigaValida As Integer
            Dim DataConfronto As String
            Dim NrPart2 As String
            Dim NrPart1 As String
            Dim TmpPerc2 As Integer
            Dim TmpPerc3 As Integer
            Dim TstRigheMov As Integer
            Dim ReCountRigheMov As Integer
            Dim modelnomemov As String
            Dim dinizio6 As String
            Dim RigheAggiunte As Integer
            Dim drif7 As String
            Dim dinizio7 As String
            Dim AnnoFine As String
            Dim AnnoInizio As String
            Dim SegnoTotale As String
            Dim SegnoIniziale As String
            Dim SaldoTotale As Decimal
            Dim SaldoIniziale As Decimal
            Dim TotAvere As Decimal
            Dim TotDare As Decimal
            Dim AvereIniziale As Decimal
            Dim DareIniziale As Decimal
            Dim TipoMastro As String
            Dim NomeConto As String
            Dim CodiceConto As String
            Dim DataFine As String
            Dim DataInizio As String
            Dim AnnoCorrente As String
            Dim ControOK3 As Integer
            Dim CodiceFornitore As String
            Dim CodiceBase As String
            Dim ProgDare As Decimal
            Dim ProgAvere As Decimal
            Dim TipoLettura As Integer
            Dim ReadErr As Short
            Dim futilizFileImported As Integer
            Dim NumTrovate As Short
            Dim NrPart3 As Decimal
            Dim Diffpartita As String
            Dim frmP As New ProgressForm
            ' The 12 columns must match the 12 fields joined in AddItem below. Columns 8 and 9
            ' receive the running debit and credit totals and are hidden.
            With frm.FlexGridMastri
                .Cols = 12
                .ColWidth(0) = 60
                .ColWidth(1) = 60
                .ColWidth(2) = 450
                .ColWidth(3) = 50
                .ColWidth(4) = 30
                .ColWidth(5) = 110
                .ColWidth(6) = 110
                .ColWidth(7) = 140
                .ColWidth(10) = 110
                .ColWidth(11) = 80
                .SetGridStyle = 6
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString(196698), 9, FontStyle.Regular)
                .DefaultCellStyle.Font = New Font(StringTable.GetString(196698), 9, FontStyle.Regular)
                .HeaderTextValue(0, StringTable.GetString(259062))
                .HeaderTextValue(1, StringTable.GetString(122626))
                .HeaderTextValue(2, StringTable.GetString(28800))
                .HeaderTextValue(3, StringTable.GetString(514862))
                .HeaderTextValue(4, StringTable.GetString(480))
                .HeaderTextValue(5, StringTable.GetString(254692))
                .HeaderTextValue(6, StringTable.GetString(254704))
                .HeaderTextValue(7, StringTable.GetString(1263930))

                .HeaderTextValue(10, StringTable.GetString(514934))
                .HeaderTextValue(11, StringTable.GetString(102682))
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 30
                .ColHidden(8) = True
                .ColHidden(9) = True
                .Visible = False
                .Row = -1
            End With
            frm.Refresh()
            ' As in PopulateLedgerGrid, TipoLettura stays 11 here. Each inner read loop therefore
            ' makes one pass, and the scan advances with its own skip.
            AppState.ReportKind = 9
            TipoLettura = 11
            ProgAvere = 0
            ProgDare = 0
            CodiceFornitore = Mid(CodiceBase & Space(7), 1, 7)
            ControOK3 = 0
            AnnoCorrente = Mid(AppState.CurrentDateTimeText, 7, 4)
            CodiceFornitore = frm.AccountCode
            DataInizio = frm.FirstDate
            DataFine = frm.LastDate
            Call BatchRunner.OpenReportTertiaryTable("", True)
            Call sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' A code shorter than 7 characters is used directly as the account code with zero
            ' totals. A longer one is looked up in the tertiary table for its code, name and
            ' stored opening and total amounts.
            If Len(CodiceFornitore) < 7 Then
                CodiceConto = Trim(CodiceFornitore)
                NomeConto = StringTable.GetString(1333064) & CodiceConto
                TipoMastro = ""
                DareIniziale = 0
                AvereIniziale = 0
                TotDare = 0
                TotAvere = 0
            Else
                If sx_Seek(CodiceFornitore) <> 0 Then
                    CodiceConto = sx_GetString(StringTable.GetString(127532))
                    NomeConto = sx_GetString(StringTable.GetString(44606))
                    TipoMastro = sx_GetString(StringTable.GetString(127542))
                    DareIniziale = sx_GetDouble(StringTable.GetString(127554))
                    AvereIniziale = sx_GetDouble(StringTable.GetString(127564))
                    TotDare = sx_GetDouble(StringTable.GetString(127574))
                    TotAvere = sx_GetDouble(StringTable.GetString(127584))
                End If
            End If
            ' The title and frame show the code and name but no date range, unlike the detailed
            ' view.
            frm.Text = StringTable.GetString(1333186) & CodiceFornitore & StringTable.GetString(480) & Trim(NomeConto)
            frm.AccountName = Trim(NomeConto)
            frm.Frame.Text = StringTable.GetString(1333270) & CodiceFornitore & StringTable.GetString(480) & Trim(NomeConto)
            SaldoIniziale = DareIniziale - AvereIniziale
            SaldoTotale = TotDare - TotAvere
            If SaldoIniziale < 0 Then
                SaldoIniziale = AvereIniziale - DareIniziale
                SegnoIniziale = StringTable.GetString(46)
            Else
                SegnoIniziale = StringTable.GetString(64)
            End If
            If SaldoTotale < 0 Then
                SaldoTotale = TotAvere - TotDare
                SegnoTotale = StringTable.GetString(46)
            Else
                SegnoTotale = StringTable.GetString(64)
            End If
            Call sx_Select(BatchRunner.ReportTertiaryTableArea)
            Call sx_Close()
            ' The year range comes from characters 7 to 10 of the two dates. The start year is not
            ' adjusted here as it is in PopulateLedgerGrid.
            AnnoInizio = Mid(DataInizio, 7, 4)
            AnnoFine = Mid(DataFine, 7, 4)
            ' drif7 keeps the entry archive note, which is written back after the year loop.
            dinizio7 = AnnoInizio
            drif7 = AppState.ClientNote
            futilizFileImported = 0
            NumTrovate = 0
            RigheAggiunte = 0
            Dim DataRicerca As Date
            Dim DataQuery As String
            Dim QueryText As String
            Dim QueryHandle As Integer
            Dim QueryCount As Integer
            Dim FormatoData As DateFormatter
            ' Each year whose archive file exists is opened after switching ClientNote and
            ' ArchiveYear to that year. Years without a file are skipped.
            Do
                dinizio6 = Mid(dinizio7, 3, 2)
                modelnomemov = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & dinizio6 & StringTable.GetString(90252)
                If System.IO.File.Exists(modelnomemov) Then
                    frmP.labeltop.Text = StringTable.GetString(267240) & Trim(dinizio7)
                    frmP.Text = StringTable.GetString(266716)
                    frmP.ProgressBar.Value = 1
                    frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) & StringTable.GetString(118050)
                    frmP.Show()
                    frmP.Refresh()

                    ' The switch and rll_setfile must come before the table is opened so that the
                    ' table belongs to this year's file.
                    AppState.ClientNote = dinizio6
                    AppState.ArchiveYear = AppState.ClientNote
                    Call FileSetup.rll_setfile()

                    Call BatchRunner.OpenReportQuantityColumnTable("", True)
                    Call sx_SetOrder(sx_TagArea(StringTable.GetString(30080)))
                    ReCountRigheMov = sx_RecCount()
                    TstRigheMov = 0
                    TmpPerc3 = 0
                    TmpPerc2 = 0

                    Call sx_Select(BatchRunner.LastIndexThird)
                    Call sx_SetTurboRead(-1)
                    ' The start date text is converted to a Date. Its day, month and year are then
                    ' formatted and joined with the separator string into the query condition for
                    ' this year's table.
                    DataRicerca = DataInizio
                    DataQuery = DataRicerca.Day.ToString(StringTable.GetString(498)) & StringTable.GetString(684) & DataRicerca.Month.ToString(StringTable.GetString(498)) & StringTable.GetString(684) & DataRicerca.Year.ToString(StringTable.GetString(486))
                    QueryText = StringTable.GetString(1333336) & DataQuery & StringTable.GetString(462864)
                    ' Only records selected by the query are scanned. With no match the whole scan
                    ' is skipped, but the table is still closed below.
                    QueryHandle = sx_Query(QueryText)
                    QueryCount = sx_QueryRecCount()
                    ' The scan starts from the top of the query result instead of seeking a start
                    ' key.
                    If QueryCount > 0 Then
                        sx_GoTop()
                        Do
                            futilizFileImported = futilizFileImported + 1
                            TstRigheMov = TstRigheMov + 1
                            If TstRigheMov > 1 Or Not (TmpPerc2 = TmpPerc3) Then
                                TmpPerc3 = Int(TstRigheMov / ReCountRigheMov * 100)
                                If TmpPerc3 = 0 Then
                                    TmpPerc3 = 1
                                End If
                                If TmpPerc3 > 100 Then
                                    TmpPerc3 = 100
                                End If
                                If TmpPerc3 <> TmpPerc2 Then

                                    frmP.ProgressBar.Maximum = 100
                                    frmP.ProgressBar.Value = TmpPerc3
                                    frmP.labeltop.Text = StringTable.GetString(267240) & Trim(dinizio7)
                                    frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) & StringTable.GetString(118050)
                                    frmP.Show()
                                    frmP.Refresh()

                                    TmpPerc2 = TmpPerc3
                                End If
                            End If
                            Call sx_Select(BatchRunner.LastIndexThird)
                            If sx_Eof() Then
                                Exit Do
                            End If
                            ' Single-pass read for the current record. Only the ValoreSegno check
                            ' can reject it beyond ReadDatedEntry's own verdict, because no form
                            ' filters apply in this view.
                            Do
                                NrPart1 = Space(6)
                                NrPart2 = Space(6)
                                DataConfronto = Space(6)
                                NrPart3 = 0
                                RigaValida = 0
                                DareAvere = StringTable.GetString(480)
                                ValoreSegno = Space(5)
                                vavil1 = Space(25)
                                NuMese = Space(7)
                                vavil2 = Space(25)
                                NuAnno = Space(25)
                                NuCauPart = StringTable.GetString(360)

                                ' ReadDatedEntry is called with the ordering flag fixed to False,
                                ' so this view uses the first ordering and takes DataConfronto
                                ' from NrPart2.
                                Call DatedRecordLoader.ReadDatedEntry(CodiceConto, NrPart1, NrPart2, vavil1, NrPart3, DareAvere, ValoreSegno, RigaValida, DataInizio, DataFine, TipoLettura, NuMese, NuAnno, CheckPartCap3, False)

                                ' DataConfronto is taken before NrPart2 is shortened, so the
                                ' end-date check sees the full date text.
                                DataConfronto = NrPart2
                                NrPart2 = Mid(NrPart2, 1, 4) & Mid(NrPart2, 7, 2)
                                NrPart1 = Mid(NrPart1, 1, 4) & Mid(NrPart1, 7, 2)
                                If Val(ValoreSegno) < 0 Then
                                    RigaValida = 0
                                End If
                                ' An accepted record leaves the inner loop with RigaValida 1.
                                ' Otherwise the single-pass exit leaves it at 0.
                                If RigaValida = 1 Then
                                    Exit Do
                                End If
                                If TipoLettura = 11 Then
                                    Exit Do
                                End If
                            Loop
                            ' When IsSecondDateLater reports 1 for the current record against
                            ' DataFine, the scan of this year's query result stops.
                            ReadErr = 0
                            Call DateChecks.IsSecondDateLater(ReadErr, DataFine, DataConfronto)
                            If ReadErr = 1 Then
                                Exit Do
                            End If
                            ' Rejected records are skipped one at a time. Accepted ones are
                            ' counted, summed and added to the grid immediately.
                            If RigaValida = 0 And TipoLettura = 11 Then
                                Call sx_Select(BatchRunner.LastIndexThird)
                                Call sx_Skip(1)
                            Else
                                ' Only the first character of the cause field is shown, in column
                                ' 4.
                                NumTrovate = NumTrovate + 1
                                Call sx_Select(BatchRunner.LastIndexThird)
                                NuCauPart = sx_GetString(StringTable.GetString(134916))
                                NuCauPart = Mid(NuCauPart, 1, 1)
                                ' The running totals carry across years. For example, a debit of
                                ' 200 in one year and a credit of 50 in the next give a difference
                                ' of 150 on the second row.
                                If ProgDare = 0 And ProgAvere = 0 Then
                                    If DareAvere = StringTable.GetString(64) Then
                                        ProgDare = NrPart3
                                        ProgAvere = 0
                                    Else
                                        ProgAvere = NrPart3
                                        ProgDare = 0
                                    End If
                                Else
                                    If DareAvere = StringTable.GetString(64) Then
                                        ProgDare = ProgDare + NrPart3
                                    Else
                                        ProgAvere = ProgAvere + NrPart3
                                    End If
                                End If
                                ' The amount fills either the debit or the credit column depending
                                ' on the marker. The other column gets the filler string.
                                If DareAvere = StringTable.GetString(64) Then
                                    ImportoDare = NrPart3.ToString(StringTable.GetString(1490))
                                    ImportoAvere = StringTable.GetString(480)
                                Else
                                    ImportoDare = StringTable.GetString(480)
                                    ImportoAvere = NrPart3.ToString(StringTable.GetString(1490))
                                End If
                                ' The running difference and both running totals are formatted per
                                ' row. They feed visible column 7 and hidden columns 8 and 9.
                                Diffpartita = (ProgDare - ProgAvere).ToString(StringTable.GetString(1490))
                                segno9 = ProgDare.ToString(StringTable.GetString(1490))
                                segno = ProgAvere.ToString(StringTable.GetString(1490))
                                ' A DateFormatter is created for each accepted record to format
                                ' the two shortened dates with the same pattern used in the
                                ' detailed view.
                                FormatoData = New DateFormatter
                                ' Rows are added one at a time as they are accepted, in column
                                ' order: two dates, description, ValoreSegno, cause, debit,
                                ' credit, difference, two running totals, year text and month
                                ' text.
                                frm.FlexGridMastri.AddItem(FormatoData.Format(NrPart2, StringTable.GetString(515300)) & StringTable.GetString(11550) &
                                    FormatoData.Format(NrPart1, StringTable.GetString(515300)) & StringTable.GetString(11550) &
                                    vavil1 & StringTable.GetString(11550) &
                                    ValoreSegno & StringTable.GetString(11550) &
                                    NuCauPart & StringTable.GetString(11550) &
                                    ImportoDare & StringTable.GetString(11550) &
                                    ImportoAvere & StringTable.GetString(11550) &
                                    Diffpartita & StringTable.GetString(11550) &
                                    segno9 & StringTable.GetString(11550) &
                                    segno & StringTable.GetString(11550) &
                                    NuAnno & StringTable.GetString(11550) &
                                    NuMese, -1)
                                ' RigheAggiunte counts added rows. Zero at the end makes the
                                ' function return 3.
                                RigheAggiunte = RigheAggiunte + 1
                                ' A negative running difference turns the row dark red and bold.
                                ' For example, debits of 50 and credits of 80 so far give minus
                                ' 30, so that row is coloured.
                                If ProgDare - ProgAvere < 0 Then
                                    With frm.FlexGridMastri
                                        For I = 0 To .Cols - 1
                                            .Row = NumTrovate + 1
                                            .Col = I
                                            .CellFore(.Row, .Col, .Row, .Col) = Color.FromArgb(160, 18, 18)
                                            .CellFont(.Row, .Col, .Row, .Col, 9) = FontStyle.Bold
                                        Next
                                    End With
                                End If
                                ' Accepted records advance with a one-record skip. End of file
                                ' then ends this year's scan.
                                Call sx_Select(BatchRunner.LastIndexThird)
                                If TipoLettura = 11 Then
                                    Call sx_Skip(1)
                                End If
                                If sx_Eof() Then
                                    Exit Do
                                End If
                            End If
                        Loop
                    End If
                    ' Turbo reading is switched off and the year's table closed whether or not the
                    ' query found records.
                    Call sx_Select(BatchRunner.LastIndexThird)
                    Call sx_SetTurboRead(0)
                    Call sx_Close()
                End If
                ' Years are compared as 4-character text, so "2022" through "2024" covers three
                ' years before the loop stops.
                If Not (dinizio7 < AnnoFine) Then
                    Exit Do
                End If
                nextYear = Val(dinizio7) + 1
                dinizio7 = Trim(Str(nextYear))
            Loop
            ' The entry archive year is restored once after the loop.
            AppState.ClientNote = drif7
            AppState.ArchiveYear = AppState.ClientNote
            Call FileSetup.rll_setfile()
            With frm
                ' The progressive labels show what the scan accumulated. The total labels show the
                ' stored account totals, and each difference is computed from its pair.
                .lblProgDare.Text = ProgDare.ToString(StringTable.GetString(1490))
                .lblProgAvere.Text = ProgAvere.ToString(StringTable.GetString(1490))
                .lblTotDare.Text = TotDare.ToString(StringTable.GetString(1490))
                .lblTotAvere.Text = TotAvere.ToString(StringTable.GetString(1490))
                .lblProgDiff.Text = (ProgDare - ProgAvere).ToString(StringTable.GetString(1490))
                .lblTotDiff.Text = (TotDare - TotAvere).ToString(StringTable.GetString(1490))
                ' NumTrovate counts accepted records. futilizFileImported counts every pass of the
                ' record loop across all years.
                .lblTrovate.Text = NumTrovate.ToString(StringTable.GetString(1586))
                .lblLette.Text = futilizFileImported.ToString(StringTable.GetString(1586))
                ' The footer row carries the progressive debit, credit and difference. It is added
                ' after all data rows, and then the grid is shown.
                .FlexGridMastri.AddItem(StringTable.GetString(1333514) & My.Forms.LedgerForm.lblProgDare.Text & StringTable.GetString(11550) & My.Forms.LedgerForm.lblProgAvere.Text & StringTable.GetString(11550) & My.Forms.LedgerForm.lblProgDiff.Text & StringTable.GetString(11550) & StringTable.GetString(11550) & StringTable.GetString(11550) & StringTable.GetString(11550), -1)
                .FlexGridMastri.Visible = True
                .Refresh()
            End With
            ' The progress window is shown once more, then closed and released.
            frmP.ProgressBar.Maximum = 20
            frmP.Show()
            frmP.Refresh()
            frmP.Close()
            frmP = Nothing
            ' When no row was added, all tables are closed and the function returns 3. Otherwise
            ' it returns the default 0.
            If RigheAggiunte = 0 Then
                Call sx_CloseAll()
                PopulateSummaryGrid = 3
            End If
        End Function
    End Module
End Namespace
