' Builds an allocation report in a grid control by scanning a ledger table once for each enabled
' print mode and totalling amounts per account and department. A loop over mode indices opens each
' mode through ModeRouter, positions the table by the start date, and walks the records to the
' end. Each record's reason code is checked against a lookup table, and its group is found from a
' type code. Nine department slots per record are then decoded into debit and credit amounts.
' Matching amounts are merged into ReportLine lists, and the date-range flag decides which lines
' count. The lines are sorted and merged by account pair, then written as detail rows, per-account
' subtotals, a grand total and exclusion notes.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports Data
Imports Formatting
Imports Calculations
Imports ModeRouting
Imports SessionState

Namespace ApolloGridReports
    Partial Module AllocationReport

        ''' <summary>
        ''' Fills CTL with the report for the cDataDa..cDataA range, with both dates read by
        ''' character position. The table positions and lookup tables come from BatchRunner, so the
        ''' two batch calls below must run before any seek. If ModeRouter reports code 3 for a mode,
        ''' every table is closed and the method returns with no grid output.
        ''' </summary>
        Public Sub FillReportGrid(ByRef CTL As UC_FLEXGRID.UC_DataGridView,
                                  ByVal StampaRiep As Boolean, cDataDa As String, cDataA As String)

            Dim NONRIPORTARE As String = ""

            ' When StampaRiep is set, the date-ordered modes start from the first record instead
            ' of seeking the start date.
            If StampaRiep Then NONRIPORTARE = "8"

            ' Holds the totals that are rendered; it is filled only by the month-ordered modes
            ' (rbTot 21 to 24).
            Dim lVettDB As New List(Of ReportLine)
            ' Holds totals gathered by the date-ordered modes (rbTot 17 to 20), merged by the same
            ' MatchesEntry rule as lVettDB.
            Dim lVettVB As New List(Of ReportLine)

            Dim lVettRic As New List(Of AppHelpers.ContractItem)

            ' Contract items supply the Period of a department slot; a slot with no matching item
            ' keeps the default period "2".
            lVettRic = AppHelpers.LoadContractItems()

            Dim cMastriniFilter As String = ""

            ' Collects a group field joined with the normalized reason code for each record whose
            ' group lookup succeeds and has that field set.
            Dim lVettFiltriC As List(Of String) = New List(Of String)

            ' Both batches run before the mode loop and set up the BatchRunner table references
            ' that the seeks and lookups below use.
            BatchRunner.RunOrderedPageBatch("", True)
            BatchRunner.RunSecondaryPageBatch("", True)

            Dim lsValPrint(10) As String

            ' Index 0 is always skipped; indices 1 to 4 give the date-ordered modes and 5 to 8 the
            ' month-ordered modes, each pair switched on by one AppState flag.
            For FirstOnlyConti As Integer = 0 To 8

                Dim lSalta As Boolean = True

                ' For example, with only IsLandscape set, indices 1 and 5 run, which gives rbTot
                ' 17 and 21; all other indices stay skipped.
                If AppState.IsLandscape And (FirstOnlyConti = 1 Or FirstOnlyConti = 5) Then lSalta = False

                If AppState.ShowPageNumbers And (FirstOnlyConti = 2 Or FirstOnlyConti = 6) Then lSalta = False

                If AppState.ShowLogo And (FirstOnlyConti = 3 Or FirstOnlyConti = 7) Then lSalta = False

                If AppState.ShowDateStamp And (FirstOnlyConti = 4 Or FirstOnlyConti = 8) Then lSalta = False

                If Not lSalta Then

                    Dim rbTot As Integer

                    ' The offset maps indices 1 to 8 onto mode numbers 17 to 24. The later range
                    ' tests (16 < rbTot < 21 and 20 < rbTot < 25) depend on this mapping.
                    rbTot = FirstOnlyConti + 16

                    Dim lsCOD As Integer = 0

                    ' ApplyMode writes its result into lsCOD by reference. Only the value 3 is
                    ' acted on, and it aborts the whole report.
                    ModeRouter.ApplyMode(rbTot, lsCOD, "")

                    If lsCOD = 3 Then

                        sx_CloseAll()
                        Exit Sub
                    Else

                        ' Modes 21 to 24 use a month-ordered index. The seek key is characters 4
                        ' and 5 of cDataDa, and a miss rewinds to the top.
                        If rbTot > 20 And rbTot < 25 Then
                            sx_Select(BatchRunner.Setting144)
                            sx_SetOrder(sx_TagArea(""))

                            ' For example, a cDataDa of "05/03/2024" seeks "03".
                            If sx_Seek(Mid(cDataDa, 4, 2)) = 0 Then sx_GoTop()
                        Else
                            sx_Select(BatchRunner.Setting144)
                            sx_SetOrder(sx_TagArea(Chr(7) & Chr(5) & Chr(2)))

                            ' With StampaRiep set, the scan reads every record from the start.
                            ' Each record's date is still tested against the range, and that test
                            ' decides whether its amounts count.
                            If NONRIPORTARE = "8" Then

                                sx_Select(BatchRunner.Setting144)
                                sx_GoTop()
                            Else
                                sx_Select(BatchRunner.Setting144)

                                ' The seek narrows step by step: first year, month and day, then
                                ' year and month, then year alone, and finally the top of the
                                ' table. For example, "05/03/2024" tries "20240305", then
                                ' "202403", then "2024".
                                If sx_Seek(Mid(cDataDa, 7, 4) & Mid(cDataDa, 4, 2) & Mid(cDataDa, 1, 2)) = 0 Then
                                    sx_Select(BatchRunner.Setting144)

                                    If sx_Seek(Mid(cDataDa, 7, 4) & Mid(cDataDa, 4, 2)) = 0 Then

                                        sx_Select(BatchRunner.Setting144)
                                        If sx_Seek(Mid(cDataDa, 7, 4)) = 0 Then

                                            sx_Select(BatchRunner.Setting144)
                                            sx_GoTop()
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' The loop condition is never met, so the only exit is the end-of-file
                        ' test; every path through the body must reach the Skip(1) at the bottom.
                        Do Until Not True

                            Dim p As New AccountKey

                            ' The lookups inside the body switch the selected table, so the ledger
                            ' table is selected again before each end-of-file test.
                            sx_Select(BatchRunner.Setting144)

                            If sx_Eof() Then Exit Do

                            Dim lsRecord As String = sx_GetString(42 * 42 - 22)
                            Dim lsData As String = sx_GetString(42 * 42 + 10)
                            Dim lsCausale As String = sx_GetString(42 * 42 - 50)


                            Dim lsTypeOrder As String = sx_GetString(42 * 42 + 102)
                            Dim lsTypeNew As String = sx_GetString(42 * 42 + 228)
                            ' The first seven characters of the type field are the key into the
                            ' groups table.
                            Dim lsn4 As String = Strings.Mid(lsTypeNew, 1, 7)

                            p.Code = ""

                            ' lsTemp receives the in-range result by reference. The accumulation
                            ' below counts amounts only when it equals 1.
                            Dim lsTemp As Object = 0

                            '''''' IMPORTI PROGRESSIVI PRECEDENTI 

                            If rbTot > 20 And rbTot < 25 Then

                                ' Month-ordered modes test the record's month field against the
                                ' range instead of its full date.
                                DateChecks.IsMonthInRange(lsTypeOrder, cDataDa, cDataA, lsTemp)

                                If (lsTemp = 1) And cMastriniFilter = "8" Then

                                    lsTemp = 0

                                    DateChecks.IsDateInRange(lsData, cDataDa, cDataA, lsTemp)

                                End If

                            Else

                                ' Date-ordered modes test the record's full date field.
                                DateChecks.IsDateInRange(lsData, cDataDa, cDataA, lsTemp)

                            End If

                            ''''''''''''''''''''''''''''''''' IMPORTI PROGRESSIVI PRECEDENTI

                            Dim lsValue As Object = ""


                            ' An unknown reason code raises a warning and leaves lsValue empty, so
                            ' the record is still processed below.
                            sx_Select(BatchRunner.LastIndexThird)
                            If sx_Seek(lsCausale) = 0 Then

                                QuickMastro.MsgBoxOverrides.MsgBox("" & AmountFormatter.NormalizeTextSafe(lsCausale), MsgBoxStyle.Exclamation, "")

                            Else
                                ' A found reason code with a non-blank field gives lsValue a
                                ' value, and the record's amounts are then skipped entirely.
                                lsValue = sx_GetString(42 * 42 - 22).Trim.ToUpper

                            End If

                            If lsValue = "" Then

                                ' A failed group lookup leaves p.Code empty. The record is still
                                ' processed, and its lines then carry an empty account.
                                sx_Select(BatchRunner.GroupsTable)

                                If sx_Seek(lsn4) Then

                                    p.Code = sx_GetString(10188 * 12).Trim.ToUpper()

                                    Dim lsCodMastro2 As String = sx_GetString(421 * 312).Trim.ToUpper

                                    If p.Code = "" Then

                                        p.Code = ""

                                    End If

                                    ' A filter entry is recorded only when the group's second code
                                    ' is set.
                                    If lsCodMastro2 <> "" Then

                                        lVettFiltriC.Add(lsCodMastro2 & "" & AmountFormatter.NormalizeTextSafe(lsCausale))

                                    End If

                                End If


                                ' The slot fields below come from the current ledger record, so
                                ' the ledger table is selected again after the lookups.
                                sx_Select(BatchRunner.Setting144)

                                ' Each ledger record carries nine department slots. A slot with a
                                ' blank department is ignored.
                                For mli = 1 To 9

                                    Dim lspi As New DepartmentKey

                                    lspi.Account = p

                                    ' The & operator binds more loosely than the arithmetic, so
                                    ' the field name is the computed number followed by the slot
                                    ' digit.
                                    Dim ls2s As String = sx_GetString(42 * 42 - 16 & Trim(Str(mli)))

                                    lspi.Department = sx_GetString(43 * 42 - 12 & Trim(Str(mli))).Trim

                                    If lspi.Department <> "" Then

                                        Dim pi As New ItemFilter

                                        pi.Group = lspi

                                        ' Default period, used when no contract item matches the
                                        ' slot key.
                                        pi.Period = "2"

                                        pi.Key = Strings.Mid(ls2s, 1, 7)

                                        ' The first seven characters of the slot text form the
                                        ' contract key. Only the first match in lVettRic is used.
                                        Dim nIndexVett As Integer = lVettRic.FindIndex(AddressOf pi.MatchesItemKey)

                                        If nIndexVett >= 0 Then

                                            pi.Period = lVettRic(nIndexVett).Period

                                        End If

                                        ' Decimal variables set to Nothing hold zero, so a
                                        ' non-taxable slot adds zero to the credit.
                                        Dim dblAvereTemp As Decimal = Nothing

                                        Dim dblDareTemp As Decimal = Nothing

                                        ' Date-ordered modes merge in-range slots into lVettVB.
                                        ' Month-ordered modes use lVettDB further down.
                                        If (rbTot > 16 And rbTot < 21) And lsTemp = 1 Then

                                            ' MatchesEntry finds an existing line for the same
                                            ' group and period, so repeated slots add up instead
                                            ' of adding rows.
                                            Dim lsNew As Integer = lVettVB.FindIndex(AddressOf pi.MatchesEntry)

                                            If lsNew >= 0 Then

                                                ' The slot text holds a nine-character debit amount
                                                ' at position 8, a nine-character credit amount at
                                                ' position 20 and a sign marker at position 30. When
                                                ' the marker matches, the amounts are used as
                                                ' decoded; otherwise both are negated.
                                                If Strings.Mid(ls2s, 30, 1) = Chr(42) + Chr(1) Then

                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)


                                                    dblAvereTemp = Val(AmountFormatter.DecodeAmountText(lsApp))


                                                    dblDareTemp = Nothing

                                                    ' A credit amount is decoded only for taxable
                                                    ' departments; any other department adds zero.
                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        lsApp = Mid(ls2s, 20, 9)

                                                        dblDareTemp = Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    End If


                                                Else

                                                    Dim dblTemp As Double = -1

                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)

                                                    dblAvereTemp = dblTemp * Val(AmountFormatter.DecodeAmountText(lsApp))


                                                    dblDareTemp = Nothing

                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        Dim dblTemp1 As Double = -1

                                                        lsApp = Strings.Mid(ls2s, 20, 9)
                                                        dblDareTemp = dblTemp1 * Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    End If
                                                End If

                                                If lsTemp = 1 Then

                                                    lVettVB(lsNew).Debit += dblAvereTemp


                                                    ' Adding to an existing line, the credit is added
                                                    ' only when the department code is numeric and
                                                    ' non-zero. A new line always takes it.
                                                    If Val(lVettVB(lsNew).Department) <> 0 Then

                                                        lVettVB(lsNew).Credit += dblDareTemp

                                                    End If

                                                End If


                                                If Strings.Mid(ls2s, 29, 1) = "8" Then

                                                    If Val(lsTypeOrder) <= Val(Mid(cDataA, 4, 2)) Then

                                                    End If

                                                End If
                                            Else

                                                ' This is the first occurrence of this group and
                                                ' period. The line is created from the slot's
                                                ' department, the account code, the resolved period
                                                ' and the reason code as description.
                                                Dim p2 As New ReportLine

                                                p2.Department = lspi.Department

                                                p2.Account = lspi.Account.Code

                                                p2.Period = pi.Period

                                                p2.Description = lsCausale

                                                If Strings.Mid(ls2s, 30, 1) = Chr(42) + Chr(1) Then

                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)

                                                    dblAvereTemp = Val(AmountFormatter.DecodeAmountText(lsApp))


                                                    dblDareTemp = Nothing

                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        lsApp = Mid(ls2s, 20, 9)

                                                        dblDareTemp = Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    End If

                                                Else

                                                    Dim dblTemp As Double = -1

                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)

                                                    dblAvereTemp = dblTemp * Val(AmountFormatter.DecodeAmountText(lsApp))


                                                    dblDareTemp = Nothing

                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        Dim dblTemp1 As Double = -1

                                                        lsApp = Mid(ls2s, 20, 9)

                                                        dblDareTemp = dblTemp1 * Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    End If
                                                End If

                                                If lsTemp = 1 Then

                                                    p2.Debit += dblAvereTemp

                                                    p2.Credit += dblDareTemp

                                                End If


                                                If Strings.Mid(ls2s, 29, 1) = "8" Then

                                                    If Val(lsTypeOrder) <= Val(Mid(cDataA, 4, 2)) Then

                                                    End If


                                                End If

                                                ' The new line is appended even when lsTemp is not
                                                ' 1, so it then holds zero amounts.
                                                lVettVB.Add(p2)

                                            End If

                                        End If

                                        ' Month-ordered modes merge only in-range slots into
                                        ' lVettDB. The sign rule is the reverse of the lVettVB
                                        ' branch: a matching marker negates the amounts, and any
                                        ' other marker keeps them as decoded.
                                        If (rbTot > 20 And rbTot < 25) And lsTemp = 1 Then


                                            Dim lsOld As Integer = lVettDB.FindIndex(AddressOf pi.MatchesEntry)

                                            If lsOld >= 0 Then

                                                If Strings.Mid(ls2s, 30, 1) = Chr(42) + Chr(1) Then

                                                    Dim dblTemp As Double = -1

                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)

                                                    dblAvereTemp = dblTemp * Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    dblDareTemp = Nothing

                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        Dim dblTemp1 As Double = -1

                                                        lsApp = Mid(ls2s, 20, 9)

                                                        dblDareTemp = dblTemp1 * Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    End If
                                                Else


                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)


                                                    dblAvereTemp = Val(AmountFormatter.DecodeAmountText(lsApp))


                                                    dblDareTemp = Nothing

                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        lsApp = Mid(ls2s, 20, 9)

                                                        dblDareTemp = Val(AmountFormatter.DecodeAmountText(lsApp))
                                                    End If

                                                End If

                                                lVettDB(lsOld).Debit += dblAvereTemp


                                                ' As in the lVettVB branch, an existing line gets
                                                ' credit only when its department is numeric and
                                                ' non-zero.
                                                If Val(lVettDB(lsOld).Department) <> 0 Then

                                                    lVettDB(lsOld).Credit += dblDareTemp

                                                End If

                                            Else
                                                ' A new lVettDB line takes the debit and credit
                                                ' unconditionally, because this branch already
                                                ' requires lsTemp = 1.
                                                Dim p2 As New ReportLine

                                                p2.Department = lspi.Department
                                                p2.Account = lspi.Account.Code
                                                p2.Period = pi.Period
                                                p2.Description = lsCausale

                                                If Strings.Mid(ls2s, 30, 1) = Chr(42) + Chr(1) Then

                                                    Dim dblTemp As Double = -1

                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)

                                                    dblAvereTemp = dblTemp * Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    dblDareTemp = Nothing


                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        Dim dblTemp1 As Double = -1

                                                        lsApp = Mid(ls2s, 20, 9)

                                                        dblDareTemp = dblTemp1 * Val(AmountFormatter.DecodeAmountText(lsApp))
                                                    End If

                                                Else

                                                    Dim lsApp As String = Strings.Mid(ls2s, 8, 9)
                                                    dblAvereTemp = Val(AmountFormatter.DecodeAmountText(lsApp))
                                                    dblDareTemp = Nothing

                                                    If AppHelpers.IsTaxableCode(lspi.Department) Then

                                                        lsApp = Mid(ls2s, 20, 9)

                                                        dblDareTemp = Val(AmountFormatter.DecodeAmountText(lsApp))

                                                    End If
                                                End If

                                                p2.Debit += dblAvereTemp
                                                p2.Credit += dblDareTemp

                                                lVettDB.Add(p2)

                                            End If

                                        End If

                                    End If

                                Next

                            End If

                            ' Skip must act on the ledger table, which the slot lookups may have
                            ' left deselected.
                            sx_Select(BatchRunner.Setting144)

                            sx_Skip(1)

                        Loop

                        ' Closes the ledger table after each mode, so the next mode opens it again
                        ' through ApplyMode.
                        sx_Select(BatchRunner.Setting144)

                        sx_Close()


                    End If

                End If

            Next


            ' The groups table and the reason lookup table stay open across all modes and are
            ' closed once here.
            sx_Select(BatchRunner.GroupsTable)

            sx_Close()

            sx_Select(BatchRunner.LastIndexThird)

            sx_Close()


            Dim lSepMasSubTot As Boolean = False

            ' Columns 6 and 7 are shown, and column 7 is right-aligned to carry the amount totals.
            CTL.ColHidden(6) = False

            CTL.ColHidden(7) = False

            CTL.ColWidth(7) = 150

            CTL.ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

            Dim a3 As String = ChrW(1) + ChrW(2) + ChrW(3)

            ' The next four AddItem calls build the header block. The last two header rows are
            ' shaded and centred together.
            CTL.AddItem(StrDup(12, Chr(42)), -1)

            Dim lsA2 As String = StrDup(21, Chr(42))

            CTL.AddItem(Chr(9) & lsA2 & ChrW(11) & lsA2 & ChrW(11) & lsA2 & ChrW(11) & lsA2, -1)

            With CTL
                AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 2, CTL.RowCount - 1, 6, , , DataGridViewContentAlignment.NotSet)
            End With

            CTL.AddItem(StrDup(312, Chr(42)), -1)

            CTL.AddItem(StrDup(421, Chr(42)), -1)

            ' RowCount - 2 through RowCount - 1 covers the two header rows just added.
            CTL.CellBack(CTL.RowCount - 2, 0, CTL.RowCount - 1, 7) = Color.LightGray

            CTL.CellAlign(CTL.RowCount - 2, 0, CTL.RowCount - 1, 7) = DataGridViewContentAlignment.MiddleCenter


            ' Sorting by account keeps lines of the same account next to each other. The subtotal
            ' loop below relies on this when it breaks on an account change.
            lVettDB.Sort(AddressOf AccountComparer.Default.CompareAccountsInOrder)


            Dim lsTotAddTot As Decimal = Nothing

            Dim lsTotAddProTot As Decimal = Nothing

            Dim lsTotAddTot_2 As Decimal = Nothing

            Dim lsTotAddProTot_2 As Decimal = Nothing

            Dim lVettDBSkip As List(Of ReportLine) = New List(Of ReportLine)

            ' Merges the sorted lines by account pair. Period "8" amounts move into Balance and
            ' Adjustment, and every other period stays in Debit and Credit, so each pair yields
            ' one row.
            For lsInd4 = 0 To lVettDB.Count - 1

                Dim li As New AccountPairFilter

                li.Reference = lVettDB(lsInd4)

                ' Only the first matching merged line is updated, so lines with the same pair but
                ' different periods share one row.
                Dim lsInd2 As Integer = lVettDBSkip.FindIndex(AddressOf li.MatchesAccountPair)

                If lsInd2 >= 0 Then

                    ' For example, two lines for one pair, one with period "2" and debit 10 and
                    ' one with period "8" and debit 4, merge into Debit 10 and Balance 4.
                    If lVettDB(lsInd4).Period = "8" Then

                        lVettDBSkip(lsInd2).Balance += lVettDB(lsInd4).Debit

                        lVettDBSkip(lsInd2).Adjustment += lVettDB(lsInd4).Credit

                    Else

                        lVettDBSkip(lsInd2).Debit += lVettDB(lsInd4).Debit

                        lVettDBSkip(lsInd2).Credit += lVettDB(lsInd4).Credit

                    End If

                Else

                    Dim pSkip As New ReportLine

                    pSkip.Department = lVettDB(lsInd4).Department
                    pSkip.Account = lVettDB(lsInd4).Account
                    pSkip.Description = lVettDB(lsInd4).Description

                    If lVettDB(lsInd4).Period = "8" Then

                        pSkip.Balance = lVettDB(lsInd4).Debit

                        pSkip.Adjustment = lVettDB(lsInd4).Credit


                    Else
                        pSkip.Debit = lVettDB(lsInd4).Debit
                        pSkip.Credit = lVettDB(lsInd4).Credit


                    End If

                    ' Merged lines keep the sorted order in which their pairs first appeared.
                    lVettDBSkip.Add(pSkip)


                End If

            Next


            Dim lsKey As String = ""

            Dim lsKeyMastro As String = "", sCodConto As String = ""
            Dim sCodMastro As String = ""

            Dim lsTotAdd As Decimal = Nothing

            Dim lsTotAddPro As Decimal = Nothing

            Dim lsTotAdd_2 As Decimal = Nothing

            Dim lsTotAddPro_2 As Decimal = Nothing

            Dim j As Integer = 0

            ' Grand total: the sum of Credit plus Adjustment over every merged line.
            Dim lsTotFatt As Decimal = Nothing

            ' Descriptions of lines that have a non-zero Adjustment are listed below as exclusion
            ' notes.
            Dim lVettFiltriCTot As List(Of String) = New List(Of String)

            ' Descriptions of lines whose Debit exceeds AppState.MaxRowsPerPage are listed below
            ' as over-limit notes.
            Dim lVettFiltriCTotFiltrati As List(Of String) = New List(Of String)

            ' Runs one step past the last line. At j = Count a blank line is used as a sentinel,
            ' so the final subtotal is printed before the loop exits.
            Do Until Not True

                Dim lVettSkip As ReportLine = New ReportLine()

                Dim FindIn = False

                If j = lVettDBSkip.Count Then

                    FindIn = True

                Else

                    lVettSkip = lVettDBSkip(j)

                    ' The grand total is added here, before the subtotal check, so every real line
                    ' is counted exactly once.
                    lsTotFatt = lsTotFatt + lVettSkip.Credit + lVettSkip.Adjustment



                End If

                ' The check groups as (key changed And key not empty) Or end reached. For example,
                ' accounts A, A, B give: A, A, subtotal A, B, subtotal B. With an empty list, a
                ' single zero subtotal row is printed.
                If lsKey <> lVettSkip.Account And lsKey <> "" Or FindIn Then

                    ' The subtotal formats the four running sums with the a3 format string, the
                    ' same format the detail amounts use.
                    sCodConto = lsTotAdd.ToString(a3)

                    sCodMastro = lsTotAddPro.ToString(a3)

                    Dim sTotConto_2 = lsTotAdd_2.ToString(a3)

                    Dim sTotMastro_2 = lsTotAddPro_2.ToString(a3)

                    CTL.AddItem(Chr(9) & sCodConto & ChrW(11) & ChrW(11) & sCodMastro & ChrW(11) & sTotConto_2 & ChrW(11) & ChrW(11) & sTotMastro_2, -1)

                    CTL.CellBack(CTL.RowCount - 1, 2, CTL.RowCount - 1, 7) = Color.LightGray

                    ' The accumulators are reset only after the subtotal row is written, so the
                    ' current line starts the next account's sums.
                    lsTotAdd = Nothing

                    lsTotAddPro = Nothing

                    lsTotAdd_2 = Nothing

                    lsTotAddPro_2 = Nothing

                    If FindIn Then Exit Do

                End If

                ' Remembering the account after the break check makes the next iteration compare
                ' against the account just printed.
                lsKey = lVettSkip.Account

                Dim cNMastro As String = ""

                Dim sCodMastro_2 = lVettSkip.Debit.ToString(a3)

                Dim sCodConto_2 = lVettSkip.Credit.ToString(a3)

                Dim lsTotAdd_3 = lVettSkip.Balance.ToString(a3)

                Dim lsTotAddPro_3 = lVettSkip.Adjustment.ToString(a3)

                Dim lsCodiceSottoCod = lVettSkip.Department

                cNMastro = LookupAccountName(lVettSkip.Account)

                ' Decimal compared with Nothing means compared with zero.
                If lVettSkip.Adjustment <> Nothing Then

                    lVettFiltriCTot.Add(lVettSkip.Description)

                End If

                If lVettSkip.Debit > AppState.MaxRowsPerPage Then

                    lVettFiltriCTotFiltrati.Add(lVettSkip.Description)

                End If

                ' A numeric, non-zero department is rounded to two decimals and formatted as an
                ' amount. Any other department is shown as stored.
                If Val(lVettSkip.Department) <> 0 Then

                    Dim lsTEMPDOUBLE As String = Math.Round(Val(lVettSkip.Department), 2)

                    lsCodiceSottoCod = Formatting.AmountFormatter.FormatAmountText(lsTEMPDOUBLE)

                End If

                ' The department text appears twice in the detail row, once after the debit and
                ' once after the balance.
                CTL.AddItem(lVettSkip.Account & ChrW(11) & cNMastro & ChrW(11) & sCodMastro_2 & ChrW(11) & lsCodiceSottoCod & ChrW(11) & sCodConto_2 & ChrW(11) & lsTotAdd_3 & ChrW(11) & lsCodiceSottoCod & ChrW(11) & lsTotAddPro_3, -1)

                CTL.CellAlign(CTL.RowCount - 2, 0, CTL.RowCount - 1, 0) = DataGridViewContentAlignment.MiddleCenter


                ' The running sums for this account are updated after its row is printed. The
                ' subtotal row uses them at the next account change.
                lsTotAdd = lsTotAdd + lVettSkip.Debit

                lsTotAddPro = lsTotAddPro + lVettSkip.Credit

                lsTotAdd_2 = lsTotAdd_2 + lVettSkip.Balance

                lsTotAddPro_2 = lsTotAddPro_2 + lVettSkip.Adjustment

                j += 1

            Loop

            ' Either exclusion list replaces the numeric grand total with a text label, so a
            ' filtered total is never shown as a figure.
            Dim lsTotFatt1 As String = lsTotFatt.ToString(a3)

            Dim lsTotFatt1_OLD As String = ""

            If lVettFiltriCTot.Count > 0 Or lVettFiltriCTotFiltrati.Count > 0 Then

                lsTotFatt1 = "Saldo Totale di Totali esclusi applicando i filtri"

            End If

            CTL.AddItem(Chr(1) + Chr(1) + Chr(1) + Chr(1) + Chr(1) & lsTotFatt1_OLD & Chr(11) & lsTotFatt1_OLD & Chr(11) & lsTotFatt1, -1)

            AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 5, CTL.RowCount - 1, 6, , , DataGridViewContentAlignment.MiddleLeft)

            ' ptCell marks the grand-total row so both exclusion blocks can highlight its amount
            ' cell.
            Dim ptCell As Integer = CTL.RowCount - 1

            ' The non-zero-adjustment block adds two shaded heading rows, one row per description,
            ' and a closing row.
            If lVettFiltriCTot.Count > 0 Then

                CTL.CellBack(ptCell, 7, ptCell, 7) = Color.LightSalmon

                Dim a2 As String = ChrW(1) + ChrW(2) + ChrW(3)

                CTL.AddItem(Chr(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11), -1)

                AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 1, CTL.RowCount - 1, 6, , , DataGridViewContentAlignment.MiddleLeft)

                CTL.CellBack(CTL.RowCount - 1, 1, CTL.RowCount - 1, 6) = Color.LightSalmon

                Dim ls2 As String = ChrW(1) + ChrW(2) + ChrW(1) + ChrW(2)

                CTL.AddItem(Chr(11) & ls2 & ChrW(11) & ls2 & ChrW(11) & ls2 & ChrW(11) & ls2 & ChrW(11) & ls2 & ChrW(11) & ls2 & ChrW(11), -1)

                AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 1, CTL.RowCount - 1, 6, , , DataGridViewContentAlignment.MiddleLeft)

                CTL.CellBack(CTL.RowCount - 1, 1, CTL.RowCount - 1, 6) = Color.LightSalmon

                For i = 0 To lVettFiltriCTot.Count - 1

                    Dim ls1 As String = ChrW(1) & ChrW(2) & ChrW(3) & ChrW(4) & lVettFiltriCTot(i)

                    CTL.AddItem(Chr(11) & ls1 & ChrW(11) & ls1 & ChrW(11) & ls1 & ChrW(11) & ls1 & ChrW(11) & ls1 & Chr(9), -1)

                    AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 1, CTL.RowCount - 1, 5, , , DataGridViewContentAlignment.MiddleLeft)

                    CTL.CellBack(CTL.RowCount - 1, 1, CTL.RowCount - 1, 5) = Color.LightSalmon


                Next

                CTL.AddItem(StrDup(12, Chr(42)), -1)

            End If

            ' The over-limit block uses the same layout, with each note naming the limit and the
            ' description.
            If lVettFiltriCTotFiltrati.Count > 0 Then

                CTL.CellBack(ptCell, 7, ptCell, 7) = Color.LightSalmon

                Dim a2 As String = ChrW(1) + ChrW(2) + ChrW(3)

                CTL.AddItem(Chr(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11) & a2 & ChrW(11), -1)

                AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 1, CTL.RowCount - 1, 6, , , DataGridViewContentAlignment.MiddleLeft)

                CTL.CellBack(CTL.RowCount - 1, 1, CTL.RowCount - 1, 6) = Color.LightSalmon

                For i = 0 To lVettFiltriCTotFiltrati.Count - 1

                    Dim ls1 As String = ChrW(1) & ChrW(1) & ChrW(3) & ChrW(3) & AppState.MaxRowsPerPage.ToString(a3) & " non considerato. Importo superiore a " & lVettFiltriCTotFiltrati(i)

                    CTL.AddItem(Chr(11) & ls1 & ChrW(11) & ls1 & ChrW(11) & ls1 & ChrW(11) & ls1 & ChrW(11) & ls1 & Chr(9), -1)

                    AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 1, CTL.RowCount - 1, 5, , , DataGridViewContentAlignment.MiddleLeft)

                    CTL.CellBack(CTL.RowCount - 1, 1, CTL.RowCount - 1, 5) = Color.LightSalmon


                Next

                CTL.AddItem(StrDup(12, Chr(42)), -1)

            End If

            If lSepMasSubTot Then

                For Each lsCodano As String In lVettFiltriCTot

                    Dim lsCodano2 = Chr(1) & "escluso dalla quadratura delle tot " & lsCodano

                    CTL.AddItem(Chr(11) & lsCodano2 & ChrW(11) & lsCodano2 & ChrW(11) & lsCodano2 & ChrW(11) & lsCodano2 & ChrW(11) & lsCodano2 & Chr(9), -1)

                    AppHelpers.StyleGridCells(CTL, CTL.RowCount - 1, 1, CTL.RowCount - 1, 5, , , DataGridViewContentAlignment.MiddleLeft)

                    CTL.CellBack(CTL.RowCount - 1, 1, CTL.RowCount - 1, 5) = Color.LightSalmon


                Next


                CTL.AddItem(StrDup(12, Chr(42)), -1)

            End If

            ' Closing row that ends the report in every case.
            CTL.AddItem(StrDup(12, Chr(42)), -1)

        End Sub
    End Module
End Namespace
