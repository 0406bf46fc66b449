' Reads a report table through the sx_ cursor calls, filters each record, and adds its values to
' the FlexConti grid as tab-separated rows. LoadGridRows walks the table once and clears or keeps
' each contract code depending on CurrentFilter and SessionState.AppState. It then appends extra
' rows for connected sessions and for collected codes, and sorts the grid. If a record with a
' period-prefixed code holds a marker text, CleanRecordText strips that marker from the stored
' fields. LoadGridRows then empties the grid and calls itself to rebuild it.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2

Namespace App.VatDetails
Partial Class VatRateForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends to whatever FlexConti already holds. The grid is reset to zero rows only in the
    ''' cleanup path at the end, just before the recursive reload.
    ''' </summary>
    Private Sub LoadGridRows()
        ' Set by any record that qualifies. It is acted on only after the grid is complete, so one
        ' cleanup pass covers every record.
        Dim needsCleanup As Boolean = False
        ' Records whether the loop saw the trimmed default code while connected. If it did not, a
        ' default row is added after the loop.
        Dim defaultCodeFound As Boolean = False
        Dim rowText As String
        Dim recordNumber As Integer
        Dim shippingCode As String
        Dim shippingDescription As String
        Dim contractNumber As String
        Dim contractCode As String
        ' Holds every code that passes IsFormattedCode, including codes whose rows are later
        ' filtered out. It is used only when AddCollectedItems is set.
        Dim ShippingCodeStringList As List(Of String) = New List(Of String)

        ' If the table cannot be opened, the method returns and the grid is left unchanged.
        If Not Data.BatchRunner.OpenReportDateColumnTable("", True) Then Exit Sub

        contractCode = Space(3)
        sx_GoTop()

        Dim handoverDescription As String
        Dim handoverLocation As String
        Dim contractCodeAlt As String
        Dim contractNumberAlt As String
        Dim contractType As String
        Dim extraField1 As String
        Dim extraField2 As String
        Dim extraField3 As String
        Dim extraField4 As String
        Dim extraField5 As String
        Dim extraField6 As String
        Dim extraField7 As String
        Dim extraField8 As String
        Dim extraField9 As String
        Dim extraField10 As String
        Dim filterValueOne As String
        Dim filterValueTwo As String
        Dim flagField6 As String
        Dim flagField9 As String
        Dim flagField5 As String
        Dim typeSuffix As String
        Dim typeFlag As String
        Dim flagField4 As String
        Dim contractNumberFlag As String
        Dim shippingCodeFlag As String
        Dim descriptionFlag As String
        Dim locationFlag As String
        Dim contractCodeFlag As String

        While Not sx_Eof()

            ' The area is selected on each pass so that the field reads and sx_Skip below act on
            ' the report table.
            sx_Select(Data.BatchRunner.ReportDateColumnArea)

            recordNumber = sx_RecNo()

            contractCode = sx_GetString("CB_HANDOVERS.CNTCODE")
            contractNumber = sx_GetString("CB_HANDOVERS.CNOCNT").Trim
            shippingDescription = sx_GetString("PM_SHIPPINGCODE.DES").Trim
            shippingCode = sx_GetString("PM_SHIPPINGCODE.SCODE")
            extraField10 = sx_GetString(StringTable.GetString2(88096))

            ' These reads replace the earlier values, now trimmed. The code tests and row text
            ' below use these values.
            contractCode = sx_GetString("CB_HANDOVERS.CNTCODE").Trim
            contractNumber = sx_GetString("CB_HANDOVERS.CNOCNT").Trim
            shippingDescription = sx_GetString("PM_SHIPPINGCODE.DES").Trim
            shippingCode = sx_GetString("PM_SHIPPINGCODE.SCODE")
            handoverDescription = sx_GetString("CB_HANDOVERS.DES")
            handoverLocation = sx_GetString("CB_HANDOVERS.LOO")
            contractCodeAlt = sx_GetString("CB_CONTRACTS.CNTCODE")
            contractNumberAlt = sx_GetString("CB_CONTRACTS.CNOCNT")
            contractType = sx_GetString("CB_CONTRACTS.CNOTYP")
            extraField1 = sx_GetString(StringTable.GetString2(385328))
            extraField2 = sx_GetString(StringTable.GetString2(385342))
            extraField3 = sx_GetString(StringTable.GetString2(385362))
            extraField4 = sx_GetString(StringTable.GetString2(385382))
            extraField5 = sx_GetString(StringTable.GetString2(385400)).Trim
            extraField6 = sx_GetString(StringTable.GetString2(1114254)).Trim
            extraField7 = sx_GetString(StringTable.GetString2(385420)).Trim
            extraField8 = sx_GetString(StringTable.GetString2(30608)).Trim
            extraField9 = sx_GetString(StringTable.GetString2(385626)).Trim
            extraField10 = sx_GetString(StringTable.GetString2(88096)).Trim
            filterValueOne = UCase(sx_GetString(StringTable.GetString2(743788))).Trim
            filterValueTwo = UCase(sx_GetString(StringTable.GetString2(743808))).Trim

            ' Padding with spaces makes Mid always compare a slice of fixed length, even when the
            ' code is empty.
            If Mid(contractCode & Space(5), 1, 1) = "." Then
                If InStr(1, extraField8, StringTable.GetString2(1458)) > 0 Then needsCleanup = True
                If InStr(1, extraField8, StringTable.GetString2(1458)) > 0 Then needsCleanup = True
            End If

            ' Under these five filter modes, a code whose first five characters match the table
            ' value is cleared. A cleared code produces no grid row.
            If Mid(contractCode & Space(5), 1, 5) = StringTable.GetString2(506378) And (CurrentFilter = "DA" Or CurrentFilter = "SI" Or CurrentFilter = "DM" Or CurrentFilter = "SC" Or CurrentFilter = "SM") Then contractCode = ""

            ' Each flag field clears the code only when its matching session switch is off.
            If Not SessionState.AppState.IsReportLocked And filterValueOne = StringTable.GetString2(106) Then contractCode = ""
            If Not SessionState.AppState.IsConnected And filterValueTwo = StringTable.GetString2(106) Then contractCode = ""

            If SessionState.AppState.IsReportLocked Or SessionState.AppState.IsConnected Then
                If extraField4 = StringTable.GetString2(106) Then contractCode = ""
            End If

            ' Each field becomes one of two flag strings. The literal "_2" is used whenever the
            ' upper-cased value does not match.
            flagField6 = IIf(UCase(extraField6) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")
            flagField9 = IIf(UCase(extraField9) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")
            flagField5 = IIf(UCase(extraField5) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")

            typeSuffix = ""
            typeFlag = "_2"
            ' A later match overwrites an earlier one, so extraField3 wins over extraField2, which
            ' wins over extraField1.
            If UCase(contractType) = StringTable.GetString2(106) Then
                typeFlag = StringTable.GetString2(8578)
                If extraField1 = StringTable.GetString2(106) Then typeSuffix = StringTable.GetString2(1114218)
                If extraField2 = StringTable.GetString2(106) Then typeSuffix = StringTable.GetString2(1114226)
                If extraField3 = StringTable.GetString2(106) Then typeSuffix = StringTable.GetString2(1114240)
            End If

            flagField4 = IIf(UCase(extraField4) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")
            contractNumberFlag = IIf(UCase(contractNumberAlt) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")
            shippingCodeFlag = IIf(UCase(shippingCode) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")
            descriptionFlag = IIf(UCase(handoverDescription) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")
            locationFlag = IIf(UCase(handoverLocation) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")
            contractCodeFlag = IIf(UCase(contractCodeAlt) = StringTable.GetString2(106), StringTable.GetString2(8578), "_2")

            If SessionState.AppState.IsConnected Then
                ' The comparison uses the trimmed table value, because contractCode was trimmed
                ' when it was read.
                If contractCode = Trim(StringTable.GetString2(506378)) Then defaultCodeFound = True
            End If

            ' Numeric codes lose leading zeros. For example, "007" gives Val 7, Str gives " 7",
            ' and Trim gives "7". Codes where Val returns 0 or less are left as they are.
            If Val(contractCode) > 0 Then
                contractCode = Trim(Str(Val(contractCode)))
            End If

            ' Period-prefixed codes are cleared only when none of these four session permissions
            ' is set.
            If Not SessionState.AppState.IsMultiSelect And Not SessionState.AppState.IsSearchEnabled And Not SessionState.AppState.AllowDelete And Not SessionState.AppState.AllowCreate And Mid(contractCode & Space(1), 1, 1) = "." Then
                contractCode = ""
            End If

            Dim FlexiblePass As Boolean = True

            ' Formatted codes are collected here before ShowActiveOnly is checked below, so they
            ' can be listed even if their own row is filtered out.
            If AmountTools.AppHelpers.IsFormattedCode(contractCode) Then
                ShippingCodeStringList.Add(contractCode)
                If SkipMatchedItems Then FlexiblePass = False
            Else
                If SkipUnmatchedItems Then FlexiblePass = False
            End If

            ' When ShowActiveOnly is set, a record is dropped unless its upper-cased contract type
            ' matches the table value.
            If ShowActiveOnly And UCase(contractType) <> StringTable.GetString2(106) Then FlexiblePass = False

            If FlexiblePass Then

                ' The row has eighteen tab-separated fields. Str puts a leading space before the
                ' record number, and zero-based position 16 holds extraField10.
                rowText = Trim(contractCode) & Chr(9) & contractNumber & Chr(9) & shippingCodeFlag & Chr(9) & _
                    Str(recordNumber) & Chr(9) & descriptionFlag & Chr(9) & locationFlag & Chr(9) & _
                    contractCodeFlag & Chr(9) & contractNumberFlag & Chr(9) & extraField7 & Chr(9) & _
                    extraField8 & Chr(9) & shippingDescription & Chr(9) & typeFlag & Chr(9) & _
                    typeSuffix & Chr(9) & flagField4 & Chr(9) & flagField5 & Chr(9) & _
                    flagField9 & Chr(9) & extraField10 & Chr(9) & flagField6

                ' A record that passed every filter is still skipped if its code was cleared
                ' earlier.
                If Len(Trim(contractCode)) > 0 Then FlexConti.AddItem(rowText, -1)

            End If

            ' Moves to the next record. Without this call the While loop would never reach end of
            ' file.
            sx_Skip(1)

        End While
        ' The report area is selected again before closing, so that sx_Close acts on this table.
        sx_Select(Data.BatchRunner.ReportDateColumnArea)
        sx_Close()

        ' This row is added only for connected sessions where no record carried the default code.
        If Not defaultCodeFound And SessionState.AppState.IsConnected Then

            ' The code, "2" and Str(0) (which is " 0") are joined with no tab between them, so
            ' they all land in the first field.
            rowText = Trim(StringTable.GetString2(506378)) & "2" & Str(0) & StringTable.GetString2(1114306) & Chr(9) & StringTable.GetString2(1114328) & Chr(9) & StringTable.GetString2(1114386)
            FlexConti.AddItem(rowText, -1)

        End If

        Dim lastRow As Integer
        Dim rowIndex As Integer
        Dim firstCell As String
        Dim prefixedCode As String
        ' lastRow is fixed before the loop starts, so rows added inside the loop are not visited
        ' again.
        If SessionState.AppState.IsConnected Then
            lastRow = FlexConti.RowCount - 1
            For rowIndex = 0 To lastRow
                firstCell = FlexConti.TextMatrix(rowIndex, 0).Trim
                ' Only rows whose first cell starts with a positive number get the extra prefixed
                ' row.
                If Val(firstCell) > 0 Then
                    prefixedCode = StringTable.GetString2(31918) & firstCell
                    rowText = Trim(prefixedCode) & "2" & Str(0) & StringTable.GetString2(1114306) & Chr(9) & StringTable.GetString2(1114328) & Chr(9) & StringTable.GetString2(1114386)
                    FlexConti.AddItem(rowText, -1)
                End If
            Next
        End If

        Dim collectedCode As String
        ' Adds one row per collected code, in the order the codes were met in the table.
        ' Duplicates are kept.
        If AddCollectedItems Then
            For Each collectedCode In ShippingCodeStringList
                rowText = StringTable.GetString2(342) & Trim(collectedCode) & StringTable.GetString2(1114398)
                FlexConti.AddItem(rowText, -1)
            Next
        End If

        With FlexConti
            ' Sorts every row, including the extra rows appended after the main loop.
            .Sort(.Columns(16), ComponentModel.ListSortDirection.Ascending)
        End With

        ' If the cleanup succeeds, the user is told, the grid is emptied, and LoadGridRows runs
        ' again to show the cleaned data. If the cleanup fails, the grid is kept as built.
        If needsCleanup Then
            If Not CleanRecordText() Then Exit Sub
            MsgBox(StringTable.GetString2(1114428), MsgBoxStyle.Information, StringTable.GetString2(1720))
            FlexConti.RowCount = 0
            LoadGridRows()
        End If

    End Sub


    ''' <summary>
    ''' Opens the same table with a different first argument. Returns False only when that open
    ''' fails, and True after all records have been visited.
    ''' </summary>
    Private Function CleanRecordText() As Boolean

        If Not Data.BatchRunner.OpenReportDateColumnTable(StringTable.GetString2(70), True) Then Return False

        Dim contractCode As String = Space(3)

        sx_GoTop()

        While Not sx_Eof()

            contractCode = sx_GetString("CB_HANDOVERS.CNTCODE").Trim
            Dim contractNumber = sx_GetString("CB_HANDOVERS.CNOCNT").Trim
            Dim secondText = sx_GetString(StringTable.GetString2(385420)).Trim
            Dim firstText = sx_GetString(StringTable.GetString2(30608)).Trim

            ' Uses the same period-prefix test as LoadGridRows, so only the records that set
            ' needsCleanup there are changed here.
            If Mid(contractCode & Space(5), 1, 1) = "." Then
                If InStr(1, firstText, StringTable.GetString2(1458)) > 0 Then
                    ' Removes every occurrence of the marker using a case-sensitive binary
                    ' comparison.
                    firstText = Replace(firstText, StringTable.GetString2(1458), "", 1, , CompareMethod.Binary)
                    ' Writes the trimmed text back as bytes with a length of 1024, then commits.
                    ' Each changed field is committed on its own.
                    sx_Replace(StringTable.GetString2(30608), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(firstText)))
                    sx_Commit()
                End If
                If InStr(1, secondText, StringTable.GetString2(1458)) > 0 Then
                    secondText = Replace(secondText, StringTable.GetString2(1458), "", 1, , CompareMethod.Binary)
                    sx_Replace(StringTable.GetString2(30584), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(secondText)))
                    sx_Commit()
                End If
            End If

            ' Advances the cursor so that every record is checked exactly once.
            sx_Skip(1)

        End While

        ' Closes the table before returning. The recursive LoadGridRows call then opens it again
        ' through OpenReportDateColumnTable.
        sx_Close()

        Return True
    End Function

End Class
End Namespace
