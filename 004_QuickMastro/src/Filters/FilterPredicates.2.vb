' Builds the contents of three grids from account balances read through the Apollo cursor API.
' oGrid and dgd are filled from two lists of template rows, and dge is rebuilt as a small summary
' table. Template rows are loaded first into aDtl1 and aDtl2. One pass over the secondary page
' table adds amounts into their UnitPrice fields, and only when bBilAbb stays True. After
' ProcessRunner.BalanceReports5.BuildBalanceSheet runs, a second pass adds amounts into their
' Quantity fields, then subtotal and balancing rows are recomputed and the lists are written out,
' with detail rows from aColSaldi and aColSaldi1 inserted under their parents when bSaveDet is
' set.
Imports Resources2

Namespace Filters
Partial Friend Module FilterPredicates
    ''' <summary>
    ''' On a normal run the function returns sAmm, which is the value sPrm holds after the
    ''' BuildBalanceSheet call. When that call leaves iii at 3, it returns the table string 8578
    ''' instead. If the required aDtl1 rows are missing, a message is shown but sAmm is still
    ''' returned. dgd never gets new rows while the template lists are written to it, so it must
    ''' already be tall enough. bReload only controls one message, bSaveDet turns detail rows on,
    ''' bSaveDetFull appends the account code to their text, and bCauCod is passed to the message
    ''' form.
    ''' </summary>
    Public Function BuildBalanceSheetGrids(ByRef oGrid As UC_FLEXGRID.UC_DataGridView, ByRef dgd As UC_FLEXGRID.UC_DataGridView, ByRef dge As UC_FLEXGRID.UC_DataGridView, parInpCod As String, Optional bReload As Boolean = True, Optional bSaveDet As Boolean = False, Optional bSaveDetFull As Boolean = True, Optional bCauCod As Boolean = False) As String
        Dim nameFilter As New NameFilter(Nothing)
        Dim sImpo As String = Nothing
        Dim sImpo1 As String = Nothing
        Dim iQt1 As Integer
        Dim xx01, xx02, xx03, xx04, xx05, xx06, xx07, xx08 As Double
        Dim sMsgEr As String
        Dim aDtl1 As New List(Of Record)
        Dim aDtl2 As New List(Of Record)
        Dim aColSaldi As New List(Of Record)
        Dim aColSaldi1 As New List(Of Record)
        Dim cSegno As String
        Dim sAmm As String
        Dim iQt2 As Integer
        Dim sCont As String = Nothing
        Dim nImpo, nAver, nDare As Double
        Dim sTit, sDare1, sAppa1 As String
        Dim bBilAbb As Boolean = False
        Dim iQt As Integer
        Dim sIVAGen, cNomDitta As String
        Dim iNumMax3 As Integer
        Dim sPrm As String
        ' czMax3 collects one text line for each amount that found no template row. iQt1 counts
        ' these lines starting at 1, so slot 0 is never written, and the closing dialog reads
        ' slots 1 to iQt1 in order.
        Dim czMax3(1000) As String
        Dim iii As Short
        ' This light grey background marks rows whose Unit equals a table string in oGrid and dgd,
        ' and the heading and total rows of dge.
        Dim pClrBVlx As Color = Color.FromArgb(245, 245, 245)

        ' Clears slots 1 to 1000 so that every slot the dialog reads holds either a message or an
        ' empty string.
        For iNumMax3 = 1 To 1000 : czMax3(iNumMax3) = "" : Next
        Dim iFSize As Integer = 9
        Dim oStat As ProgressDialogs.ProgressForm
        Dim bOpFerr, bAddImpo As Boolean
        Dim sCont1, sCont2 As String
        Dim bGiocPart As Boolean

        With oGrid
            ' iFSize starts as oGrid's own font size, so the bold highlight applied to template
            ' rows keeps that size. It is set back to 9 before dge is rebuilt.
            iFSize = CInt(.DefaultCellStyle.Font.Size)
            .ColHidden(0) = True
            .ColHidden(1) = True
            ' Column 4 of oGrid receives the UnitPrice amounts, which come from the first pass.
            ' That column is hidden in detail mode and shown otherwise, while columns 0 and 1
            ' (code and sort key) are always hidden.
            If bSaveDet Then
                .ColHidden(4) = True
            Else
                .ColHidden(4) = False
            End If
        End With

        With dgd
            ' In dgd, columns 0 and 1 hold the code and key of the left side and columns 5 and 6
            ' those of the right side, so all four are hidden. Columns 4 and 9 carry the UnitPrice
            ' amounts of each side and follow bSaveDet like oGrid's column 4.
            .ColHidden(0) = True
            .ColHidden(1) = True
            .ColHidden(5) = True
            .ColHidden(6) = True
            If bSaveDet Then
                .ColHidden(4) = True
                .ColHidden(9) = True
            Else
                .ColHidden(4) = False
                .ColHidden(9) = False
            End If
        End With

        ' After each stage the progress form gets a new bar value, and the label shows Int(value /
        ' Maximum * 100) through Str. For example, value 5 with a Maximum of 20 gives " 25",
        ' because Str puts a leading space before positive numbers. Show and Refresh are repeated
        ' at each step so the label repaints between the long loops.
        oStat = New ProgressDialogs.ProgressForm
        oStat.labeltop.Text = StringTable.GetString2(1155586)
        oStat.Text = StringTable.GetString2(1064506)
        oStat.ProgressBar.Value = 1
        oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
        oStat.Show()
        oStat.Refresh()

        ' Opens the unordered batch and reads one field from record 1 of SecondCursor2 into
        ' cNomDitta, then closes that area. The value later becomes part of the sAppa1 path.
        Data.BatchRunner.RunUnorderedBatch("", True)

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
        Apollo.ApolloAPI.sx_Go(1)
        cNomDitta = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
        Apollo.ApolloAPI.sx_Close()

        ' sIVAGen is ClientNote minus one, turned back into text. A negative result is replaced
        ' with a table string, and a one-character result gets a table prefix. For example,
        ' ClientNote "7" gives "6", which then receives the prefix.
        sIVAGen = Trim(Str(Val(SessionState.AppState.ClientNote) - 1))
        If Val(sIVAGen) < 0 Then sIVAGen = StringTable.GetString2(598860)
        If Len(sIVAGen) < 2 Then sIVAGen = StringTable.GetString2(1580) & sIVAGen

        cNomDitta = Trim(cNomDitta) & StringTable.GetString2(313882)

        Data.BatchRunner.RunOrderedSetBatch("", True)

        ' Loads the template rows by record number, starting at 1, until sx_Eof reports nonzero.
        ' The area is selected again on each turn because the API acts on whichever area is
        ' currently selected. Every row starts with zero amounts and an empty SortKey.
        iQt = 1
        Do While 1 = 1
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            Apollo.ApolloAPI.sx_Go(iQt)
            If Not Apollo.ApolloAPI.sx_Eof = 0 Then Exit Do
            Dim cn As New Record
            ' Code is padded with spaces and cut to exactly eight characters. Account strings are
            ' also cut to eight characters before they are compared with it, so a match needs the
            ' same eight characters on both sides.
            cn.Code = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)) & Space(8), 1, 8)
            cn.Note = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254814)).TrimEnd
            cn.Unit = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254822))
            cn.Reference = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254838))
            cn.Quantity = CDec(0)
            cn.UnitPrice = CDec(0)
            cn.SortKey = ""
            ' RowIndex is set to Count before Add, so it always equals the row's position in
            ' aDtl1. The passes below rely on this when they write through aDtl1(RowIndex).
            cn.RowIndex = aDtl1.Count
            aDtl1.Add(cn)
            iQt = iQt + 1
        Loop
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
        Apollo.ApolloAPI.sx_Close()

        oStat.ProgressBar.Value = 5
        oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
        oStat.Show()
        oStat.Refresh()

        Data.BatchRunner.OpenReportTextColumnTable("", True)

        ' Same loading loop as above, but from ReportTextColumnArea into aDtl2. These rows later
        ' feed dgd, while the aDtl1 rows feed oGrid.
        iQt = 1
        Do While 1 = 1
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
            Apollo.ApolloAPI.sx_Go(iQt)
            If Not Apollo.ApolloAPI.sx_Eof = 0 Then Exit Do
            Dim cn As New Record
            cn.Code = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)) & Space(8), 1, 8)
            cn.Note = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254814)).TrimEnd
            cn.Unit = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254822))
            cn.Reference = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254838))
            cn.Quantity = CDec(0)
            cn.UnitPrice = CDec(0)
            cn.SortKey = ""
            cn.RowIndex = aDtl2.Count
            aDtl2.Add(cn)
            iQt = iQt + 1
        Loop
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
        Apollo.ApolloAPI.sx_Close()

        oStat.ProgressBar.Value = 8
        oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
        oStat.Show()
        oStat.Refresh()

        ' bBilAbb decides whether the first pass, which fills UnitPrice, runs at all. It is
        ' cleared only when the source file is missing.
        bBilAbb = True

        If sIVAGen <> StringTable.GetString2(45662) And Len(cNomDitta) <> 0 Then

            ' sAppa1 combines the client code and region, cNomDitta, a button text, sIVAGen and a
            ' table suffix. sDare1 combines the same client fields with ClientNote in place of the
            ' other parts. Both paths are handed to ReplaceFile.
            sAppa1 = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(cNomDitta) & SessionState.AppState.ButtonSortText & sIVAGen & StringTable.GetString2(90252)
            sDare1 = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCalculateText & SessionState.AppState.ClientNote & StringTable.GetString2(90252)
            If Not IO.File.Exists(sAppa1) Then
                ' When sAppa1 is missing, the first pass is skipped. A message appears only when
                ' bReload is True and the session has no unsaved changes.
                If bReload And Not SessionState.AppState.IsDirty Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1155642), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
                bBilAbb = False
            Else
                FileUtilities.FileReplacer.ReplaceFile(sAppa1, sDare1, StringTable.GetString2(70))
            End If

        Else

            ' When the name or sIVAGen test fails, the table behind SecondaryPageCursor is emptied
            ' with sx_Zap if the pass opens, and bBilAbb stays True. In that case the first pass
            ' below walks whatever that cursor then holds.
            If Data.BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True) Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Close()
            End If

        End If

        oStat.ProgressBar.Value = 10
        oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
        oStat.Show()
        oStat.Refresh()

        If bBilAbb Then

            ' iQt1 is reset only here, so messages from the first pass and the second pass add up
            ' in the same czMax3 list.
            iQt1 = 0

            If Data.BatchRunner.RunSecondaryOrderPass("", True) Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                Apollo.ApolloAPI.sx_GoTop()
                ' Not applied to the Integer that sx_Eof returns works bitwise, so this loop keeps
                ' going while sx_Eof returns anything other than -1.
                Do While (Not Apollo.ApolloAPI.sx_Eof()) <> 0
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                    ' Each record supplies a name kept in nameFilter.TargetName, a title, two
                    ' amounts and two candidate account strings.
                    nameFilter.TargetName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                    sTit = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                    nDare = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                    nAver = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                    sCont1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                    sCont2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                    ' nImpo keeps only the size of the difference between the two amounts, and the
                    ' branches below give it a sign. For example, 100 and 40 give 60.
                    nImpo = Math.Abs(nDare - nAver)
                    bAddImpo = False

                    sCont1 = Mid(sCont1, 1, 8)
                    sCont2 = Mid(sCont2, 1, 8)

                    ' Three kinds of records are skipped: those with both amounts zero, those with
                    ' equal amounts, and those whose name starts with the table string 46104.
                    ' bAddImpo was just set to False, so that part of the test always passes.
                    If nDare <> 0 Or nAver <> 0 Then
                        If Mid(nameFilter.TargetName, 1, 1) <> StringTable.GetString2(46104) And bAddImpo = False Then
                            If nDare - nAver <> 0 Then

                                bOpFerr = False
                                ' Val of the first character decides which list receives the
                                ' amount. Digits 0 to 2, and any non-digit (for which Val returns
                                ' 0), go to aDtl1. Digits 3 and above go to aDtl2.
                                If Val(Mid(nameFilter.TargetName, 1, 1)) < 3 Then

                                    ' The larger side picks the account. When the first amount is
                                    ' larger, sCont1 is used and the amount is negated if that
                                    ' string starts with table string 94. For example, 100 against
                                    ' 40 under such an account adds -60. Otherwise sCont2 is used,
                                    ' with table string 46 as the negating prefix.
                                    If nDare > nAver Then
                                        sCont = sCont1
                                        If Mid(sCont, 1, 1) = StringTable.GetString2(94) Then nImpo = -1 * nImpo
                                    Else
                                        sCont = sCont2
                                        If Mid(sCont, 1, 1) = StringTable.GetString2(46) Then nImpo = -1 * nImpo
                                    End If

                                    ' Only the first template row whose Code equals sCont and
                                    ' whose Reference is blank receives the rounded amount in
                                    ' UnitPrice. bOpFerr records that a match was found.
                                    For Each Call0 As Record In aDtl1
                                        If sCont = Call0.Code And sCont <> "" And Call0.Reference.Trim = "" Then
                                            aDtl1(Call0.RowIndex).UnitPrice = aDtl1(Call0.RowIndex).UnitPrice + Math.Round(nImpo, 2)
                                            bOpFerr = True
                                            Exit For
                                        End If
                                    Next
                                    If bSaveDet Then

                                        ' In detail mode each name may appear only once in
                                        ' aColSaldi. If Find returns a row with a Code, a critical
                                        ' message naming the account is shown and nothing is
                                        ' added. Otherwise a new detail row is created with
                                        ' SortKey set to sCont, which is how it is later found in
                                        ' the grid, and the amount in UnitPrice.
                                        Dim oRecx1 As Record = aColSaldi.Find(AddressOf nameFilter.MatchesFirst)

                                        If oRecx1 IsNot Nothing AndAlso oRecx1.Code IsNot Nothing Then
                                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1158658) & nameFilter.TargetName, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                        Else
                                            Dim oRecx As New Record
                                            oRecx.Code = nameFilter.TargetName
                                            oRecx.SortKey = sCont
                                            oRecx.Label = sCont & nameFilter.TargetName
                                            oRecx.Note = sTit
                                            oRecx.UnitPrice = Math.Round(nImpo, 2)
                                            oRecx.RowIndex = aColSaldi.Count
                                            aColSaldi.Add(oRecx)
                                        End If
                                    End If
                                    ' When no template row matched, the amount stays out of every
                                    ' total and a line naming the account and title is added to
                                    ' czMax3 for the closing dialog.
                                    If Not bOpFerr Then
                                        iQt1 = iQt1 + 1
                                        czMax3(iQt1) = StringTable.GetString2(1158764) & sIVAGen & StringTable.GetString2(1158858) & nameFilter.TargetName & StringTable.GetString2(106850) & sTit
                                    End If
                                Else
                                    ' For aDtl2 accounts the negating prefix is table string 46 on
                                    ' the first side and 52 on the second side, which differs from
                                    ' the aDtl1 rules above.
                                    bOpFerr = False
                                    If nDare > nAver Then
                                        sCont = sCont1
                                        If Mid(sCont, 1, 1) = StringTable.GetString2(46) Then nImpo = -1 * nImpo
                                    Else
                                        sCont = sCont2
                                        If Mid(sCont, 1, 1) = StringTable.GetString2(52) Then nImpo = -1 * nImpo
                                    End If

                                    For Each Call1 As Record In aDtl2
                                        If sCont = Call1.Code And sCont <> "" And Call1.Reference.Trim = "" Then
                                            ' As in the aDtl1 search, Exit For means only the
                                            ' first aDtl2 row with this code and a blank
                                            ' Reference receives the amount.
                                            aDtl2(Call1.RowIndex).UnitPrice = aDtl2(Call1.RowIndex).UnitPrice + Math.Round(nImpo, 2)
                                            bOpFerr = True
                                            Exit For
                                        End If
                                    Next

                                    If bSaveDet Then

                                        ' Same uniqueness check and detail row as for aColSaldi,
                                        ' this time on aColSaldi1 with the MatchesSecond
                                        ' predicate.
                                        Dim oRecx1 As Record = aColSaldi1.Find(AddressOf nameFilter.MatchesSecond)

                                        If oRecx1 IsNot Nothing AndAlso oRecx1.Code IsNot Nothing Then
                                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1158658) & nameFilter.TargetName, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                        Else
                                            Dim oRecx As New Record
                                            oRecx.Code = nameFilter.TargetName
                                            oRecx.SortKey = sCont
                                            oRecx.Label = sCont & nameFilter.TargetName
                                            oRecx.Note = sTit
                                            oRecx.UnitPrice = Math.Round(nImpo, 2)
                                            oRecx.RowIndex = aColSaldi1.Count
                                            aColSaldi1.Add(oRecx)
                                        End If

                                    End If

                                    If Not bOpFerr Then
                                        iQt1 = iQt1 + 1
                                        czMax3(iQt1) = StringTable.GetString2(1158884) & sIVAGen & StringTable.GetString2(1155884) & nameFilter.TargetName & StringTable.GetString2(106850) & sTit
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Moves one record forward. The area is closed once sx_Eof stops the loop, so
                    ' the second pass must open it again.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                Apollo.ApolloAPI.sx_Close()
            End If
        End If

        bGiocPart = False
        If DataMaintenance.DatabaseMaintenance.ReadStoredValue() = StringTable.GetString2(106) Then bGiocPart = True
        bGiocPart = True

        ' iii is set to 0 before the call and tested after it. A value of 3 closes every area and
        ' the progress form and returns the table string 8578, and the lists built so far are
        ' discarded.
        iii = 0
        ' A nonblank parInpCod is passed through as sPrm together with table string 480. A blank
        ' one is replaced by ten spaces and passed with table string 52.
        If Trim(parInpCod) <> "" Then

            sPrm = parInpCod
            ' The progress form is hidden during BuildBalanceSheet and shown again afterwards, so
            ' it stays hidden while that call runs.
            oStat.Hide()
            ProcessRunner.BalanceReports5.BuildBalanceSheet(iii, sPrm, StringTable.GetString2(480), True, False, bGiocPart, False)
            oStat.Show()
            If iii = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                oStat.Close()
                sMsgEr = StringTable.GetString2(8578)
                Return sMsgEr
            End If
        Else

            sPrm = Space(10)
            oStat.Hide()
            ProcessRunner.BalanceReports5.BuildBalanceSheet(iii, sPrm, StringTable.GetString2(52), True, False, bGiocPart, False)
            oStat.Show()
            If iii = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                oStat.Close()
                sMsgEr = StringTable.GetString2(8578)
                Return sMsgEr
            End If
        End If

        ' iQt2 is 2 on a first run and 99 otherwise. The value 99 turns on truncation to whole
        ' numbers and the balancing of dropped fractions, and iQt2 is also passed to
        ' FormatFixedDouble as its last argument for every amount written to the grids.
        If SessionState.AppState.IsFirstRun Then
            iQt2 = 2
        Else
            iQt2 = 99
        End If

        ' sAmm is used as the heading of the Quantity column in every grid and as the function's
        ' normal return value.
        sAmm = sPrm

        sMsgEr = sAmm

        oStat.ProgressBar.Value = 13
        oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
        oStat.Show()
        oStat.Refresh()
        ' The second pass uses the same filters, list choice and sign rules as the first, but it
        ' adds into Quantity. In detail mode it updates a detail row that already exists instead
        ' of raising a duplicate error.
        If Data.BatchRunner.RunSecondaryOrderPass("", True) Then

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            Apollo.ApolloAPI.sx_GoTop()
            Do While (Not Apollo.ApolloAPI.sx_Eof()) <> 0
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                nameFilter.TargetName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                sTit = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                nDare = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                nAver = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                sCont1 = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136)), 1, 8)
                sCont2 = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148)), 1, 8)
                nImpo = Math.Abs(nDare - nAver)
                bAddImpo = False

                If nDare <> 0 Or nAver <> 0 Then
                    If Mid(nameFilter.TargetName, 1, 1) <> StringTable.GetString2(46104) And bAddImpo = False Then
                        If nDare - nAver <> 0 Then

                            bOpFerr = False
                            If Val(Mid(nameFilter.TargetName, 1, 1)) < 3 Then

                                If nDare > nAver Then
                                    sCont = sCont1
                                    If Mid(sCont, 1, 1) = StringTable.GetString2(94) Then nImpo = -1 * nImpo
                                Else
                                    sCont = sCont2
                                    If Mid(sCont, 1, 1) = StringTable.GetString2(46) Then nImpo = -1 * nImpo
                                End If

                                ' Adds the rounded amount to Quantity of the first matching
                                ' template row. UnitPrice keeps what the first pass put there, so
                                ' each row ends up carrying both amounts side by side.
                                For Each Call2 As Record In aDtl1
                                    If sCont = Call2.Code And sCont <> "" And Call2.Reference.Trim = "" Then
                                        aDtl1(Call2.RowIndex).Quantity = aDtl1(Call2.RowIndex).Quantity + Math.Round(nImpo, 2)
                                        bOpFerr = True
                                        Exit For
                                    End If
                                Next

                                If bSaveDet Then

                                    ' If a detail row for this name already exists in aColSaldi
                                    ' (found with MatchesThird and having a valid RowIndex), its
                                    ' Note and Quantity are overwritten. Otherwise a new row with
                                    ' only Quantity is added. A name seen only in this pass
                                    ' therefore has a UnitPrice of zero.
                                    Dim oRecx As Record = aColSaldi.Find(AddressOf nameFilter.MatchesThird)
                                    If oRecx IsNot Nothing AndAlso oRecx.RowIndex >= 0 Then
                                        aColSaldi(oRecx.RowIndex).Note = sTit
                                        aColSaldi(oRecx.RowIndex).Quantity = Math.Round(nImpo, 2)
                                    Else
                                        oRecx = New Record
                                        oRecx.Code = nameFilter.TargetName
                                        oRecx.SortKey = sCont
                                        oRecx.Label = sCont & nameFilter.TargetName
                                        oRecx.Note = sTit
                                        oRecx.Quantity = Math.Round(nImpo, 2)
                                        oRecx.RowIndex = aColSaldi.Count
                                        aColSaldi.Add(oRecx)
                                    End If
                                End If

                                ' Messages from this pass put ClientNote where the first pass put
                                ' sIVAGen, so the two passes can be told apart in the dialog.
                                If Not bOpFerr Then
                                    iQt1 = iQt1 + 1
                                    czMax3(iQt1) = StringTable.GetString2(1158984) & SessionState.AppState.ClientNote & StringTable.GetString2(1155884) & nameFilter.TargetName & StringTable.GetString2(106850) & sTit
                                End If
                            Else
                                If nDare > nAver Then
                                    sCont = sCont1
                                    If Mid(sCont, 1, 1) = StringTable.GetString2(46) Then nImpo = -1 * nImpo
                                Else
                                    sCont = sCont2
                                    If Mid(sCont, 1, 1) = StringTable.GetString2(52) Then nImpo = -1 * nImpo
                                End If

                                ' Second-pass counterpart for aDtl2 accounts, using the same
                                ' first-match rule and the same signs as the first-pass aDtl2
                                ' branch.
                                For Each Call3 As Record In aDtl2
                                    If sCont = Call3.Code And sCont <> "" And Call3.Reference.Trim = "" Then
                                        aDtl2(Call3.RowIndex).Quantity = aDtl2(Call3.RowIndex).Quantity + Math.Round(nImpo, 2)
                                        bOpFerr = True
                                        Exit For
                                    End If
                                Next
                                If bSaveDet Then

                                    ' Same update-or-add step as above, on aColSaldi1 with the
                                    ' MatchesFourth predicate.
                                    Dim oRecx As Record = aColSaldi1.Find(AddressOf nameFilter.MatchesFourth)
                                    If oRecx IsNot Nothing AndAlso oRecx.RowIndex >= 0 Then
                                        aColSaldi1(oRecx.RowIndex).Note = sTit
                                        aColSaldi1(oRecx.RowIndex).Quantity = Math.Round(nImpo, 2)
                                    Else
                                        oRecx = New Record
                                        oRecx.Code = nameFilter.TargetName
                                        oRecx.SortKey = sCont
                                        oRecx.Label = sCont & nameFilter.TargetName
                                        oRecx.Note = sTit
                                        oRecx.Quantity = Math.Round(nImpo, 2)
                                        oRecx.RowIndex = aColSaldi1.Count
                                        aColSaldi1.Add(oRecx)
                                    End If

                                End If
                                If Not bOpFerr Then
                                    iQt1 = iQt1 + 1
                                    czMax3(iQt1) = StringTable.GetString2(1159082) & SessionState.AppState.ClientNote & StringTable.GetString2(1155884) & nameFilter.TargetName & StringTable.GetString2(106850) & sTit
                                End If
                            End If
                        End If
                    End If
                End If

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            Apollo.ApolloAPI.sx_Close()
        End If

        oStat.ProgressBar.Value = 15
        oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
        oStat.Show()
        oStat.Refresh()

        ' These four sums collect the fractional parts that Fix drops from aDtl1 amounts. One pair
        ' is for codes starting with table string 46 and the other for codes starting with 94.
        ' Only rows with a blank Reference and a blank Unit count.
        Dim ndAut As Double = 0
        Dim nvAut As Double = 0
        Dim ndAut1 As Double = 0
        Dim nvAut1 As Double = 0

        For Each oRec As Record In aDtl1
            cSegno = Mid(oRec.Code, 1, 1)
            If oRec.Reference.Trim = "" And oRec.Unit.Trim = "" Then
                If cSegno = StringTable.GetString2(46) Then
                    ' Fix cuts toward zero, so the fraction keeps the sign of the value. For
                    ' example, 12.7 adds 0.7 and -12.7 adds -0.7.
                    ndAut += oRec.Quantity - Fix(oRec.Quantity)
                    nvAut += oRec.UnitPrice - Fix(oRec.UnitPrice)
                End If

                If cSegno = StringTable.GetString2(94) Then
                    ndAut1 += oRec.Quantity - Fix(oRec.Quantity)
                    nvAut1 += oRec.UnitPrice - Fix(oRec.UnitPrice)
                End If
            End If

            ' With iQt2 at 99, every aDtl1 row has Quantity, UnitPrice and Discount truncated. The
            ' fractions were already added to the sums above for the rows that qualify.
            If iQt2 = 99 Then
                aDtl1(oRec.RowIndex).Quantity = Fix(aDtl1(oRec.RowIndex).Quantity)
                aDtl1(oRec.RowIndex).UnitPrice = Fix(aDtl1(oRec.RowIndex).UnitPrice)
                aDtl1(oRec.RowIndex).Discount = Fix(aDtl1(oRec.RowIndex).Discount)
            End If

        Next

        Dim iContoPar As Integer

        ' The row that absorbs the rounding difference is the first row matching MatchesCode15. If
        ' no row matches that, the first row matching MatchesCode16 is used. If neither exists, no
        ' correction is made.
        iContoPar = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode15)
        If iContoPar < 0 Then iContoPar = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode16)

        If iQt2 = 99 And iContoPar >= 0 Then

            ' Int rounds down. For example, fractions 0.7 and 0.6 give 1.3 and Int 1, fractions
            ' 0.4, 0.9 and 0.8 give 2.1 and Int 2, so 1 is added to that row and written into its
            ' Note.
            Dim oDifA As Double = Int(ndAut1) - Int(ndAut)
            Dim oDifP As Double = Int(nvAut1) - Int(nvAut)

            aDtl1(iContoPar).Note = aDtl1(iContoPar).Note & StringTable.GetString2(1159178) & Str(oDifA) & StringTable.GetString2(1159198) & Str(oDifP) & StringTable.GetString2(1159210)
            aDtl1(iContoPar).Quantity += oDifA
            aDtl1(iContoPar).UnitPrice += oDifP

        End If

        ' Each index is the first aDtl1 position matched by its predicate, or -1 if none matches.
        ' These positions are used both to roll amounts up and to read totals.
        Dim iConto As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode17)
        Dim iConto1 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode18)
        Dim iConto2 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode19)
        Dim iConto3 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode20)
        Dim iConto4 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode21)
        Dim iConto5 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode22)
        Dim iConto6 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode23)
        Dim iConto7 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode24)
        Dim iConto8 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode25)
        Dim iConto9 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode26)
        Dim iConto10 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode27)
        Dim iConto11 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode28)
        Dim iConto12 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode29)
        Dim iConto13 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode30)
        Dim iConto14 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode31)
        Dim iConto15 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode32)
        Dim iConto16 As Integer = aDtl1.FindIndex(AddressOf DelegateCache.Instance.MatchesCode33)

        ' Only iConto, iConto1 and iConto11 are checked here. If any is missing, the grids are
        ' left unfilled and the function still returns sAmm after a message.
        If iConto < 0 Or iConto1 < 0 Or iConto11 < 0 Then
            Apollo.ApolloAPI.sx_CloseAll()
            oStat.Close()
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1159220), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Else

            Dim iSot As Integer = -1

            ' Every row with a nonblank code is added into each total row whose prefix its code
            ' starts with. The test against RowIndex stops a total row from adding to itself, and
            ' a total that is missing (index -1) is skipped.
            For Each oRec As Record In aDtl1
                If oRec.Code.Trim <> "" Then
                    Try
                        iSot = iConto1
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159508)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto2
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1132522)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto3
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159520)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto5
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159532)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto6
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159544)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto7
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159556)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto8
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159568)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto12
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159580)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto13
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159588)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto15
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1159596)) And oRec.RowIndex <> iSot Then
                            aDtl1(iSot).Quantity += oRec.Quantity
                            aDtl1(iSot).UnitPrice += oRec.UnitPrice
                        End If
                    Catch ex As Exception
                        QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1156116))
                    End Try
                End If
            Next

            ' From here the rows iConto2 to iConto10 and iConto12 to iConto16 are indexed without
            ' a check, so each of them must exist in aDtl1. iConto4 is overwritten with the sum of
            ' iConto1 to iConto3, and iConto9 with the sum of iConto5 to iConto8.
            iSot = iConto4
            aDtl1(iSot).Quantity = aDtl1(iConto1).Quantity + aDtl1(iConto2).Quantity + aDtl1(iConto3).Quantity
            aDtl1(iSot).UnitPrice = aDtl1(iConto1).UnitPrice + aDtl1(iConto2).UnitPrice + aDtl1(iConto3).UnitPrice
            iSot = iConto9
            aDtl1(iSot).Quantity = aDtl1(iConto5).Quantity + aDtl1(iConto6).Quantity + aDtl1(iConto7).Quantity + aDtl1(iConto8).Quantity
            aDtl1(iSot).UnitPrice = aDtl1(iConto5).UnitPrice + aDtl1(iConto6).UnitPrice + aDtl1(iConto7).UnitPrice + aDtl1(iConto8).UnitPrice

            ' The first group adds iConto, iConto4, iConto9 and iConto10, and the second group
            ' adds iConto12 to iConto16, each once for Quantity and once for UnitPrice.
            Dim nTotAttD As Double = CDbl(aDtl1(iConto).Quantity + aDtl1(iConto4).Quantity + aDtl1(iConto9).Quantity + aDtl1(iConto10).Quantity)
            Dim nTotAttA As Double = CDbl(aDtl1(iConto).UnitPrice + aDtl1(iConto4).UnitPrice + aDtl1(iConto9).UnitPrice + aDtl1(iConto10).UnitPrice)
            Dim nTotPasD As Double = CDbl(aDtl1(iConto12).Quantity + aDtl1(iConto13).Quantity + aDtl1(iConto14).Quantity + aDtl1(iConto15).Quantity + aDtl1(iConto16).Quantity)
            Dim nTotPasA As Double = CDbl(aDtl1(iConto12).UnitPrice + aDtl1(iConto13).UnitPrice + aDtl1(iConto14).UnitPrice + aDtl1(iConto15).UnitPrice + aDtl1(iConto16).UnitPrice)
            Dim nDifD1 As Double = nTotAttD - nTotPasD
            Dim nDifA1 As Double = nTotAttA - nTotPasA

            ' The gap between the two groups goes into iConto11 and is then added to iConto12, so
            ' the two groups come out equal. For example, 1000 against 950 puts 50 in iConto11 and
            ' raises the second group to 1000.
            iSot = iConto11
            aDtl1(iSot).Quantity = CDec(nDifD1)
            aDtl1(iSot).UnitPrice = CDec(nDifA1)
            aDtl1(iConto12).Quantity += aDtl1(iConto11).Quantity
            aDtl1(iConto12).UnitPrice += aDtl1(iConto11).UnitPrice

            ' Same kind of lookup for the aDtl2 total rows. Each index is -1 when its predicate
            ' finds no row.
            Dim iConto17 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode34)
            Dim iConto18 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode35)
            Dim iConto19 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode36)
            Dim iConto20 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode37)
            Dim iConto21 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode38)
            Dim iConto22 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode39)
            Dim iConto23 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode40)
            Dim iConto24 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode41)
            Dim iConto25 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode42)
            Dim iConto26 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode43)
            Dim iConto27 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode44)
            Dim iConto28 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode45)
            Dim iConto29 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode46)
            Dim iConto30 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode47)
            Dim iConto31 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode48)
            Dim iConto32 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode49)
            Dim iConto33 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode50)
            Dim iConto34 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode51)
            Dim iConto35 As Integer = aDtl2.FindIndex(AddressOf DelegateCache.Instance.MatchesCode52)

            Dim iSot1 As Integer = -1
            Dim nDifD As Double = 0
            Dim nDifA As Double = 0

            ' With iQt2 at 99, aDtl2 gets the same truncation as aDtl1. Dropped fractions are
            ' summed for codes starting with table string 46 and with 52. Only rows with a
            ' nonblank code are truncated.
            If iQt2 = 99 Then
                Dim ndAut2 As Double = 0
                Dim nvAut2 As Double = 0
                Dim ndAut3 As Double = 0
                Dim nvAut3 As Double = 0
                For Each oRec As Record In aDtl2
                    If oRec.Code.Trim <> "" Then
                        Try
                            If oRec.Code.StartsWith(StringTable.GetString2(46)) Then
                                ndAut2 += oRec.Quantity - Fix(oRec.Quantity)
                                nvAut2 += oRec.UnitPrice - Fix(oRec.UnitPrice)
                            End If
                            If oRec.Code.StartsWith(StringTable.GetString2(52)) Then
                                ndAut3 += oRec.Quantity - Fix(oRec.Quantity)
                                nvAut3 += oRec.UnitPrice - Fix(oRec.UnitPrice)
                            End If
                            oRec.Quantity = Fix(oRec.Quantity)
                            oRec.UnitPrice = Fix(oRec.UnitPrice)
                            oRec.Discount = Fix(oRec.Discount)
                        Catch ex As Exception
                            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1156116))
                        End Try
                    End If
                Next
                ' The raw difference of the fractions is kept here without Int, and it is added in
                ' full to iConto35 further down.
                nDifD = ndAut2 - ndAut3
                nDifA = nvAut2 - nvAut3
            End If

            ' Rolls aDtl2 rows into the total rows iConto18, 19, 21, 23, 25 and 27 to 31 by
            ' prefix, with the same self-exclusion and per-row error handling as for aDtl1.
            For Each oRec As Record In aDtl2
                If oRec.Code.Trim <> "" Then
                    Try
                        iSot = iConto18
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156152)) And oRec.RowIndex <> iSot Then
                            aDtl2(iSot).Quantity += oRec.Quantity
                            aDtl2(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto19
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156162)) And oRec.RowIndex <> iSot Then
                            aDtl2(iSot).Quantity += oRec.Quantity
                            aDtl2(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto21
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156172)) And oRec.RowIndex <> iSot Then
                            aDtl2(iSot).Quantity += oRec.Quantity
                            aDtl2(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto23
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156182)) And oRec.RowIndex <> iSot Then
                            aDtl2(iSot).Quantity += oRec.Quantity
                            aDtl2(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot = iConto25
                        If iSot >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156192)) And oRec.RowIndex <> iSot Then
                            aDtl2(iSot).Quantity += oRec.Quantity
                            aDtl2(iSot).UnitPrice += oRec.UnitPrice
                        End If
                        iSot1 = iConto27
                        If iSot1 >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156212)) And oRec.RowIndex <> iSot1 Then
                            aDtl2(iSot1).Quantity += oRec.Quantity
                            aDtl2(iSot1).UnitPrice += oRec.UnitPrice
                        End If
                        iSot1 = iConto28
                        If iSot1 >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156222)) And oRec.RowIndex <> iSot1 Then
                            aDtl2(iSot1).Quantity += oRec.Quantity
                            aDtl2(iSot1).UnitPrice += oRec.UnitPrice
                        End If
                        iSot1 = iConto29
                        If iSot1 >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156232)) And oRec.RowIndex <> iSot1 Then
                            aDtl2(iSot1).Quantity += oRec.Quantity
                            aDtl2(iSot1).UnitPrice += oRec.UnitPrice
                        End If
                        iSot1 = iConto30
                        If iSot1 >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156242)) And oRec.RowIndex <> iSot1 Then
                            aDtl2(iSot1).Quantity += oRec.Quantity
                            aDtl2(iSot1).UnitPrice += oRec.UnitPrice
                        End If
                        iSot1 = iConto31
                        If iSot1 >= 0 And oRec.Code.StartsWith(StringTable.GetString2(1156252)) And oRec.RowIndex <> iSot1 Then
                            aDtl2(iSot1).Quantity += oRec.Quantity
                            aDtl2(iSot1).UnitPrice += oRec.UnitPrice
                        End If
                    Catch ex As Exception
                        QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1156116))
                    End Try
                End If
            Next

            iSot1 = iConto32
            ' Only iConto27, iConto35, iConto18 and iConto30 are checked. When they are all
            ' present, the other aDtl2 indices used below must also exist.
            If iConto27 < 0 Or iConto35 < 0 Or iConto18 < 0 Or iConto30 < 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1159604), MsgBoxStyle.Exclamation, StringTable.GetString2(2244))
            Else
                ' iConto32 is set to the sum of iConto27 to iConto31. Rows iConto17, 20, 22 and 24
                ' are set to differences between the rolled-up pairs. iConto26 is set to the sum
                ' of iConto18, 19, 21, 23 and 25, using the rolled-up values rather than the
                ' differences.
                aDtl2(iSot1).Quantity = aDtl2(iConto27).Quantity + aDtl2(iConto28).Quantity + aDtl2(iConto29).Quantity + aDtl2(iConto30).Quantity + aDtl2(iConto31).Quantity
                aDtl2(iSot1).UnitPrice = aDtl2(iConto27).UnitPrice + aDtl2(iConto28).UnitPrice + aDtl2(iConto29).UnitPrice + aDtl2(iConto30).UnitPrice + aDtl2(iConto31).UnitPrice
                iSot1 = iConto17
                aDtl2(iSot1).Quantity = aDtl2(iConto18).Quantity - aDtl2(iConto27).Quantity
                aDtl2(iSot1).UnitPrice = aDtl2(iConto18).UnitPrice - aDtl2(iConto27).UnitPrice
                iSot1 = iConto20
                aDtl2(iSot1).Quantity = aDtl2(iConto19).Quantity - aDtl2(iConto28).Quantity
                aDtl2(iSot1).UnitPrice = aDtl2(iConto19).UnitPrice - aDtl2(iConto28).UnitPrice
                iSot1 = iConto22
                aDtl2(iSot1).Quantity = aDtl2(iConto21).Quantity - aDtl2(iConto29).Quantity
                aDtl2(iSot1).UnitPrice = aDtl2(iConto21).UnitPrice - aDtl2(iConto29).UnitPrice
                iSot1 = iConto24
                aDtl2(iSot1).Quantity = aDtl2(iConto23).Quantity - aDtl2(iConto30).Quantity
                aDtl2(iSot1).UnitPrice = aDtl2(iConto23).UnitPrice - aDtl2(iConto30).UnitPrice
                iSot1 = iConto26
                aDtl2(iSot1).Quantity = aDtl2(iConto18).Quantity + aDtl2(iConto19).Quantity + aDtl2(iConto21).Quantity + aDtl2(iConto23).Quantity + aDtl2(iConto25).Quantity
                aDtl2(iSot1).UnitPrice = aDtl2(iConto18).UnitPrice + aDtl2(iConto19).UnitPrice + aDtl2(iConto21).UnitPrice + aDtl2(iConto23).UnitPrice + aDtl2(iConto25).UnitPrice

                ' iConto33 gets iConto26 minus iConto32, and iConto35 also subtracts iConto34. For
                ' example, 500, 300 and 40 give 200 and 160.
                Dim nRisD As Double = CDbl(aDtl2(iConto26).Quantity + aDtl2(iConto32).Quantity * -1)
                Dim nRisA As Double = CDbl(aDtl2(iConto26).UnitPrice + aDtl2(iConto32).UnitPrice * -1)
                Dim nRisD1 As Double = CDbl(aDtl2(iConto26).Quantity + aDtl2(iConto32).Quantity * -1 + aDtl2(iConto34).Quantity * -1)
                Dim nRisA1 As Double = CDbl(aDtl2(iConto26).UnitPrice + aDtl2(iConto32).UnitPrice * -1 + aDtl2(iConto34).UnitPrice * -1)

                iSot1 = iConto33
                aDtl2(iSot1).Quantity = CDec(nRisD)
                aDtl2(iSot1).UnitPrice = CDec(nRisA)
                iSot1 = iConto35
                aDtl2(iSot1).Quantity = CDec(nRisD1)
                aDtl2(iSot1).UnitPrice = CDec(nRisA1)

                If iQt2 = 99 Then
                    iSot1 = iConto35
                    ' The Note shows Int of the differences, while the amount receives the full
                    ' fractional value. For example, a difference of 1.4 adds 1.4 but the Note
                    ' shows 1.
                    aDtl2(iSot1).Quantity = aDtl2(iSot1).Quantity + nDifD
                    aDtl2(iSot1).UnitPrice = aDtl2(iSot1).UnitPrice + nDifA
                    aDtl2(iSot1).Note = aDtl2(iSot1).Note & StringTable.GetString2(1159686) & Str(Int(nDifD)) & StringTable.GetString2(1159708) & Str(Int(nDifA)) & StringTable.GetString2(282298)
                End If
            End If

            ' sAnno is the number at characters 9 and 10 of CurrencySymbol minus one, formatted
            ' with a table format. Together with the first eight characters it forms the heading
            ' of the UnitPrice columns.
            Dim sAnno As String = (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))

            With oGrid
                ' Rows 0 to 2 of oGrid are headings: a title, a currency line, then the two amount
                ' column labels. Template rows start at row 3.
                .TextMatrix(0, 2) = StringTable.GetString2(1159722)
                .TextMatrix(1, 2) = StringTable.GetString2(1159796) & SessionState.AppState.CurrencyCode & StringTable.GetString2(533510) & sAmm
                .CellAlign(0, 0, 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
                .TextMatrix(1, 3) = StringTable.GetString2(1156272)
                .TextMatrix(1, 4) = StringTable.GetString2(1156272)
                .CellFont(1, 3, 1, 4, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Regular
                .TextMatrix(2, 3) = sAmm
                .TextMatrix(2, 4) = Mid(SessionState.AppState.CurrencySymbol, 1, 8) & sAnno
                .CellFont(0, 0, 3, .ColumnCount - 1, CInt(oGrid.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            End With

            Dim oCtrl As Integer = 3

            For Each oRec As Record In aDtl1
                With oGrid
                    ' A row is added whenever oCtrl reaches the last existing row, so oGrid always
                    ' keeps one row below the last template row.
                    If oCtrl >= .RowCount - 1 Then
                        .AddItem("", -1)
                    End If

                    ' FormatFixedDouble fills sImpo and sImpo1 with the two amounts as text, width
                    ' 15, and these are then written to columns 3 and 4.
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.Quantity), sImpo, 15, CShort(iQt2))
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.UnitPrice), sImpo1, 15, CShort(iQt2))

                    .TextMatrix(oCtrl, 0) = oRec.Code
                    .TextMatrix(oCtrl, 1) = oRec.SortKey
                    .TextMatrix(oCtrl, 2) = oRec.Note
                    .TextMatrix(oCtrl, 3) = sImpo
                    .TextMatrix(oCtrl, 4) = sImpo1

                    ' Rows whose code starts with table string 1159824 show the column headings
                    ' instead of amounts, repeating them inside the list.
                    If oRec.Code.StartsWith(StringTable.GetString2(1159824)) Then
                        .TextMatrix(oCtrl, 3) = sAmm
                        .TextMatrix(oCtrl, 4) = Mid(SessionState.AppState.CurrencySymbol, 1, 8) & sAnno
                    End If
                    If oRec.Unit = StringTable.GetString2(16796) Then
                        .CellBack(oCtrl, 2, oCtrl, 4) = pClrBVlx
                        .CellFont(oCtrl, 2, oCtrl, 4, iFSize) = FontStyle.Bold
                    End If

                    oCtrl = oCtrl + 1
                End With
            Next

            Dim sRef As String
            Dim cCont As String
            Dim cCriVC As String
            Dim oI As Integer

            ' Each detail row is inserted directly below its parent, so a later insertion lands
            ' above the earlier ones. The CompareDescending order of the list therefore appears
            ' reversed under each parent.
            If bSaveDet Then
                aColSaldi.Sort(AddressOf DelegateCache.Instance.CompareDescending)
                With oGrid
                    For Each oRec As Record In aColSaldi

                        sRef = oRec.SortKey

                        ' Detail rows without a key or with a zero Quantity are not shown, even
                        ' when they carry a first-pass UnitPrice.
                        If sRef <> "" And oRec.Quantity <> 0 Then

                            ' FindRow looks for the SortKey in column 0. A result of 0 or less
                            ' means no parent row, and then the detail row is dropped.
                            oCtrl = .FindRow(sRef, -1, 0, True, True)

                            If oCtrl > 0 Then
                                cCont = .TextMatrix(oCtrl, 2)
                                ' The indent is the number of leading spaces in the parent's text
                                ' plus two. For example, a parent with three leading spaces puts
                                ' five before the detail text.
                                oI = cCont.Length - cCont.TrimStart.Length
                                oI = oI + 2

                                oCtrl = oCtrl + 1
                                .AddItem(StringTable.GetString2(480), oCtrl)

                                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.Quantity), sImpo, 15, CShort(iQt2))
                                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.UnitPrice), sImpo1, 15, CShort(iQt2))

                                .TextMatrix(oCtrl, 0) = oRec.SortKey
                                .TextMatrix(oCtrl, 1) = oRec.Code

                                cCriVC = ""
                                ' With bSaveDetFull, the name of the detail row is added to its
                                ' text between two table strings.
                                If bSaveDetFull Then cCriVC = StringTable.GetString2(240368) & oRec.Code & StringTable.GetString2(270582)

                                .TextMatrix(oCtrl, 2) = StrDup(oI, StringTable.GetString2(480)) & oRec.Note.TrimEnd & cCriVC
                                .TextMatrix(oCtrl, 3) = sImpo
                                .TextMatrix(oCtrl, 4) = sImpo1

                                If bSaveDet Then
                                    If Trim(.TextMatrix(oCtrl, 0)) <> "" And Trim(.TextMatrix(oCtrl, 1)) <> "" Then
                                        .CellFore(oCtrl, 2, oCtrl, 4) = Color.SlateGray
                                        .CellFont(oCtrl, 2, oCtrl, 4, 8) = FontStyle.Regular
                                    End If
                                End If
                            End If
                        End If
                    Next
                End With
            End If

            With oGrid
                ' Rows 3 to 13 stay visible. From row 14 on, a row is hidden when column 0 is
                ' blank, and in detail mode only when column 1 is also blank, so detail rows
                ' (which carry both) stay visible.
                For iRow As Integer = 14 To .RowCount - 1
                    If bSaveDet Then
                        If Trim(.TextMatrix(iRow, 0)) = "" And Trim(.TextMatrix(iRow, 1)) = "" Then .RowHidden(iRow) = True
                    Else
                        If Trim(.TextMatrix(iRow, 0)) = "" Then .RowHidden(iRow) = True
                    End If
                Next
            End With

            oStat.ProgressBar.Value = 17
            oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            oStat.Show()
            oStat.Refresh()

            With dgd
                ' dgd has two side-by-side blocks, columns 0 to 4 and columns 5 to 9. Each block
                ' gets the same pair of amount headings in rows 1 and 2.
                .TextMatrix(0, 2) = StringTable.GetString2(1159844)
                .TextMatrix(1, 2) = StringTable.GetString2(671020) & SessionState.AppState.CurrencyCode & StringTable.GetString2(533510) & sAmm
                .CellAlign(0, 0, 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
                .CellFont(0, 2, 1, 4, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                .TextMatrix(1, 3) = StringTable.GetString2(1156272)
                .TextMatrix(1, 4) = StringTable.GetString2(1156272)
                .TextMatrix(1, 8) = StringTable.GetString2(1156272)
                .TextMatrix(1, 9) = StringTable.GetString2(1156272)
                .CellFont(1, 2, 1, 9, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Regular
                .TextMatrix(2, 3) = sAmm
                .TextMatrix(2, 4) = Mid(SessionState.AppState.CurrencySymbol, 1, 8) & sAnno
                .TextMatrix(2, 8) = sAmm
                .TextMatrix(2, 9) = Mid(SessionState.AppState.CurrencySymbol, 1, 8) & sAnno
                dgd.CellFont(1, 2, 2, dgd.Cols - 1, CInt(dgd.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            End With

            ' ct2 fills the left block and oCt2 fills the right block, both starting at row 3. The
            ' two sides fill in parallel and do not shift each other.
            Dim iSub01 As Integer = 3
            Dim ct2 As Integer = iSub01
            Dim oCt2 As Integer = iSub01

            For Each oRec As Record In aDtl2
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.Quantity), sImpo, 15, CShort(iQt2))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.UnitPrice), sImpo1, 15, CShort(iQt2))

                ' Codes starting with table string 46 or 408 go to the right block and codes
                ' starting with 52 go to the left block. A code matching none of these prefixes is
                ' not shown.
                If oRec.Code.StartsWith(StringTable.GetString2(46)) Then
                    dgd.TextMatrix(oCt2, 5) = oRec.Code
                    dgd.TextMatrix(oCt2, 6) = oRec.SortKey
                    dgd.TextMatrix(oCt2, 7) = oRec.Note
                    dgd.TextMatrix(oCt2, 8) = sImpo
                    dgd.TextMatrix(oCt2, 9) = sImpo1
                    If oRec.Unit = StringTable.GetString2(16796) Then
                        dgd.CellBack(oCt2, 7, oCt2, 9) = pClrBVlx
                        dgd.CellFont(oCt2, 7, oCt2, 9, CInt(dgd.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    End If
                    oCt2 = oCt2 + 1
                End If

                If oRec.Code.StartsWith(StringTable.GetString2(52)) Then
                    dgd.TextMatrix(ct2, 0) = oRec.Code
                    dgd.TextMatrix(ct2, 1) = oRec.SortKey
                    dgd.TextMatrix(ct2, 2) = oRec.Note
                    dgd.TextMatrix(ct2, 3) = sImpo
                    dgd.TextMatrix(ct2, 4) = sImpo1
                    If oRec.Unit = StringTable.GetString2(16796) Then
                        dgd.CellBack(ct2, 2, ct2, 4) = pClrBVlx
                        dgd.CellFont(ct2, 2, ct2, 4, CInt(dgd.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    End If
                    ct2 = ct2 + 1
                End If

                If oRec.Code.StartsWith(StringTable.GetString2(408)) Then
                    dgd.TextMatrix(oCt2, 5) = oRec.Code
                    dgd.TextMatrix(oCt2, 6) = oRec.SortKey
                    dgd.TextMatrix(oCt2, 7) = oRec.Note
                    dgd.TextMatrix(oCt2, 8) = sImpo
                    dgd.TextMatrix(oCt2, 9) = sImpo1
                    If oRec.Unit = StringTable.GetString2(16796) Then
                        dgd.CellBack(oCt2, 7, oCt2, 9) = pClrBVlx
                        dgd.CellFont(oCt2, 7, oCt2, 9, CInt(dgd.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    End If
                    oCt2 = oCt2 + 1
                End If
            Next

            ' The ShiftRowBlock and CompactRowBlock calls alternate on dgd with pairs of table
            ' strings. They run before detail rows are inserted, so FindRow below searches the
            ' grid as these calls leave it.
            ShiftRowBlock(dgd, StringTable.GetString2(1159930), StringTable.GetString2(1159950))
            CompactRowBlock(dgd, StringTable.GetString2(1159970))
            ShiftRowBlock(dgd, StringTable.GetString2(1159990), StringTable.GetString2(1160010))
            CompactRowBlock(dgd, StringTable.GetString2(1160030))
            ShiftRowBlock(dgd, StringTable.GetString2(1160050), StringTable.GetString2(1160070))
            CompactRowBlock(dgd, StringTable.GetString2(1160090))
            ShiftRowBlock(dgd, StringTable.GetString2(1160110), StringTable.GetString2(1160130))
            CompactRowBlock(dgd, StringTable.GetString2(1160150))
            ShiftRowBlock(dgd, StringTable.GetString2(1160170), StringTable.GetString2(1160190))

            ' aColSaldi1 is sorted with Record's default comparison here, while aColSaldi used
            ' CompareDescending.
            aColSaldi1.Sort()

            Dim iCol As Integer
            Dim sDescQ, sDescR As String

            With dgd
                For Each oRec As Record In aColSaldi1
                    sRef = oRec.SortKey
                    If sRef <> "" And oRec.Quantity <> 0 Then
                        iCol = 0
                        ' The key prefix picks the block, following the same rules as the template
                        ' rows: 46 and 408 give column 5 and 52 gives column 0. Any other prefix
                        ' falls back to column 0.
                        If sRef.StartsWith(StringTable.GetString2(46)) Then iCol = 5
                        If sRef.StartsWith(StringTable.GetString2(52)) Then iCol = 0
                        If sRef.StartsWith(StringTable.GetString2(408)) Then iCol = 5

                        oCtrl = .FindRow(sRef, -1, iCol, True, True)

                        If oCtrl > 0 Then
                            cCont = .TextMatrix(oCtrl, iCol + 2)
                            oI = cCont.Length - cCont.TrimStart.Length
                            oI = oI + 2

                            oCtrl = oCtrl + 1
                            sDescQ = .TextMatrix(oCtrl, 2)
                            sDescR = .TextMatrix(oCtrl, 7)

                            ' A new grid row is inserted only when the slot below the parent
                            ' already has text on that block's side. Otherwise the empty slot is
                            ' reused, which leaves the other block's rows where they are.
                            If iCol = 0 And Trim(sDescQ) <> "" Then .AddItem(StringTable.GetString2(480), oCtrl)
                            If iCol = 5 And Trim(sDescR) <> "" Then .AddItem(StringTable.GetString2(480), oCtrl)

                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.Quantity), sImpo, 15, CShort(iQt2))
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(oRec.UnitPrice), sImpo1, 15, CShort(iQt2))

                            .TextMatrix(oCtrl, iCol) = oRec.SortKey
                            .TextMatrix(oCtrl, iCol + 1) = oRec.Code

                            cCriVC = ""
                            If bSaveDetFull Then cCriVC = StringTable.GetString2(240368) & oRec.Code & StringTable.GetString2(270582)

                            .TextMatrix(oCtrl, iCol + 2) = StrDup(oI, StringTable.GetString2(480)) & oRec.Note.TrimEnd & cCriVC
                            .TextMatrix(oCtrl, iCol + 3) = sImpo
                            .TextMatrix(oCtrl, iCol + 4) = sImpo1

                            If bSaveDet Then
                                If Trim(.TextMatrix(oCtrl, iCol + 0)) <> "" And Trim(.TextMatrix(oCtrl, iCol + 1)) <> "" Then
                                    .CellFore(oCtrl, iCol + 2, oCtrl, iCol + 4) = Color.SlateGray
                                    .CellFont(oCtrl, iCol + 2, oCtrl, iCol + 4, 8) = FontStyle.Regular
                                End If
                            End If
                        End If
                    End If
                Next

                Dim ab_0 As Boolean
                Dim ks, ks1, ks2, kxk, kxk1, kxk2 As String
                Dim oStile As DataGridViewCellStyle

                ' An inserted row spans both blocks, so it can leave blank slots on the other
                ' side. Each loop moves a row up when its slot above is blank in all three key
                ' columns and the row has all three filled. The loop repeats until a full sweep
                ' moves nothing.
                If bSaveDet Then
                    Do While 1 = 1

                        ab_0 = False

                        For i1 As Integer = iSub01 To .RowCount - 2

                            ks = .TextMatrix(i1, 0).Trim
                            ks1 = .TextMatrix(i1, 1).Trim
                            ks2 = .TextMatrix(i1, 2).Trim

                            kxk = .TextMatrix(i1 + 1, 0).Trim
                            kxk1 = .TextMatrix(i1 + 1, 1).Trim
                            kxk2 = .TextMatrix(i1 + 1, 2).Trim

                            ' Template rows keep an empty SortKey in column 1, so only detail rows
                            ' meet this condition and move. The moved row is restyled grey and
                            ' regular at size 8, and the vacated cells get table string 480.
                            If kxk <> "" And kxk1 <> "" And kxk2 <> "" And (ks = "" And ks1 = "" And ks2 = "") Then

                                For icol1 As Integer = 0 To 4
                                    .TextMatrix(i1, icol1) = .TextMatrix(i1 + 1, icol1)
                                    Try
                                        oStile = .Rows(i1 + 1).Cells(icol1).Style
                                        .Rows(i1).Cells(icol1).Style = oStile
                                        .Rows(i1 + 1).Cells(icol1).Style = Nothing
                                    Catch ex As Exception
                                    End Try
                                    .TextMatrix(i1 + 1, icol1) = StringTable.GetString2(480)
                                Next

                                .CellFore(i1, 0, i1, 4) = Color.SlateGray
                                .CellFont(i1, 0, i1, 4, 8) = FontStyle.Regular

                                ab_0 = True

                            End If

                        Next

                        If ab_0 = False Then Exit Do

                    Loop

                    Do While 1 = 1

                        ab_0 = False

                        For i1 As Integer = iSub01 To .RowCount - 2

                            ks = .TextMatrix(i1, 5).Trim
                            ks1 = .TextMatrix(i1, 6).Trim
                            ks2 = .TextMatrix(i1, 7).Trim

                            kxk = .TextMatrix(i1 + 1, 5).Trim
                            kxk1 = .TextMatrix(i1 + 1, 6).Trim
                            kxk2 = .TextMatrix(i1 + 1, 7).Trim

                            If kxk <> "" And kxk1 <> "" And kxk2 <> "" And (ks = "" And ks1 = "" And ks2 = "") Then

                                For icol1 As Integer = 5 To 9
                                    .TextMatrix(i1, icol1) = .TextMatrix(i1 + 1, icol1)
                                    .TextMatrix(i1 + 1, icol1) = StringTable.GetString2(480)

                                    oStile = .Rows(i1 + 1).Cells(icol1).Style
                                    .Rows(i1).Cells(icol1).Style = oStile
                                    .Rows(i1 + 1).Cells(icol1).Style = Nothing
                                Next

                                .CellFore(i1, 5, i1, 9) = Color.SlateGray
                                .CellFont(i1, 5, i1, 9, 8) = FontStyle.Regular

                                ab_0 = True

                            End If

                        Next

                        If ab_0 = False Then Exit Do

                    Loop
                End If

                With dgd
                    ' After compaction, a row is hidden when both blocks are blank in their key
                    ' columns. In detail mode the sort-key columns are also considered.
                    For i1 As Integer = iSub01 To .RowCount - 1
                        If bSaveDet Then
                            If Trim(.TextMatrix(i1, 0)) = "" And Trim(.TextMatrix(i1, 1)) = "" And Trim(.TextMatrix(i1, 5)) = "" And Trim(.TextMatrix(i1, 6)) = "" Then .RowHidden(i1) = True
                        Else
                            If Trim(.TextMatrix(i1, 0)) = "" And Trim(.TextMatrix(i1, 5)) = "" Then .RowHidden(i1) = True
                        End If
                    Next
                End With

                Dim kt1, kt2, kt3, kt4, kt5 As String

                With dgd
                    For i1 As Integer = iSub01 To .RowCount - 1
                        If bSaveDet Then
                            kt1 = Trim(.TextMatrix(i1, 0))
                            kt2 = Trim(.TextMatrix(i1, 1))
                            kt3 = Trim(.TextMatrix(i1, 2))
                            kt4 = Trim(.TextMatrix(i1, 5))
                            kt5 = Trim(.TextMatrix(i1, 6))
                            ' A second pass in detail mode also hides rows whose code cells hold
                            ' table string 684, as long as the other key cells are blank.
                            If (kt1 = StringTable.GetString2(684) Or kt1 = "") And kt2 = "" And kt3 = "" And (kt4 = "" Or kt4 = StringTable.GetString2(684)) And kt5 = "" Then .RowHidden(i1) = True
                        Else
                            If Trim(.TextMatrix(i1, 0)) = "" And Trim(.TextMatrix(i1, 5)) = "" Then .RowHidden(i1) = True
                        End If
                    Next
                End With
            End With

            ' If the amount table opens, four fields are read from record 1 and the same four from
            ' record 2. Otherwise all eight values keep their default of 0 and the summary shows
            ' zeros.
            If Data.BatchRunner.OpenReportAmountColumnTable("", True) Then
                Apollo.ApolloAPI.sx_Go(1)
                xx01 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776202))
                xx03 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776244))
                xx05 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776222))
                xx07 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776262))
                Apollo.ApolloAPI.sx_Go(2)
                xx02 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776202))
                xx04 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776244))
                xx06 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776222))
                xx08 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(776262))
                Apollo.ApolloAPI.sx_Close()
            End If

            Dim croudiBk As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx03), 2)
            Dim croudiAv As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx04), 2)
            Dim CUCPsaldi As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx07), 2)
            Dim RCplanBk As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx08), 2)

            Dim croudi As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx01), 2)
            Dim croudiPr As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx02), 2)
            Dim TOTcrAddr As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx05), 2)
            Dim RCplan As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx06), 2)

            ' Each total adds the same field from record 1 and record 2. For example, xx01 of 10.5
            ' and xx02 of 4 give 14.50 after formatting to two decimals.
            Dim TOTS As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx01 + xx02), 2)
            Dim TOTSBk As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx03 + xx04), 2)
            Dim TOTSAddr As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx05 + xx06), 2)
            Dim TOTSPrRet As String = Formatting.AmountFormatter.FormatDecimal(CDec(xx07 + xx08), 2)

            iFSize = 9
            With dge
                ' dge is rebuilt from nothing on each call: seven columns with column 0 hidden,
                ' two left-aligned text columns and four right-aligned amount columns.
                .IsNewTable = True
                .ColumnCount = 7
                .RowCount = 0
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), CSng(iFSize), FontStyle.Regular)
                .ColWidth(0) = 30
                .ColWidth(1) = 400
                .ColWidth(2) = 90
                .ColWidth(3) = 90
                .ColWidth(4) = 400
                .ColWidth(5) = 90
                .ColWidth(6) = 90
                .ColHidden(0) = True
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                For iNumMax3 = 2 To 3
                    .ColAlignment(iNumMax3) = DataGridViewContentAlignment.MiddleRight
                Next
                For iNumMax3 = 5 To 6
                    .ColAlignment(iNumMax3) = DataGridViewContentAlignment.MiddleRight
                Next
                .AddItem(StringTable.GetString2(1156678), -1)
                .CellFont(0, 0, 0, 6, iFSize) = FontStyle.Bold
                .AddItem("", -1)
                ' Each AddItem passes one string whose parts are joined with table separators. The
                ' heading row pairs sAmm with the sAnno label twice, once for each side.
                .AddItem(StringTable.GetString2(1156738) & sAmm & StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & sAnno & StringTable.GetString2(1156780) & sAmm & StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & sAnno, -1)
                .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = pClrBVlx
                .CellFont(.RowCount - 1, 0, .RowCount - 1, 6, iFSize) = FontStyle.Bold
                .AddItem(StringTable.GetString2(1156826) & croudi & StringTable.GetString2(11550) & TOTcrAddr & StringTable.GetString2(1156908) & croudiBk & StringTable.GetString2(11550) & CUCPsaldi, -1)
                .AddItem(StringTable.GetString2(1156988) & croudiPr & StringTable.GetString2(11550) & RCplan & StringTable.GetString2(1157042) & croudiAv & StringTable.GetString2(11550) & RCplanBk, -1)
                ' The total row shows the two record sums on each side. It is highlighted, and its
                ' label cells are right-aligned.
                .AddItem(StringTable.GetString2(1157094) & TOTS & StringTable.GetString2(11550) & TOTSAddr & StringTable.GetString2(538254) & TOTSBk & StringTable.GetString2(11550) & TOTSPrRet, -1)
                .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = pClrBVlx
                .CellFont(.RowCount - 1, 0, .RowCount - 1, 6, iFSize) = FontStyle.Bold
                .CellAlign(.RowCount - 1, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight
                .CellAlign(.RowCount - 1, 4, .RowCount - 1, 4) = DataGridViewContentAlignment.MiddleRight
                .AddItem(StringTable.GetString2(480), -1)
                .AddItem(StringTable.GetString2(480), -1)
                .AddItem(StringTable.GetString2(480), -1)
                .AddItem(StringTable.GetString2(480), -1)
                .AddItem(StringTable.GetString2(1157116), -1)
                .AddItem(StringTable.GetString2(1157230), -1)
                .AddItem(StringTable.GetString2(1157336), -1)
            End With

            oStat.ProgressBar.Value = 19
            oStat.labelfondo.Text = Str(Int(oStat.ProgressBar.Value / oStat.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            oStat.Show()
            oStat.Refresh()

            ' All cursor areas and the progress form are closed before the message dialog, so the
            ' dialog never waits with areas still open.
            Apollo.ApolloAPI.sx_CloseAll()
            oStat.Close()

            ' The dialog appears only when at least one amount found no template row. It lists the
            ' czMax3 lines between fixed table lines, and bCauCod sets its layout flag.
            If iQt1 > 0 Then
                Dim oMsgForm As New MessageLists.ReportMessagesForm
                oMsgForm._useCenteredLayout = bCauCod
                oMsgForm.AddGridRow(StringTable.GetString2(1160210), "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(566496), "", False)
                For iNumMax3 = 1 To iQt1
                    oMsgForm.AddGridRow(czMax3(iNumMax3), "", False)
                Next
                oMsgForm.AddGridRow(StringTable.GetString2(566496), "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(1157462), "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(1157568), "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(1157664), "", False)
                oMsgForm.AddGridRow("", "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(1157766), "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(1157962), "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(1158210), "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(566496), "", False)
                oMsgForm.AddGridRow("", "", False)
                oMsgForm.AddGridRow(StringTable.GetString2(1158438), "", False)
                oMsgForm.AddGridRow("", "", False)
                oMsgForm.ShowDialog()
            End If
        End If

        ' Reached on the normal path and after the missing-rows message, and in both cases it
        ' returns sAmm.
        Return sMsgEr

    End Function
End Module
End Namespace
