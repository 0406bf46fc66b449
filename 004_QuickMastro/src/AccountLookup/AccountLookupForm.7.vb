' Searches accounts by tax identifier, fills the flexConti grid with the matching rows and then
' points the shared session state at one of them. SearchByTaxIds runs a text query through the
' Apollo engine and walks its result cursor (ThirdCursor2). It seeks each code in a second work
' area (ReportTertiaryTableArea) for more fields, filters by status, account prefix, action code
' and the typed text, and joins the values of each accepted record into one delimited row string.
' After both areas are closed it sorts the grid, finds a row by the first code seen or by ever
' shorter prefixes of the current code, and copies that row's columns into SessionState.AppState.
' The engine reads from whichever area is selected, so every read is preceded by an sx_Select.
Namespace AccountLookup
Partial Friend Class AccountLookupForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True whenever the query yields at least one record, even if every record is then
    ''' filtered out. A non-empty searchCode takes priority over searchText.
    ''' </summary>
    Public Function SearchByTaxIds(ByVal searchText As String, ByVal searchCode As String) As Boolean
        Dim keyLength, foundRow As Integer
        Dim riga, w, t As Integer
        Dim rowText As String = ""
        Dim rub As String = ""
        Dim dsc As String = ""
        Dim vst As String = ""
        Dim vlk As String = ""
        Dim uni As String = ""
        Dim cti As String = ""
        Dim fon As String = ""
        Dim aoR As String = ""
        Dim alq As String = ""
        Dim ddo As String = ""
        Dim dfo As String = ""
        Dim RndMod As String = ""
        Dim RndScn As String = ""
        Dim siV As String = ""
        Dim Live As String = ""
        Dim scn As String = ""
        Dim TextAl As String = ""
        Dim TextIn As String = ""

        Dim divis As String = ""
        Dim decor As String = ""
        Dim add As String = ""
        Dim und As String = ""
        Dim cap As String = ""
        Dim tm1 As String = "", tm2 As String = "", tm3 As String = ""
        Dim codint As String = ""

        SearchByTaxIds = False
        ' Emptied first so rows from an earlier search never mix with these; it stays empty when
        ' the query finds nothing.
        flexConti.RowCount = 0
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        ' For these four action codes AllPrefixes is switched on, which lets every record through
        ' the prefix test below. It is only ever set here, never cleared.
        If ActionCode = Resources2.StringTable.GetString2(330) Or ActionCode = Resources2.StringTable.GetString2(58) Or ActionCode = Resources2.StringTable.GetString2(602974) Or ActionCode = Resources2.StringTable.GetString2(505516) Then SessionState.AppState.AllPrefixes = True
        dsc = ""

        ' The term is upper-cased once here. The Contains checks further down are case-sensitive
        ' and compare the record text against this upper-cased value.
        searchCode = UCase(Trim(searchCode))
        searchText = UCase(Trim(searchText))

        ' Both tables are opened before the query and are closed at the end on every path,
        ' including the zero-record one.
        Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
        Global.Data.BatchRunner.RunOrderedPageBatch("", True)
        Dim q As String
        Dim rc As Boolean
        Dim chiave As String
        chiave = ""
        Dim codice2 As String = ""

        ' The engine takes no query parameters, so the quotes that would end the value's literal
        ' are left out of the typed tax ID, which never holds them.
        If searchCode <> "" Then
            ' A code search and a text search use the same query prefix but different suffixes.
            ' codice2 keeps the raw term for the text filter applied to each row.
            q = Resources2.StringTable.GetString2(602824) & AmountTools.AppHelpers.EscapeQueryValue(searchCode) & Resources2.StringTable.GetString2(1111904)
            codice2 = searchCode
        Else
            q = Resources2.StringTable.GetString2(602824) & AmountTools.AppHelpers.EscapeQueryValue(searchText) & Resources2.StringTable.GetString2(1111944)
            codice2 = searchText
        End If
        t = Apollo.ApolloAPI.sx_Query(q)
        ' With zero records the loop and AddItems are skipped, and the function returns False.
        w = Apollo.ApolloAPI.sx_QueryRecCount()
        If w = 0 Then
            SearchByTaxIds = False
        Else
            ' Accepted rows are collected here so the grid gets a single AddItems call after the
            ' loop.
            Dim i3 As New List(Of String)

            tm1 = Space(3)
            riga = 1
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ThirdCursor2)
            Do While Not Apollo.ApolloAPI.sx_Eof()
                ' The cursor is selected again on each pass because the loop body switches to the
                ' other work area.
                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ThirdCursor2)
                tm1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(190678))
                If tm1.Trim() <> "" Then
                    ' chiave keeps the first non-blank code from the cursor. The row lookup after
                    ' the loop starts from it.
                    If chiave = "" Then
                        chiave = tm1
                    End If
                    dsc = Space(10)

                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                    ' A code missing from the second table adds nothing to the grid.
                    If Apollo.ApolloAPI.sx_Seek(tm1) Then
                        cap = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                        und = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                        add = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                        ' Str puts a leading space before non-negative numbers, so Str(5) gives "
                        ' 5". qta keeps that space, while qt1 and q3 are trimmed.
                        Dim qta As String = Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127594)))
                        Dim qt1 As String = Trim(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127614))))
                        Dim q3 As String = Trim(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(132046))))
                        Dim imo As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127554)).Trim()
                        Dim ac1 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127564)).Trim()
                        Dim dm1 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127574)).Trim()
                        Dim ac2 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127584)).Trim()

                        If Mid(tm1, 1, 1) <> Resources2.StringTable.GetString2(46092) Then q3 = ""
                        If und = Resources2.StringTable.GetString2(58) Then decor = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94138))
                        If und = Resources2.StringTable.GetString2(330) Then decor = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91178))
                        codint = ""
                        ' In VB And binds tighter than Or, so this reads OperationMode = 4 Or
                        ' (ForceRecalc And the first character matches). codint is filled only for
                        ' the two first characters tested inside.
                        If SessionState.AppState.OperationMode = 4 Or
                            SessionState.AppState.ForceRecalc And Mid(tm1, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                            If Mid(tm1, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(tm1, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                                codint = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44948)).Trim
                            End If
                        End If
                        ' These per-record fields are reset so values from the previous record
                        ' cannot leak into this row.
                        dsc = ""
                        TextAl = ""
                        TextIn = ""
                        aoR = ""
                        alq = ""
                        ddo = ""
                        dfo = ""
                        Live = ""
                        scn = ""
                        tm2 = ""
                        Dim Art As String = ""
                        Dim chkok As Boolean
                        chkok = True
                        ' When FilterByStatus is on, only records whose codint, as read above,
                        ' equals this value go on.
                        If FilterByStatus Then
                            If codint <> Resources2.StringTable.GetString2(44978) Then chkok = False
                        End If
                        If chkok Then
                            ' An empty prefix gives Mid(tm1, 1, 0) = "", so it matches any code. A
                            ' prefix "12" matches code "1234" by comparing its first two
                            ' characters.
                            If SessionState.AppState.AllPrefixes Or
                           SessionState.AppState.AccountPrefix1 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix1)) Or
                           SessionState.AppState.AccountPrefix2 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix2)) Or
                           SessionState.AppState.AccountPrefix3 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix3)) Or
                           SessionState.AppState.AccountPrefix4 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix4)) Or
                           SessionState.AppState.AccountPrefix5 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix5)) Or
                           SessionState.AppState.AccountPrefix6 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix6)) Or
                           SessionState.AppState.AccountPrefix7 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix7)) Or
                           SessionState.AppState.AccountPrefix8 = Mid(tm1, 1, Len(SessionState.AppState.AccountPrefix8)) Then

                                ' Padding with a space keeps divis one character long even when
                                ' ActionCode is empty. The two overrides below can replace it with
                                ' a fixed value or with und.
                                divis = Mid(ActionCode & Space(1), 1, 1)
                                If und = Resources2.StringTable.GetString2(82) And (ActionCode = Resources2.StringTable.GetString2(505516) Or ActionCode = Resources2.StringTable.GetString2(602974)) Then
                                    divis = Resources2.StringTable.GetString2(82)
                                End If
                                If ActionCode = Resources2.StringTable.GetString2(61580) Then
                                    divis = und
                                End If
                                ' The empty Then branch drops the record. That happens when the
                                ' action code starts with one of these two values and divis
                                ' differs from und.
                                If (Mid(ActionCode & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Or Mid(ActionCode & Space(1), 1, 1) = Resources2.StringTable.GetString2(58)) And divis <> und Then
                                Else
                                    Dim keyIndex As Integer
                                    ' The description fields are read only for these two und
                                    ' values. For any other value TextIn and TextAl stay empty, so
                                    ' the check on rowOk further down rejects the row.
                                    If und = Resources2.StringTable.GetString2(58) Or und = Resources2.StringTable.GetString2(330) Then
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ThirdCursor2)
                                        dsc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566))
                                        TextAl = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131222)).Trim
                                        TextIn = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131230)).Trim

                                        Art = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))

                                        fon = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638))
                                        aoR = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94042))

                                        alq = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94084))
                                        ddo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94108))
                                        dfo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94064))


                                        cti = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772358))
                                        RndMod = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772326)))
                                        RndScn = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772334)))

                                        siV = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772342)))
                                        uni = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772318)))
                                        vlk = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(151604)))
                                        tm3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(649460))
                                        vst = ""
                                        ' vst wraps RndScn in these two strings and stays empty
                                        ' when RndScn is blank.
                                        If RndScn <> "" Then vst = Resources2.StringTable.GetString2(672) & RndScn & Resources2.StringTable.GetString2(678)
                                        Live = Trim(uni & Resources2.StringTable.GetString2(480) & vlk)
                                        scn = Trim(siV & Resources2.StringTable.GetString2(480) & RndMod) & Resources2.StringTable.GetString2(480) & vst
                                        ' For this und value the internal-code column shows Art
                                        ' instead of the value read earlier.
                                        If und = Resources2.StringTable.GetString2(330) Then codint = Art
                                        If und = Resources2.StringTable.GetString2(58) Then
                                            decor = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94138)).Trim
                                            Dim ac As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94230)).Trim
                                            If ac = Resources2.StringTable.GetString2(106) Then
                                                tm2 = Resources2.StringTable.GetString2(106)
                                            Else
                                                tm2 = Resources2.StringTable.GetString2(360)
                                            End If
                                        End If
                                    End If
                                    rub = ""
                                    With CachedRows
                                        ' The label comes from the cached numbering key whose
                                        ' trimmed prefix equals the code's first character. With
                                        ' no match (index -1) rub stays empty.
                                        keyIndex = .FindIndex(Function(xh As Ledger.Numbering.DocumentNumbering.NumberingKey) xh.Prefix.Trim = Mid(tm1, 1, 1))
                                        If keyIndex >= 0 Then
                                            rub = CachedRows(keyIndex).Label.Trim
                                        End If
                                    End With

                                    ' The second table is selected again after the cursor reads
                                    ' above.
                                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)

                                    ' Balance is imo + dm1 - (ac1 + ac2), and Val turns
                                    ' non-numeric text into 0. For example "100", "20", "30" and
                                    ' "" give 100 + 20 - (30 + 0) = 90.
                                    Dim jui3 As Double = Val(imo) + Val(dm1) - (Val(ac1) + Val(ac2))
                                    Dim qty3 As String = Format(jui3, Resources2.StringTable.GetString2(127652))

                                    ' Columns in order: 0 code, 1 cap, 2 balance, 3 TextIn, 4 dsc,
                                    ' 5 add, 6 qta, 7 qt1, 8 Art, 9 TextAl, 10 rub, 11 fon, 12
                                    ' codint, 13 RndMod, 14 RndScn, 15 siV, 16 aoR, 17 cti, 18 q3,
                                    ' 19 tm2, 20 tm3, 21 Live, 22 scn. The sort columns and the
                                    ' reads into session state at the end depend on this order.
                                    rowText = tm1 & Resources2.StringTable.GetString2(11550) & cap & Resources2.StringTable.GetString2(11550) & qty3 & Resources2.StringTable.GetString2(11550) & TextIn & Resources2.StringTable.GetString2(11550) & dsc & Resources2.StringTable.GetString2(11550) & add & Resources2.StringTable.GetString2(11550) & qta & Resources2.StringTable.GetString2(11550) & qt1 & Resources2.StringTable.GetString2(11550) & Art & Resources2.StringTable.GetString2(11550) & TextAl & Resources2.StringTable.GetString2(11550) & rub & Resources2.StringTable.GetString2(11550) & fon & Resources2.StringTable.GetString2(11550) & codint & Resources2.StringTable.GetString2(11550) & RndMod & Resources2.StringTable.GetString2(11550) & RndScn & Resources2.StringTable.GetString2(11550) & siV & Resources2.StringTable.GetString2(11550) & aoR & Resources2.StringTable.GetString2(11550) & cti & Resources2.StringTable.GetString2(11550) & q3 & Resources2.StringTable.GetString2(11550) & tm2 & Resources2.StringTable.GetString2(11550) & tm3 & Resources2.StringTable.GetString2(11550) & Live & Resources2.StringTable.GetString2(11550) & scn

                                    Dim rowOk As Boolean = True

                                    ' Unless chkRecordLiberi is checked, rows whose cap equals
                                    ' this value are dropped.
                                    If chkRecordLiberi.Checked = False And Trim(cap) = Trim(Resources2.StringTable.GetString2(127722)) Then rowOk = False
                                    If rowOk And TextIn = "" And TextAl = "" Then rowOk = False
                                    ' The typed term must appear in TextIn or in TextAl, matched
                                    ' case-sensitively.
                                    If rowOk And Not TextIn.Contains(codice2) And Not TextAl.Contains(codice2) Then rowOk = False
                                    If rowOk And Trim(tm1) <> "" Then i3.Add(rowText)
                                End If
                            End If
                        End If
                    End If
                End If
                ' The cursor must be selected before sx_Skip, because the record body may have
                ' left the second table selected.
                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ThirdCursor2)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            ' The collected rows are added in one call.
            flexConti.AddItems(i3, -1)
            SearchByTaxIds = True
        End If

        ' Both work areas are closed here, whether or not the query found records.
        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ThirdCursor2)
        Apollo.ApolloAPI.sx_Close()

        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_Close()


        ' A code search sorts on column 3 (TextIn) and a text search on column 9 (TextAl), so rows
        ' are ordered by the field that was searched.
        If Trim(searchCode) <> "" Then
            flexConti.Set_SortOrder(False, 3, System.ComponentModel.ListSortDirection.Ascending)

        Else
            flexConti.Set_SortOrder(False, 9, System.ComponentModel.ListSortDirection.Ascending)
        End If
        ' The lookup first tries chiave, then ever shorter prefixes of CurrentCode. For
        ' CurrentCode "ABC1" it tries chiave, then "ABC", "AB" and "A", and stops with -1 when the
        ' length reaches 0.
        keyLength = Len(SessionState.AppState.CurrentCode)
        Do While True
            foundRow = flexConti.FindRow(chiave, -1, 0, False, False)

            If foundRow >= 0 Then
                ' Code and lot are set as soon as a row is found, before the fuller copy below.
                SessionState.AppState.CurrentCode = flexConti.get_TextMatrix(foundRow, 0)
                SessionState.AppState.CurrentLot = flexConti.get_TextMatrix(foundRow, 2)
                Exit Do
            End If
            keyLength -= 1
            If keyLength <= 0 Then
                foundRow = -1
                Exit Do
            End If
            chiave = Mid(SessionState.AppState.CurrentCode, 1, keyLength)
        Loop
        If foundRow >= 0 And rc = False Then
            With flexConti
                ' The found row's columns are copied back into session state using the column
                ' order built above. The reference is upper-cased, and columns 12, 17, 18, 20, 21
                ' and 22 are trimmed.
                SessionState.AppState.CurrentCode = .get_TextMatrix(foundRow, 0)
                SessionState.AppState.CurrentDescription = .get_TextMatrix(foundRow, 1)
                SessionState.AppState.CurrentLot = .get_TextMatrix(foundRow, 2)
                SessionState.AppState.CurrentReference = UCase(.get_TextMatrix(foundRow, 4))
                SessionState.AppState.CurrentKind = .get_TextMatrix(foundRow, 5)
                SessionState.AppState.CurrentQuantity = .get_TextMatrix(foundRow, 6)
                SessionState.AppState.CurrentBarcode = .get_TextMatrix(foundRow, 7)
                SessionState.AppState.CurrentUnit = .get_TextMatrix(foundRow, 8)
                SessionState.AppState.CurrentLocation = .get_TextMatrix(foundRow, 10)
                SessionState.AppState.CurrentInternalCode = Trim(.get_TextMatrix(foundRow, 12))
                SessionState.AppState.CurrentExtraQuantity = Trim(.get_TextMatrix(foundRow, 18))
                SelectedNote = Trim(.get_TextMatrix(foundRow, 17))
                SessionState.AppState.ServerAddress = Trim(.get_TextMatrix(foundRow, 20))
                SessionState.AppState.CurrentLiveText = Trim(.get_TextMatrix(foundRow, 21))
                SessionState.AppState.CurrentScanText = Trim(.get_TextMatrix(foundRow, 22))
            End With

        End If

    End Function

End Class
End Namespace
