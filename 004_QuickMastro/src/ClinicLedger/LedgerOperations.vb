' Keeps per-client ledger rows and their movement entries in xBase-style tables reached through
' the Apollo sx_ calls, where each call acts on the currently selected work area. Summary rows
' keyed by year code plus client code sit in the area the code selects as BatchRunner.Setting74
' after RunZoneSequence. Entries sit in BatchRunner.BankCursor after RunBankSequence, and the
' recalculation routines sum an entry group back into its summary row's paid amount and status.
' PostRecord and DeleteEntriesByKey change rows and then call those recalculations.
' LoadCheckupGrid creates missing summary rows from the report tables and lists problems in a
' grid, while LoadStatementGrid lays out statement lines and the purge, cleanup, carry-forward and
' import routines rewrite whole tables. The code keeps re-selecting an area before each read or
' write, so it depends on the order of its open, seek, skip and close calls.
Imports AmountTools
Imports ApolloFormatting
Imports Connections
Imports Data
Imports DataImport2
Imports Formatting
Imports ModeRouting
Imports ProgressDialogs
Imports QuickMastro
Imports RecordStore
Imports Resources2
Imports SessionState
Imports UC_FLEXGRID

Namespace ClinicLedger
    ''' <summary>
    ''' The module holds no fields. What its routines share is the set of open work areas, each
    ''' area's active tag and record pointer, and AppState. A routine that leaves an area open,
    ''' selected or positioned therefore changes what the next sx_ call does.
    ''' </summary>
    Module LedgerOperations

        ''' <summary>
        ''' Builds a key from a fixed prefix, the account code forced to exactly eight characters, a
        ''' fixed separator, and then the period and item codes as given. Only the account part has
        ''' a fixed width, so period or item codes of different lengths give keys of different
        ''' lengths.
        ''' </summary>
        Function BuildRecordKey(itemCode As String, accountCode As String, periodCode As String) As String
            ' Appending spaces and then taking the first n characters is the padding idiom used
            ' throughout. Account "AB" becomes "AB" plus six spaces, and a ten-character account
            ' loses its last two characters.
            BuildRecordKey = StringTable.GetString2(1279384) & Mid(accountCode & Space(8), 1, 8) & StringTable.GetString2(1070028) & periodCode & itemCode
        End Function

        ''' <summary>
        ''' Builds the key in two layers. The service code is forced to 11 characters; appending 31
        ''' spaces before cutting has the same effect as appending 11. A separator and the group
        ''' code follow, all of that is forced to 29 characters behind a second fixed prefix, and
        ''' the result goes after a first fixed prefix. Callers trim the result, which drops
        ''' trailing padding but keeps the spaces inside the service part.
        ''' </summary>
        Function BuildCodeKey(serviceCode As String, groupCode As String) As String
            BuildCodeKey = StringTable.GetString2(279772) & Mid(StringTable.GetString2(1019476) & Mid(serviceCode & Space(31), 1, 11) & StringTable.GetString2(1070028) & groupCode & Space(29), 1, 29)
        End Function

        ''' <summary>
        ''' Looks up an amount for an entity and service under a period. The entity's first four
        ''' characters pick one of four group codes, and the formatted period text is put in front
        ''' of the trimmed code key. A hit fills amount and returns True; on a miss amount keeps the
        ''' caller's value and False comes back.
        ''' </summary>
        Function TryReadLedgerAmountByPeriod(entityCode As String, serviceCode As String, ByRef amount As Decimal, periodText As String) As Boolean
            Dim groupCode As String
            Dim found As Boolean
            Dim searchKey As String
            Dim prefix As String
            Dim record As String
            Dim groupKey As String
            found = False
            ' The entity code is forced to four characters so a shorter code still compares
            ' against the four-character prefixes. When it matches none of the four cases,
            ' groupCode stays Nothing, which string concatenation treats as empty, so the key
            ' carries no group part.
            groupKey = Mid(entityCode & Space(4), 1, 4)
            Select Case groupKey
                Case StringTable.GetString2(318564)
                    groupCode = StringTable.GetString2(318382)
                Case StringTable.GetString2(318576)
                    groupCode = StringTable.GetString2(318390)
                Case StringTable.GetString2(318588)
                    groupCode = StringTable.GetString2(318398)
                Case StringTable.GetString2(318600)
                    groupCode = StringTable.GetString2(318406)
            End Select
            ' The routine selects no area itself, so the caller must have the table holding this
            ' tag open and selected. LoadCheckupGrid uses the same tag for its own
            ' patient-prefixed code key.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(151274)))
            ' The period text fills the place where LoadCheckupGrid puts the patient code in front
            ' of the same BuildCodeKey result, so both searches use one key layout under one tag.
            prefix = AmountFormatter.FormatNumberText(periodText)
            searchKey = Trim(BuildCodeKey(serviceCode, groupCode))
            searchKey = prefix & Trim(searchKey)
            If Apollo.ApolloAPI.sx_Seek(searchKey) <> 0 Then
                record = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                ' Characters 8 to 16 of the record field hold the encoded amount, the same slice
                ' that LoadCheckupGrid and ApplyStatusAdjustments read. Val stops at the first
                ' character it cannot parse and gives 0 for text with no leading number, so an
                ' undecodable slice yields 0 while the function still returns True.
                amount = CDec(Val(AmountFormatter.DecodeAmountText(Mid(record, 8, 9))))
                found = True
            End If
            TryReadLedgerAmountByPeriod = found
        End Function

        ''' <summary>
        ''' Same lookup as TryReadLedgerAmountByPeriod but without the period. A different set of
        ''' four entity prefixes maps to the same four group codes, the search runs on another tag,
        ''' and the key comes from AppHelpers.BuildLookupKey with the last two parts empty. The
        ''' first doctor-share lookup in LoadCheckupGrid builds its key the same way.
        ''' </summary>
        Function TryReadLedgerAmount(entityCode As String, serviceCode As String, ByRef amount As Decimal) As Boolean
            Dim groupCode As String
            Dim searchKey As String
            Dim record As String
            Dim groupKey As String
            TryReadLedgerAmount = False
            groupKey = Mid(entityCode & Space(4), 1, 4)
            ' These four prefixes, with the four in TryReadLedgerAmountByPeriod, are the eight
            ' that CleanupOrphanRecords accepts. A client of the current year whose entity prefix
            ' is not among them can have its entries and summary row purged there, so a new prefix
            ' belongs in both places.
            Select Case groupKey
                Case StringTable.GetString2(318334)
                    groupCode = StringTable.GetString2(318382)

                Case StringTable.GetString2(318346)
                    groupCode = StringTable.GetString2(318390)

                Case StringTable.GetString2(318358)
                    groupCode = StringTable.GetString2(318398)

                Case StringTable.GetString2(318370)
                    groupCode = StringTable.GetString2(318406)
            End Select
            ' As in the period variant, the caller supplies the selected area. An unmatched prefix
            ' leaves groupCode Nothing, and BuildLookupKey receives it that way.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(265860)))
            searchKey = AppHelpers.BuildLookupKey(serviceCode, groupCode, "", "")
            If Apollo.ApolloAPI.sx_Seek(searchKey) <> 0 Then
                record = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                amount = CDec(Val(AmountFormatter.DecodeAmountText(Mid(record, 8, 9))))
                TryReadLedgerAmount = True
            End If
        End Function

        ''' <summary>
        ''' Posts one summary row for a year and client according to action, which is compared
        ''' against three fixed strings. The first appends a row, the second writes the row for the
        ''' key and then clears its entries and recalculates, and the third removes the row and its
        ''' entries. An action matching none of them does nothing beyond working out the direction.
        ''' Amounts arrive as Double and are rounded to two decimals as they are written.
        ''' </summary>
        Sub PostRecord(action As String, yearCode As String, clientCode As String, Optional entityCode As String = "", Optional itemCode As String = "", Optional side As String = "", Optional total As Double = 0, Optional patientShare As Double = 0, Optional doctorShare As Double = 0, Optional netAmount As Double = 0, Optional extraAmount1 As Double = 0, Optional extraAmount2 As Double = 0, Optional paidAmount As Double = 0)
            Dim previousAmount As Decimal
            Dim sideLabel As String
            Dim direction As String
            Dim previousItem As String = ""
            Dim changeList As String
            Dim entryYear As String
            Dim entryCode As String
            Dim lastYear As String
            Dim lastCode As String
            Dim firstCode As String
            ' Direction starts at a default value and flips to a second value only for two entity
            ' prefixes, each paired with one side value. LoadCheckupGrid repeats this exact rule
            ' when it creates rows, so a change here must be made there too.
            direction = StringTable.GetString2(360)
            If Mid(entityCode, 1, 2) = StringTable.GetString2(59224) Then
                If side = StringTable.GetString2(64) Then direction = StringTable.GetString2(106)
            End If
            If Mid(entityCode, 1, 2) = StringTable.GetString2(132828) Then
                If side = StringTable.GetString2(46) Then direction = StringTable.GetString2(106)
            End If
            ' The add branch appends without seeking, so rows already stored for the same year and
            ' client stay beside the new one. RemoveDuplicateEntries is the routine that offers to
            ' delete such pairs.
            If action = StringTable.GetString2(135300) Then
                BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(36998), 1024, ByteConverter.ToDefaultBytes(clientCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519374), 1024, ByteConverter.ToDefaultBytes(yearCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519390), 1024, ByteConverter.ToDefaultBytes(itemCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(entityCode))
                ' The status field starts empty. It receives the value the recalculation routines
                ' write for a fully covered amount only when paidAmount equals total.
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519414), 1024, ByteConverter.ToDefaultBytes(side))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519506), 1024, ByteConverter.ToDefaultBytes(direction))
                ' Math.Round without a mode rounds a midpoint to the even digit, so 0.125 is
                ' stored as 0.12 and 0.375 as 0.38.
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(30056), Math.Round(total, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519436), Math.Round(patientShare, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(514992), Math.Round(doctorShare, 2))
                ' Both amount fields are zeroed first so a paid amount of 0 still leaves a defined
                ' value. The second field is then overwritten when a non-zero paid amount is
                ' given.
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519460), Math.Round(0, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(0, 2))
                If paidAmount <> 0 Then
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(paidAmount, 2))
                    ' The comparison uses the unrounded Double values. A paid 99.999 against a
                    ' total of 100 does not set the status, even though both are stored as 100.00.
                    If paidAmount = total Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                    End If
                End If
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), Math.Round(netAmount, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519530), Math.Round(extraAmount1, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519554), Math.Round(extraAmount2, 2))
                ' Commit writes the row before the area is closed, so later code must reopen the
                ' table through RunZoneSequence before touching it again.
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Close()
            End If
            ' The rewrite branch writes the row for the year and client key, then deletes the
            ' entries the seek finds for that key and recalculates, so balances are rebuilt from
            ' the new figures.
            If action = StringTable.GetString2(493574) Then
                BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
                ' Depending on this seek, either a blank row is appended or the positioned row's
                ' total and item code are captured into previousAmount and previousItem before the
                ' fields below overwrite that row. previousItem is what the closing message names.
                If Not Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) Then
                    Apollo.ApolloAPI.sx_AppendBlank()
                Else
                    previousAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
                    previousItem = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390))
                End If
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(36998), 1024, ByteConverter.ToDefaultBytes(clientCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519374), 1024, ByteConverter.ToDefaultBytes(yearCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519390), 1024, ByteConverter.ToDefaultBytes(itemCode))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(entityCode))
                ' This branch writes the same fields as the add branch, except that it leaves
                ' alone the first of the two amount fields the add branch zeroes. A rewritten row
                ' therefore keeps the value stored there, which UpdatePriorBalances and
                ' ImportLedgerFile write from other data.
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519414), 1024, ByteConverter.ToDefaultBytes(side))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519506), 1024, ByteConverter.ToDefaultBytes(direction))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(30056), Math.Round(total, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519436), Math.Round(patientShare, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(514992), Math.Round(doctorShare, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(0, 2))
                If paidAmount <> 0 Then
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(paidAmount, 2))
                    If paidAmount = total Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                    End If
                End If
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), Math.Round(netAmount, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519530), Math.Round(extraAmount1, 2))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519554), Math.Round(extraAmount2, 2))
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Close()
                ' changeList collects one piece for each change of entry code or year met while
                ' deleting. firstCode keeps the first entry code so the rows filed under it on a
                ' second tag can be removed next.
                changeList = ""
                firstCode = ""
                ' The entries live in the area RunBankSequence opens, ordered here by the year and
                ' client tag that RecalculateBalances and CleanupOrphanRecords also use.
                BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                ' Each pass goes back to the top and seeks again, because sx_Pack removes the
                ' deleted row and leaves the pointer away from the group. The loop ends when the
                ' seek no longer finds the key.
                Do
                    Apollo.ApolloAPI.sx_GoTop()
                    If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                        entryCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135524)).Trim()
                        entryYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                        If firstCode = "" Then firstCode = entryCode
                        ' A piece is added only when the code or year differs from the previous
                        ' entry, so entries E1/25, E1/25, E2/25 add E1/25 and then E2/25. lastYear
                        ' and lastCode start as Nothing, which compares equal to an empty string.
                        If lastYear <> entryYear Or lastCode <> entryCode Then
                            changeList = changeList & StringTable.GetString2(1279412) & entryCode & StringTable.GetString2(666) & entryYear
                            lastYear = entryYear
                            lastCode = entryCode
                        End If
                        Apollo.ApolloAPI.sx_Delete()
                        Apollo.ApolloAPI.sx_Pack()
                    Else
                        Exit Do
                    End If
                Loop
                ' The second loop runs on the BankCursor area under another tag and removes the
                ' rows the seek finds for firstCode. Codes other than the first one collected
                ' above are not sought here.
                Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                Do
                    Apollo.ApolloAPI.sx_GoTop()
                    ' An empty firstCode means nothing was deleted above, so the loop leaves
                    ' before any seek with an empty key.
                    If Trim(firstCode) = "" Then
                        Exit Do
                    End If
                    If Apollo.ApolloAPI.sx_Seek(firstCode) <> 0 Then
                        Apollo.ApolloAPI.sx_Delete()
                        Apollo.ApolloAPI.sx_Pack()
                    Else
                        Exit Do
                    End If
                Loop
                Apollo.ApolloAPI.sx_Close()
                '--------------------------------------------------
                If Mid(Trim(entityCode) & Space(2), 1, 2) = StringTable.GetString2(59224) Then
                    sideLabel = StringTable.GetString2(122776)
                Else
                    sideLabel = StringTable.GetString2(130724)
                End If
                ' Recalculation runs after both areas are closed, because RecalculateBalances
                ' opens them itself. It walks the whole summary table by record number, not only
                ' the row just written.
                RecalculateBalances()
                ' The message appears only when entries were removed. It names the previous item
                ' and each code and year pair taken out, so the user sees which entries the
                ' rewrite dropped.
                If changeList <> "" Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1279470) & previousItem & StringTable.GetString2(1279652) & changeList, vbInformation, StringTable.GetString2(1720))
                End If
            End If
            ' The delete branch touches entries only when the summary row exists; otherwise it
            ' just closes the area. Unlike the rewrite branch, it neither builds a change list nor
            ' recalculates balances.
            If action = StringTable.GetString2(97136) Then

                firstCode = ""
                BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
                ' The summary area is packed and closed before the entries are opened, so the row
                ' is gone even if the entry deletion below finds nothing.
                If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                    Apollo.ApolloAPI.sx_Delete()
                    Apollo.ApolloAPI.sx_Pack()
                    Apollo.ApolloAPI.sx_Close()
                    BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    Do
                        Apollo.ApolloAPI.sx_GoTop()
                        If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                            entryCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135524)).Trim()
                            If firstCode = "" Then firstCode = entryCode
                            Apollo.ApolloAPI.sx_Delete()
                            Apollo.ApolloAPI.sx_Pack()
                        Else
                            Exit Do
                        End If
                    Loop
                    Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                    Do
                        Apollo.ApolloAPI.sx_GoTop()
                        If Trim(firstCode) = "" Then
                            Exit Do
                        End If
                        If Apollo.ApolloAPI.sx_Seek(firstCode) <> 0 Then
                            Apollo.ApolloAPI.sx_Delete()
                            Apollo.ApolloAPI.sx_Pack()
                        Else
                            Exit Do
                        End If
                    Loop
                    Apollo.ApolloAPI.sx_Close()
                Else
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
        End Sub

        ''' <summary>
        ''' For each summary row, recomputes the paid sum of its entries and updates the stored paid
        ''' field and status. Rows are visited by physical record number, and for each one the
        ''' entries for its year and client are summed in a nested loop on BankCursor. Amounts are
        ''' Double here, while RecalculateAccountTotals works in Decimal.
        ''' </summary>
        Sub RecalculateBalances()
            Dim recordNo As Long
            Dim clientCode As String
            Dim yearCode As String
            Dim itemCode As String
            Dim entityCode As String
            Dim status As String
            Dim side As String
            Dim entryClient As String
            Dim entryYear As String
            Dim entryItem As String
            Dim entryEntity As String
            Dim entrySide As String
            Dim total As Double
            Dim patientShare As Double
            Dim paidAmount As Double
            Dim entryAmount As Double
            Dim entryShare As Double
            Dim entryNet As Double
            Dim netAmount As Double
            Dim balance As Double
            Dim paidSum As Double
            Dim shareSum As Double
            Dim netSum As Double
            Dim doctorShare As Double
            Dim recordCount As Long
            ' The bank area is opened and ordered by the year and client tag first, then
            ' RunZoneSequence opens the summary table. The loop switches between them through
            ' BatchRunner.Setting74 and BatchRunner.BankCursor.
            BatchRunner.RunBankSequence("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            recordNo = 1
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            recordCount = Apollo.ApolloAPI.sx_RecCount()
            Do
                ' Setting74 is selected again on every pass because the entry loop leaves
                ' BankCursor selected.
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                ' Record numbers are physical positions, so rows are visited in storage order
                ' regardless of any tag. The pass after the last record ends at Eof.
                Apollo.ApolloAPI.sx_Go(CInt(recordNo))
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                itemCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                entityCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                status = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(190912)).Trim()
                side = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519414)).Trim()
                total = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))
                patientShare = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519436))
                doctorShare = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(514992))
                paidAmount = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519460))
                netAmount = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(490670))
                Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                ' A hit puts BankCursor on the first entry for the key in tag order. Consecutive
                ' entries are then read until the client or year changes or the table ends.
                If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                    balance = 0
                    paidSum = 0
                    shareSum = 0
                    Do
                        entryClient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                        entryYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                        entryItem = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                        entryEntity = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                        entrySide = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(522902)).Trim()
                        entryAmount = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(522922))
                        entryShare = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(522944))
                        entryNet = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30032))
                        ' The explicit comparison on trimmed values ends the run at the first
                        ' entry that belongs to another client or year. It also stops at once if
                        ' the seek landed on a neighbouring key.
                        If entryClient = clientCode And entryYear = yearCode Then
                            ' An entry on a side different from the row's side adds to paidSum,
                            ' and one on the same side subtracts. With row side X, an entry of 30
                            ' on side Y and one of 10 on side X give paidSum 20.
                            If entrySide <> side Then
                                paidSum = paidSum + entryAmount
                            Else
                                paidSum = paidSum - entryAmount
                            End If
                            shareSum = shareSum + entryShare
                            netSum = netSum + entryNet
                        Else
                            Exit Do
                        End If
                        Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                    Loop
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                    ' balance is what remains after both paid parts: total 100, paidAmount 50 and
                    ' paidSum 20 give 30.
                    balance = Math.Round(total - (paidAmount + paidSum), 2)
                    ' With that example, paidAmount 50 exceeds balance 30, so paidSum 20 is
                    ' written to the row's paid field. With paidAmount 10 and paidSum 20, the
                    ' balance is 70 and nothing is written.
                    If paidAmount > balance Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                        Apollo.ApolloAPI.sx_Go(CInt(recordNo))
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(paidSum, 2))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                    ' The Setting74 pointer has not moved off the row since the Go at the top of
                    ' the pass, so this status write lands on the same row whether or not the
                    ' block above ran.
                    If balance = 0 Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                Else
                    ' When the key has no entries, a row still carrying the fully covered status
                    ' gets the value that RecalculateAccountTotals writes for rows whose paid
                    ' total does not match.
                    If status = StringTable.GetString2(106) Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                        Apollo.ApolloAPI.sx_Go(CInt(recordNo))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                End If
                recordNo = recordNo + 1
            Loop
            ' Both areas opened at the start are closed here, so no area from this routine stays
            ' open for the caller.
            Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
            Apollo.ApolloAPI.sx_Close()
        End Sub

        ''' <summary>
        ''' Rebuilds the paid figure and status of summary rows in two phases. The first phase
        ''' resets them. The second sums the entries for each row as RecalculateBalances does, but
        ''' in Decimal and writing paidSum unconditionally. An empty itemCode after trimming covers
        ''' the whole table by record number, while a non-empty one covers only the rows found under
        ''' a tag sought by that item code.
        ''' </summary>
        Sub RecalculateAccountTotals(itemCode As String)
            Dim recordNo As Long
            Dim clientCode As String
            Dim yearCode As String
            Dim entityCode As String
            Dim status As String
            Dim side As String
            Dim entryClient As String
            Dim entryYear As String
            Dim entryItem As String
            Dim entryEntity As String
            Dim entrySide As String
            Dim total As Decimal
            Dim patientShare As Decimal
            Dim paidAmount As Decimal
            Dim entryAmount As Decimal
            Dim entryShare As Decimal
            Dim entryNet As Decimal
            Dim netAmount As Decimal
            Dim counter As Decimal
            Dim paidSum As Decimal
            Dim shareSum As Decimal
            Dim netSum As Decimal
            Dim newPaid As Decimal
            Dim recordCount As Long
            Dim rowYear As String
            Dim rowItem As String
            BatchRunner.RunBankSequence("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            recordNo = 1
            ' Trimming here lets callers pass padded field values, as DeleteEntriesByKey does.
            itemCode = Trim(itemCode)
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            ' This tag does not affect the all-rows mode, which moves by record number. The item
            ' mode sets its own tag before seeking.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            If itemCode = "" Then
                recordCount = Apollo.ApolloAPI.sx_RecCount()
                Do
                    ' recordCount is taken once before the loop, and this phase appends nothing,
                    ' so the bound stays valid. The Eof check is a second stop.
                    If recordNo > recordCount Then
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                    Apollo.ApolloAPI.sx_Go(CInt(recordNo))
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    ' Resetting the paid field and status first means a row whose key has no
                    ' entries ends with 0 and the other status value, because the second phase
                    ' writes nothing for it.
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(0, 2))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                    Apollo.ApolloAPI.sx_Commit()
                    rowYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                    ' In the all-rows mode, rows whose year field equals characters 9 and 10 of
                    ' AppState.CurrentDateTimeText also have their paidAmount field zeroed. The
                    ' item mode does not do this.
                    If rowYear = Mid(AppState.CurrentDateTimeText, 9, 2) Then
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519460), Math.Round(0, 2))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                    recordNo = recordNo + 1
                Loop
            Else
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                ' The item mode walks forward from the first row the seek finds and stops at Eof
                ' or at the first row whose trimmed item code differs. It relies on the tag
                ' keeping rows of one item together.
                If Apollo.ApolloAPI.sx_Seek(itemCode) <> 0 Then
                    Do
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                        rowItem = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                        If rowItem <> itemCode Then
                            Exit Do
                        End If
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(0, 2))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                        Apollo.ApolloAPI.sx_Commit()
                        Apollo.ApolloAPI.sx_Skip(1)
                    Loop
                End If
                ' Going to the top and seeking again puts the pointer back on the first row of the
                ' item for the second phase. The seek result is not checked; a failed seek ends
                ' that phase at its Eof or item-code test.
                Apollo.ApolloAPI.sx_GoTop()
                Apollo.ApolloAPI.sx_Seek(itemCode)
            End If
            ' The second phase selects rows the same way as the first and now sums entries. In the
            ' item mode, the Setting74 pointer moves only by the Skip at the end of each pass,
            ' since the entry loop works in BankCursor.
            recordNo = 1
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                If itemCode = "" Then
                    If recordNo > recordCount Then
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Go(CInt(recordNo))
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                Else
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    rowItem = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                    If rowItem <> itemCode Then
                        Exit Do
                    End If
                End If
                clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                rowItem = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                entityCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                status = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(190912)).Trim()
                side = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519414)).Trim()
                total = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
                patientShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519436)))
                paidAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519460)))
                netAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(490670)))
                Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                    counter = 0
                    paidSum = 0
                    shareSum = 0
                    netSum = 0
                    Do
                        entryClient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                        entryYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                        entryItem = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                        entryEntity = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                        entrySide = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(522902)).Trim()
                        entryAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(522922)))
                        entryShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(522944)))
                        entryNet = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)))
                        If entryClient = clientCode And entryYear = yearCode Then
                            ' Same side rule as RecalculateBalances: entries on the other side
                            ' add, and entries on the row's side subtract.
                            If entrySide <> side Then
                                paidSum = paidSum + entryAmount
                            Else
                                paidSum = paidSum - entryAmount
                            End If
                            shareSum = shareSum + entryShare
                            netSum = netSum + entryNet
                        Else
                            Exit Do
                        End If
                        Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                    Loop
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                    ' paidSum is written first, then newPaid adds the row's paidAmount field, and
                    ' the two sides are compared after rounding. Total 120, paidAmount 100 and
                    ' paidSum 20 give the fully covered status, while a paidSum of 19.99 gives the
                    ' other value.
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), CDbl(Math.Round(paidSum, 2)))
                    newPaid = paidAmount + paidSum
                    If Math.Round(newPaid, 2) = Math.Round(total, 2) Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                    Else
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                    End If
                    Apollo.ApolloAPI.sx_Commit()
                End If
                ' Setting74 is selected again before moving on, because a failed entry seek leaves
                ' BankCursor selected.
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                If itemCode = "" Then
                    recordNo = recordNo + 1
                Else
                    Apollo.ApolloAPI.sx_Skip(1)
                End If
            Loop
            Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
            Apollo.ApolloAPI.sx_Close()
        End Sub

        ''' <summary>
        ''' Deletes the run of entries, starting at the seek hit under the entry-code tag, whose
        ''' code field equals entryCode. It then recalculates totals for the item code taken from
        ''' the first deleted entry.
        ''' </summary>
        Sub DeleteEntriesByKey(entryCode As String)
            Dim itemCode As String
            Dim rowCode As String
            itemCode = ""
            BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
            Apollo.ApolloAPI.sx_GoTop()
            If Apollo.ApolloAPI.sx_Seek(entryCode) <> 0 Then
                Do
                    ' rowCode is compared untrimmed, so entryCode must match the stored field
                    ' exactly, trailing padding included. The first mismatch ends the run.
                    rowCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135524))
                    If rowCode = entryCode Then
                        If itemCode = "" Then
                            itemCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390))
                        End If
                        ' Deleted rows stay in place until the single Pack after the loop, so Skip
                        ' can move past them. That is why this loop does not restart from the top
                        ' the way PostRecord's loops do.
                        Apollo.ApolloAPI.sx_Delete()
                        Apollo.ApolloAPI.sx_Commit()
                    Else
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                Loop
            End If
            Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Close()
            ' When nothing matched, itemCode is still empty, and RecalculateAccountTotals then
            ' resets and recalculates the whole summary table rather than one item's rows.
            RecalculateAccountTotals(itemCode)
        End Sub

        ''' <summary>
        ''' Walks report tables 17 to 24 and, for each row that passes its checks, makes sure a
        ''' summary row exists for AppState.ClientNote and the row's patient code. A missing row is
        ''' created from the row's own service amounts; an existing one is compared with them, and
        ''' differences are put to the user. Doctor shares come from lookups in the LastIndexThird
        ''' area. Problems are reported by message box or as lines in frmCheckup's grid, and the
        ''' grid argument receives rows only through FillGridFromQuery.
        ''' </summary>
        Sub LoadCheckupGrid(ByRef grid As UC_DataGridView)
            Dim tableOffset As Integer
            Dim modeIndex As Integer
            Dim paymentType As String
            Dim entityCode As String
            Dim savedRecNo As Integer
            Dim serviceCodes(10) As String
            Dim servicePrices(10) As Decimal
            Dim quarterCodes(10) As String
            Dim patientShares(10) As String
            Dim discountFlags(10) As String
            Dim giftFlags(10) As String
            Dim serviceNotes(10) As String
            Dim serviceFlags(10) As String
            Dim rowCount As Integer
            Dim rowIndex As Integer
            Dim processedFlag As Integer = 0
            Dim tableNumber As Integer
            Dim stepCount As Integer
            Dim pageIndex As Integer
            Dim pageFlag As Short
            Dim tableRecordCount As Integer
            Dim serviceIndex As Integer
            Dim currentRecNo As Integer
            Dim normalizedCode As String
            Dim rawCode As String
            Dim patientName As String
            Dim patientCode As String
            Dim rawField As String
            Dim formattedDate2 As String
            Dim rawDate2 As String
            Dim categoryText As String
            Dim rawDate1 As String
            Dim doctorField As String
            Dim formattedDate1 As String
            Dim mainServiceCode As String
            Dim recordText As String
            Dim entityName As String
            Dim mainSign As String
            Dim doctorDate As String
            Dim skipFlag As String
            Dim rawDoctorDate As String
            Dim fieldName As String
            Dim formattedDoctorDate As String
            Dim patientTotal As Decimal
            Dim netAmount As Decimal
            Dim servicePrice As Decimal
            Dim servicePriceCopy As Decimal
            Dim servicesTotal As Decimal
            Dim storedPatientShare As Decimal
            Dim storedTotal As Decimal
            Dim storedSum As Decimal
            Dim storedDoctorShare As Decimal
            Dim direction As String
            Dim entityPrefix As String
            Dim signCode As String
            Dim doctorShare As Decimal
            Dim amountText As String
            Dim flagFieldName As String
            Dim doctorId As String
            Dim linkedPatient As String
            Dim groupCode As String
            Dim lookupKey As String
            Dim foundByPatient As Boolean
            Dim billableFlag As String
            Dim foundDoctor As Boolean
            Dim queryText As String
            Dim queryResult As Integer
            Dim rawPatient As String
            Dim patientLabel As String
            ' When tracking is off and ClientNote is numerically above 13, tracking is switched on
            ' in AppState and a fixed value is written into record 1 of the table
            ' RunUnorderedBatch opens. The flag later enables the patient-tag lookups and the
            ' closing queries.
            If Not AppState.IsInventoryTracked And Val(AppState.ClientNote) > 13 Then
                AppState.IsInventoryTracked = True

                BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
                Apollo.ApolloAPI.sx_Go(1)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(425406), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Close()
            End If
            ' RunProcess is called here with AppState.ReportNotesText. It is called again at the
            ' end with an empty string, but only when a row was processed.
            LicenseVerifier.RunProcess(AppState.ReportNotesText, False, False, False)
            BatchRunner.RunOrderedPageBatch("", True)
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True)
            ' tableNumber runs from 17 upward, and the test after each table stops the outer loop
            ' once it passes 24, so eight tables are read.
            tableNumber = 17

            Do
                ' ApplyMode is called with the current table number before Setting144 is read, and
                ' that area is closed again at the end of each table.
                ModeRouter.ApplyMode(tableNumber, modeIndex, "")
                rowIndex = 1
                stepCount = 0
                rowCount = 0
                pageIndex = 0
                pageFlag = 1

                '* Inserimento nei due files servizi e ordini figure con i relativi istologici

                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                tableRecordCount = Apollo.ApolloAPI.sx_RecCount()
                Apollo.ApolloAPI.sx_GoTop()
                Do
                    stepCount = stepCount + 1
                    rowCount = rowCount + 1
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' The record number is kept so the pointer can be put back before the Skip at
                    ' the end of the pass, whatever the lookups in the other areas do.
                    currentRecNo = Apollo.ApolloAPI.sx_RecNo()
                    rawCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                    normalizedCode = AmountFormatter.NormalizeText(rawCode)
                    patientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    patientName = AmountFormatter.NormalizeTextSafe(patientCode)
                    categoryText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135022))
                    rawDate1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    rawDate2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    doctorField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    rawField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135036))
                    formattedDate1 = Mid(rawDate1, 1, 2) & StringTable.GetString2(666) & Mid(rawDate1, 3, 2) & StringTable.GetString2(666) & Mid(rawDate1, 5, 4)
                    formattedDate2 = Mid(rawDate2, 1, 2) & StringTable.GetString2(666) & Mid(rawDate2, 3, 2) & StringTable.GetString2(666) & Mid(rawDate2, 5, 4)
                    recordText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    ' The main field is laid out by position: characters 1 to 7 hold the service
                    ' code, 8 to 16 the encoded amount, and 17 a sign. The price is rounded as a
                    ' Double and then converted to Decimal.
                    mainServiceCode = Mid(recordText, 1, 7)
                    amountText = AmountFormatter.DecodeAmountText(Mid(recordText, 8, 9))
                    servicePrice = New Decimal(Math.Round(Val(amountText), 2))
                    servicePriceCopy = servicePrice
                    mainSign = Mid(recordText, 17, 1)
                    ' Nine detail fields are read by building their names from a prefix and the
                    ' slot number. Str puts a leading space before a positive number and Trim
                    ' removes it, so the names end in 1 to 9.
                    For serviceIndex = 1 To 9
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        flagFieldName = StringTable.GetString2(135162) & Trim(Str(serviceIndex))
                        serviceFlags(serviceIndex) = Apollo.ApolloAPI.sx_GetString(flagFieldName).Trim()
                        fieldName = StringTable.GetString2(134930) & Trim(Str(serviceIndex))
                        recordText = Apollo.ApolloAPI.sx_GetString(fieldName)
                        serviceCodes(serviceIndex) = Mid(recordText, 1, 7)                      '# Codice Istologico
                        amountText = AmountFormatter.DecodeAmountText(Mid(recordText, 8, 9))
                        servicePrices(serviceIndex) = New Decimal(Math.Round(Val(amountText), 2))      '# Prezzo servizio
                        quarterCodes(serviceIndex) = Mid(recordText, 17, 3)                     '# Codice Quarto
                        ' Patient shares are decoded only for slots whose flag is numerically
                        ' non-zero. Other slots keep the raw text, which the sum below skips
                        ' anyway.
                        If Val(serviceFlags(serviceIndex)) <> 0 Then
                            patientShares(serviceIndex) = AmountFormatter.DecodeAmountText(Mid(recordText, 20, 9))   '# Quota paziente
                        Else
                            patientShares(serviceIndex) = Mid(recordText, 20, 9)                     '# Quota paziente
                        End If
                        discountFlags(serviceIndex) = Mid(recordText, 29, 1)                     '# Sconto (%/-)
                        giftFlags(serviceIndex) = Mid(recordText, 30, 1)                     '# Omaggio (S/N)
                        ' Appending 14 spaces before cutting gives blank notes of full width for a
                        ' short field instead of an empty string.
                        serviceNotes(serviceIndex) = Mid(recordText & Space(14), 31, 14)        '# Caratteristiche a servizio
                    Next
                    patientTotal = 0
                    servicesTotal = 0
                    ' patientTotal sums the shares of flagged slots only. Flags 1, 0, 1 with
                    ' shares 10.00, raw text and 5.50 give 15.50, whatever prices the slots carry.
                    For serviceIndex = 1 To 9
                        If Val(serviceFlags(serviceIndex)) <> 0 Then
                            patientTotal = patientTotal + Val(patientShares(serviceIndex))
                        End If
                        servicesTotal = servicesTotal + servicePrices(serviceIndex)
                    Next
                    ' skipFlag starts at one fixed value and is set to a second value when the row
                    ' must not produce a summary row. Only the second value is tested below.
                    skipFlag = StringTable.GetString2(360)
                    doctorShare = 0
                    doctorId = ""
                    ' The patient is sought in LastIndexThird under the same tag that is restored
                    ' after each doctor lookup, so this seek always runs in that order.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    Apollo.ApolloAPI.sx_Seek(patientCode)
                    If Not Apollo.ApolloAPI.sx_Found() Then              '# Medico
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(1279852) & patientName & StringTable.GetString2(1279948), vbCritical, StringTable.GetString2(1720))
                        skipFlag = StringTable.GetString2(106)
                    Else
                        entityCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                        If Trim(entityCode) <> StringTable.GetString2(59224) Then      '# Ancora ente
                            entityName = ""
                        End If
                        entityName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                        paymentType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                        ' The numeric field plus AppState.HeaderRowHeight must equal the table
                        ' being read. If HeaderRowHeight were 16, a field value of 3 would match
                        ' only table 19, and a row of another table with that value would be
                        ' reported and skipped.
                        tableOffset = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                        doctorId = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))      '# Codice medico
                        doctorDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        rawDoctorDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        formattedDoctorDate = Mid(rawDoctorDate, 1, 2) & StringTable.GetString2(666) & Mid(rawDoctorDate, 3, 2) & StringTable.GetString2(666) & Mid(rawDoctorDate, 5, 4)
                        recordText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    End If
                    If tableOffset + AppState.HeaderRowHeight <> tableNumber Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(1280102) & patientName & StringTable.GetString2(1280198), vbCritical, StringTable.GetString2(1720))
                        skipFlag = StringTable.GetString2(106)
                    End If
                    If skipFlag <> StringTable.GetString2(106) Then
                        ' When totals are visible, a doctor share is looked up first, using the
                        ' same four entity prefixes and key layout as TryReadLedgerAmount.
                        If AppState.IsVisibleTotals Then     '# inserimento medico assente non separato
                            groupCode = ""
                            Select Case Mid(Trim(entityCode) & Space(4), 1, 4)
                                Case StringTable.GetString2(318334)
                                    groupCode = StringTable.GetString2(318382)
                                Case StringTable.GetString2(318346)
                                    groupCode = StringTable.GetString2(318390)
                                Case StringTable.GetString2(318358)
                                    groupCode = StringTable.GetString2(318398)
                                Case StringTable.GetString2(318370)
                                    groupCode = StringTable.GetString2(318406)
                            End Select
                            If groupCode <> "" Then
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                ' The patient row's record number is saved because the lookups
                                ' move the LastIndexThird pointer. It is restored afterwards,
                                ' together with the default tag.
                                savedRecNo = Apollo.ApolloAPI.sx_RecNo()
                                foundByPatient = False
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                ' The patient tag is used only when tracking is on and the table
                                ' has at least 34 fields. Otherwise the lookup goes straight to
                                ' the doctor and group key.
                                If AppState.IsInventoryTracked And Apollo.ApolloAPI.sx_FieldCount() >= 34 Then
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(318414)))
                                    If Apollo.ApolloAPI.sx_Seek(patientCode) <> 0 Then
                                        foundByPatient = True
                                    End If
                                End If
                                If foundByPatient = False Then
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(265860)))
                                    lookupKey = AppHelpers.BuildLookupKey(doctorId, groupCode, "", "")
                                    If Apollo.ApolloAPI.sx_Seek(lookupKey) <> 0 Then
                                        foundByPatient = True
                                    End If
                                End If
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                If foundByPatient = True Then
                                    fieldName = StringTable.GetString2(135150)
                                    recordText = Apollo.ApolloAPI.sx_GetString(fieldName)
                                    ' The doctor share is read from characters 8 to 16 as
                                    ' elsewhere. The link field is filled with the patient code
                                    ' only when it is blank, so an existing link is kept.
                                    doctorShare = CDec(Val(AmountFormatter.DecodeAmountText(Mid(recordText, 8, 9))))
                                    linkedPatient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320126)).Trim()
                                    If linkedPatient = "" Then
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(patientCode))
                                        Apollo.ApolloAPI.sx_Commit()
                                    End If
                                Else
                                    ' A warning line goes to frmCheckup's grid only when tracking
                                    ' is on and no record is linked to the patient under the
                                    ' patient tag.
                                    If AppState.IsInventoryTracked And Apollo.ApolloAPI.sx_FieldCount() >= 34 Then
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(318414)))
                                        If Apollo.ApolloAPI.sx_Seek(patientCode) = 0 Then
                                            '# Messaggio di Warning: da verificare anagrafica prestazioni e assenza medici
                                            My.Forms.frmCheckup.FlexGrid.AddItem(StringTable.GetString2(1280300) & patientName & StringTable.GetString2(657526) & doctorId & StringTable.GetString2(1280322), -1)
                                        End If
                                    End If
                                End If
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                Apollo.ApolloAPI.sx_Go(savedRecNo)
                            End If
                        End If

                        '**********************************************************************************************************************
                        groupCode = ""
                        ' The second lookup uses the other four entity prefixes, as
                        ' TryReadLedgerAmountByPeriod does. It applies only to services whose
                        ' catalog flag, read upper-cased from ThirdCursor2, equals the fixed value
                        ' tested below.
                        Select Case Mid(Trim(entityCode) & Space(4), 1, 4)
                            Case StringTable.GetString2(318564)
                                groupCode = StringTable.GetString2(318382)
                            Case StringTable.GetString2(318576)
                                groupCode = StringTable.GetString2(318390)
                            Case StringTable.GetString2(318588)
                                groupCode = StringTable.GetString2(318398)
                            Case StringTable.GetString2(318600)
                                groupCode = StringTable.GetString2(318406)
                        End Select
                        If groupCode <> "" Then
                            billableFlag = StringTable.GetString2(360)
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            If Apollo.ApolloAPI.sx_Seek(mainServiceCode) <> 0 Then    '# Prestazione
                                billableFlag = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94182)))
                            End If
                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ' For such services, doctorShare is reset to 0 before the lookup, so a
                            ' share found by the first block is replaced. For other services, the
                            ' first block's value stands.
                            If billableFlag = StringTable.GetString2(106) Then
                                doctorShare = 0
                                foundDoctor = False
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                savedRecNo = Apollo.ApolloAPI.sx_RecNo()
                                If AppState.IsInventoryTracked And Apollo.ApolloAPI.sx_FieldCount() >= 34 Then
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(318414)))
                                    If Apollo.ApolloAPI.sx_Seek(patientCode) <> 0 Then
                                        foundDoctor = True
                                    End If
                                End If
                                If foundDoctor = False Then
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(151274)))
                                    lookupKey = BuildCodeKey(doctorId, groupCode)
                                    ' The key is the patient code in front of the BuildCodeKey
                                    ' result, then trimmed. It is searched under the same tag
                                    ' TryReadLedgerAmountByPeriod uses with a period in front
                                    ' instead.
                                    lookupKey = Trim(patientCode & lookupKey)
                                    If Apollo.ApolloAPI.sx_Seek(lookupKey) <> 0 Then
                                        foundDoctor = True
                                    End If
                                End If
                                If foundDoctor = True Then
                                    fieldName = StringTable.GetString2(135150)
                                    recordText = Apollo.ApolloAPI.sx_GetString(fieldName)
                                    doctorShare = CDec(Val(AmountFormatter.DecodeAmountText(Mid(recordText, 8, 9))))
                                    linkedPatient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320126)).Trim()
                                    If linkedPatient = "" Then
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(patientCode))
                                        Apollo.ApolloAPI.sx_Commit()
                                    End If
                                Else
                                    If AppState.IsInventoryTracked And Apollo.ApolloAPI.sx_FieldCount() >= 34 Then
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(318414)))
                                        If Apollo.ApolloAPI.sx_Seek(patientCode) = 0 Then
                                            My.Forms.frmCheckup.FlexGrid.AddItem(StringTable.GetString2(1280300) & patientName & StringTable.GetString2(657526) & doctorId & StringTable.GetString2(1280492), -1)
                                        End If
                                    End If
                                End If
                            End If
                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            Apollo.ApolloAPI.sx_Go(savedRecNo)
                        End If
                        ' processedFlag records that at least one row passed the checks, which
                        ' enables the final RunProcess call.
                        processedFlag = 1
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                        ' Depending on this seek for ClientNote plus patient code in Setting74,
                        ' either a summary row is appended from the computed amounts or the stored
                        ' row is compared with them.
                        If Not Apollo.ApolloAPI.sx_Seek(AppState.ClientNote & patientCode) Then
                            signCode = mainSign
                            entityPrefix = entityCode
                            direction = StringTable.GetString2(360)
                            If Mid(entityPrefix, 1, 2) = StringTable.GetString2(59224) Then
                                If signCode = StringTable.GetString2(64) Then direction = StringTable.GetString2(106)
                            End If
                            If Mid(entityPrefix, 1, 2) = StringTable.GetString2(132828) Then
                                If signCode = StringTable.GetString2(46) Then direction = StringTable.GetString2(106)
                            End If
                            ' The row's total is the price less the doctor share, and the net
                            ' field is the price less the patient total. A price of 200, doctor
                            ' share 50 and patient total 30 store 150 and 170.
                            netAmount = servicePrice - doctorShare
                            Apollo.ApolloAPI.sx_AppendBlank()
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(36998), 1024, ByteConverter.ToDefaultBytes(patientCode))                'cod paziente
                            ' The year field gets AppState.ClientNote and the client field the
                            ' patient code, so the new row carries the same key that was just
                            ' sought.
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519374), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))      'Versamento
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519390), 1024, ByteConverter.ToDefaultBytes(mainServiceCode))                       'Prestazioni
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(entityCode))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(""))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519414), 1024, ByteConverter.ToDefaultBytes(mainSign))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(30056), CDbl(Math.Round(netAmount, 2)))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519436), CDbl(Math.Round(patientTotal, 2)))      'quota paziente
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(514992), CDbl(Math.Round(doctorShare, 2)))                    'quota medico
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519460), Math.Round(0, 2))      'quota ente
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(0, 2))        'quota cup
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(519506), 1024, ByteConverter.ToDefaultBytes(direction))          'Dare Avere
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), CDbl(Math.Round(servicePrice - patientTotal, 2)))
                            Apollo.ApolloAPI.sx_Commit()

                        Else
                            storedDoctorShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(514992)))
                            storedTotal = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
                            storedPatientShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519436)))
                            ' Adding the stored doctor share back to the stored total rebuilds the
                            ' price written at creation. 150 plus 50 gives 200, which matches a
                            ' price of 200 and raises no question.
                            storedSum = storedTotal + storedDoctorShare
                            ' The comparison is made only for payment types other than two fixed
                            ' values; for those two, the stored row is accepted as it is.
                            If Trim(paymentType) <> StringTable.GetString2(58) And Trim(paymentType) <> StringTable.GetString2(100) Then    '# se versamento non cash!
                                If Math.Round(servicePrice, 2) <> Math.Round(storedSum, 2) Or Math.Round(storedPatientShare, 2) <> Math.Round(patientTotal, 2) Then
                                    ' Cancel closes every area and leaves the routine at once. The
                                    ' remaining rows and tables, the closing queries and the final
                                    ' RunProcess call are all skipped.
                                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(1280102) & patientName & StringTable.GetString2(1280690), vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '**********************************************************************************************************************
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' The pointer is put back on the saved row before Skip, and the inner loop
                    ' ends at Eof.
                    Apollo.ApolloAPI.sx_Go(currentRecNo)
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    rowIndex = rowIndex + 1
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                Loop
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                ' The area is closed after each table, so the next ApplyMode starts without it
                ' open.
                Apollo.ApolloAPI.sx_Close()
                tableNumber = tableNumber + 1
                If tableNumber > 24 Then Exit Do
            Loop
            ' All areas are closed before the closing queries, which open their own table.
            Apollo.ApolloAPI.sx_CloseAll()
            If AppState.IsInventoryTracked = True Then
                FillGridFromQuery(grid)

                ' Follows the same query pattern as FillGridFromQuery, with another query text and
                ' suffix. These lines go to frmCheckup's grid rather than to the grid argument.
                BatchRunner.OpenReportQuantityColumnTable("", True)
                ' Indexes are closed before the query is applied, as in FillGridFromQuery.
                Apollo.ApolloAPI.sx_CloseIndexes()
                queryText = StringTable.GetString2(1280832)
                queryResult = Apollo.ApolloAPI.sx_Query(queryText)
                Do
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    rawPatient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    patientLabel = AmountFormatter.NormalizeTextSafe(rawPatient)
                    doctorField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    My.Forms.frmCheckup.FlexGrid.AddItem(StringTable.GetString2(1280300) & patientLabel & StringTable.GetString2(657526) & doctorField & StringTable.GetString2(1280926), -1)
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
                Apollo.ApolloAPI.sx_Close()
            End If
            If processedFlag = 1 Then
                LicenseVerifier.RunProcess("", False, False, False)
            End If
        End Sub

        ''' <summary>
        ''' Opens the table used by the closing queries, applies a query text taken from the string
        ''' table, and adds one grid line per row until Eof. Each line holds a fixed prefix, the
        ''' normalized patient code, a separator, the doctor field and a suffix. The query's return
        ''' value is kept but not tested.
        ''' </summary>
        Sub FillGridFromQuery(ByRef grid As UC_DataGridView)
            Dim rawPatient As String
            Dim patientLabel As String
            BatchRunner.OpenReportQuantityColumnTable("", True)
            Apollo.ApolloAPI.sx_CloseIndexes()
            Dim queryText As String
            Dim doctorField As String
            queryText = StringTable.GetString2(1281066)
            Dim queryResult As Integer
            queryResult = Apollo.ApolloAPI.sx_Query(queryText)
            Do
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                rawPatient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                patientLabel = AmountFormatter.NormalizeTextSafe(rawPatient)
                doctorField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                grid.AddItem(StringTable.GetString2(1280300) & patientLabel & StringTable.GetString2(657526) & doctorField & StringTable.GetString2(1281160), -1)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        End Sub

        ''' <summary>
        ''' Builds a period key like BuildRecordKey, but with a six-character tag after the account
        ''' code, which is not padded here. An empty tagText is replaced by a tag computed from the
        ''' tables chosen by indexText. A supplied tagText goes straight to the clearing and padding
        ''' steps.
        ''' </summary>
        Function BuildPeriodTag(itemCode As String, accountCode As String, indexText As String, tagText As String) As String
            If tagText = "" Then
                Dim newTag As String = ""
                Dim recordCount As Long
                Dim label As String
                BatchRunner.OpenReportExtraColumnAGTable("", True)
                ' The label comes from the AG table record whose number is the numeric value of
                ' indexText. A non-numeric indexText gives 0 there and falls to the Case Else
                ' table below.
                Apollo.ApolloAPI.sx_Go(CInt(Val(indexText)))
                label = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77974)).Trim()
                Apollo.ApolloAPI.sx_Close()
                ' indexText 1 to 4 picks one of four tables, and any other value picks the first
                ' of them. The tag keeps the label only when the chosen table has at least one
                ' record.
                Select Case Val(indexText)
                    Case 1
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnATTable("", True)
                    Case Else
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                End Select
                recordCount = Apollo.ApolloAPI.sx_RecCount()
                Apollo.ApolloAPI.sx_Go(1)
                If recordCount > 0 Then
                    newTag = StringTable.GetString2(37208) & label
                Else
                    newTag = StringTable.GetString2(37208)
                End If
                Apollo.ApolloAPI.sx_Close()
                tagText = newTag
            End If
            ' A tag that is only the fixed prefix, whether computed or supplied, becomes empty and
            ' so contributes six spaces. A longer tag is cut to six characters, so a long label
            ' loses its end.
            If Trim(tagText) = StringTable.GetString2(37208) Then tagText = ""
            tagText = Mid(Trim(tagText) & Space(6), 1, 6)
            BuildPeriodTag = StringTable.GetString2(1279384) & accountCode & tagText & StringTable.GetString2(1070028) & indexText & itemCode
        End Function

        ''' <summary>
        ''' Fills the grid with statement lines from the alpha area, starting at dateFrom. Group
        ''' lists from the output text table decide which services get catalog detail.
        ''' Category-prefix rules and the option flags clear printFlag to leave a line out, and
        ''' lines already in the grid by key are skipped. Lines are added only for slots 1 to 11 of
        ''' each alpha record.
        ''' </summary>
        Sub LoadStatementGrid(ByRef grid As UC_DataGridView,
                              dateFrom As String, dateTo As String,
                              includeFirst As Boolean,
                              excludeSpecial As Boolean,
                              checkPaid As Boolean,
                              includeAll As Boolean,
                              excludeIncluded As Boolean,
                              mode As String,
                              allowFlagged As Boolean)
            Dim debitTotal As Decimal
            Dim creditTotal As Decimal
            Dim loadedExtra As String
            Dim previousRowKey As String
            Dim formatter As New DateFormatter()
            Dim secondaryTotal As Decimal
            Dim creditSum As Decimal
            Dim debitSum As Decimal
            Dim balanceSum As Decimal
            Dim primaryTotal As Decimal
            Dim headerName As String
            Dim headerLine1 As String
            Dim headerLine2 As String
            Dim headerLine3 As String
            Dim headerLine4 As String
            Dim headerLine5 As String
            Dim debitTotalText As String
            Dim creditTotalText As String
            Dim balanceText As String
            Dim secondaryTotalText As String
            Dim primaryTotalText As String
            Dim debitText As String
            Dim creditText As String
            Dim slot As Integer
            Dim slotValues(80) As Object
            Dim slotAmounts(80) As Decimal
            Dim slotCodes(80) As Object
            Dim slotTexts(80) As String
            Dim doctorGroups(30, 2) As Object
            Dim departmentGroups(30, 2) As Object
            Dim billableGroups(30, 2) As String
            Dim billableCount As Integer
            Dim departmentCount As Integer
            Dim doctorCount As Integer
            Dim groupIndex As Integer
            Dim groupCode As String
            Dim groupType As String
            Dim tagTotalA As Decimal
            Dim tagTotalB As Decimal
            Dim lastPercent As Integer
            Dim rowCounter As Integer
            Dim recordCount As Integer
            Dim percent As Integer
            Dim lastRowIndex As Integer
            Dim rowSlot As Integer
            Dim rowText As String
            Dim foundRow As Short
            Dim entryKey As String
            Dim isFlaggedGroup As Boolean
            Dim paidAmount As Decimal
            Dim slotIndex As Short
            Dim loadStatus As String
            Dim loadAmount As Decimal
            Dim loadNote As String
            Dim tagTextB As String
            Dim tagTextA As String
            Dim datePart1 As String
            Dim datePart2 As String
            Dim tableNumber As Integer
            Dim modeIndex As Integer
            Dim primaryAmount As Decimal
            Dim loadedDescription As String
            Dim primaryText As String
            Dim loadedLabel As String
            Dim loadKey As String
            Dim secondaryText As String
            Dim loadedCode As String
            Dim readEntity As String
            Dim readItem As String
            Dim readClient As String
            Dim readYear As String
            Dim catalogPartA As String
            Dim catalogPartB As String
            Dim catalogNote As String
            Dim catalogDetail As String
            Dim catalogPartC As String
            Dim catalogExtra As String
            Dim catalogSuffix As String
            Dim printFlag As Decimal
            Dim rowAmount As Decimal
            Dim rowTableNo As Decimal
            Dim secondaryAmount As Decimal
            Dim rowCategory As String
            Dim rowKey As String
            Dim rowExtra As String
            Dim serviceCode As String
            Dim rowDate1 As String
            Dim groupMatch As String
            Dim rowDate2 As String
            Dim rowDescription As String
            Dim serviceName As String
            Dim rowSide As String
            Dim rowPrevious As String
            Dim rowMark As String
            Dim newRow As Integer
            BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1)
            headerName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
            headerLine1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
            headerLine2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
            headerLine3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
            headerLine4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
            headerLine5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
            Apollo.ApolloAPI.sx_Close()
            DataImporter.UpdatePriceSequences()
            For slot = 1 To 80
                slotCodes(slot) = Space(3)
                slotValues(slot) = 0
                slotAmounts(slot) = 0
                slotTexts(slot) = StringTable.GetString2(480)
            Next
            AmountFormatter.RebuildRecordFile()
            tagTotalA = 0
            tagTotalB = 0
            departmentCount = 0
            billableCount = 0
            doctorCount = 0
            ' Each group list has indexes 1 to 30, so the output text table may supply at most 30
            ' groups of one kind for the current mode.
            For groupIndex = 1 To 30
                departmentGroups(groupIndex, 1) = ""
                departmentGroups(groupIndex, 2) = ""
                billableGroups(groupIndex, 1) = ""
                billableGroups(groupIndex, 2) = ""
                doctorGroups(groupIndex, 1) = ""
                doctorGroups(groupIndex, 2) = ""
            Next
            BatchRunner.OpenReportOutputTextTable("", True)
            Apollo.ApolloAPI.sx_GoTop()
            Do
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                groupCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256366)).Trim()
                groupType = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(586474)).Trim())
                ' Billable groups are gathered only in one mode and department groups only in the
                ' other, while doctor groups are gathered in both. The lists are searched later in
                ' the order doctor, department, billable.
                If mode = StringTable.GetString2(342) Then                         '# Filtro sulla tab. ENTI per i soli "Fatturabili"
                    If groupType = StringTable.GetString2(58) Then
                        billableCount = billableCount + 1
                        billableGroups(billableCount, 1) = groupCode
                        billableGroups(billableCount, 2) = groupType
                    End If
                    If groupType = StringTable.GetString2(88) Or groupType = StringTable.GetString2(342) Then  '# medici fatturabili tranne assente
                        billableCount = billableCount + 1
                        billableGroups(billableCount, 1) = groupCode
                        billableGroups(billableCount, 2) = groupType
                    End If
                End If
                If mode = StringTable.GetString2(94) Then       ' esclude solo assente reparto
                    If groupType = StringTable.GetString2(330) Then      '# medici solo fatturabili
                        departmentCount = departmentCount + 1
                        departmentGroups(departmentCount, 1) = groupCode
                        departmentGroups(departmentCount, 2) = groupType
                    End If
                End If
                If groupType = StringTable.GetString2(82) Then
                    doctorCount = doctorCount + 1
                    doctorGroups(doctorCount, 1) = groupCode
                    doctorGroups(doctorCount, 2) = groupType
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
            ' An empty list gets a single fixed placeholder group, so the later search always has
            ' an entry to compare with.
            If doctorCount = 0 Then
                doctorGroups(1, 1) = StringTable.GetString2(417646)  '# medico assente
                doctorGroups(1, 2) = StringTable.GetString2(82)
                doctorCount = 1
            End If
            If mode = StringTable.GetString2(94) Then
                If departmentCount = 0 Then
                    departmentGroups(1, 1) = StringTable.GetString2(326544)  '# medico assente reparto
                    departmentGroups(1, 2) = StringTable.GetString2(330)
                    departmentCount = 1
                End If
            End If
            If mode = StringTable.GetString2(342) Then
                If billableCount = 0 Then
                    billableGroups(1, 1) = StringTable.GetString2(417656)
                    billableGroups(1, 2) = StringTable.GetString2(58)
                    billableCount = 1
                End If
            End If
            ' Several tables are opened in turn. The catalog lookups below go through
            ' ReportTertiaryTableArea and ThirdCursor2, and the row scan goes through AlphaCursor.
            BatchRunner.RunOrderedPageBatch("", True)
            BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_GoTop()
            BatchRunner.RunZoneSequence("", True)
            BatchRunner.ScanAlphaTags("", True)
            ' The starting record is found by the widest date key that exists. A dateFrom of
            ' 05/03/2024 is sought as 20240305, then 202403, then 2024, and the top is used when
            ' none is found.
            If Apollo.ApolloAPI.sx_Seek(Mid(dateFrom, 7, 4) & Mid(dateFrom, 4, 2) & Mid(dateFrom, 1, 2)) = 0 Then
                If Apollo.ApolloAPI.sx_Seek(Mid(dateFrom, 7, 4) & Mid(dateFrom, 4, 2)) = 0 Then
                    If Apollo.ApolloAPI.sx_Seek(Mid(dateFrom, 7, 4)) = 0 Then
                        Apollo.ApolloAPI.sx_GoTop()
                    End If
                End If
            End If
            recordCount = Apollo.ApolloAPI.sx_RecCount()
            rowCounter = 0
            percent = 0
            lastPercent = 0
            lastRowIndex = grid.RowCount - 1
            rowSlot = 0
            foundRow = -2
            Do
                rowCounter = rowCounter + 1
                If rowCounter > 1 Or lastPercent <> percent Then
                    percent = CInt(Int(rowCounter / recordCount * 100))
                    If percent = 0 Then percent = 1
                    If percent > 100 Then percent = 100
                End If
                rowText = Space(132)
                Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                rowDate2 = Space(8)
                rowDate1 = Space(8)
                rowAmount = 0
                printFlag = 0
                rowSide = StringTable.GetString2(480)
                rowKey = Space(5)
                rowPrevious = Space(5)
                rowDescription = Space(25)
                serviceCode = Space(7)
                serviceName = Space(30)
                rowExtra = Space(14)
                rowCategory = StringTable.GetString2(45662)
                rowMark = StringTable.GetString2(480)
                ' The row variables are reset to blanks before MX_Estrai_Dati_Riga_Zero receives
                ' them with the date range. Apart from the resets to 0 in this loop, rowSlot is
                ' assigned only through that call.
                RecordLoader.MX_Estrai_Dati_Riga_Zero(rowDate2, rowDate1, rowDescription, rowAmount, rowSide, rowKey, printFlag, dateFrom, dateTo, rowSlot, serviceCode, rowExtra, rowCategory, rowMark)
                If Val(rowKey) = 5 Then
                    If mode = StringTable.GetString2(94) Then rowDescription = Trim(rowDescription)
                End If
                groupMatch = ""
                Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                ' entryKey is the key that the checkPaid test seeks in Setting74, placed after
                ' AppState.ClientNote.
                entryKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(322840))
                rowCategory = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                rowTableNo = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                ' In this mode, rows whose category starts with one of several fixed prefixes are
                ' left out. Two more prefixes are left out when AppState.CacheMinutes is 4, and
                ' one more when includeFirst is False.
                If mode = StringTable.GetString2(342) Then
                    If Mid(rowCategory, 1, 5) = StringTable.GetString2(276740) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(276834) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(276928) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(277022) Then
                        printFlag = 0
                    End If
                    If AppState.CacheMinutes = 4 Then
                        If Mid(rowCategory, 1, 3) = StringTable.GetString2(317530) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(282214) Then
                            printFlag = 0
                        End If
                    End If
                    If Not includeFirst Then
                        If Mid(rowCategory, 1, 5) = StringTable.GetString2(279772) Then
                            printFlag = 0
                        End If
                    End If
                    If Mid(rowCategory, 1, 5) = StringTable.GetString2(279772) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(277868) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(282228) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(277116) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(277492) Or Mid(rowCategory, 1, 4) = StringTable.GetString2(1281300) Then
                        printFlag = 0
                    End If
                End If
                ' The other mode applies its own prefix lists in the same way.
                If mode = StringTable.GetString2(94) Then
                    If Mid(rowCategory, 1, 5) = StringTable.GetString2(278692) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(278786) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(278880) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(278974) Then
                        printFlag = 0
                    End If
                    If AppState.CacheMinutes = 4 Then
                        If Mid(rowCategory, 1, 4) = StringTable.GetString2(279902) Or Mid(rowCategory, 1, 5) = StringTable.GetString2(282200) Then
                            printFlag = 0
                        End If
                    End If

                    If Not includeFirst Then
                        If Mid(rowCategory, 1, 5) = StringTable.GetString2(135234) Then
                            printFlag = 0
                        End If
                    End If
                    If Mid(rowCategory, 1, 5) = StringTable.GetString2(135234) Then
                        printFlag = 0
                    End If
                End If
                ' excludeSpecial drops one category prefix in either mode.
                If Mid(rowCategory, 1, 5) = StringTable.GetString2(282242) And excludeSpecial Then printFlag = 0            '# non stampa Anestesisti/Radiologi
                ' Rows with a non-zero table number are dropped unless includeAll is set. The
                ' exception is rows of the flagged category when allowFlagged is set.
                If Not includeAll And rowTableNo > 0 Then
                    If Mid(rowCategory, 1, 3) = StringTable.GetString2(332382) And allowFlagged Then

                    Else
                        printFlag = 0
                    End If
                End If
                If excludeIncluded Then          ' Prestazione Included o Abbinamento
                    If Mid(rowCategory, 1, 5) = StringTable.GetString2(279146) Then
                        printFlag = 0
                    End If
                End If
                isFlaggedGroup = False
                If Mid(rowCategory, 1, 3) = StringTable.GetString2(332382) And allowFlagged Then
                    isFlaggedGroup = True
                End If
                ' With checkPaid, a printable row with a table number is kept only if Setting74
                ' holds a summary row for AppState.ClientNote and the row's entry key, and that
                ' row's paid field, the one PostRecord fills with paidAmount, is non-zero. Rows of
                ' the flagged category are exempt.
                If checkPaid And Not isFlaggedGroup Then
                    If rowTableNo > 0 And printFlag = 1 Then             ' Controlliamo che sia un medico oppure included o Abbinamento
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                        If Apollo.ApolloAPI.sx_Seek(AppState.ClientNote & entryKey) <> 0 Then
                            readClient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                            readYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                            readItem = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                            readEntity = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                            paidAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519484)))
                            If paidAmount = 0 Then printFlag = 0
                        Else
                            printFlag = 0
                        End If
                    End If
                End If
                ' Slots above 11 are never printed.
                If rowSlot > 11 Then printFlag = 0
                ' For a service line without a table number, the first three characters of the
                ' service code are matched against doctor, then department, then billable groups.
                ' The first hit sets groupMatch to that kind's type value.
                If Trim(serviceCode) <> "" And rowTableNo = 0 Then      '# Stampa righe in bianco per abbinamenti
                    For groupIndex = 1 To doctorCount
                        If doctorGroups(groupIndex, 1) = Mid(serviceCode, 1, 3) Then
                            groupMatch = StringTable.GetString2(82)
                            Exit For
                        End If
                    Next
                    If groupMatch = "" Then
                        For groupIndex = 1 To departmentCount
                            If departmentGroups(groupIndex, 1) = Mid(serviceCode, 1, 3) Then
                                groupMatch = StringTable.GetString2(330)
                                Exit For
                            End If
                        Next
                    End If
                    If groupMatch = "" Then
                        For groupIndex = 1 To billableCount
                            If billableGroups(groupIndex, 1) = Mid(serviceCode, 1, 3) Then
                                groupMatch = StringTable.GetString2(58)
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Catalog detail is looked up in ThirdCursor2 only for printable lines whose
                ' service matched a department or billable group. Doctor matches and unmatched
                ' services get an empty detail column.
                If printFlag = 1 And (groupMatch = StringTable.GetString2(58) Or groupMatch = StringTable.GetString2(330)) Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    If Apollo.ApolloAPI.sx_Seek(serviceCode) <> 0 Then
                        catalogNote = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592)).Trim()
                        catalogDetail = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608)).Trim()
                        catalogPartB = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624)).Trim()
                        catalogPartC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31632)).Trim()
                        catalogPartA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31616)).Trim()
                        catalogExtra = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174)).Trim()
                        catalogSuffix = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600)))
                        ' The detail text joins the description parts with fixed separators, and
                        ' the suffix and note fields are appended only when they are not blank.
                        catalogDetail = catalogDetail & StringTable.GetString2(59918) & catalogPartA & StringTable.GetString2(480) & catalogPartB & StringTable.GetString2(480) & catalogPartC
                        If catalogSuffix <> "" Then catalogDetail = catalogDetail & StringTable.GetString2(672440) & catalogSuffix
                        If catalogNote <> "" Then catalogDetail = catalogDetail & StringTable.GetString2(672460) & catalogNote
                    Else
                        catalogDetail = ""
                    End If
                Else
                    catalogDetail = ""
                End If
                ' foundRow stays -1 except for slot 1 when the grid already has rows. In that case
                ' FindRow searches column 1 for rowKey, and a result of 0 or more means the record
                ' is already listed.
                foundRow = -1
                If rowSlot = 1 And grid.RowCount > 0 Then
                    grid.ColSel = 1
                    grid.Col = 1
                    grid.RowSel = 0
                    grid.Row = 0
                    foundRow = CShort(grid.FindRow(rowKey, -1, 1, False, True))
                End If
                ' A skipped line moves the alpha cursor on only at slot 11 or when the key was
                ' found. Otherwise Continue Do reads the same record again.
                If printFlag = 0 Or foundRow >= 0 Then
                    If rowSlot = 11 Or foundRow >= 0 Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        Apollo.ApolloAPI.sx_Skip(1)
                        rowSlot = 0
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    End If
                    Continue Do
                End If
                primaryAmount = 0
                loadKey = rowKey
                loadedDescription = rowPrevious
                primaryText = ""
                secondaryAmount = 0
                primaryAmount = 0
                loadedLabel = ""
                secondaryText = ""
                loadedCode = ""
                loadNote = ""
                ' slotIndex is rowSlot less one, so slots 1 to 11 map to 0 to 10. Loaded values
                ' are used only when the row has a table number.
                slotIndex = CShort(rowSlot - 1)
                loadStatus = StringTable.GetString2(360)
                loadAmount = 0
                If rowTableNo <> 0 And slotIndex >= 0 And slotIndex <= 10 Then
                    ' Slot index 10 shows the row amount itself with a fixed label. Indexes 0 to 9
                    ' load data through RecordLoader.TryLoadByKey after ApplyMode switches to
                    ' table HeaderRowHeight plus the row's table number, the same sum
                    ' LoadCheckupGrid checks.
                    If slotIndex = 10 Then
                        primaryAmount = rowAmount
                        primaryText = formatter.Format(rowAmount, StringTable.GetString2(60400))
                        loadedLabel = StringTable.GetString2(1580)
                        secondaryText = ""
                        secondaryAmount = 0
                        loadStatus = StringTable.GetString2(360)
                    Else
                        tableNumber = CInt(AppState.HeaderRowHeight + rowTableNo)
                        modeIndex = 0
                        ModeRouter.ApplyMode(tableNumber, modeIndex, "")
                        If Not RecordLoader.TryLoadByKey(loadKey, loadedDescription, slotIndex, serviceCode, primaryText, loadedLabel, secondaryText, loadedExtra, loadedCode, loadStatus, loadAmount, loadNote) Then
                            secondaryAmount = 0
                            primaryAmount = 0
                            primaryText = ""
                            loadedLabel = ""
                            secondaryText = ""
                            rowPrevious = ""
                            loadStatus = StringTable.GetString2(360)
                        Else
                            rowPrevious = loadedDescription
                            ' Index 0 keeps only the loaded description and clears the amounts and
                            ' labels. A failed load clears everything, rowPrevious included.
                            If slotIndex = 0 Then
                                loadedLabel = ""
                                secondaryText = ""
                                primaryText = ""
                                secondaryAmount = 0
                                primaryAmount = 0
                                loadStatus = StringTable.GetString2(360)
                            Else
                                ' Loaded amounts arrive as text. Val supplies the number for the
                                ' totals and the formatter the displayed text, and a secondary
                                ' amount of 0 stays blank.
                                primaryAmount = CDec(Val(primaryText))
                                primaryText = formatter.Format(Val(primaryText), StringTable.GetString2(60400))
                                If Val(secondaryText) <> 0 Then
                                    secondaryAmount = CDec(Val(secondaryText))
                                    secondaryText = formatter.Format(Val(secondaryText), StringTable.GetString2(60400))
                                End If
                            End If
                        End If
                    End If
                End If
                ' A negative amount is shown as positive on the opposite side, so -25 on the first
                ' side becomes 25 on the second, before any total is updated.
                If rowAmount < 0 Then
                    rowAmount = Math.Abs(rowAmount)
                    If rowSide = StringTable.GetString2(64) Then
                        rowSide = StringTable.GetString2(46)
                    Else
                        rowSide = StringTable.GetString2(64)
                    End If
                End If
                If debitTotal = 0 And creditTotal = 0 Then
                    If rowSide = StringTable.GetString2(64) Then
                        debitTotal = rowAmount
                    Else
                        creditTotal = rowAmount
                    End If
                Else
                    If rowSide = StringTable.GetString2(64) Then
                        debitTotal = debitTotal + rowAmount
                    Else
                        creditTotal = creditTotal + rowAmount
                    End If
                End If
                ' The service name comes from ReportTertiaryTableArea by service code and is blank
                ' when the code is not there.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                If Apollo.ApolloAPI.sx_Seek(serviceCode) <> 0 Then
                    serviceName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                Else
                    serviceName = Space(25)
                End If
                ' Dates are shown from characters 1-2, 3-4 and 7-8 of the eight-character field,
                ' joined by a separator, so 05032024 appears with the two-digit year 24.
                datePart1 = Mid(rowDate1, 1, 2) & StringTable.GetString2(666) & Mid(rowDate1, 3, 2) & StringTable.GetString2(666) & Mid(rowDate1, 7, 2)
                datePart2 = Mid(rowDate2, 1, 2) & StringTable.GetString2(666) & Mid(rowDate2, 3, 2) & StringTable.GetString2(666) & Mid(rowDate2, 7, 2)
                ' Columns are joined with one fixed separator string, and their order must match
                ' the grid's column layout. Column 18 is written separately after the row is
                ' added.
                rowText = datePart1 & StringTable.GetString2(11550) & rowKey & StringTable.GetString2(11550) & datePart2 & StringTable.GetString2(11550) & rowCategory & StringTable.GetString2(11550) & rowDescription
                rowText = rowText & StringTable.GetString2(11550) & serviceCode & StringTable.GetString2(480) & Trim(serviceName)
                If rowAmount <> 0 Then
                    If rowSide = StringTable.GetString2(64) Then
                        debitSum = debitSum + rowAmount
                    Else
                        creditSum = creditSum + rowAmount
                    End If
                End If
                If rowSide = StringTable.GetString2(64) Then
                    debitText = formatter.Format(rowAmount, StringTable.GetString2(60400))
                    creditText = ""
                Else
                    debitText = ""
                    creditText = formatter.Format(rowAmount, StringTable.GetString2(60400))
                End If
                primaryTotal = primaryTotal + primaryAmount
                secondaryTotal = secondaryTotal + secondaryAmount
                tagTextB = ""
                tagTextA = ""
                ' The two tag columns and their totals take a line's amount only when its key
                ' differs from the previous printed line, so a key spread over several slot lines
                ' is counted once.
                If Mid(rowCategory, 1, 5) = StringTable.GetString2(135234) And previousRowKey <> rowKey Then
                    tagTextA = formatter.Format(rowAmount, StringTable.GetString2(60400))
                    tagTotalA = tagTotalA + rowAmount
                End If
                If Mid(rowCategory, 1, 5) = StringTable.GetString2(279772) And previousRowKey <> rowKey Then
                    tagTextB = formatter.Format(rowAmount, StringTable.GetString2(60400))
                    tagTotalB = tagTotalB + rowAmount
                End If
                previousRowKey = rowKey
                rowText = rowText & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & creditText & StringTable.GetString2(11550) & primaryText & StringTable.GetString2(11550) & loadedLabel & StringTable.GetString2(11550) & rowMark & StringTable.GetString2(11550) & secondaryText & StringTable.GetString2(11550) & catalogDetail & StringTable.GetString2(11550) & tagTextB & StringTable.GetString2(11550) & tagTextA
                newRow = grid.AddItem(rowText, -1)
                ' Column 18 stores the slot index as text, formatted with a fixed format string.
                grid.TextMatrix(newRow, 18) = slotIndex.ToString(StringTable.GetString2(498))
                Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                ' At slot 11, the alpha cursor moves to the next record and rowSlot restarts from
                ' 0.
                If rowSlot = 11 Then
                    lastRowIndex = grid.RowCount - 1
                    Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                    Apollo.ApolloAPI.sx_Skip(1)
                    rowSlot = 0
                End If
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
            Loop
            '--------------------------------------------------
            debitTotalText = formatter.Format(debitSum, StringTable.GetString2(60400))
            creditTotalText = formatter.Format(creditSum, StringTable.GetString2(60400))
            balanceText = formatter.Format(balanceSum, StringTable.GetString2(60400))
            secondaryTotalText = formatter.Format(secondaryTotal, StringTable.GetString2(60400))
            primaryTotalText = formatter.Format(primaryTotal, StringTable.GetString2(60400))
            Apollo.ApolloAPI.sx_CloseAll()
        End Sub

        ''' <summary>
        ''' Deletes each summary row whose year field differs from AppState.ClientNote. The field is
        ''' compared untrimmed, so a value that matches only after trimming is deleted as well.
        ''' After each delete and pack, the scan restarts from the top, and kept rows are skipped
        ''' past.
        ''' </summary>
        Sub PurgeOtherCodes()
            Dim yearCode As String
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_GoTop()
            Do
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374))
                If yearCode <> AppState.ClientNote Then
                    Apollo.ApolloAPI.sx_Delete()
                    Apollo.ApolloAPI.sx_Pack()
                    Apollo.ApolloAPI.sx_GoTop()
                Else
                    Apollo.ApolloAPI.sx_Skip(1)
                End If
            Loop
            Apollo.ApolloAPI.sx_Close()
        End Sub

        ''' <summary>
        ''' Removes entries and then summary rows of the current year when the client is missing
        ''' from LastIndexThird, has 0 in a numeric field, or has an entity prefix outside the eight
        ''' the lookup routines know. The year is compared numerically with AppState.ClientNote, and
        ''' rows of other years are never touched.
        ''' </summary>
        Sub CleanupOrphanRecords()
            Dim toDelete As Boolean '# Alimentato se va eliminato
            Dim statusCode As Integer
            Dim clientCode As String
            Dim yearCode As String
            Dim entityKey As String
            BatchRunner.OpenReportQuantityColumnTable("", True)
            BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            Apollo.ApolloAPI.sx_GoTop()
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                toDelete = False
                ' Val compares the years numerically, so 25 and 025 count as the same year.
                If Val(yearCode) = Val(AppState.ClientNote) Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If Apollo.ApolloAPI.sx_Seek(clientCode) <> 0 Then
                        statusCode = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(134974))
                        If statusCode = 0 Then toDelete = True
                        entityKey = Mid(Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))) & Space(4), 1, 4)
                        If entityKey <> StringTable.GetString2(318334) And entityKey <> StringTable.GetString2(318346) And entityKey <> StringTable.GetString2(318358) And entityKey <> StringTable.GetString2(318370) And entityKey <> StringTable.GetString2(318564) And entityKey <> StringTable.GetString2(318576) And entityKey <> StringTable.GetString2(318588) And entityKey <> StringTable.GetString2(318600) Then
                            toDelete = True
                        End If
                    Else
                        toDelete = True
                    End If
                    If toDelete = True Then
                        ' Every entry the seek finds for the key is deleted, with a pack after
                        ' each, seeking again until none is left.
                        Do
                            Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                            If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                                Apollo.ApolloAPI.sx_Delete()
                                Apollo.ApolloAPI.sx_Pack()
                            Else
                                Exit Do
                            End If
                        Loop
                    End If

                End If
                ' After a deletion, the scan restarts from the top because packing moves the
                ' remaining rows; a kept row is skipped past instead.
                If toDelete = True Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                    Apollo.ApolloAPI.sx_GoTop()
                Else
                    Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                    Apollo.ApolloAPI.sx_Skip(1)
                End If
            Loop
            Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
            Apollo.ApolloAPI.sx_Close()
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_GoTop()
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                toDelete = False
                If Val(yearCode) = Val(AppState.ClientNote) Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If Apollo.ApolloAPI.sx_Seek(clientCode) <> 0 Then
                        statusCode = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                        If statusCode = 0 Then toDelete = True
                        entityKey = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim() & Space(4), 1, 4)
                        If entityKey <> StringTable.GetString2(318334) And entityKey <> StringTable.GetString2(318346) And entityKey <> StringTable.GetString2(318358) And entityKey <> StringTable.GetString2(318370) And entityKey <> StringTable.GetString2(318564) And entityKey <> StringTable.GetString2(318576) And entityKey <> StringTable.GetString2(318588) And entityKey <> StringTable.GetString2(318600) Then
                            toDelete = True
                        End If
                    Else
                        toDelete = True
                    End If
                    If toDelete = True Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                        ' If the row cannot be found again by year and client, the Exit Do ends
                        ' the whole second pass, not just this row.
                        If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                            Apollo.ApolloAPI.sx_Delete()
                            Apollo.ApolloAPI.sx_Pack()
                        Else
                            Exit Do
                        End If
                    End If
                End If
                If toDelete = True Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                    Apollo.ApolloAPI.sx_GoTop()
                Else
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                    Apollo.ApolloAPI.sx_Skip(1)
                End If

            Loop
            Apollo.ApolloAPI.sx_CloseAll()
        End Sub

        ''' <summary>
        ''' Looks at each summary row for a second row with the same year and client and asks the
        ''' user about each pair found. Yes deletes one row of the pair; No stops the routine
        ''' without packing. The progress form shows a fixed 10 percent throughout.
        ''' </summary>
        Sub RemoveDuplicateEntries()
            Dim yearCode As String
            Dim clientCode As String
            Dim nextYear As String
            Dim nextClient As String
            Dim recordNo As Integer
            Dim progress As New ProgressForm()
            With progress
                .ProgressBar.Maximum = 100
                .Text = StringTable.GetString2(1281312)
                .ProgressBar.Value = 10
                .labeltop.Text = StringTable.GetString2(1281396)
                .labelfondo.Text = Str(Int((.ProgressBar.Value / .ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                .Show()
                .Refresh()
            End With
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            recordNo = 1
            Do
                Apollo.ApolloAPI.sx_Go(recordNo)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                ' The seek goes to the first row for the key in tag order, and Skip moves to the
                ' next one. A duplicate exists when that next row has the same trimmed client and
                ' year.
                If Apollo.ApolloAPI.sx_Seek(yearCode & clientCode) <> 0 Then
                    Apollo.ApolloAPI.sx_Skip(1)
                    nextClient = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                    nextYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                    If nextClient = clientCode And nextYear = yearCode Then
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1281508) & nextClient & StringTable.GetString2(1281752) & nextYear, vbYesNo + vbInformation, StringTable.GetString2(1720)) = vbYes Then
                            ' The deleted row is the one reached by Skip. recordNo is not
                            ' advanced, so the same record is examined again on the next pass.
                            Apollo.ApolloAPI.sx_Delete()
                            Apollo.ApolloAPI.sx_Commit()
                        Else
                            Apollo.ApolloAPI.sx_Close()
                            progress.Close()
                            Exit Sub
                        End If
                    Else
                        recordNo = recordNo + 1
                    End If
                Else
                    recordNo = recordNo + 1
                End If
            Loop
            ' Deleted rows are removed by a single pack at the end; answering No leaves before
            ' this point.
            Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Close()
            progress.Close()
        End Sub

        ''' <summary>
        ''' Deletes rows of the table opened by OpenTable when the year in characters 7 to 10 of the
        ''' date field is numerically below characters 7 to 10 of AppState.CurrencyCode and the
        ''' linked code is blank. With 2022 against 2024 and no linked code, the row goes. A blank
        ''' date reads as 0 through Val, so it is below any positive year.
        ''' </summary>
        Sub PurgeExpiredRecords()
            Dim recordDate As String
            Dim recordField As String
            Dim recordCode As String
            Dim linkedCode As String
            BatchRunner.OpenTable(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
            Apollo.ApolloAPI.sx_GoTop()
            Do
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                recordCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93306)).Trim()
                linkedCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93946)).Trim()
                recordDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676)).Trim()
                recordField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                If Val(Mid(recordDate, 7, 4)) < Val(Mid(AppState.CurrencyCode, 7, 4)) And linkedCode = "" Then
                    Apollo.ApolloAPI.sx_Delete()
                End If
                ' Skip also follows a delete, since deleted rows stay until the pack after the
                ' loop.
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_CloseAll()
        End Sub

        ''' <summary>
        ''' Returns True unless the first entry with a year numerically below AppState.ClientNote
        ''' and a non-blank entry code belongs to a client found in LastIndexThird. The scan stops
        ''' at that first entry either way, so later entries are not examined. With no such entry,
        ''' the result stays True.
        ''' </summary>
        Function HasOpenBalance() As Boolean
            Dim clientCode As String
            Dim entryCode As String
            Dim yearCode As String
            HasOpenBalance = True
            BatchRunner.OpenReportQuantityColumnTable("", True)
            BatchRunner.RunBankSequence("", True)
            Apollo.ApolloAPI.sx_GoTop()
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                entryCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135524)).Trim()
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                If Val(yearCode) < Val(AppState.ClientNote) And entryCode <> "" Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If Apollo.ApolloAPI.sx_Seek(clientCode) <> 0 Then
                        HasOpenBalance = False
                    End If
                    Exit Do
                End If
                Apollo.ApolloAPI.sx_Select(BatchRunner.BankCursor)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_CloseAll()
        End Function

        ''' <summary>
        ''' For each summary row with a year numerically below AppState.ClientNote, copies the paid
        ''' field of the matching row in that year's own file into this row's paidAmount field, and
        ''' counts the rows handled. Each year's file is opened once and cached in openedFiles. The
        ''' return value is 0 when RunZoneSequence reports failure.
        ''' </summary>
        Function UpdatePriorBalances() As Integer

            UpdatePriorBalances = 0
            Dim openedFiles As New List(Of CodeEntry2)   '# Elenco dei file trovati
            Dim recordNo As Integer
            Dim clientCode As String
            Dim itemCode As String
            Dim entityCode As String
            Dim status As String
            Dim side As String
            Dim total As Decimal
            Dim patientShare As Decimal
            Dim paidAmount As Decimal
            Dim doctorShare As Decimal
            Dim settledAmount As Decimal
            Dim netAmount As Decimal
            Dim entryIndex As Integer
            Dim previousPaid As Decimal

            If BatchRunner.RunZoneSequence(StringTable.GetString2(70), True) = True Then
                recordNo = 1
                Do
                    Dim targetCode As String
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                    Apollo.ApolloAPI.sx_Go(recordNo)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                    targetCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                    itemCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                    entityCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                    status = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(190912)).Trim()
                    side = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519414)).Trim()
                    total = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
                    patientShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519436)))
                    paidAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519460)))
                    doctorShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(514992)))
                    settledAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519484)))
                    netAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(490670)))
                    If Val(targetCode) < Val(AppState.ClientNote) Then
                        ' The cache is matched on the exact trimmed year text, so 24 and 024 get
                        ' two entries even though Val treats them as equal.
                        entryIndex = openedFiles.FindIndex(Function(entry) entry.Code = targetCode)
                        If entryIndex < 0 Then
                            Dim newEntry As New CodeEntry2()
                            newEntry.Code = targetCode
                            ' The path is built from AppState parts, the year code and a fixed
                            ' extension string. The opened area is set to the default tag before
                            ' the entry is cached.
                            newEntry.DataPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonFirstText & newEntry.Code & StringTable.GetString2(90252)
                            newEntry.WorkAreaNumber = BatchRunner.TryOpenUniqueFile(newEntry.DataPath, "", StringTable.GetString2(396))
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            openedFiles.Add(newEntry)
                            entryIndex = openedFiles.Count - 1
                        End If
                        previousPaid = 0
                        Apollo.ApolloAPI.sx_Select(CShort(openedFiles(entryIndex).WorkAreaNumber))
                        ' The other year's file is sought by year plus client. With no match,
                        ' previousPaid stays 0, so the row's paidAmount field is set to 0.
                        If Apollo.ApolloAPI.sx_Seek(targetCode & clientCode) <> 0 Then
                            previousPaid = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519484)))
                        End If
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519460), CDbl(Math.Round(previousPaid, 2)))
                        UpdatePriorBalances = UpdatePriorBalances + 1
                    End If
                    recordNo = recordNo + 1
                Loop
                ' Areas opened for earlier years are not closed one by one; CloseAll closes them
                ' together with the summary area.
                Apollo.ApolloAPI.sx_CloseAll()
            End If
        End Function

        ''' <summary>
        ''' Imports rows from the previous year's file into the summary table, then folds each row's
        ''' paid field into its paidAmount field. The previous year is the numeric value of
        ''' characters 9 and 10 of AppState.CurrencyCode less one, formatted with a fixed format
        ''' string. A missing file only shows a message.
        ''' </summary>
        Sub ImportLedgerFile()
            Dim priorYear As String
            Dim sourceFile As String
            Dim queryText As String
            Dim recordNo As Integer
            Dim entityCode As String
            Dim yearCode As String
            Dim clientCode As String
            Dim itemCode As String
            Dim status As String
            Dim side As String
            Dim total As Decimal
            Dim patientShare As Decimal
            Dim paidAmount As Decimal
            Dim newPaid As Decimal
            Dim overpaid As Decimal
            Dim netAmount As Decimal
            Dim proportion As Decimal
            Dim balanceDue As Decimal
            Dim doctorShare As Decimal
            Dim progressCount As Integer
            Dim startFlag As Integer
            Dim stepCount As Integer
            Dim percent As Integer
            Dim lastPercent As Short
            Dim recordCount As Integer
            Dim progress As ProgressForm
            priorYear = (Val(Mid(AppState.CurrencyCode, 9, 2)) - 1).ToString(StringTable.GetString2(498))
            sourceFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonFirstText & priorYear & StringTable.GetString2(90252)
            If Not System.IO.File.Exists(sourceFile) Then
                sourceFile = ""
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1281768) & priorYear & StringTable.GetString2(331932), vbInformation, StringTable.GetString2(1720))
            Else
                BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
                ' Indexes are closed and the query text set before sx_AppendFrom, which receives
                ' the same query text. A return of 0 shows an error message, but the routine
                ' carries on.
                Apollo.ApolloAPI.sx_CloseIndexes()
                queryText = StringTable.GetString2(1281848)
                Apollo.ApolloAPI.sx_Query("")
                recordNo = Apollo.ApolloAPI.sx_Query(queryText)
                If sourceFile <> "" Then
                    If Apollo.ApolloAPI.sx_AppendFrom(sourceFile, 3, queryText) = 0 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(265822), vbCritical, StringTable.GetString2(1720))  '# Messaggio
                    End If
                End If
                Apollo.ApolloAPI.sx_Close()
                ' RunProcess runs with AppState.ButtonFirstText between the import and the pass
                ' below.
                LicenseVerifier.RunProcess(AppState.ButtonFirstText, False, False, False)

                recordNo = 1
                BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
                startFlag = 1
                stepCount = 0
                progressCount = 0
                percent = 0
                lastPercent = 1
                recordCount = Apollo.ApolloAPI.sx_RecCount()
                progress = New ProgressForm()
                Do
                    stepCount = stepCount + 1
                    progressCount = progressCount + 1
                    ' The recordCount test keeps the first pass from dividing by zero, and an
                    ' empty table leaves at the Eof check before a second pass. The form is
                    ' updated only when the whole percent changes.
                    If progressCount > 1 Or (lastPercent <> percent And recordCount > 0) Then
                        percent = CInt(Int(progressCount / recordCount * 100))
                        If percent = 0 Then percent = 1
                        If percent > 100 Then percent = 100
                        If percent <> lastPercent Then
                            With progress
                                .ProgressBar.Maximum = 100
                                .Text = StringTable.GetString2(1281980)
                                .ProgressBar.Value = percent
                                .labeltop.Text = StringTable.GetString2(1282048)
                                .labelfondo.Text = Str(Int((.ProgressBar.Value / .ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                                lastPercent = CShort(percent)
                                .Show()
                                .Refresh()
                            End With
                        End If
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                    Apollo.ApolloAPI.sx_Go(recordNo)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                    yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                    itemCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                    entityCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                    status = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(190912)).Trim()
                    side = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519414)).Trim()
                    total = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
                    patientShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519436)))
                    paidAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519460)))
                    doctorShare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(514992)))
                    balanceDue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519484)))
                    netAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(490670)))
                    proportion = 0
                    If patientShare <= balanceDue Then
                        overpaid = balanceDue - patientShare
                    Else
                        overpaid = 0
                    End If
                    If total <> 0 Then
                        If total - patientShare <> 0 Then
                            proportion = doctorShare * (overpaid / (total - patientShare))
                        End If
                    End If
                    ' newPaid adds the paid field to paidAmount, and the paid field is then
                    ' zeroed, so running the pass again adds nothing. 40 plus 60 against a total
                    ' of 100 stores 100 and the fully covered status; an unrounded Decimal
                    ' mismatch gets a second fixed value instead.
                    newPaid = paidAmount + balanceDue
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519460), CDbl(Math.Round(newPaid, 2)))
                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(519484), Math.Round(0, 2))
                    If newPaid = total Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                    Else
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(190912), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                    End If
                    Apollo.ApolloAPI.sx_Commit()
                    recordNo = recordNo + 1
                Loop
                Apollo.ApolloAPI.sx_CloseAll()
                progress.Close()
            End If
        End Sub

        ''' <summary>
        ''' Recomputes the net field of summary rows from the detail lines of the client's record,
        ''' for clients whose numeric field is between 2 and 5 inclusive. The current year uses
        ''' LastIndexThird. Other years open the matching file built from AppState.ReportNotesText,
        ''' skip the row when that file is missing, and close it afterwards. The function returns
        ''' True in every case.
        ''' </summary>
        Function ApplyStatusAdjustments() As Boolean
            Dim statusCode As Decimal
            Dim lineAmount As Decimal
            Dim totalAmount As Decimal
            Dim includedAmount As Decimal
            Dim lineIndex As Integer
            Dim workArea As Integer
            ApplyStatusAdjustments = True
            BatchRunner.OpenReportTertiaryTable("", True)
            BatchRunner.OpenReportQuantityColumnTable("", True)
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_GoTop()
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                Dim clientCode As String
                Dim yearCode As String
                clientCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                yearCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                If clientCode <> "" Then
                    Dim yearText As String
                    Dim dataFile As String
                    Dim dataBase As String
                    Dim lineText As String
                    Dim fieldName As String
                    Dim lineCode As String
                    Dim lineSign As String
                    Dim lineType As String
                    Dim missingFile As Boolean = False
                    ' The year is compared numerically and formatted with a fixed format string to
                    ' build the file name.
                    If Val(yearCode) <> Val(AppState.ClientNote) Then
                        yearText = Format(Val(yearCode), StringTable.GetString2(498))
                        dataFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & yearText & StringTable.GetString2(90252)
                        dataBase = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & yearText
                        ' Dir returns an empty string when the file does not exist, which marks
                        ' the row to be left alone.
                        If Dir(dataFile) = "" Then
                            missingFile = True
                        Else
                            workArea = BatchRunner.TryOpenUniqueFile(dataFile, StringTable.GetString2(70), StringTable.GetString2(396))
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                        End If
                    Else
                        workArea = BatchRunner.LastIndexThird
                    End If
                    If missingFile = False Then
                        Apollo.ApolloAPI.sx_Select(CShort(workArea))
                        If Apollo.ApolloAPI.sx_Seek(clientCode) <> 0 Then
                            statusCode = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                            ' Rows whose value lies outside 2 to 5 keep their net field unchanged.
                            If statusCode >= 2 And statusCode <= 5 Then
                                totalAmount = 0
                                For lineIndex = 1 To 9
                                    Apollo.ApolloAPI.sx_Select(CShort(workArea))
                                    fieldName = StringTable.GetString2(134930) & Trim(Str(lineIndex))
                                    lineText = Apollo.ApolloAPI.sx_GetString(fieldName)
                                    lineCode = Mid(lineText, 1, 7)
                                    ' Only lines with a non-blank code whose first character is a
                                    ' fixed value are considered. Amount and sign sit at
                                    ' characters 8 to 16 and 17, as in LoadCheckupGrid.
                                    If lineCode <> Space(Len(lineCode)) And Mid(lineCode, 1, 1) = StringTable.GetString2(46092) Then
                                        lineAmount = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(lineText, 8, 9))), 2))
                                        lineSign = Mid(lineText, 17, 1)
                                        includedAmount = 0
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        ' A line counts only when its code is in the catalog with
                                        ' a type other than a fixed value and its sign equals the
                                        ' side value LoadStatementGrid adds to debitSum. Lines of
                                        ' 50 with that sign, 20 with the other sign and 30 of the
                                        ' excluded type give 50.
                                        If Apollo.ApolloAPI.sx_Seek(lineCode) <> 0 Then
                                            lineType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44948)).Trim()
                                            If lineType <> StringTable.GetString2(44978) Then
                                                includedAmount = lineAmount
                                            End If
                                        End If
                                        If lineSign = StringTable.GetString2(64) Then
                                            totalAmount = totalAmount + includedAmount
                                        End If
                                    End If
                                Next
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                                ' The sum replaces the net field outright, so a row with no
                                ' counted lines gets 0.
                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), CDbl(Math.Round(totalAmount, 2)))
                                Apollo.ApolloAPI.sx_Commit()
                            End If
                        End If
                        ' Only areas opened for other years are closed here; LastIndexThird stays
                        ' open for the next row.
                        If workArea <> BatchRunner.LastIndexThird Then
                            Apollo.ApolloAPI.sx_Select(CShort(workArea))
                            Apollo.ApolloAPI.sx_Close()
                        End If
                    End If
                End If
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting74)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_CloseAll()
        End Function

        ''' <summary>
        ''' Computes the tag the same way as BuildPeriodTag, but puts prefix and a different fixed
        ''' string in front of the account code. The two functions must be changed together to keep
        ''' their tags alike.
        ''' </summary>
        Function BuildPeriodTagWithPrefix(prefix As String, itemCode As String, accountCode As String, indexText As String, tagText As String) As String
            If tagText = "" Then
                Dim newTag As String = ""
                Dim recordCount As Integer
                Dim label As String
                BatchRunner.OpenReportExtraColumnAGTable("", True)
                Apollo.ApolloAPI.sx_Go(CInt(Val(indexText)))
                label = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77974)).Trim()
                Apollo.ApolloAPI.sx_Close()
                Select Case Val(indexText)
                    Case 1
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnATTable("", True)
                    Case Else
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                End Select
                recordCount = Apollo.ApolloAPI.sx_RecCount()
                Apollo.ApolloAPI.sx_Go(1)
                If recordCount > 0 Then
                    newTag = StringTable.GetString2(37208) & label
                Else
                    newTag = StringTable.GetString2(37208)
                End If
                Apollo.ApolloAPI.sx_Close()
                tagText = newTag
            End If
            If Trim(tagText) = StringTable.GetString2(37208) Then tagText = ""
            tagText = Mid(Trim(tagText) & Space(6), 1, 6)
            BuildPeriodTagWithPrefix = prefix & StringTable.GetString2(584) & accountCode & tagText & StringTable.GetString2(1070028) & indexText & itemCode
        End Function

        ''' <summary>
        ''' Cache entry used by UpdatePriorBalances, one for each distinct year code, holding the
        ''' file path and the work area the file was opened in.
        ''' </summary>
        Public Class CodeEntry2

            ''' <summary>
            ''' Full path built from AppState parts, the year code and the extension string.
            ''' </summary>
            Public DataPath As String = ""
            ''' <summary>
            ''' Stays -1 until the file is opened; UpdatePriorBalances selects the area by this
            ''' number.
            ''' </summary>
            Public WorkAreaNumber As Integer = -1
            ''' <summary>
            ''' Trimmed year code, matched exactly by FindIndex.
            ''' </summary>
            Public Code As String = ""

        End Class

    End Module

End Namespace
