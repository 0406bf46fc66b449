' Sums signed amounts and per-slot allocated amounts from Apollo query rows that match a date
' range and an optional department, splitting them into a group bucket and an other bucket by a
' numeric type code. The function zeroes its four ByRef totals, closes indexes, builds the query
' text, then walks the result with sx_Eof and sx_Skip. Each row's type code picks the bucket and
' the sign character that negates its amounts. The table is closed after the loop, and the return
' value tells whether any row was read.
Namespace ApolloGridReports
Partial Module AllocationReport

    ''' <summary>
    ''' The totals are ByRef Object, so the additions below are late-bound. The result is True only
    ''' when the loop body runs at least once.
    ''' </summary>
    Public Function TryLoadTotals(ByVal dateFrom As String, ByVal dateTo As String, ByVal department As Object, ByRef groupAmount As Object, ByRef otherAmount As Object, ByRef groupAllocated As Object, ByRef otherAllocated As Object) As Boolean

        Dim found As Boolean
        Dim valueText As String
        Dim valueField As String
        Dim allocatedPart As Decimal
        Dim residualPart As Decimal
        Dim accountCode As String
        Dim recordField As String
        Dim slot As Integer
        Dim normalized As String
        Dim emptyText As String = ""

        found = False

        ' The outputs are reset first, so a query with no rows leaves every total at 0 and returns
        ' False.
        groupAmount = 0
        otherAmount = 0
        groupAllocated = 0
        otherAllocated = 0

        Global.Data.BatchRunner.ScanBetaTags("", True)
        Apollo.ApolloAPI.sx_CloseIndexes()

        Dim entryCode As String
        Dim amount As Decimal
        Dim documentAmount As Decimal
        Dim description As String
        Dim sign As String
        Dim recordAmount As Decimal
        Dim recordCode As String
        Dim formattedRecordAmount As String
        Dim headerText As String
        Dim extraText As String
        Dim previousAmount As String
        Dim previousSign As String
        Dim record As String = Nothing
        Dim typeCode As Integer
        Dim typeText As String
        Dim rc As Integer
        Dim toDate As String

        ' Each date is rebuilt from fixed positions: characters 1-2, 4-5 and 7-10, joined by one
        ' separator string. This keeps the three parts of a ten-character date and replaces its
        ' own separators.
        Dim fromDate As String = Mid(dateFrom, 1, 2) & Resources2.StringTable.GetString2(684) & Mid(dateFrom, 4, 2) & Resources2.StringTable.GetString2(684) & Mid(dateFrom, 7, 4)
        toDate = Mid(dateTo, 1, 2) & Resources2.StringTable.GetString2(684) & Mid(dateTo, 4, 2) & Resources2.StringTable.GetString2(684) & Mid(dateTo, 7, 4)

        Dim query As String

        ' A department of 0 uses the query prefix that has no department value. Otherwise,
        ' department minus HeaderRowHeight is trimmed and placed into the query text.
        If department = 0 Then
            query = Resources2.StringTable.GetString2(1205088)
        Else
            query = Resources2.StringTable.GetString2(1205142) & Trim(CStr(department - SessionState.AppState.HeaderRowHeight)) & Resources2.StringTable.GetString2(490070)
        End If

        query = query & Resources2.StringTable.GetString2(1205246) & fromDate & Resources2.StringTable.GetString2(1205442) & toDate & Resources2.StringTable.GetString2(1205642)

        ' sx_Query and sx_EvalTest receive the same string, and rc keeps only the last return
        ' code. The loop is driven by sx_Eof alone.
        rc = Apollo.ApolloAPI.sx_Query(query)
        rc = Apollo.ApolloAPI.sx_EvalTest(query)

        Do Until (Apollo.ApolloAPI.sx_Eof)

            found = True
            typeText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135216)).Trim
            ' Val returns 0 for non-numeric text, so such a row gets a typeCode equal to
            ' HeaderRowHeight.
            typeCode = CInt(Val(typeText) + SessionState.AppState.HeaderRowHeight)

            previousSign = Mid(record, 17, 1)
            Dim lineTotal As Decimal
            Dim amountText As String = Mid(record, 8, 9)
            previousAmount = Val(Formatting.AmountFormatter.DecodeAmountText(amountText)).ToString(Resources2.StringTable.GetString2(1490))
            extraText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(617552))
            headerText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135200))
            ' The record string has a fixed layout: a code in positions 1-7, an encoded
            ' nine-character amount in 8-16 that DecodeAmountText turns into a number, and a sign
            ' in position 17.
            record = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134958))
            amountText = Mid(record, 8, 9)
            formattedRecordAmount = Val(Formatting.AmountFormatter.DecodeAmountText(amountText)).ToString(Resources2.StringTable.GetString2(1490))
            recordCode = Mid(record, 1, 7)
            amountText = Mid(record, 8, 9)
            recordAmount = CDec(Val(Formatting.AmountFormatter.DecodeAmountText(amountText)))
            sign = Mid(record, 17, 1)
            description = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
            documentAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(492912)))
            amount = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(492932)))
            entryCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135182))

            normalized = Formatting.AmountFormatter.NormalizeTextSafe(emptyText)

            lineTotal = 0
            ' Slot field names are made by appending 1 through 9 to a base name. Each slot string
            ' uses the same layout, with an account code in positions 1-7 and an encoded amount in
            ' 8-16.
            For slot = 1 To 9

                recordField = Resources2.StringTable.GetString2(134930) & Trim(Str(slot))
                record = Apollo.ApolloAPI.sx_GetString(recordField)
                accountCode = Mid(record, 1, 7)

                ' A slot counts only when its seven-character code is not all spaces and its value
                ' field parses to a nonzero number. For example, slots 2 and 5 with amounts 10 and
                ' 15 give a lineTotal of 25.
                If accountCode <> Space(Len(accountCode)) Then

                    residualPart = 0
                    allocatedPart = 0
                    valueField = Resources2.StringTable.GetString2(135162) & Trim(Str(slot))
                    valueText = Apollo.ApolloAPI.sx_GetString(valueField).Trim()
                    If Val(valueText) <> 0 Then

                        amountText = Mid(record, 20, 9)
                        ' residualPart comes from positions 20-28 but is not added to lineTotal.
                        residualPart = CDec(Formatting.AmountFormatter.DecodeAmountText(amountText))
                        amountText = Mid(record, 8, 9)
                        allocatedPart = CDec(Val(Formatting.AmountFormatter.DecodeAmountText(amountText)))
                        lineTotal = lineTotal + allocatedPart
                    End If

                End If

            Next

            ' And binds tighter than Or, so this tests for 16 or the range 21 through 24. For
            ' example, 22 goes to the group bucket and 20 goes to the other bucket.
            If typeCode = 16 Or typeCode >= 21 And typeCode <= 24 Then

                ' The group bucket negates amount and lineTotal on one sign string, while the
                ' other bucket checks a different one.
                If Mid(sign, 1, 1) = Resources2.StringTable.GetString2(64) Then

                    amount = -1 * amount
                    lineTotal = -1 * lineTotal

                Else

                    amount = amount

                End If

                groupAmount = groupAmount + amount
                groupAllocated = groupAllocated + lineTotal

            Else

                If Mid(sign, 1, 1) = Resources2.StringTable.GetString2(46) Then

                    amount = -1 * amount
                    lineTotal = -1 * lineTotal

                Else

                    amount = amount

                End If

                ' For example, amount 100 with lineTotal 40 and a matching sign adds -100 and -40
                ' here.
                otherAmount = otherAmount + amount
                otherAllocated = otherAllocated + lineTotal

            End If

            ' Moving one record per pass is what lets sx_Eof end the loop.
            Apollo.ApolloAPI.sx_Skip(1)

        Loop

        ' The table is closed once the loop has read every row, including when no row matched.
        Apollo.ApolloAPI.sx_Close()

        Return found

    End Function


End Module
End Namespace
