' Fills a report grid with per-account totals gathered from up to eight passes over the Setting144
' data area, then appends subtotal, grand-total and warning rows. PopulateReportGrid loads
' contract items and runs two page batches, then, for each pass enabled by the
' SessionState.AppState flags, applies a mode, positions the area from parts of key and walks its
' records. Each record contributes up to nine sub-entries whose amounts are signed, keyed by
' department, account and period, and summed into ReportLine lists. Lookups in LastIndexThird and
' GroupsTable decide whether a record counts and which account it is filed under. After the passes
' all areas are closed, and the lines are sorted by account, merged by department and account, and
' written to the grid with a subtotal row at each account change.
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Math
Imports Apollo.ApolloAPI
Imports RalveTra.MsgBoxOverrides

Namespace ApolloGridReports
Partial Module AllocationReport

    ''' <summary>
    ''' Appends rows to gr and never clears it, so a caller that wants a fresh report must empty the
    ''' grid first. key is read only through fixed character positions (1-2, 4-5, 7-10). anno is
    ''' passed on unchanged to the date checks.
    ''' </summary>
    Public Sub PopulateReportGrid(ByRef gr As UC_FLEXGRID.UC_DataGridView, DovePaga As Boolean, ByVal key As String, ByVal anno As String)
        Dim cMatricolaDiStampa As String = Resources2.StringTable.GetString2(360)
        Dim cAnnoScelto As String = Resources2.StringTable.GetString2(360)

        ' cMatricolaDiStampa is switched to table entry 106 only when DovePaga is True; that value
        ' later makes passes 17 to 20 start from the top of the area instead of seeking by key.
        If DovePaga = True Then
            cMatricolaDiStampa = Resources2.StringTable.GetString2(106)
        End If

        Dim cListaPagamenti As New List(Of ReportLine)()
        Dim cListaPagamentiAnnoScelto As New List(Of ReportLine)()
        Dim cListaArticoli As New List(Of AmountTools.AppHelpers.ContractItem)()

        ' The loaded list replaces the empty one just created. It maps the first seven characters
        ' of a sub-entry to its Period; FindIndex takes the first matching Code, so duplicates
        ' after the first are never used.
        cListaArticoli = AmountTools.AppHelpers.LoadContractItems()
        ' Both batches run before any area is selected, once per call, whatever passes follow.
        Data.BatchRunner.RunOrderedPageBatch("", True)
        Data.BatchRunner.RunSecondaryPageBatch("", True)


        Dim cElencoPerStampa As New List(Of String)

        ' i runs from 0 to 8, but i = 0 is always skipped because no flag test below clears
        ' cPosAree for it, so at most eight passes run.
        Dim i As Integer = 0
        While i <= 8
            Dim cPosAree As Boolean = True
            ' Each flag enables two passes, one in each half. IsLandscape enables i = 1 and 5,
            ' ShowPageNumbers 2 and 6, ShowLogo 3 and 7, ShowDateStamp 4 and 8. With every flag
            ' False, no pass runs and the grid gets only header and total rows.
            If SessionState.AppState.IsLandscape = True And (i = 1 Or i = 5) Then cPosAree = False
            If SessionState.AppState.ShowPageNumbers = True And (i = 2 Or i = 6) Then cPosAree = False
            If SessionState.AppState.ShowLogo = True And (i = 3 Or i = 7) Then cPosAree = False
            If SessionState.AppState.ShowDateStamp = True And (i = 4 Or i = 8) Then cPosAree = False
            ' A skipped pass jumps straight to the increment, so it neither applies a mode nor
            ' closes Setting144.
            If cPosAree = True Then GoTo PassaAlProssimo
            Dim cTmp As Integer
            ' cTmp = i + 16 gives 17 to 24. Passes 17 to 20 fill the chosen-year list, and passes
            ' 21 to 24 fill the list that is printed.
            cTmp = i + 16
            Dim cEsito As Integer = 0
            ' A result of 3 aborts the whole report: every area is closed and the sub returns
            ' before any grid row is added, even if earlier passes already collected data.
            ModeRouting.ModeRouter.ApplyMode(cTmp, cEsito, "")
            If cEsito = 3 Then
                sx_CloseAll()
                Exit Sub
            End If
            ' Passes 21 to 24 order by one tag and seek only the two characters at positions 4-5
            ' of key; for a key such as "05/03/2024" the seek value is "03". If nothing matches,
            ' reading starts at the top.
            If cTmp > 20 And cTmp < 25 Then
                sx_Select(Data.BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(61350)))
                sx_Seek(Mid$(key, 4, 2))
                If Not sx_Found() Then sx_GoTop()
            Else
                sx_Select(Data.BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(46454)))
                If cMatricolaDiStampa = Resources2.StringTable.GetString2(106) Then
                    sx_Select(Data.BatchRunner.Setting144)
                    sx_GoTop()
                Else
                    sx_Select(Data.BatchRunner.Setting144)
                    ' Seeks from the most to the least specific prefix. For "05/03/2024" it tries
                    ' "20240305", then "202403", then "2024", and finally goes to the top, so
                    ' reading always starts somewhere even when no key part matches.
                    sx_Seek(Mid$(key, 7, 4) + Mid$(key, 4, 2) + Mid$(key, 1, 2))
                    If Not sx_Found() Then
                        sx_Select(Data.BatchRunner.Setting144)
                        sx_Seek(Mid$(key, 7, 4) + Mid$(key, 4, 2))
                        If Not sx_Found() Then
                            sx_Select(Data.BatchRunner.Setting144)
                            sx_Seek(Mid$(key, 7, 4))
                            If Not sx_Found() Then
                                sx_Select(Data.BatchRunner.Setting144)
                                sx_GoTop()
                            End If
                        End If
                    End If
                End If
            End If




            ' Setting144 is reselected at the top of each iteration because the lookups further
            ' down select LastIndexThird and GroupsTable.
            Do
                sx_Select(Data.BatchRunner.Setting144)
                If sx_Eof() Then Exit Do
                Dim cAlunno, cOperazione, cData, cImporto1, cCampo5, cRaw As String
                cAlunno = sx_GetString(Resources2.StringTable.GetString2(134866))
                cOperazione = sx_GetString(Resources2.StringTable.GetString2(134882))
                cData = sx_GetString(Resources2.StringTable.GetString2(134854))
                cImporto1 = sx_GetString(Resources2.StringTable.GetString2(135036))
                cCampo5 = sx_GetString(Resources2.StringTable.GetString2(135150))
                ' Only the first seven characters of this field are used, as the GroupsTable
                ' search key.
                cRaw = Mid$(cCampo5, 1, 7)
                ' Default account, kept when the GroupsTable seek fails.
                Dim cArticolo As String = Resources2.StringTable.GetString2(313938)


                ' Declared as Object so the comparisons with 1 below are late-bound. It starts at
                ' 0, so a record the date checks leave untouched adds nothing.
                Dim cSegno As Object = 0

                If cTmp > 20 And cTmp < 25 Then
                    ' For passes 21 to 24 the month check runs on the field read into cImporto1.
                    ' When it yields 1 and cAnnoScelto matches entry 106, the flag is reset to 0
                    ' so that only the date check on cOperazione decides.
                    Calculations.DateChecks.IsMonthInRange(cImporto1, key, anno, cSegno)
                    If cSegno = 1 And cAnnoScelto = Resources2.StringTable.GetString2(106) Then
                        cSegno = 0
                        Calculations.DateChecks.IsDateInRange(cOperazione, key, anno, cSegno)
                    End If
                Else
                    ' Passes 17 to 20 rely only on the date check.
                    Calculations.DateChecks.IsDateInRange(cOperazione, key, anno, cSegno)
                End If


                ' EsisteDB starts at the same table entry it is compared with below. A failed seek
                ' therefore shows the warning but leaves the record eligible, while a found row
                ' counts only if its trimmed, upper-cased field equals that entry.
                Dim EsisteDB As Object = Resources2.StringTable.GetString2(360)
                sx_Select(Data.BatchRunner.LastIndexThird)
                If sx_Seek(cData) = False Then
                    RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(790112) + Formatting.AmountFormatter.NormalizeTextSafe(cData), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                Else
                    EsisteDB = sx_GetString(Resources2.StringTable.GetString2(134916)).Trim.ToUpper
                End If

                If EsisteDB = Resources2.StringTable.GetString2(360) Then
                    sx_Select(Data.BatchRunner.GroupsTable)
                    ' When the group row is found, its account replaces the default, with entry
                    ' 8586 used if it is blank. A non-blank parent code queues a line for the
                    ' salmon-coloured notice list at the end; that list also replaces the grand
                    ' total with a fixed text.
                    If sx_Seek(cRaw) Then
                        cArticolo = sx_GetString(Resources2.StringTable.GetString2(772358)).Trim.ToUpper
                        Dim ArticoloPadre As String = sx_GetString(Resources2.StringTable.GetString2(131222)).Trim.ToUpper
                        If cArticolo = "" Then cArticolo = Resources2.StringTable.GetString2(8586)
                        If ArticoloPadre <> "" Then cElencoPerStampa.Add(ArticoloPadre + Resources2.StringTable.GetString2(1209284) + Formatting.AmountFormatter.NormalizeTextSafe(cData))
                    End If

                    ' Reselected because the lookups above moved to other areas, and the nine
                    ' sub-entry fields belong to the current Setting144 record.
                    sx_Select(Data.BatchRunner.Setting144)
                    Dim jfra As Integer = 1
                    While jfra <= 9
                        Dim SingolaPartita, cPartita1 As String
                        ' Field names are a table prefix plus the index: Str$(3) yields " 3", and
                        ' Trim$ drops the space, giving the suffix "3". A sub-entry with a blank
                        ' partner field is skipped entirely.
                        SingolaPartita = sx_GetString(Resources2.StringTable.GetString2(134930) + Trim$(Str$(jfra)))
                        cPartita1 = sx_GetString(Resources2.StringTable.GetString2(135162) + Trim$(Str$(jfra))).Trim
                        If cPartita1 <> "" Then

                            Dim cPeriodo As String = Resources2.StringTable.GetString2(52)
                            ' The first seven characters choose the Period from the contract
                            ' items. Entry 52 is used when no item code matches.
                            Dim cChiave As String = Mid$(SingolaPartita, 1, 7)


                            Dim conto As Integer = cListaArticoli.FindIndex(Function(articolo) articolo.Code = cChiave)
                            If conto >= 0 Then
                                cPeriodo = cListaArticoli(conto).Period
                            End If


                            Dim MontoDare, MontoAvere As Decimal
                            MontoDare = 0
                            MontoAvere = 0

                            ' Chosen-year accumulation for passes 17 to 20, done only when the
                            ' date checks flagged the record. Debit comes from characters 8-16 and
                            ' credit from characters 20-28, and credit only for taxable codes.
                            ' Amounts are positive when character 30 equals entry 64 and negative
                            ' otherwise.
                            If cTmp > 16 And cTmp < 21 And cSegno = 1 Then

                                ' Lines are unique by department, account and period; a match is
                                ' updated in place, and otherwise a new line is added.
                                Dim conto2 As Integer = cListaPagamentiAnnoScelto.FindIndex(Function(riga) riga.Department = cPartita1 AndAlso riga.Account = cArticolo AndAlso riga.Period = cPeriodo)

                                If conto2 >= 0 Then
                                    If Mid$(SingolaPartita, 30, 1) = Resources2.StringTable.GetString2(64) Then
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then

                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If

                                    Else
                                        Dim sgnDouble As Double = -1
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then

                                            sgnDouble = -1
                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If
                                    End If

                                    If cSegno = 1 Then
                                        cListaPagamentiAnnoScelto(conto2).Debit = (cListaPagamentiAnnoScelto(conto2).Debit + MontoDare)
                                        ' On an existing line, credit is added only when the
                                        ' department reads as a non-zero number; Val of a
                                        ' non-numeric code is 0, so such lines keep their first
                                        ' credit.
                                        If Val(cListaPagamentiAnnoScelto(conto2).Department) <> 0 Then
                                            cListaPagamentiAnnoScelto(conto2).Credit = (cListaPagamentiAnnoScelto(conto2).Credit + MontoAvere)
                                        End If
                                    End If
                                Else
                                    Dim WF5 As New ReportLine

                                    WF5.Department = cPartita1
                                    WF5.Account = cArticolo
                                    WF5.Period = cPeriodo
                                    WF5.Description = cData


                                    If Mid$(SingolaPartita, 30, 1) = Resources2.StringTable.GetString2(64) Then
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then
                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If

                                    Else
                                        Dim sgnDouble As Double = -1
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then
                                            sgnDouble = -1
                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If
                                    End If

                                    If cSegno = 1 Then
                                        WF5.Debit = WF5.Debit + MontoDare
                                        WF5.Credit = WF5.Credit + MontoAvere
                                    End If

                                    cListaPagamentiAnnoScelto.Add(WF5)
                                End If
                            End If


                            ' Printed accumulation for passes 21 to 24. The sign rule is the
                            ' reverse of passes 17 to 20: character 30 equal to entry 64 makes the
                            ' amounts negative. For example, decoded text "120.50" at positions
                            ' 8-16 becomes a debit of -120.50.
                            If cTmp > 20 And cTmp < 25 And cSegno = 1 Then
                                Dim conto1 As Integer = cListaPagamenti.FindIndex(Function(riga) riga.Department = cPartita1 AndAlso riga.Account = cArticolo AndAlso riga.Period = cPeriodo)

                                If conto1 >= 0 Then
                                    If Mid$(SingolaPartita, 30, 1) = Resources2.StringTable.GetString2(64) Then
                                        Dim sgnDouble As Double = -1
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then
                                            sgnDouble = -1
                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If
                                    Else
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then
                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If
                                    End If


                                    ' Debit always accumulates. Credit on an existing line
                                    ' accumulates only for numeric non-zero departments, whereas a
                                    ' new line at 277 takes its first credit unconditionally.
                                    cListaPagamenti(conto1).Debit = cListaPagamenti(conto1).Debit + MontoDare
                                    If Val(cListaPagamenti(conto1).Department) <> 0 Then
                                        cListaPagamenti(conto1).Credit = cListaPagamenti(conto1).Credit + MontoAvere
                                    End If
                                Else
                                    Dim WF5 As New ReportLine

                                    WF5.Department = cPartita1
                                    WF5.Account = cArticolo
                                    WF5.Period = cPeriodo
                                    ' Description holds the record's cData. After merging, it is
                                    ' what appears in the exception list when the account name
                                    ' lookup fails.
                                    WF5.Description = cData

                                    If Mid$(SingolaPartita, 30, 1) = Resources2.StringTable.GetString2(64) Then
                                        Dim sgnDouble As Double = -1
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then
                                            sgnDouble = -1
                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = sgnDouble * Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If

                                    Else
                                        cImporto1 = Mid$(SingolaPartita, 8, 9)
                                        MontoDare = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        MontoAvere = 0
                                        If AmountTools.AppHelpers.IsTaxableCode(cPartita1) Then
                                            cImporto1 = Mid$(SingolaPartita, 20, 9)
                                            MontoAvere = Val(Formatting.AmountFormatter.DecodeAmountText(cImporto1))
                                        End If
                                    End If

                                    WF5.Debit = WF5.Debit + MontoDare
                                    WF5.Credit = WF5.Credit + MontoAvere
                                    cListaPagamenti.Add(WF5)
                                End If
                            End If
                        End If
                        jfra = jfra + 1
                    End While
                End If

                sx_Select(Data.BatchRunner.Setting144)
                ' Moves to the next record. The Do loop ends only when sx_Eof reports the end of
                ' Setting144.
                sx_Skip(1)
            Loop

            sx_Select(Data.BatchRunner.Setting144)
            ' Setting144 is closed after every pass that ran, so the next pass's ApplyMode call
            ' starts with it closed.
            sx_Close()

PassaAlProssimo:
            i = i + 1
        End While

        ' The two lookup areas stay open across all passes and are closed once here.
        sx_Select(Data.BatchRunner.GroupsTable)
        sx_Close()
        sx_Select(Data.BatchRunner.LastIndexThird)
        sx_Close()


        ' Raised when any printed account has no usable name. It turns the grand total into a
        ' fixed text and adds warning rows.
        Dim VisualizzaDatiCafNoAssPredefinitoPalmare As Boolean = False

        ' Columns 6 and 7 are unhidden, and column 7 is widened and right-aligned for amounts
        ' before any data row is added.
        gr.ColHidden(6) = False
        gr.ColHidden(7) = False
        gr.ColWidth(7) = 130
        gr.ColAlignment(7) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        gr.AddItem(Resources2.StringTable.GetString2(480))
        Dim sSeparatore0 As String
        sSeparatore0 = Resources2.StringTable.GetString2(1209306)
        gr.AddItem(Resources2.StringTable.GetString2(386766) & sSeparatore0 & Resources2.StringTable.GetString2(11550) & sSeparatore0 & Resources2.StringTable.GetString2(11550) & sSeparatore0 & Resources2.StringTable.GetString2(11550) & sSeparatore0)

        AmountTools.AppHelpers.StyleGridCells(gr, gr.RowCount - 1, 2, gr.RowCount - 1, 6, Nothing, Nothing, Windows.Forms.DataGridViewContentAlignment.NotSet)
        gr.AddItem(Resources2.StringTable.GetString2(1209384))
        gr.AddItem(Resources2.StringTable.GetString2(1209490))
        ' Colours and centres the two heading rows just added (the last two rows).
        gr.CellBack(gr.RowCount - 2, 0, gr.RowCount - 1, 7) = Drawing.Color.LightGray

        gr.CellAlign(gr.RowCount - 2, 0, gr.RowCount - 1, 7) = Windows.Forms.DataGridViewContentAlignment.MiddleCenter

        ' Sorting by account makes all departments of an account contiguous in MasterCL. The break
        ' loop below depends on this grouping for its subtotals. String.Compare uses the current
        ' culture.
        cListaPagamenti.Sort(Function(primo, secondo) String.Compare(primo.Account, secondo.Account))

        Dim MasterCL As New List(Of ReportLine)
        For Each p As ReportLine In cListaPagamenti

            ' Merges lines by department and account, ignoring period. A line whose period is
            ' entry 106 goes to Balance and Adjustment, and any other goes to Debit and Credit.
            ' Description comes from the first line seen for the pair.
            Dim inde As Integer = MasterCL.FindIndex(Function(riga) riga.Department = p.Department AndAlso riga.Account = p.Account)
            If inde >= 0 Then
                If p.Period = Resources2.StringTable.GetString2(106) Then
                    MasterCL(inde).Balance = MasterCL(inde).Balance + p.Debit
                    MasterCL(inde).Adjustment = MasterCL(inde).Adjustment + p.Credit
                Else
                    MasterCL(inde).Debit = MasterCL(inde).Debit + p.Debit
                    MasterCL(inde).Credit = MasterCL(inde).Credit + p.Credit
                End If

            Else
                Dim RecordCodiceArticolo As New ReportLine
                RecordCodiceArticolo.Department = p.Department
                RecordCodiceArticolo.Account = p.Account
                RecordCodiceArticolo.Description = p.Description
                If p.Period = Resources2.StringTable.GetString2(106) Then
                    RecordCodiceArticolo.Balance = p.Debit
                    RecordCodiceArticolo.Adjustment = p.Credit
                Else
                    RecordCodiceArticolo.Debit = p.Debit
                    RecordCodiceArticolo.Credit = p.Credit
                End If

                MasterCL.Add(RecordCodiceArticolo)
            End If
        Next

        ' Precedente starts at sentinel entry 8578, so the first row never closes a group.
        Dim Precedente As String = Resources2.StringTable.GetString2(8578)
        Dim stringaRicerca As String = ""

        Dim TotaleIn_Euro As Decimal = 0
        Dim TotaleOut_Euro As Decimal = 0

        Dim TotaleIn_Tessere As Decimal = 0
        Dim TotaleOut_Tessere As Decimal = 0

        Dim iRiga As Integer = 0
        Dim ImportoDecrediturSuPartita As Decimal = 0
        Dim cListaEccezioni As New List(Of String)
        While True
            ' A fresh, empty line is used on the final pass, when iRiga has reached the end and no
            ' row is read.
            Dim regPrecedente As New ReportLine()
            Dim bFine As Boolean = False

            If iRiga = MasterCL.Count Then
                bFine = True
            Else
                regPrecedente = MasterCL(iRiga)
                ' The grand total sums only Credit plus Adjustment of every merged row; debits and
                ' balances are not included.
                ImportoDecrediturSuPartita = ImportoDecrediturSuPartita + regPrecedente.Credit + regPrecedente.Adjustment
            End If


            ' And binds tighter than Or, so a subtotal row is written when the account differs
            ' from the previous non-sentinel one, or at the end. With an empty MasterCL, a single
            ' all-zero subtotal row is still written.
            If Precedente <> regPrecedente.Account And Precedente <> Resources2.StringTable.GetString2(8578) Or bFine = True Then

                Dim img4 As String = TotaleIn_Euro.ToString(Resources2.StringTable.GetString2(1490))
                Dim img5 As String = TotaleOut_Euro.ToString(Resources2.StringTable.GetString2(1490))
                Dim img6 As String = TotaleIn_Tessere.ToString(Resources2.StringTable.GetString2(1490))
                Dim img7 As String = TotaleOut_Tessere.ToString(Resources2.StringTable.GetString2(1490))

                gr.AddItem(Resources2.StringTable.GetString2(1209614) & img4 & Resources2.StringTable.GetString2(11550) & Resources2.StringTable.GetString2(11550) & img5 & Resources2.StringTable.GetString2(11550) & img6 & Resources2.StringTable.GetString2(11550) & Resources2.StringTable.GetString2(11550) & img7)
                gr.CellBack(gr.RowCount - 1, 2, gr.RowCount - 1, 7) = Drawing.Color.LightGray


                ' The totals are reset after each subtotal. The current row is added only later,
                ' at 419, so it opens the next group instead of closing the previous one.
                TotaleIn_Euro = 0
                TotaleOut_Euro = 0
                TotaleIn_Tessere = 0
                TotaleOut_Tessere = 0

                If bFine = True Then
                    Exit While
                End If
            End If

            Precedente = regPrecedente.Account

            stringaRicerca = ""
            Dim imgF1 As String = regPrecedente.Debit.ToString(Resources2.StringTable.GetString2(1490))
            Dim imgF2 As String = regPrecedente.Credit.ToString(Resources2.StringTable.GetString2(1490))
            Dim imgF3 As String = regPrecedente.Balance.ToString(Resources2.StringTable.GetString2(1490))
            Dim imgF4 As String = regPrecedente.Adjustment.ToString(Resources2.StringTable.GetString2(1490))
            Dim scadenza As String = regPrecedente.Department
            ' An empty name or entry 647586 counts as unknown. The row's Description is then
            ' listed as an exception, but the row is still printed.
            stringaRicerca = LookupAccountName(regPrecedente.Account)
            If stringaRicerca = "" Or stringaRicerca = Resources2.StringTable.GetString2(647586) Then
                cListaEccezioni.Add(regPrecedente.Description)
                VisualizzaDatiCafNoAssPredefinitoPalmare = True
            End If
            ' A numeric non-zero department is rounded to two decimals and reformatted; for
            ' example, "22" becomes Val 22 and then FormatAmountText("22"). Otherwise the raw text
            ' is shown. The same value fills both department columns.
            If Val(regPrecedente.Department) <> 0 Then
                Dim sacAV As String = (Math.Round((Val(regPrecedente.Department)), 2))
                scadenza = Formatting.AmountFormatter.FormatAmountText(sacAV)
            End If

            gr.AddItem(regPrecedente.Account & Resources2.StringTable.GetString2(11550) & stringaRicerca & Resources2.StringTable.GetString2(11550) & imgF1 & Resources2.StringTable.GetString2(11550) & scadenza & Resources2.StringTable.GetString2(11550) & imgF2 & Resources2.StringTable.GetString2(11550) & imgF3 & Resources2.StringTable.GetString2(11550) & scadenza & Resources2.StringTable.GetString2(11550) & imgF4)
            gr.CellAlign(gr.RowCount - 2, 0, gr.RowCount - 1, 0) = Windows.Forms.DataGridViewContentAlignment.MiddleCenter

            TotaleIn_Euro = TotaleIn_Euro + regPrecedente.Debit
            TotaleOut_Euro = TotaleOut_Euro + regPrecedente.Credit
            TotaleIn_Tessere = TotaleIn_Tessere + regPrecedente.Balance
            TotaleOut_Tessere = TotaleOut_Tessere + regPrecedente.Adjustment

            iRiga = iRiga + 1
        End While

        Dim saldo As String = ImportoDecrediturSuPartita.ToString(Resources2.StringTable.GetString2(1490))
        Dim EEeuSeparatore As String = Resources2.StringTable.GetString2(1209634)
        ' When there are notices or exceptions, a fixed text is shown instead of the numeric
        ' total, and the total cell is coloured salmon below.
        If VisualizzaDatiCafNoAssPredefinitoPalmare = True Or cElencoPerStampa.Count > 0 Then

            saldo = Resources2.StringTable.GetString2(173928)
        End If

        gr.AddItem(Resources2.StringTable.GetString2(1188232) & EEeuSeparatore & Resources2.StringTable.GetString2(11550) & EEeuSeparatore & Resources2.StringTable.GetString2(11550) & saldo)

        AmountTools.AppHelpers.StyleGridCells(gr, gr.RowCount - 1, 5, gr.RowCount - 1, 6, Nothing, Nothing, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)

        Dim nRigaSaldo As Integer = gr.RowCount - 1
        ' Three banner rows built from separator entries precede the notice lists; only columns 1
        ' to 6 are styled and coloured.
        If cElencoPerStampa.Count > 0 Or VisualizzaDatiCafNoAssPredefinitoPalmare = True Then
            gr.CellBack(nRigaSaldo, 7, nRigaSaldo, 7) = Drawing.Color.LightSalmon

            Dim sSeparatore8 As String = Resources2.StringTable.GetString2(1209696)
            gr.AddItem(Resources2.StringTable.GetString2(11550) & sSeparatore8 & Resources2.StringTable.GetString2(11550) & sSeparatore8 & Resources2.StringTable.GetString2(11550) & sSeparatore8 & Resources2.StringTable.GetString2(11550) & sSeparatore8 & Resources2.StringTable.GetString2(11550) & sSeparatore8 & Resources2.StringTable.GetString2(11550) & sSeparatore8 & Resources2.StringTable.GetString2(11550))
            AmountTools.AppHelpers.StyleGridCells(gr, gr.RowCount - 1, 1, gr.RowCount - 1, 6, Nothing, Nothing, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            gr.CellBack(gr.RowCount - 1, 1, gr.RowCount - 1, 6) = Drawing.Color.LightSalmon

            Dim sSeparator9 As String = Resources2.StringTable.GetString2(1209818)
            gr.AddItem(Resources2.StringTable.GetString2(11550) & sSeparator9 & Resources2.StringTable.GetString2(11550) & sSeparator9 & Resources2.StringTable.GetString2(11550) & sSeparator9 & Resources2.StringTable.GetString2(11550) & sSeparator9 & Resources2.StringTable.GetString2(11550) & sSeparator9 & Resources2.StringTable.GetString2(11550) & sSeparator9 & Resources2.StringTable.GetString2(11550))
            AmountTools.AppHelpers.StyleGridCells(gr, gr.RowCount - 1, 1, gr.RowCount - 1, 6, Nothing, Nothing, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            gr.CellBack(gr.RowCount - 1, 1, gr.RowCount - 1, 6) = Drawing.Color.LightSalmon

            Dim SeparatoreC As String = Resources2.StringTable.GetString2(1209928)
            gr.AddItem(Resources2.StringTable.GetString2(11550) & SeparatoreC & Resources2.StringTable.GetString2(11550) & SeparatoreC & Resources2.StringTable.GetString2(11550) & SeparatoreC & Resources2.StringTable.GetString2(11550) & SeparatoreC & Resources2.StringTable.GetString2(11550) & SeparatoreC & Resources2.StringTable.GetString2(11550) & SeparatoreC & Resources2.StringTable.GetString2(11550))
            AmountTools.AppHelpers.StyleGridCells(gr, gr.RowCount - 1, 1, gr.RowCount - 1, 6, Nothing, Nothing, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            gr.CellBack(gr.RowCount - 1, 1, gr.RowCount - 1, 6) = Drawing.Color.LightSalmon

            gr.AddItem(Resources2.StringTable.GetString2(480))
        End If

        If cElencoPerStampa.Count > 0 Then
            ' One salmon row per queued parent code, in the order the records were read.
            ' Duplicates are not removed.
            For Each stringaElenco As String In cElencoPerStampa

                Dim sRigaElenco As String = Resources2.StringTable.GetString2(1210006) + stringaElenco
                gr.AddItem(Resources2.StringTable.GetString2(11550) & sRigaElenco & Resources2.StringTable.GetString2(11550) & sRigaElenco & Resources2.StringTable.GetString2(11550) & sRigaElenco & Resources2.StringTable.GetString2(11550) & sRigaElenco & Resources2.StringTable.GetString2(11550) & sRigaElenco & Resources2.StringTable.GetString2(386766))
                AmountTools.AppHelpers.StyleGridCells(gr, gr.RowCount - 1, 1, gr.RowCount - 1, 5, Nothing, Nothing, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                gr.CellBack(gr.RowCount - 1, 1, gr.RowCount - 1, 5) = Drawing.Color.LightSalmon
            Next
        End If

        If VisualizzaDatiCafNoAssPredefinitoPalmare = True Then
            ' One salmon row per unknown-account line. The flag is raised exactly when this list
            ' is non-empty.
            For Each stringaDellEccezioneCafNoAss As String In cListaEccezioni

                Dim sRigaEccezione As String = Resources2.StringTable.GetString2(1210050) + stringaDellEccezioneCafNoAss
                gr.AddItem(Resources2.StringTable.GetString2(11550) & sRigaEccezione & Resources2.StringTable.GetString2(11550) & sRigaEccezione & Resources2.StringTable.GetString2(11550) & sRigaEccezione & Resources2.StringTable.GetString2(11550) & sRigaEccezione & Resources2.StringTable.GetString2(11550) & sRigaEccezione & Resources2.StringTable.GetString2(386766))
                AmountTools.AppHelpers.StyleGridCells(gr, gr.RowCount - 1, 1, gr.RowCount - 1, 5, Nothing, Nothing, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                gr.CellBack(gr.RowCount - 1, 1, gr.RowCount - 1, 5) = Drawing.Color.LightSalmon
            Next
        End If
        ' A closing row is always added, even when no data rows were written.
        gr.AddItem(Resources2.StringTable.GetString2(480))

    End Sub

End Module
End Namespace
