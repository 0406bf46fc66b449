' Builds the cost-center balance report in the flexBilancioCentri grid from CostEntries, the
' _accountBalances and _aggregatedBalances collections, and the cost and revenue allocation grids.
' A first pass turns each qualifying cost entry into tab-separated rows: account nets, allocations
' and a total. Optionally it also does this for each partly allocated row. It then pads each block
' with reserved blank rows. After the rows are loaded, a second pass finds header codes in column
' 3 and writes the linked revenue detail, revenue total and profit into the reserved rows. A third
' pass appends revenue-center blocks taken from flexCentriRicavo. The grid is then stripped of
' blank rows, styled and number-formatted, and computed totals are written back to
' CostEntries(...).Amount, with onlyBalances and the chkSoloCC_CP and chkAbbinaCCDeskAgg check
' boxes deciding which sources take part.
Imports Formatting
Imports RalveTra

Namespace CostAllocation
Partial Class CostAllocationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When onlyBalances is True, the allocation grids flexAbbinamentiCosti and
    ''' flexAbbinamentiRicavi are not read, and the blocks for partly allocated rows and revenue
    ''' centers are skipped, so every amount comes from the balance collections.
    ''' </summary>
    Private Sub BuildBalanceReport(Optional onlyBalances As Boolean = False)

        Dim i As Integer
        Dim intColumnAdd As Integer

        intColumnAdd = 10
        ' Rows, contents and merged cells are cleared so a rebuild always starts from an empty
        ' grid.
        With flexBilancioCentri
            .RowCount = 0
            .Clear()
            .ClearMergeCells()
        End With

        ' arrList collects one string per grid row, with tabs separating cell values; this is the
        ' same convention the later loops follow when they split a row on vbTab and write piece n
        ' into column 3+n.
        Dim arrList As New List(Of String)
        Dim imp As Double
        Dim tImp As String
        For i = 0 To CostEntries.Count - 1
            Try
                ' Only entries of kind "C" whose code begins with the ChrW(36130) marker produce a
                ' cost block. The Try around each entry means an exception shows a message box and
                ' the loop moves on to the next entry, keeping any rows already added for the
                ' failed one.
                If CostEntries.Item(i).Code.StartsWith(ChrW(36130)) And CostEntries.Item(i).Kind = "C" Then
                    tImp = ""
                    imp = 0
                    ' In the header row, the code and description land in column 2 and the Note in
                    ' column 3. The second pass later reads that column 3 text to find the code
                    ' whose revenue is shown beside this block.
                    arrList.Add(vbTab & vbTab & CostEntries(i).Code & " - " & CostEntries(i).Description & vbTab & CostEntries(i).Note & vbTab)
                    If _accountBalances IsNot Nothing AndAlso _accountBalances.Count > 0 Then
                        Dim codeC As String = CostEntries(i).Code
                        For Each pair In _accountBalances
                            ' A balance belongs to this entry when the first three characters of
                            ' its key equal the entry code; a key shorter than three characters
                            ' throws here and is caught by the per-entry Try.
                            Dim k As String = pair.Key.Substring(0, 3)
                            If k = codeC Then
                                ' Net cost is Amount3 + Amount8 − Amount4 − Amount9; for example
                                ' 100 + 20 − 30 − 0 gives 90, which is added to imp and listed,
                                ' while zero nets are not listed.
                                Dim tot As Double = pair.Value.Amount3 + pair.Value.Amount8 - pair.Value.Amount4 - pair.Value.Amount9
                                If tot <> 0 Then
                                    imp += tot
                                    tImp = AmountFormatter.FormatDecimalPlaces(tot, 2)
                                    arrList.Add(pair.Value.strConto & vbTab & pair.Value.strDeskConto.TrimEnd & vbTab & tImp)
                                End If
                            End If
                        Next

                        If onlyBalances = False Then
                            Dim iBil As Integer = -1
                            ' The allocation column is the first column after FixedColumnCount
                            ' whose header's first three characters equal the code; five spaces
                            ' are appended so Substring(0, 3) cannot fail on short headers.
                            For x = FixedColumnCount + 1 To flexAbbinamentiCosti.ColumnCount - 1
                                Dim strBil As String = (flexAbbinamentiCosti.Columns(x).HeaderText & Space(5)).Substring(0, 3)
                                If codeC = strBil Then
                                    iBil = x
                                    Exit For
                                End If
                            Next

                            ' iBil stays −1 when no header matches, and then no allocation rows
                            ' are added for this entry.
                            If iBil > 0 Then
                                For rig = 0 To flexAbbinamentiCosti.RowCount - 1
                                    ' For each allocation row, columns FixedColumnCount−4, −3 and
                                    ' −2 give code, description and amount, while the cell in the
                                    ' matched column holds either a percentage or a fixed amount.
                                    Dim strAbb As String = flexAbbinamentiCosti.TextMatrix(rig, iBil)
                                    Dim tot As String = Val(flexAbbinamentiCosti.TextMatrix(rig, FixedColumnCount - 2))
                                    Dim tDesk As String = flexAbbinamentiCosti.TextMatrix(rig, FixedColumnCount - 3)
                                    Dim tCod As String = flexAbbinamentiCosti.TextMatrix(rig, FixedColumnCount - 4)
                                    Dim imp2 As Double = 0
                                    ' In the percent case, "25%" on a row amount of 400 gives
                                    ' Val("25") = 25 and 400 × 0.25 = 100, rounded to three
                                    ' decimals; the cell text and a percent sign are appended to
                                    ' the description.
                                    If strAbb.Contains("%") Then
                                        tDesk &= " - " & strAbb & "%"
                                        strAbb = strAbb.Replace("%", "")
                                        Dim perc As Double
                                        perc = Val(strAbb)
                                        imp2 = Math.Round(tot * (perc / 100), 3)
                                    Else
                                        Dim ValAbbinato As Double
                                        ValAbbinato = Val(strAbb)
                                        imp2 = Val(ValAbbinato)
                                    End If
                                    If imp2 <> 0 Then
                                        imp += imp2
                                        tImp = AmountFormatter.FormatDecimalPlaces(imp2, 2)
                                        arrList.Add(vbTab & vbTab & tCod & vbTab & tDesk.TrimEnd & vbTab & tImp)
                                    End If
                                Next
                            End If
                        End If

                        'qui devo controllare se vi siano dei conti non collegati a centri di costo ma che invece sono collegati ad aggregati di centri
                        If (chkAbbinaCCDeskAgg.Checked = True) Then
                            ' Aggregated balances match by strCentroCosto rather than by key
                            ' prefix. Each net is rounded to two decimals before the zero test.
                            ' These rows carry four cells: account, its first three characters,
                            ' description and amount.
                            For Each pair In _aggregatedBalances
                                If (pair.Value.strCentroCosto = codeC) Then
                                    Dim tot As Double = pair.Value.Amount3 + pair.Value.Amount8 - pair.Value.Amount4 - pair.Value.Amount9
                                    tot = Math.Round(tot, 2)
                                    If (tot <> 0) Then
                                        imp += tot
                                        tImp = AmountFormatter.FormatDecimalPlaces(tot, 2)
                                        Dim strConto As String = pair.Value.strConto
                                        Dim strDeskConto As String = pair.Value.strDeskConto
                                        arrList.Add(strConto & vbTab & strConto.Substring(0, 3) & vbTab & strDeskConto.TrimEnd & vbTab & tImp)
                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' The block total is stored back into the entry's Amount, so CostEntries
                    ' reflects the report after this runs; imp was reset to zero for this entry
                    ' above.
                    CostEntries(i).Amount = imp
                    tImp = AmountFormatter.FormatDecimalPlaces(imp, 2)
                    ' Column 2 holds the label "Tot.Costi" and column 3 the formatted total,
                    ' followed by an empty separator row.
                    arrList.Add(vbTab & vbTab & "Tot.Costi" & vbTab & tImp & vbTab & vbTab)
                    arrList.Add(vbTab & vbTab & vbTab & vbTab & vbTab)
                    ' Two hundred single-space rows reserve room below each cost block. The second
                    ' pass writes revenue detail into columns 3 onward of these rows. Any rows
                    ' left unused are removed at the end because their trimmed columns 0 and 3 are
                    ' empty.
                    For y As Integer = 1 To 200
                        arrList.Add(" ")
                    Next

                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
            End Try

        Next

        ' Blocks for allocation rows that are not fully allocated are added only when neither
        ' chkSoloCC_CP nor onlyBalances is set; one Try covers the whole loop, so an exception
        ' stops all remaining rows.
        If chkSoloCC_CP.Checked = False And onlyBalances = False Then
            Try
                For riga As Integer = 0 To flexAbbinamentiCosti.RowCount - 1
                    Dim strCodIniAbb As String = flexAbbinamentiCosti.TextMatrix(riga, FixedColumnCount - 2)
                    Dim checkValAbb As Double = Val(strCodIniAbb)
                    Dim valPerc As String = flexAbbinamentiCosti.TextMatrix(riga, FixedColumnCount)
                    Dim valPerc_d As Double = Val(valPerc.Replace("%", ""))
                    ' A row qualifies when its percentage column is not 100 and its amount is
                    ' nonzero; for example "60%" with amount 500 qualifies, while "100%" or an
                    ' empty amount does not.
                    If valPerc_d <> 100 And checkValAbb <> 0 Then
                        Dim strDeskConto As String = flexAbbinamentiCosti.TextMatrix(riga, FixedColumnCount - 3)
                        ' The center code is the first three characters of the code column, and
                        ' the block is built only if that code begins with the ChrW(36130) marker;
                        ' the header row then puts the code in column 3.
                        Dim strCentroCosto As String = flexAbbinamentiCosti.TextMatrix(riga, FixedColumnCount - 4).Substring(0, 3).Trim
                        If strCentroCosto.StartsWith(ChrW(36130)) Then
                            'devo prelevare solo quelli abbinati al centro di costo qui in parametro
                            'devo prelevare tutti i conti afferenti 
                            arrList.Add(vbTab & vbTab & vbTab & strCentroCosto & vbTab & strDeskConto & vbTab)
                            ' imp is reset for each block. The balance and aggregate sums below
                            ' mirror the per-entry cost logic, but this total is not stored in
                            ' CostEntries.
                            imp = 0
                            For Each pair In _accountBalances
                                Dim k As String = pair.Key.Substring(0, 3)
                                If k = strCentroCosto Then
                                    Dim tot As Double = pair.Value.Amount3 + pair.Value.Amount8 - pair.Value.Amount4 - pair.Value.Amount9
                                    If tot <> 0 Then
                                        imp += tot
                                        tImp = AmountFormatter.FormatDecimalPlaces(tot, 2)
                                        arrList.Add(pair.Value.strConto & vbTab & pair.Value.strDeskConto.TrimEnd & vbTab & tImp)
                                    End If
                                End If
                            Next

                            If (chkAbbinaCCDeskAgg.Checked = True) Then
                                For Each pair In _aggregatedBalances
                                    If (pair.Value.strCentroCosto = strCentroCosto) Then
                                        Dim tot As Double = pair.Value.Amount3 + pair.Value.Amount8 - pair.Value.Amount4 - pair.Value.Amount9
                                        tot = Math.Round(tot, 2)
                                        If (tot <> 0) Then
                                            imp += tot
                                            tImp = AmountFormatter.FormatDecimalPlaces(tot, 2)
                                            Dim strConto As String = pair.Value.strConto
                                            Dim strDeskAgg As String = pair.Value.strDeskConto
                                            arrList.Add(strConto & vbTab & strConto.Substring(0, 3) & vbTab & strDeskAgg.TrimEnd & vbTab & tImp)
                                        End If
                                    End If
                                Next
                            End If

                            tImp = AmountFormatter.FormatDecimalPlaces(imp, 2)
                            arrList.Add(vbTab & vbTab & "Tot.Costi" & vbTab & tImp & vbTab & vbTab)
                            arrList.Add(vbTab & vbTab & vbTab & vbTab & vbTab)
                            For y As Integer = 1 To 200
                                arrList.Add(" ")
                            Next

                        End If
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
            End Try
        End If

        ' The grid is hidden while it is filled and formatted, and it is made visible again only
        ' at the very end.
        With flexBilancioCentri
            .Visible = False
            .AddItems(arrList)
        End With
        Dim y1 As Integer
        i = 0

        ' In this second pass, a row is treated as a header when its column 3, stripped of the
        ' ChrW(36130) marker, " - " and "%", reads as a positive number. Its code then gets a
        ' revenue block written into the rows below it, columns 3 onward. i is advanced past the
        ' block so those rows are not scanned again.
        Do While i <= flexBilancioCentri.RowCount - 1
            With flexBilancioCentri
                Dim lsCod As String
                lsCod = .TextMatrix(i, 3).Trim.Replace(ChrW(36130), "").Replace(" - ", "").Replace("%", "")
                If lsCod <> "" And Val(lsCod) > 0 Then
                    ' FindIndex returns −1 when no entry has that code; then the description is
                    ' not filled and no Amount is updated.
                    Dim x As Integer = CostEntries.FindIndex(Function(entry) entry.Code = lsCod)
                    If x >= 0 Then
                        .TextMatrix(i, 4) = CostEntries(x).Description
                    End If

                    Dim arrListTemp As New List(Of String)
                    Dim iR As Integer, riTot As Integer
                    iR = i : riTot = i
                    Dim impCosti As Double, impEf As Double
                    impCosti = 0
                    ' The cost total for the profit line comes from the first row at or below the
                    ' header whose column 3 contains ChrW(36162) & " - Totale", read with Val from
                    ' column 2; when no such row exists, impCosti stays 0.
                    For y2 As Integer = iR To flexBilancioCentri.RowCount - 1
                        Dim strEf As String = flexBilancioCentri.TextMatrix(y2, 3).Trim
                        If strEf.Contains(ChrW(36162) & " - Totale") Then
                            riTot = y2
                            impCosti = Val(.TextMatrix(y2, 2))
                            Exit For
                        End If
                    Next
                    impEf = 0
                    For Each pair In _accountBalances
                        Dim k As String = pair.Key.Substring(0, 3)
                        If k = lsCod Then
                            ' Revenue uses the opposite sign, Amount4 + Amount9 − Amount3 −
                            ' Amount8, and unlike the cost side every matching account is listed,
                            ' including zero nets.
                            Dim tot As Double = pair.Value.Amount4 + pair.Value.Amount9 - pair.Value.Amount3 - pair.Value.Amount8
                            impEf += tot
                            Dim impEfStr As String = AmountFormatter.FormatDecimalPlaces(tot, 2)
                            arrListTemp.Add(pair.Value.strConto & vbTab & pair.Value.strDeskConto.TrimEnd & vbTab & impEfStr)
                        End If
                    Next

                    ' Revenue allocations from flexAbbinamentiRicavi follow the same column lookup
                    ' and percent-or-amount rule as the cost allocations, and they add to impEf.
                    If onlyBalances = False Then
                        Dim iRic As Integer = -1
                        For riric As Integer = FixedColumnCount + 1 To flexAbbinamentiRicavi.ColumnCount - 1
                            Dim strRic As String = (flexAbbinamentiRicavi.Columns(riric).HeaderText & Space(5)).Substring(0, 3)
                            If lsCod = strRic Then
                                iRic = riric
                                Exit For
                            End If
                        Next
                        If iRic > 0 Then
                            For rig = 0 To flexAbbinamentiRicavi.RowCount - 1
                                Dim strAbb As String = flexAbbinamentiRicavi.TextMatrix(rig, iRic)
                                Dim tot As String = Val(flexAbbinamentiRicavi.TextMatrix(rig, FixedColumnCount - 2))
                                Dim tDesk As String = flexAbbinamentiRicavi.TextMatrix(rig, FixedColumnCount - 3)
                                Dim tCod As String = flexAbbinamentiRicavi.TextMatrix(rig, FixedColumnCount - 4)
                                Dim imp2 As Double = 0
                                If strAbb.Contains("%") Then
                                    tDesk &= " - " & strAbb & "%"
                                    strAbb = strAbb.Replace("%", "")
                                    Dim perc As Double
                                    perc = Val(strAbb)
                                    imp2 = Math.Round(tot * (perc / 100), 3)
                                Else
                                    Dim ValAbbinato As Double
                                    ValAbbinato = Val(strAbb)
                                    imp2 = Val(ValAbbinato)
                                End If
                                If imp2 <> 0 Then
                                    impEf += imp2
                                    strAbb = AmountFormatter.FormatDecimalPlaces(imp2, 2)
                                    arrListTemp.Add(vbTab & vbTab & tCod & vbTab & tDesk.TrimEnd & vbTab & strAbb)
                                End If
                            Next
                        End If
                    End If

                    'qui devo controllare se vi siano dei conti non collegati a centri di costo ma che invece sono collegati ad aggregati di centri
                    If (chkAbbinaCCDeskAgg.Checked = True) Then
                        ' Aggregated balances for this code are added with the revenue sign,
                        ' rounded to two decimals and listed only when nonzero.
                        For Each pair In _aggregatedBalances
                            If (pair.Value.strCentroCosto = lsCod) Then
                                Dim tot As Double = pair.Value.Amount4 + pair.Value.Amount9 - pair.Value.Amount3 - pair.Value.Amount8
                                tot = Math.Round(tot, 2)
                                If (tot <> 0) Then
                                    impEf += tot
                                    Dim tVal As String = AmountFormatter.FormatDecimalPlaces(tot, 2)
                                    Dim strConto As String = pair.Value.strConto
                                    Dim strDeskConto As String = pair.Value.strDeskConto
                                    arrListTemp.Add(strConto & vbTab & strConto.Substring(0, 3) & vbTab & strDeskConto.TrimEnd & vbTab & tVal)
                                End If
                            End If
                        Next
                    End If

                    ' This overwrites the matched entry's Amount with the revenue total, replacing
                    ' any value stored for that entry earlier.
                    If x >= 0 Then
                        CostEntries(x).Amount = impEf
                    End If
                    Dim impStrA As String = AmountFormatter.FormatDecimalPlaces(impEf, 2)
                    ' Profit is revenue minus cost rounded to two decimals: impEf 1500.456 and
                    ' impCosti 1200 give 300.46.
                    Dim impStrB As Double = Math.Round(impEf - impCosti, 2)
                    Dim impStr2 As String = AmountFormatter.FormatDecimalPlaces(impStrB, 2)
                    arrListTemp.Add(vbTab & vbTab & "Tot.Riavaloriz." & vbTab & impStrA)
                    arrListTemp.Add(vbTab & vbTab & vbTab & vbTab & "Tot.Utile" & vbTab & impStr2)
                    arrListTemp.Add(vbTab & vbTab & vbTab & vbTab & vbTab)

                    ' Detail rows start on the row after the header; each string is split on tabs
                    ' and its pieces written to columns 3, 4, 5 and so on, overwriting the
                    ' reserved padding rows.
                    iR += 1
                    For y1 = 0 To arrListTemp.Count - 1
                        Dim arrTemp() As String = arrListTemp.Item(y1).Split(vbTab)
                        Dim x1 As Integer = 0
                        For Each vl As String In arrTemp
                            .TextMatrix(iR + y1, 3 + x1) = vl
                            x1 += 1
                        Next
                    Next
                    ' i ends on the last detail row, and the i += 1 below moves it to the next
                    ' unscanned row.
                    i = iR + arrListTemp.Count - 1
                End If
            End With
            i += 1
        Loop

        ' After the second pass i equals RowCount, so the 300 added rows give space to append
        ' revenue-center blocks at the end of the grid.
        If chkSoloCC_CP.Checked = False And onlyBalances = False Then
            flexBilancioCentri.RowCount += 300
            For riga As Integer = 0 To flexCentriRicavo.RowCount - 1
                Dim strCodIniAbb As String = flexCentriRicavo.TextMatrix(riga, 1).Trim
                Dim valPerc As String = flexCentriRicavo.TextMatrix(riga, 2)
                ' Rows of flexCentriRicavo are skipped when column 1 holds ChrW(9744); the length
                ' check keeps Substring(0, 3) on column 2 from failing.
                If strCodIniAbb <> ChrW(9744) And valPerc.Length > 2 Then
                    Dim strCentroRicavo As String = valPerc.Substring(0, 3)
                    Dim checkValAbb As Double = Val(strCentroRicavo)
                    ' Only codes that start with the ChrW(46084) marker and whose text Val reads
                    ' as positive are used.
                    If strCentroRicavo.StartsWith(ChrW(46084)) And checkValAbb > 0 Then
                        imp = 0
                        Dim arrListTemp1 As New List(Of String)
                        'devo prelevare tutti i conti afferenti 
                        For Each pair In _accountBalances
                            Dim k As String = pair.Key.Substring(0, 3)
                            If k = strCentroRicavo Then
                                ' Each side is rounded to two decimals before subtracting, so the
                                ' net carries at most two decimal places apart from floating-point
                                ' residue.
                                Dim tot As Double = Math.Round(pair.Value.Amount4 + pair.Value.Amount9, 2) - Math.Round(pair.Value.Amount3 + pair.Value.Amount8, 2)
                                imp = imp + tot
                                tImp = AmountFormatter.FormatDecimalPlaces(tot, 2)
                                arrListTemp1.Add(pair.Value.strConto & vbTab & pair.Value.strDeskConto.TrimEnd & vbTab & tImp)
                            End If
                        Next
                        If (chkAbbinaCCDeskAgg.Checked = True) Then
                            For Each pair In _aggregatedBalances

                                If (pair.Value.strCentroCosto = strCentroRicavo) Then
                                    Dim tot As Double = pair.Value.Amount4 + pair.Value.Amount9 - pair.Value.Amount3 - pair.Value.Amount8
                                    tot = Math.Round(tot, 2)
                                    If (tot <> 0) Then
                                        imp += tot
                                        Dim tValI As String = AmountFormatter.FormatDecimalPlaces(tot, 2)
                                        Dim strConto As String = pair.Value.strConto
                                        Dim strDeskConto As String = pair.Value.strDeskConto
                                        arrListTemp1.Add(strConto & vbTab & strConto.Substring(0, 3) & vbTab & strDeskConto.TrimEnd & vbTab & tValI)
                                    End If
                                End If
                            Next
                        End If
                        ' A block is written only when its net total is nonzero; otherwise i
                        ' advances one row, leaving a blank row that the cleanup removes.
                        If imp <> 0 Then

                            Dim index As Integer
                            index = CostEntries.FindIndex(Function(entry) entry.Code = strCentroRicavo)

                            If index >= 0 Then
                                With flexBilancioCentri
                                    ' The header goes in row i, with column 3 holding the code
                                    ' wrapped in tabs as a single cell and column 4 the
                                    ' description; when no entry has the code, that row is left
                                    ' unchanged.
                                    .TextMatrix(i, 3) = vbTab & CostEntries.Item(index).Code & " - " & vbTab
                                    .TextMatrix(i, 4) = CostEntries.Item(index).Description
                                End With
                            End If

                            ' Detail rows start one row below the header, and i is left on the
                            ' last written row, the empty separator, which is where the next
                            ' header is written.
                            i += 1
                            Dim timp2 As String = AmountFormatter.FormatDecimalPlaces(imp, 2)
                            arrListTemp1.Add(vbTab & vbTab & "Tot.Ricavi" & vbTab & timp2)
                            arrListTemp1.Add(vbTab & vbTab & vbTab & vbTab & vbTab)
                            For y1 = 0 To arrListTemp1.Count - 1
                                Dim arrTemp As String() = arrListTemp1(y1).Split(vbTab)
                                Dim x As Integer = 0
                                For Each vl As String In arrTemp
                                    flexBilancioCentri.TextMatrix(i + y1, 3 + x) = vl
                                    x += 1
                                Next
                            Next
                            i += arrListTemp1.Count - 1

                        Else
                            i += 1
                        End If


                    End If
                End If
            Next
        End If

        'rimuovo le righe vuote rimaste
        i = 0
        ' Rows whose columns 0 and 3 are both empty after trimming are removed, including unused
        ' padding rows. i advances only when no row was removed, because a removal shifts the next
        ' row into position i.
        Do While i <= flexBilancioCentri.RowCount - 1
            Dim value As String, value2 As String
            value = flexBilancioCentri.TextMatrix(i, 0).Trim
            value2 = flexBilancioCentri.TextMatrix(i, 3).Trim

            If value = "" And value2 = "" Then
                flexBilancioCentri.RemoveItem(i)
            Else
                i += 1
            End If
        Loop

        ' Columns 2 and 5 hold amounts and are right-aligned, while the other columns hold codes
        ' and descriptions.
        flexBilancioCentri.CellAlign(0, 0, flexBilancioCentri.RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
        flexBilancioCentri.CellAlign(0, 1, flexBilancioCentri.RowCount - 1, 1) = DataGridViewContentAlignment.MiddleLeft
        flexBilancioCentri.CellAlign(0, 2, flexBilancioCentri.RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight
        flexBilancioCentri.CellAlign(0, 3, flexBilancioCentri.RowCount - 1, 3) = DataGridViewContentAlignment.MiddleLeft
        flexBilancioCentri.CellAlign(0, 4, flexBilancioCentri.RowCount - 1, 4) = DataGridViewContentAlignment.MiddleLeft
        flexBilancioCentri.CellAlign(0, 5, flexBilancioCentri.RowCount - 1, 5) = DataGridViewContentAlignment.MiddleRight
        Dim utilityColor As Color = Color.FromArgb(20, 60, 80)
        Dim greyColor As Color = Color.FromArgb(225, 225, 225)
        Dim forecolor1 As Color = Color.White
        Dim forecolor3 As Color = Color.Black
        ' The dark color and white text are replaced before use, so marker rows get a grey
        ' background with black bold text.
        utilityColor = greyColor
        forecolor1 = forecolor3

        Dim fontSize As Integer = 12
        'colorazione dei codici cc- agg a sinistra
        Dim iRiga As Integer
        For iRiga = 0 To flexBilancioCentri.RowCount - 1
            Dim lsCode As String = flexBilancioCentri.TextMatrix(iRiga, 0).Trim
            Dim lsDesk As String = flexBilancioCentri.TextMatrix(iRiga, 3).Trim
            Dim tVal1 As Double = Val(flexBilancioCentri.TextMatrix(iRiga, 5).Trim)
            ' Styling reads column 0 for the left side and column 3 for the right. A row starting
            ' with either marker highlights cells 1–2 or 4–5, and "Totale" rows also right-align
            ' the label column. A negative Val in column 5 shows white on dark red.
            If lsCode.StartsWith(ChrW(36162)) Or lsCode.StartsWith(ChrW(36130)) Then
                flexBilancioCentri.CellFore(iRiga, 1, iRiga, 2) = forecolor1
                flexBilancioCentri.CellBack(iRiga, 1, iRiga, 2) = utilityColor
                flexBilancioCentri.CellFont(iRiga, 1, iRiga, 2, fontSize - 1) = FontStyle.Bold
            End If
            If lsCode.StartsWith(ChrW(36162) & " - Totale") Then
                flexBilancioCentri.CellFore(iRiga, 2, iRiga, 2) = forecolor3
                flexBilancioCentri.CellBack(iRiga, 2, iRiga, 2) = greyColor
                flexBilancioCentri.CellAlign(iRiga, 1, iRiga, 1) = DataGridViewContentAlignment.MiddleRight
                flexBilancioCentri.CellFont(iRiga, 1, iRiga, 2, fontSize - 1) = FontStyle.Bold
            End If
            If lsDesk.StartsWith(ChrW(36162)) Or lsDesk.StartsWith(ChrW(36130)) Then
                flexBilancioCentri.CellFore(iRiga, 4, iRiga, 5) = forecolor1
                flexBilancioCentri.CellBack(iRiga, 4, iRiga, 5) = utilityColor
                flexBilancioCentri.CellFont(iRiga, 4, iRiga, 5, fontSize - 1) = FontStyle.Bold
            End If
            If lsDesk.StartsWith(ChrW(36162) & " - Totale") Then
                flexBilancioCentri.CellFore(iRiga, 5, iRiga, 5) = forecolor3
                flexBilancioCentri.CellBack(iRiga, 5, iRiga, 5) = greyColor
                flexBilancioCentri.CellAlign(iRiga, 4, iRiga, 4) = DataGridViewContentAlignment.MiddleRight
                flexBilancioCentri.CellFont(iRiga, 4, iRiga, 5, fontSize - 1) = FontStyle.Bold
            End If
            If tVal1 < 0 Then
                flexBilancioCentri.CellFore(iRiga, 5, iRiga, 5) = Color.White
                flexBilancioCentri.CellBack(iRiga, 5, iRiga, 5) = Color.DarkRed
                flexBilancioCentri.CellAlign(iRiga, 4, iRiga, 4) = DataGridViewContentAlignment.MiddleRight
            End If
        Next

        'elimino il carattere di summa 
        iRiga = 0
        ' This runs after the blank-row removal, so rows cleared here stay in the grid as spacer
        ' rows; the cell is set to a space rather than emptied.
        Do While iRiga <= flexBilancioCentri.RowCount - 1
            Dim lsCode As String = flexBilancioCentri.TextMatrix(iRiga, 0).Trim
            Dim lsDesk As String = flexBilancioCentri.TextMatrix(iRiga, 3).Trim
            If lsCode.Contains(ChrW(8721)) Then flexBilancioCentri.TextMatrix(iRiga, 0) = " "
            If lsDesk.Contains(ChrW(8721)) Then flexBilancioCentri.TextMatrix(iRiga, 3) = " "
            iRiga += 1
        Loop

        'formatto i dati numerici
        For iRiga = 0 To flexBilancioCentri.RowCount - 1
            ' Every non-empty cell in columns 2 and 5 is parsed with Val and rewritten with
            ' FormatDecimal at two decimals, which gives all amounts one uniform format after the
            ' earlier FormatDecimalPlaces text.
            Dim tVal As String = flexBilancioCentri.TextMatrix(iRiga, 2).Trim
            Dim tVal1 As String = flexBilancioCentri.TextMatrix(iRiga, 5).Trim
            If tVal <> "" Then
                Dim tVal_d As Double = Val(tVal)
                tVal = AmountFormatter.FormatDecimal(tVal_d, 2)
                flexBilancioCentri.TextMatrix(iRiga, 2) = tVal
            End If
            If tVal1 <> "" Then
                Dim tVal1_d As Double = Val(tVal1)
                tVal1 = AmountFormatter.FormatDecimal(tVal1_d, 2)
                flexBilancioCentri.TextMatrix(iRiga, 5) = tVal1
            End If
        Next
        flexBilancioCentri.Visible = True

    End Sub


End Class
End Namespace
