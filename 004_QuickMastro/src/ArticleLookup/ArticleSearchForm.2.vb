' Extends the FlexConti article grid from an indexed Apollo table. It starts at the record
' matching the grid's current row and walks forward to append rows, or backward to insert rows
' near the top. FillGridRows builds a seek key from the current row according to _gridMode, opens
' its tables through Data.BatchRunner, seeks that key, then skips one record at a time. It filters
' by description text, group membership and the single-row option. Each kept record becomes one
' row of codes, price, price list name, eight net quantities, their total and a limit value,
' shaded alternately per article code. _bottomLocked and _isLoading mark that the table's end or
' start was reached, so later calls in that direction return at once.
Namespace ArticleLookup
    Partial Friend Class ArticleSearchForm
        Inherits Form

        ''' <summary>
        ''' direction = 1 reads forward and appends; any other value reads backward and inserts, and
        ''' its absolute value also bounds the backward batch size. The record the key lands on is
        ''' never added itself: the loop skips before reading, so only its neighbours are added.
        ''' </summary>
        Private Sub FillGridRows(ByVal direction As Integer)
            Dim totalNet, limitValue As Double
            Dim rowText, limitText, totalText, net8Text, net7Text, net6Text, net5Text, net4Text, net3Text, net2Text, net1Text, priceText, priceListName As String
            Dim groupMatch As Boolean
            Dim price As Double
            Dim notes, priceListCode, variantCode, supplierCode, description, articleCode, padding As String
            Dim rowsAdded As Integer
            Dim variantKey, filterText, searchCode, filterExpr As String
            Dim topRow, recNo, currentRow, rowCount As Integer
            Dim lastCode As String
            ' shade drives the grey banding. It is toggled between 1 and 2 each time the article
            ' code changes, and rows are greyed while it is 2. Starting at 0 going forward makes
            ' the first new article band 1; starting at 1 going backward makes the first band 2.
            Dim shade As Short
            Dim separator As String = Resources2.StringTable.GetString2(11550)
            Dim rowPrefix As String = Resources2.StringTable.GetString2(48970)

            If direction < 0 Then
                shade = 1
            Else
                shade = 0
            End If

            ' Sentinel for the previous article code. It is replaced by the search key once the
            ' seek succeeds, so the first record whose code differs from the starting row opens a
            ' new article band.
            lastCode = "ZZZZ"
            Dim found, textMatch, skipRow As Boolean

            With FlexConti
                ' Both branches build the same key. They differ only in the guard flag: once the
                ' end of the table has been hit going forward, or the start going backward, the
                ' call does nothing.
                If direction = 1 Then
                    If _bottomLocked Then
                        Exit Sub
                    End If
                    ' Default key is column 8 padded or cut to exactly 13 characters. Mode 2 uses
                    ' column 10 at 15 characters, and mode 3 uses column 2 trimmed. For example,
                    ' "AB12" becomes "AB12" plus 9 spaces.
                    searchCode = Mid(.TextMatrix(.Row, 8) & Space(13), 1, 13)
                    If _gridMode = 2 Then
                        searchCode = Mid(.TextMatrix(.Row, 10) & Space(15), 1, 15)
                    End If
                    If _gridMode = 3 Then
                        searchCode = Trim(.TextMatrix(.Row, 2))
                    End If
                Else
                    If _isLoading Then
                        Exit Sub
                    End If
                    searchCode = Mid(.TextMatrix(.Row, 8) & Space(13), 1, 13)
                    If _gridMode = 2 Then
                        searchCode = Mid(.TextMatrix(.Row, 10) & Space(15), 1, 15)
                    End If
                    If _gridMode = 3 Then
                        searchCode = Trim(.TextMatrix(.Row, 2))
                    End If
                End If

                ' Column 5 padded to 3 characters is appended to the code key, so the seek lands
                ' on the exact article and variant of the current row.
                variantKey = Mid(.TextMatrix(.Row, 5) & Space(3), 1, 3)

                currentRow = .Row
                ' ScrollTrack is turned on before rows are added.
                .ScrollTrack = True
                topRow = .TopRow
            End With

            ' rowCount starts at 1 rather than 0, and the stop tests at the end of the loop depend
            ' on that offset.
            rowsAdded = 1

            rowCount = 1

            ' These calls open the tables used below. The tertiary, Counter64, primary and AF work
            ' areas selected in this method are all closed at its end, so each call starts from
            ' freshly opened areas.
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Data.BatchRunner.RunPrimaryIndexedBatch("", True)
            Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
            Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

            ' The index order and key length must match the mode's key layout. Mode 2 also applies
            ' a filter expression, and the key is forced again to 15 characters.
            If _gridMode = 2 Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(""))

                searchCode = Mid(searchCode & Space(15), 1, 15)
                filterExpr = Resources2.StringTable.GetString2(192492)
                Apollo.ApolloAPI.sx_SetFilter(filterExpr)
            End If
            If _gridMode = 3 Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CODICE"))
            End If
            ' Mode 1 seeks through the CODARTFOR tag with a 13-character code. Mode 3 uses the
            ' CODICE tag with the key as trimmed from the grid.
            If _gridMode = 1 Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CODARTFOR"))
                searchCode = Mid(searchCode & Space(13), 1, 13)
            End If

            ' If the seek fails, no rows are added and the method goes straight to closing the
            ' work areas.
            If Apollo.ApolloAPI.sx_Seek(searchCode & variantKey) <> 0 Then

                recNo = Apollo.ApolloAPI.sx_RecNo()

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                found = True

                ' The description filter is read once per call, so editing txtFiltro during the
                ' loop has no effect until the next call.
                filterText = Trim(txtFiltro.Text)
                lastCode = searchCode
                Do
                    ' The AF area is reselected every pass because the body selects the price,
                    ' group and price list areas. Skip, Eof and Bof must act on the AF area.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    If direction = 1 Then
                        Apollo.ApolloAPI.sx_Skip(1)
                        ' Hitting the end sets _bottomLocked and hitting the start sets
                        ' _isLoading. Either flag blocks further calls in that direction and ends
                        ' the loop, leaving the rows already added.
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            _bottomLocked = True
                            Exit Do
                        End If
                    Else
                        Apollo.ApolloAPI.sx_Skip(-1)
                        If Apollo.ApolloAPI.sx_Bof() <> 0 Then
                            _isLoading = True
                            Exit Do
                        End If
                    End If
                    padding = Space(10)

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    ' Reads the current AF record: codes, description, price and notes, eight
                    ' pairs of in and out quantities, a limit value and extra fields. The field
                    ' names come from the string table.
                    articleCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))
                    description = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))
                    price = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))
                    supplierCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308))
                    variantCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
                    priceListCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))
                    notes = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44800))
                    Dim stockIn1 As Double = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43632))
                    Dim stockIn2, stockIn3, stockIn4 As Double
                    Dim stockOut1 As Double = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43704))
                    stockIn2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43650))
                    Dim stockOut2 As Double = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43724))
                    stockIn3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43668))
                    Dim stockOut3 As Double = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43744))
                    stockIn4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43686))
                    Dim stockOut4 As Double = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43764))
                    Dim stockIn5, stockIn6, stockIn7, stockIn8, stockOut5, stockOut6, stockOut7, stockOut8, extra1, extra2 As Double
                    Dim extraText As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))
                    stockIn5 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46510))
                    stockIn6 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46528))
                    stockIn7 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46546))
                    stockIn8 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46564))
                    stockOut5 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46582))
                    stockOut6 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46602))
                    stockOut7 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46622))
                    stockOut8 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46642))
                    limitValue = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(44760))
                    extra1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(44716))
                    extra2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(44738))

                    ' Each net value is the in quantity minus the out quantity, formatted with
                    ' PaymentTermsDays as the FormatDecimal precision argument. Nets 1 to 4 are
                    ' formatted again with 0 further down once the record passes the filters.
                    net1Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn1 - stockOut1), SessionState.AppState.PaymentTermsDays)
                    net2Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn2 - stockOut2), SessionState.AppState.PaymentTermsDays)
                    net3Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn3 - stockOut3), SessionState.AppState.PaymentTermsDays)
                    net4Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn4 - stockOut4), SessionState.AppState.PaymentTermsDays)

                    net5Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn5 - stockOut5), SessionState.AppState.PaymentTermsDays)
                    net6Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn6 - stockOut6), SessionState.AppState.PaymentTermsDays)
                    net7Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn7 - stockOut7), SessionState.AppState.PaymentTermsDays)
                    net8Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn8 - stockOut8), SessionState.AppState.PaymentTermsDays)

                    ' totalNet is the sum of all eight nets. For example, ins of 10, 5, 0 and 0
                    ' with outs of 3, 0, 0 and 0, and all later pairs 0, give subtotal1 = 12 and
                    ' totalNet = 12.
                    Dim subtotal2 As Double = stockIn5 - stockOut5 + (stockIn6 - stockOut6) + (stockIn7 - stockOut7) + (stockIn8 - stockOut8)
                    Dim subtotal1 As Double = stockIn1 - stockOut1 + (stockIn2 - stockOut2) + (stockIn3 - stockOut3) + (stockIn4 - stockOut4)
                    totalNet = subtotal1 + subtotal2

                    totalText = Formatting.AmountFormatter.FormatDecimal(CDec(totalNet), SessionState.AppState.PaymentTermsDays)

                    ' The limit is always shown with precision argument 2, independent of the
                    ' session setting used for the quantities.
                    limitText = Formatting.AmountFormatter.FormatDecimal(CDec(limitValue), 2)
                    padding = ""

                    'controllo del prezzo rispetto al listino prescelto
                    If chkListino.CheckState = CheckState.Checked Then

                        ' With the price list option checked, the price is replaced by the value
                        ' found in the Counter64 area under customer code plus article code. If
                        ' that seek fails, the AF record's price stays.
                        Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))

                        Dim customerCode As String = txtCodCliente.Text.Trim()

                        If Apollo.ApolloAPI.sx_Seek(customerCode & articleCode) <> 0 Then price = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(31378))

                    End If

                    ' Group filtering keeps a record only if the primary area has a key of the
                    ' combo's group, padded to 15 characters, followed by the article code, padded
                    ' to 13. Without group filtering every record passes this test.
                    If _filterByGroup Then

                        groupMatch = False
                        Dim groupKey As String = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)

                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor)

                        Dim codeKey As String = Mid(articleCode & Space(13), 1, 13)

                        If Apollo.ApolloAPI.sx_Seek(groupKey & codeKey) <> 0 Then groupMatch = True

                    Else
                        groupMatch = True
                    End If

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                    ' The text match is a case-insensitive substring search in the description. An
                    ' empty filter accepts everything.
                    If filterText <> "" Then
                        If InStr(1, description, filterText, CompareMethod.Text) > 0 Then
                            textMatch = True
                        Else
                            textMatch = False
                        End If
                    Else
                        textMatch = True
                    End If

                    ' Records with a blank article code, or without a text match, produce no row
                    ' and do not advance rowCount. They only move the cursor.
                    If textMatch And Trim(articleCode) <> "" Then

                        ' The price list name is looked up by priceListCode in the tertiary area;
                        ' it is blank when no record matches.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                        If Apollo.ApolloAPI.sx_Seek(priceListCode) <> 0 Then
                            priceListName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(46662)).Trim()
                        Else
                            priceListName = ""
                        End If

                        priceText = Formatting.AmountFormatter.FormatDecimal(CDec(price), SessionState.AppState.PaymentTermsDays)

                        ' The first four nets are reformatted with 0 as the precision argument for
                        ' the grid. Nets 5 to 8 keep the session setting.
                        net1Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn1 - stockOut1), 0)
                        net2Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn2 - stockOut2), 0)
                        net3Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn3 - stockOut3), 0)
                        net4Text = Formatting.AmountFormatter.FormatDecimal(CDec(stockIn4 - stockOut4), 0)

                        ' Default layout is a variant row: the article code, price, supplier and
                        ' price list cells are left empty. It is kept going forward whenever the
                        ' article code repeats.
                        rowText = rowPrefix & separator & description & separator & separator & separator & variantCode & separator & separator & separator &
                            articleCode & variantCode & separator & articleCode & separator & notes & separator &
                            net1Text & separator & net2Text & separator & net3Text & separator & net4Text & separator &
                            net5Text & separator & net6Text & separator & net7Text & separator & net8Text & separator &
                            totalText & separator & limitText

                        ' In single-row mode only records with a blank variant are shown. Any
                        ' variant row is marked to skip.
                        skipRow = False
                        If chkRigaSingola.CheckState = CheckState.Checked Then
                            If variantCode = Space(3) Or variantCode = "   " Then
                            Else
                                skipRow = True
                            End If
                        End If

                        ' Going forward, only the first record of each new article code can get
                        ' the full layout with code, price, supplier and price list. That layout
                        ' applies only when the variant is blank, and the shade band flips at that
                        ' point.
                        If articleCode <> lastCode And direction > 0 Then
                            lastCode = articleCode
                            If variantCode = Space(3) Or variantCode = "   " Then
                                rowText = rowPrefix & articleCode & separator & description & separator & priceText & separator & supplierCode & separator &
                                    variantCode & separator & priceListCode & separator & priceListName & separator &
                                    articleCode & variantCode & separator & articleCode & separator & notes & separator &
                                    net1Text & separator & net2Text & separator & net3Text & separator & net4Text & separator &
                                    net5Text & separator & net6Text & separator & net7Text & separator & net8Text & separator &
                                    totalText & separator & limitText
                            Else
                                rowText = rowPrefix & separator & description & separator & separator & separator & variantCode & separator & separator & separator &
                                    articleCode & variantCode & separator & articleCode & separator & notes & separator &
                                    net1Text & separator & net2Text & separator & net3Text & separator & net4Text & separator &
                                    net5Text & separator & net6Text & separator & net7Text & separator & net8Text & separator &
                                    totalText & separator & limitText

                                If chkRigaSingola.CheckState = CheckState.Checked Then skipRow = True
                            End If
                            If shade = 1 Then shade = 2 Else shade = 1
                        End If
                        ' Going backward, the layout is chosen from the variant on every record,
                        ' not only on code changes. This is because rows are inserted above, and
                        ' the record reached last is the group's first.
                        If direction < 0 Then
                            If lastCode <> articleCode Then
                                lastCode = articleCode
                                If shade = 1 Then shade = 2 Else shade = 1
                            End If
                            If variantCode = Space(3) Or variantCode = "   " Then
                                rowText = rowPrefix & articleCode & separator & description & separator & priceText & separator & supplierCode & separator &
                                    variantCode & separator & priceListCode & separator & priceListName & separator &
                                    articleCode & variantCode & separator & articleCode & separator & notes & separator &
                                    net1Text & separator & net2Text & separator & net3Text & separator & net4Text & separator &
                                    net5Text & separator & net6Text & separator & net7Text & separator & net8Text & separator &
                                    totalText & separator & limitText
                            Else
                                rowText = rowPrefix & separator & description & separator & separator & separator & variantCode & separator & separator & separator &
                                    articleCode & variantCode & separator & articleCode & separator & notes & separator &
                                    net1Text & separator & net2Text & separator & net3Text & separator & net4Text & separator &
                                    net5Text & separator & net6Text & separator & net7Text & separator & net8Text & separator &
                                    totalText & separator & limitText

                                If chkRigaSingola.Checked Then skipRow = True
                            End If
                        End If

                        ' Rows failing the group test or marked to skip are not added, but they
                        ' were already built. A text-matching, non-blank record still counts
                        ' toward rowCount below.
                        If Len(lastCode) > 0 And groupMatch And Not skipRow Then
                            If direction < 0 Then
                                ' Backward rows are inserted at index 1 and forward rows are added
                                ' with index -1. CellBackColor and CellForeColor colour the grid's
                                ' current cell, and Row is then reset to 0.
                                FlexConti.AddItem(rowText, 1)
                                If shade = 2 Then
                                    With FlexConti
                                        If Not _hasPriceList Then .CellBackColor = Color.LightGray
                                    End With
                                End If
                                ' When the limit exceeds the total of all eight nets, the text is
                                ' coloured: maroon for backward rows and red for forward rows.
                                ' Neither colour is applied when _hasPriceList is set.
                                If limitValue > totalNet Then
                                    With FlexConti
                                        If Not _hasPriceList Then .CellForeColor = Color.Maroon
                                        .Row = 0
                                    End With
                                End If
                            Else
                                If Not skipRow Then
                                    FlexConti.AddItem(rowText, -1)
                                    If limitValue > totalNet Then
                                        With FlexConti
                                            If Not _hasPriceList Then .CellForeColor = Color.Red
                                            .Row = 0
                                        End With
                                    End If
                                    If shade = 2 Then
                                        With FlexConti
                                            If Not _hasPriceList Then .CellBackColor = Color.LightGray
                                        End With
                                    End If
                                End If
                            End If
                        End If
                        ' Both counters grow once per record that passed the text and blank-code
                        ' tests, even if the group or single-row check kept it out of the grid.
                        rowsAdded = rowsAdded + 1
                        rowCount = rowCount + 1

                    End If

                    ' Forward batches stop when rowCount - 50 >= 1, that is after 50 counted
                    ' records. For example, rowCount reaches 51 on the fiftieth record.
                    If direction = 1 Then
                        If rowCount - 50 >= Math.Abs(direction) Or _bottomLocked Then
                            Exit Do
                        End If
                    Else
                        ' Backward batches stop when rowCount reaches |direction|. direction = -20
                        ' stops after 19 counted records, while -1 or 0 stops after the first
                        ' pass, because rowCount already starts at 1.
                        If rowCount >= Math.Abs(direction) Or _isLoading Then
                            Exit Do
                        End If
                    End If
                Loop

            End If

            ' The work areas used in this method are closed in turn, whether or not the seek
            ' succeeded, and are reopened through Data.BatchRunner on the next call.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()

            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
            Apollo.ApolloAPI.sx_Close()

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor)
            Apollo.ApolloAPI.sx_Close()

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            Apollo.ApolloAPI.sx_Close()

        End Sub
    End Class
End Namespace
