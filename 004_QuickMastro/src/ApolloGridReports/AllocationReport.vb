' Builds a per-code summary of base amounts and tax in a grid from register records that fall
' inside a date range, then adds a sales/purchases balance. WriteRow picks the builder.
' FillStatementRows walks the register passes and calls LoadAmounts for each record in range.
' LoadAmounts accumulates into the shared Amounts and RowCodes arrays, which BuildSummary then
' turns into grid rows and a total row. The arrays are module state, so they are cleared at the
' start of each FillStatementRows run and must be filled before BuildSummary reads them.
Imports UC_FLEXGRID
Imports AmountTools
Imports Formatting

Namespace ApolloGridReports
Partial Module AllocationReport
    Private _pendingTotal As Decimal
    Private _pendingSubtotal As Decimal
    ''' <summary>
    ''' Row n (1 to 99) holds the totals for the code in RowCodes(n): column 1 is the signed base
    ''' amount and column 2 is the signed tax. Row 0, row 100 and column 0 are never touched by the
    ''' loops here.
    ''' </summary>
    Public Amounts(100, 2) As Decimal
    ''' <summary>
    ''' Filled from index 1 with no gaps by LoadAmounts, so the first blank entry marks the end of
    ''' the codes in use.
    ''' </summary>
    Public RowCodes(100) As String
    ''' <summary>
    ''' Set to True on every LoadAmounts call, even when nothing is added, and never cleared in this
    ''' module.
    ''' </summary>
    Public ReportReady As Boolean

    Private Const AmountFormat As String = "#,##0.00"
    ''' <summary>
    ''' Tab is the cell delimiter that AddItem splits on, so each separator moves the text to the
    ''' next column.
    ''' </summary>
    Private Const _gsdm_Sep_ As String = vbTab
    Private Const _gsdm_MovVuoto_ As String = ""
    ''' <summary>
    ''' Putting this tab first leaves column 0 empty, so the amounts that follow start in column 1.
    ''' </summary>
    Private Const _gsdm_MovVuotoTxtAlignLeft_ As String = vbTab

    ''' <summary>
    ''' The standard builder (the secure one calls it once per part of a split period): scans the
    ''' nine register passes (modes HeaderRowHeight + 1 to + 9, as the other builders) for entries
    ''' dated daela..data, sums their nine slots by VAT code (LoadAmounts), writes the per-code rows
    ''' and total (BuildSummary), and returns the VAT of codes that net positive (sales) in DTot2 and
    ''' of those that net negative (purchases) in DTot3, their bases in DTot4/DTot5 and the balance
    ''' in DTot1. Then the marker row (GetString2(1199920)) and the balance row after it, which the
    ''' split path cuts off.
    ''' </summary>
    Private Sub FillStatementRows(ByRef Grd As UC_DataGridView, partita As String, ByRef DTot1 As Decimal, ByRef DTot2 As Decimal, ByRef DTot3 As Decimal, ByRef DTot4 As Decimal, ByRef DTot5 As Decimal, ByRef DTot6 As Decimal, ByRef DTot7 As Decimal, ByRef DTot8 As Decimal, ByVal Rateo As Boolean, daela As String, data As String, Mode As Integer)
        ' Clearing here is required because LoadAmounts only adds to existing cells and matches
        ' against existing codes.
        Array.Clear(Amounts, 0, Amounts.Length)
        Array.Clear(RowCodes, 0, RowCodes.Length)
        ' Summary rows carry seven tab-separated fields (columns 0 to 6), so the grid needs at
        ' least that many columns.
        If Grd.ColumnCount < 7 Then Grd.ColumnCount = 7
        For pass As Integer = 0 To 8
            Dim modo As Integer = SessionState.AppState.HeaderRowHeight + 1 + pass
            Dim esci As Integer = 0
            ModeRouting.ModeRouter.ApplyMode(modo, esci, "")
            ' An exit code of 3 closes every table and returns before any row is added. The DTot
            ' values stay unchanged, though Amounts may already hold data from earlier passes.
            If esci = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoTop()
            Do While Apollo.ApolloAPI.sx_Eof() = 0
                Dim ok As Integer = 0
                ' The field to test is named through the string table. Only records for which ok
                ' comes back as 1 are loaded.
                Calculations.DateChecks.IsDateInRange(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882)), daela, data, ok)
                If ok = 1 Then LoadAmounts(modo)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            ' The table is closed after each pass so the next pass's ApplyMode starts with nothing
            ' left open.
            Apollo.ApolloAPI.sx_Close()
        Next pass
        BuildSummary(Grd)
        ' Only codes with a nonzero numeric value count, the same filter BuildSummary uses. This
        ' keeps the balance consistent with the rows shown.
        For cnt As Integer = 1 To 99
            If Val(RowCodes(cnt)) <> 0 Then
                If Amounts(cnt, 2) >= 0 Then
                    ' The DTot values are added to rather than reset, so a caller that passes
                    ' running totals collects several periods.
                    DTot2 += Amounts(cnt, 2)
                    DTot4 += Amounts(cnt, 1)
                Else
                    ' Subtracting a negative tax adds its size. For example, tax of -44.00 raises
                    ' DTot3 by 44.00 and its base of -200.00 raises DTot5 by 200.00.
                    DTot3 -= Amounts(cnt, 2)
                    DTot5 -= Amounts(cnt, 1)
                End If
            End If
        Next cnt
        ' Sales tax of 220.00 against purchase tax of 44.00 gives a balance of 176.00.
        DTot1 = DTot2 - DTot3
        Grd.AddItem(Resources2.StringTable.GetString2(1199920), -1)
        ' Columns: 1 holds DTot2, 2 holds DTot3 and 5 holds DTot1, matching the base, tax and
        ' total columns of the summary above.
        Grd.AddItem(_gsdm_MovVuotoTxtAlignLeft_ & Format$(DTot2, AmountFormat) & _gsdm_Sep_ & Format$(DTot3, AmountFormat) & _gsdm_Sep_ & _gsdm_Sep_ & _gsdm_Sep_ & Format$(DTot1, AmountFormat), -1)
    End Sub
    Sub WriteRow(ByRef DataMovimenti As UC_DataGridView, ByVal DbgSaldiClienti As String, ByRef SldRettificato As Decimal, _
                    ByRef SldIniziale As Decimal, ByRef BfwRtcAcuto As Decimal, ByRef BfwIniz As Decimal, ByRef PrevRtc As Decimal, ByRef ProgRtcAcc As Decimal, ByRef ProgPrvz As Decimal, ByRef ProgBfwIniz As Decimal, ByVal Chius As Boolean, ByVal Cod_Art As String, ByVal Cod_Prt As String, ByVal FontSize As Integer)
        'Funzione "master"
        If SessionState.AppState.IsSecureMode Then
            ' Arguments bind by position: Cod_Art and Cod_Prt fill the daela and data date bounds,
            ' and FontSize fills Mode.
            Call BuildStatementGrid(DataMovimenti, DbgSaldiClienti, SldRettificato, SldIniziale, BfwRtcAcuto, BfwIniz, PrevRtc, ProgRtcAcc, ProgPrvz, ProgBfwIniz, Chius, Cod_Art, Cod_Prt, FontSize)
        Else
            Call FillStatementRows(DataMovimenti, DbgSaldiClienti, SldRettificato, SldIniziale, BfwRtcAcuto, BfwIniz, PrevRtc, ProgRtcAcc, ProgPrvz, ProgBfwIniz, Chius, Cod_Art, Cod_Prt, FontSize)
        End If
    End Sub
    Sub LoadAmounts(ByVal Anno As Integer)
        ReportReady = True

        For index As Integer = 1 To 9
            ' Str puts a leading space before positive numbers and Trim removes it, so the field
            ' names come out as "_gsdm_mov_articoli_1" to "_gsdm_mov_articoli_9".
            Dim _Mov_AR_ As String = "_gsdm_mov_articoli_" & Trim(Str(index))
            Dim RecordSet As String = Apollo.ApolloAPI.sx_GetString(_Mov_AR_)
            Dim NPrevenDig As String = Trim(Apollo.ApolloAPI.sx_GetString("_MOV_PREVENDIT_" & Trim(Str(index))))
            Dim cnt As Integer = 1
            If NPrevenDig <> "" Then
                For cnt = 1 To 99
                    Dim Importo As Decimal = 0
                    Dim ValUnit As Decimal = 0
                    ' Accumulation happens only when the mode passed in lies between 17 and 20.
                    ' Any other value leaves the arrays untouched.
                    If Anno > 16 And Anno < 21 Then
                        ' A row is checked for a matching code before it is checked for being
                        ' free. Because the codes sit contiguously from row 1, a new code lands
                        ' just after the last one in use. With "22" in row 1, code "10" goes to
                        ' row 2.
                        If NPrevenDig = RowCodes(cnt) Then
                            ' Character 30 decides the sign: "A" adds the amounts and anything
                            ' else subtracts them. The base comes from characters 8 to 16 and the
                            ' tax from characters 20 to 28.
                            If Mid$(RecordSet, 30, 1) = "A" Then
                                Importo = CDec(Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 8, 9))))
                                ValUnit = 0
                                ' Tax is read only for codes that IsTaxableCode accepts; for other
                                ' codes only the base is summed.
                                If AppHelpers.IsTaxableCode(NPrevenDig) Then
                                    ValUnit = CDec(Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 20, 9))))
                                End If
                            Else
                                Importo = CDec(-1 * Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 8, 9))))
                                ValUnit = 0
                                If AppHelpers.IsTaxableCode(NPrevenDig) Then
                                    ValUnit = CDec(-1 * Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 20, 9))))
                                End If
                            End If
                            Amounts(cnt, 1) = Amounts(cnt, 1) + Importo
                            Amounts(cnt, 2) = Amounts(cnt, 2) + ValUnit
                            Exit For
                        ElseIf RowCodes(cnt) = Space(3) Or RowCodes(cnt) = "" Then
                            'con questo si posizionano sulla prima riga libera
                            RowCodes(cnt) = NPrevenDig
                            If Mid$(RecordSet, 30, 1) = "A" Then
                                Importo = CDec(Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 8, 9))))
                                ValUnit = 0
                                If AppHelpers.IsTaxableCode(NPrevenDig) Then
                                    ValUnit = CDec(Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 20, 9))))
                                End If
                            Else
                                Importo = CDec(-1 * Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 8, 9))))
                                ValUnit = 0
                                If AppHelpers.IsTaxableCode(NPrevenDig) Then
                                    ValUnit = CDec(-1 * Val(AmountFormatter.ParseAmount(Mid$(RecordSet, 20, 9))))
                                End If
                            End If
                            Amounts(cnt, 1) = Amounts(cnt, 1) + Importo
                            Amounts(cnt, 2) = Amounts(cnt, 2) + ValUnit
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    Public Sub BuildSummary(ByRef DataMovimenti As UC_DataGridView)
        DataMovimenti.AddItem(_gsdm_MovVuoto_, -1)
        Dim Sep As String = _gsdm_Sep_
        ' Header row: the gray fill spans every column, and columns 2 to 5 are aligned left.
        DataMovimenti.AddItem("TXTINTESTSLDCLI03" + Sep + Sep + Sep + Sep + Sep + Sep + "   ", -1)
        DataMovimenti.CellBack(DataMovimenti.RowCount - 1, 0, DataMovimenti.RowCount - 1, DataMovimenti.Cols - 1) = Color.LightGray
        AppHelpers.StyleGridCells(DataMovimenti, DataMovimenti.RowCount - 1, 2, DataMovimenti.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
        DataMovimenti.AddItem(_gsdm_MovVuoto_, -1)

        DataMovimenti.AddItem(_gsdm_MovVuoto_, -1)
        ' This covers the two spacer rows just added, shading them and centering their cells.
        DataMovimenti.CellBack(DataMovimenti.RowCount - 2, 0, DataMovimenti.RowCount - 1, DataMovimenti.Cols - 1) = Color.LightGray
        DataMovimenti.CellAlign(DataMovimenti.RowCount - 2, 0, DataMovimenti.RowCount - 1, DataMovimenti.ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter

        Dim cnt As Integer = 1
        Dim nr As Integer = 0
        Dim TotCasaPrev As Decimal = 0
        Dim TotCliPrev As Decimal = 0
        Dim TotCasaEsc As Decimal = 0

        Do While cnt < 100
            If RowCodes(cnt) = Space(3) Or RowCodes(cnt) = "" Then
                nr = 1
            End If

            ' Codes that are blank or non-numeric, and so evaluate to 0, get no row and do not
            ' count toward the totals.
            If Val(RowCodes(cnt)) <> 0 Then

                Dim DESCR_PREV As String = Space(6)

                Dim B1 As String = Space(15)
                Dim B2 As String = Space(15)
                Dim B3 As String = Space(15)
                Dim C As String = ""
                Dim D As String = ""
                Dim E As String = ""

                ' The code is turned back into a string through Val and a round to two places to
                ' look up its description. A code of "04" is looked up as "4".
                DESCR_PREV = AppHelpers.GetCodeDescription(CStr(Math.Round(Val(RowCodes(cnt)), 2)))

                B1 = Format$(Amounts(cnt, 1), AmountFormat)
                B2 = Format$(Amounts(cnt, 2), AmountFormat)

                ' Column 5 shows base plus tax. For example, 100.00 and 22.00 display as 122.00
                ' (group and decimal marks follow the current culture).
                B3 = Format$(Amounts(cnt, 1) + Amounts(cnt, 2), AmountFormat)

                TotCasaPrev += Amounts(cnt, 1)
                TotCliPrev += Amounts(cnt, 2)
                TotCasaEsc = TotCasaEsc + Amounts(cnt, 1) + Amounts(cnt, 2)
                C = ""
                D = ""
                E = ""

                DataMovimenti.AddItem(DESCR_PREV + Sep + B1 + Sep + B2 + Sep + C + Sep + D + Sep + B3 + Sep + E + Sep, -1)

            End If
            cnt += 1

        Loop

        Dim RIGA As String = Space(132)
        Dim CPREV_TOT As String = ""
        Dim C_TOT_CLI As String = ""
        Dim m_a_TOT As String = ""

        Mid(RIGA, 1, 6) = "TOTALE"

        CPREV_TOT = Format$(TotCasaPrev, AmountFormat)
        Dim Cas As String = CPREV_TOT

        C_TOT_CLI = Format$(TotCliPrev, AmountFormat)
        Dim Cli As String = C_TOT_CLI

        m_a_TOT = Format$(TotCasaEsc, AmountFormat)
        Dim Tot As String = m_a_TOT

        ' Column 0 is left empty, base and tax totals go in columns 1 and 2, and the grand total
        ' goes in column 5, the same columns as the code rows.
        DataMovimenti.AddItem(_gsdm_MovVuotoTxtAlignLeft_ + Cas + Sep + Cli + Sep + Sep + Sep + Tot + Sep, -1)
        ' Unlike the header, only columns 0 to 5 are shaded here.
        DataMovimenti.CellBack(DataMovimenti.RowCount - 1, 0, DataMovimenti.RowCount - 1, 5) = Color.LightGray

    End Sub

End Module
End Namespace
