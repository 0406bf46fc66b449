' Loads one stored document into the invoice form, chosen by number, type and year folder. It
' fills the header text boxes, the line grid flexFatture and the total boxes. LoadFatturaData
' first reads the branch record (BranchId + 8) from an index table to get _currentAddress,
' _savedAddress and an optional address suffix. It then opens the document table for the given
' type and year, either through a Data.BatchRunner helper or by path via sx_Use, and seeks the
' number. Each following record with the same number adds up to sixteen parsed lines to the grid,
' and a record whose type differs from docType has some values negated. At the end the area is
' closed, RecalculateTotals(False) runs and the first empty grid row becomes current.
Namespace Invoicing7
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' headerFlag and SessionState.AppState.ConfirmOnExit decide whether a heading row is written
    ''' before the first record's lines. yearFolder must be numeric; it is appended to every table
    ''' path and to the query text.
    ''' </summary>
    Private Sub LoadFatturaData(ByVal number As Integer, ByVal docType As String, Optional ByVal headerFlag As String = "S", Optional ByVal yearFolder As String = "")

        Dim areaHandle As Integer = 0

        ' Val gives 0 for an empty, non-numeric or zero yearFolder. So a call that keeps the
        ' default argument always stops here with an information message before any file is
        ' touched.
        If Val(yearFolder) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(59630), MsgBoxStyle.Information, "") : Return
        End If

        Dim addressSuffix As String = ""
        ' The index path is the client code, region and spacer plus ButtonIndexText and the year
        ' folder; the existence check below appends a fixed suffix string to it.
        Dim indexPath As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonIndexText & yearFolder
        ' Dir returns "" when no file matches, so a missing index table for that year shows its
        ' path in a critical message and returns without opening anything.
        If Dir(indexPath & Resources2.StringTable.GetString2(90252)) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90896) & indexPath, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        ' The return of TryOpenUniqueFile is kept in Data.BatchRunner.ScanOffsetTertiary. The
        ' sx_Go and sx_GetString calls that follow read from the area this call opens.
        Data.BatchRunner.ScanOffsetTertiary = Data.BatchRunner.TryOpenUniqueFile(indexPath, "", Resources2.StringTable.GetString2(396))
        ' Branch records sit at record numbers offset by eight, so BranchId 1 reads record 9 and
        ' BranchId 4 reads record 12.
        Dim recordNo As Integer = BranchId + 8
        Apollo.ApolloAPI.sx_Go(recordNo)
        _currentAddress = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim
        ' The second sx_Go repositions on the same record and reads the same field, so
        ' _savedAddress starts equal to _currentAddress.
        Apollo.ApolloAPI.sx_Go(recordNo)
        _savedAddress = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim
        ' The suffix must be read before sx_Close releases the index area, while the branch record
        ' is still current.
        addressSuffix = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77052)).Trim
        Apollo.ApolloAPI.sx_Close()
        ' A non-empty suffix gets a fixed prefix string so it can be appended directly after the
        ' document number in the heading text. An empty one stays empty and adds nothing.
        If addressSuffix <> "" Then addressSuffix = Resources2.StringTable.GetString2(666) & Trim(addressSuffix)
        ' The number is formatted once with a fixed format string. The same text becomes the seek
        ' key, or its tail, and is the value each record's number field is compared against in the
        ' loop.
        Dim docNumberText As String = number.ToString(Resources2.StringTable.GetString2(894))
        Dim searchNumber As String = docNumberText
        Dim query As String, seekKey As String = ""
        Dim queryResult As Integer, recordCount As Integer, rowOffset As Integer
        Dim docDescription As String
        Dim firstRecord As Boolean
        Dim sign As Integer, recordIndex As Integer

        ' For the first document type the address suffix is dropped. The seek key also carries the
        ' branch and four characters of txtDataDoc, so a match needs all three parts together.
        If docType = Resources2.StringTable.GetString2(55262) Then
            addressSuffix = ""
            Dim quotedYear As String
            ' When yearFolder equals SessionState.AppState.ClientNote, a BatchRunner helper opens
            ' the table instead of a path. In that case no existence check is made.
            If yearFolder = SessionState.AppState.ClientNote Then
                Data.BatchRunner.OpenReportExtraColumnALTable("", True)
            Else
                Dim invoicePath As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonInvoiceText & yearFolder & Resources2.StringTable.GetString2(90252)
                If Dir(invoicePath) = "" Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90264) & invoicePath & Resources2.StringTable.GetString2(90300) & yearFolder, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll() : Return
                End If
                areaHandle = Apollo.ApolloAPI.sx_Use(invoicePath, Resources2.StringTable.GetString2(99620), 0, 3)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            End If
            quotedYear = Resources2.StringTable.GetString2(1978) & yearFolder & Resources2.StringTable.GetString2(1978)
            query = Resources2.StringTable.GetString2(91022) & quotedYear
            ' The query text combines the quoted year with the branch number, formatted with the
            ' same format string later used in the seek key.
            query = Resources2.StringTable.GetString2(99642) & query & Resources2.StringTable.GetString2(99650) & Format(BranchId, Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(55372)
            ' Mid takes four characters starting at position 7 of the date text box. A shorter
            ' text yields fewer characters and so a shorter key.
            seekKey = Format(BranchId, Resources2.StringTable.GetString2(1580)) & Mid(txtDataDoc.Text, 7, 4) & docNumberText
        Else
            Dim tablePath As String = ""
            ' Second document type: in both sub-branches the table depends on BranchId, with one
            ' choice for each value from 1 to 4.
            If docType = Resources2.StringTable.GetString2(50548) Then
                If yearFolder = SessionState.AppState.ClientNote Then
                    Select Case BranchId
                        Case 1 : Data.BatchRunner.RunOrderFive("", True)
                        Case 2 : Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3 : Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4 : Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    ' Any BranchId outside 1 to 4 matches no Case and leaves tablePath as "".
                    Select Case BranchId
                        Case 1 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonLinkText & yearFolder & Resources2.StringTable.GetString2(90252)
                        Case 2 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonSplitText & yearFolder & Resources2.StringTable.GetString2(90252)
                        Case 3 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonUnlinkText & yearFolder & Resources2.StringTable.GetString2(90252)
                        Case 4 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonDetachText & yearFolder & Resources2.StringTable.GetString2(90252)
                    End Select
                    ' Missing-file handling matches the first type: a message names the path and
                    ' year, then sx_CloseAll closes every open area before returning.
                    If Dir(tablePath) = "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90264) & tablePath & Resources2.StringTable.GetString2(90300) & yearFolder, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll() : Return
                    End If
                    ' The table is opened with the same alias string and mode arguments as the
                    ' other types and ordered by the same tag, so the later seek runs on that
                    ' order.
                    areaHandle = Apollo.ApolloAPI.sx_Use(tablePath, Resources2.StringTable.GetString2(99620), 0, 3)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                End If
            Else
                ' Any other docType value falls here and uses a third set of helpers and paths,
                ' again chosen by BranchId 1 to 4.
                If yearFolder = SessionState.AppState.ClientNote Then
                    Select Case BranchId
                        Case 1 : Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2 : Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3 : Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4 : Data.BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                Else
                    Select Case BranchId
                        Case 1 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonReturnText & yearFolder & Resources2.StringTable.GetString2(90252)
                        Case 2 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonBookText & yearFolder & Resources2.StringTable.GetString2(90252)
                        Case 3 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonShipText & yearFolder & Resources2.StringTable.GetString2(90252)
                        Case 4 : tablePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonRestoreText & yearFolder & Resources2.StringTable.GetString2(90252)
                    End Select
                    If Dir(tablePath) = "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90264) & tablePath & Resources2.StringTable.GetString2(90300) & yearFolder, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll() : Return
                    End If
                    areaHandle = Apollo.ApolloAPI.sx_Use(tablePath, Resources2.StringTable.GetString2(99620), 0, 3)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                End If
            End If
            ' Both non-first types share a query made only of the fixed prefix and the quoted
            ' year, and seek on the bare formatted number.
            Dim quotedYear As String = Resources2.StringTable.GetString2(1978) & yearFolder & Resources2.StringTable.GetString2(1978)
            query = Resources2.StringTable.GetString2(91022) & quotedYear
            seekKey = docNumberText
        End If

        queryResult = Apollo.ApolloAPI.sx_Query(query)
        recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
        ' sx_Seek returning 0 means no record matched the key. The area is closed and the
        ' formatted number is shown before leaving, so the grid and text boxes keep their earlier
        ' contents.
        If Apollo.ApolloAPI.sx_Seek(seekKey) = 0 Then
            Apollo.ApolloAPI.sx_Close()
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62906) & docNumberText, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        ' rowOffset starts at 1 and grows by 15 per record. The check rowOffset < 1465 lets at
        ' most 98 records through (offsets 1, 16, … 1456), after which the loop ends.
        rowOffset = 1
        firstRecord = True
        sign = 1
        recordIndex = 1
        Do
            ' Each pass re-reads the number from the current record. The loop stops at the first
            ' record whose trimmed number differs from searchNumber, so only the run of records
            ' after the seek that share the number is loaded.
            Dim recordDocNumber As String = Trim$(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
            sign = 1
            Dim recordType As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138))
            ' sign is reset to 1 on every pass and set to -1 when the record's type field differs
            ' from docType. It negates the line value in Field12 and the four totals, but no other
            ' line amounts.
            If docType <> recordType Then sign = -1
            ' Every matching record overwrites the header fields, so after the loop they hold the
            ' last record's values.
            If recordDocNumber = searchNumber And rowOffset < 1465 Then
                txtCliente.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim
                mskDeskConto.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)).Trim
                mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91086)).Trim
                _txtIndirizzo_0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91106)).Trim
                _txtIndirizzo_1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91130)).Trim
                _txtIndirizzo_2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91154)).Trim
                txtDestina0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
                txtDestina1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91198)).Trim
                txtIndirizzoDesti0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91218)).Trim
                txtIndirizzoDesti1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91240)).Trim
                txtIndirizzoDesti2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91262)).Trim
                ' When both destination name boxes are blank, the destination is filled from the
                ' same fields that fed mskDeskConto, mskDeskContoExtra and _txtIndirizzo_0 to 2.
                If Trim(txtDestina0.Text) = "" And Trim(txtDestina1.Text) = "" Then
                    txtDestina0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)).Trim
                    txtDestina1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91086)).Trim
                    txtIndirizzoDesti0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91106)).Trim
                    txtIndirizzoDesti1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91130)).Trim
                    txtIndirizzoDesti2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91154)).Trim
                End If
                docDescription = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                txtNOTE1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29694)).Trim
                txtNOTE2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91306)).Trim
                txtNOTE3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91320)).Trim
                ' targetRow is the first grid row whose column 0 is blank. If every row has text
                ' it stays 0, and the new lines overwrite the top of the grid.
                Dim targetRow As Integer = 0
                With flexFatture
                    For emptyRow As Integer = 0 To .RowCount - 1
                        If Trim(.TextMatrix(emptyRow, 0)) = "" Then
                            targetRow = emptyRow
                            Exit For
                        End If
                    Next emptyRow
                End With
                ' firstRecord is cleared on the first matching record whether or not a heading row
                ' is written, so at most one heading row is added per call.
                If firstRecord Then
                    firstRecord = False
                    ' The heading row is written when headerFlag equals a fixed string or
                    ' ConfirmOnExit is set. With the flag alone, column 1 is set only by the
                    ' _currentAddress rule below.
                    If headerFlag = Resources2.StringTable.GetString2(106) Or SessionState.AppState.ConfirmOnExit Then
                        With flexFatture
                            .TextMatrix(targetRow, 0) = Resources2.StringTable.GetString2(30530)
                            Dim signMark As String = ""
                            Dim docLabel As String = ""
                            If docType = Resources2.StringTable.GetString2(55262) Then
                                docLabel = Resources2.StringTable.GetString2(59780)
                            ElseIf docType = Resources2.StringTable.GetString2(50548) Then
                                docLabel = Resources2.StringTable.GetString2(99694)
                            Else
                                docLabel = Resources2.StringTable.GetString2(99714)
                            End If
                            Dim fileKind As Integer = SessionState.AppState.RecentFiles(BranchId)
                            If sign <> 1 Then signMark = Resources2.StringTable.GetString2(99742)
                            ' fileKind is the RecentFiles entry for this branch. Values 0, 3, 4
                            ' and 7 pick one joining text and any other value picks another;
                            ' either is written only when ConfirmOnExit is set.
                            If fileKind = 0 Or fileKind = 4 Or fileKind = 3 Or fileKind = 7 Then
                                If SessionState.AppState.ConfirmOnExit Then .TextMatrix(targetRow, 1) = docLabel & signMark & Resources2.StringTable.GetString2(59820) & Trim(recordDocNumber) & addressSuffix & Resources2.StringTable.GetString2(59834) & docDescription
                            Else
                                If SessionState.AppState.ConfirmOnExit Then .TextMatrix(targetRow, 1) = docLabel & signMark & Resources2.StringTable.GetString2(99762) & Trim(recordDocNumber) & addressSuffix & Resources2.StringTable.GetString2(59834) & docDescription
                            End If

                            ' For the second document type, a non-blank _currentAddress replaces
                            ' column 1 whatever ConfirmOnExit is. It puts that address in front of
                            ' the sign mark and the number.
                            If docType = Resources2.StringTable.GetString2(50548) Then
                                If Trim(_currentAddress) <> "" Then
                                    .TextMatrix(targetRow, 1) = _currentAddress & signMark & Resources2.StringTable.GetString2(61756) & Trim(recordDocNumber) & addressSuffix & Resources2.StringTable.GetString2(59834) & docDescription
                                End If
                            End If
                            ' The value columns of the heading row are blanked, and column 13 gets
                            ' the same fixed string that empty lines receive.
                            .TextMatrix(targetRow, 5) = ""
                            .TextMatrix(targetRow, 6) = ""
                            .TextMatrix(targetRow, 7) = ""
                            .TextMatrix(targetRow, 2) = ""
                            .TextMatrix(targetRow, 3) = ""
                            .TextMatrix(targetRow, 4) = ""
                            .TextMatrix(targetRow, 9) = ""
                            .TextMatrix(targetRow, 11) = ""
                            .TextMatrix(targetRow, 12) = ""
                            .TextMatrix(targetRow, 13) = Resources2.StringTable.GetString2(1580)
                            targetRow += 1
                        End With
                    End If
                End If
                ' The loop always runs 16 times, from rowOffset to rowOffset + 15, so lineNo runs
                ' from 1 to 16 for every record. rowOffset only shifts the range and drives the
                ' record cap.
                Dim firstOffset As Integer = rowOffset, lastOffset As Integer = rowOffset + 15 : Dim lineNo As Integer
                For offset = firstOffset To lastOffset
                    lineNo = 1 + (offset - rowOffset) : With flexFatture
                        ' Each line is one text field whose name is a fixed prefix plus lineNo in
                        ' a fixed format. Its content is cut at fixed positions below.
                        Dim rowText As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & Format$(lineNo, Resources2.StringTable.GetString2(498)))
                        With Rows(lineNo)
                            ' Positions: 1-13 Field1, 14-83 Field2, 84-99 Field3, 100-109 Field4,
                            ' 115-119 Field6, 120 Field7 flag, 121-136 Field8, 137-152 Field10,
                            ' 153-159 Field9, 160 Field11 flag, 161-167 Field12. Mid past the end
                            ' returns "" and Val("") is 0.
                            .Field1 = Trim(Mid(rowText, 1, 13))
                            .Field2 = Trim(Mid(rowText, 14, 70))
                            ' A line with a blank Field1 counts as empty: Rows and the per-line
                            ' arrays are reset and GoTo NextLine skips the grid write. targetRow
                            ' does not advance, so the next non-empty line takes the same grid
                            ' row.
                            If Trim(Rows(lineNo).Field1) = "" Then
                                .Field3 = ""
                                .Field4 = ""
                                .Field12 = ""
                                .Field6 = ""
                                .Field7 = Resources2.StringTable.GetString2(1580)
                                .Field8 = ""
                                .Field10 = ""
                                .Field9 = ""
                                .Field11 = Resources2.StringTable.GetString2(1580)
                                RowAmounts(lineNo) = 0.0@
                                RowVatCodes(lineNo) = 0
                                GoTo NextLine
                            End If
                            ' The VAT code and the line amount come from separate fields named by
                            ' a prefix plus the line number. The amount field name uses
                            ' Str(lineNo).Trim, giving "1" to "16" without the format used
                            ' elsewhere.
                            RowVatCodes(lineNo) = Formatting.AmountFormatter.ParseRoundedInt(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026) & Format$(lineNo, Resources2.StringTable.GetString2(498))))
                            RowAmounts(lineNo) = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(29994) & Str(lineNo).Trim)
                            .Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(rowText, 84, 16)), 2)
                            ' A non-zero quantity at 100-109 is stored as its integer part, e.g. "
                            ' 3.7" gives 3, and Field10 is formatted to two decimals. A zero or
                            ' blank value keeps the raw text of both fields.
                            If Val(Mid(rowText, 100, 10)) <> 0 Then
                                .Field4 = Int(Val(Mid(rowText, 100, 10)))
                                .Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(rowText, 137, 16)), 2)
                            Else
                                .Field4 = Trim(Mid(rowText, 100, 10))
                                .Field10 = Mid(rowText, 137, 16)
                            End If
                            ' Field12 is the only line value multiplied by sign, so on a record of
                            ' another type 22 becomes -22 before NormalizeDecimalText.
                            .Field12 = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid(rowText, 161, 7)) * sign)
                            .Field6 = Trim(Mid(rowText, 115, 5))
                            ' The one-character flag at 120 (and at 160 below) is mapped to one of
                            ' two fixed strings. A character equal to the first string keeps it;
                            ' anything else becomes the second.
                            If Mid(rowText, 120, 1) = Resources2.StringTable.GetString2(1580) Then
                                .Field7 = Resources2.StringTable.GetString2(1580)
                            Else
                                .Field7 = Resources2.StringTable.GetString2(16796)
                            End If
                            ' Field8 uses SessionState.AppState.PaymentTermsDays as its decimal
                            ' count, unlike the fixed 2 used for the other amounts.
                            .Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(rowText, 121, 16)), SessionState.AppState.PaymentTermsDays)
                            .Field9 = Trim(Mid(rowText, 153, 7))
                            If Mid(rowText, 160, 1) = Resources2.StringTable.GetString2(1580) Then
                                .Field11 = Resources2.StringTable.GetString2(1580)
                            Else
                                .Field11 = Resources2.StringTable.GetString2(16796)
                            End If
                        End With
                        ' Grid columns are filled from Rows: 0 Field1, 1 Field2, 2 Field12, 3
                        ' Field6, 4 Field8, 5 Field3, 6 Field4, 7 Field10 and 9 Field7. Field9 and
                        ' Field11 are parsed but not written to the grid here.
                        .TextMatrix(targetRow, 0) = Rows(lineNo).Field1
                        .TextMatrix(targetRow, 1) = Rows(lineNo).Field2
                        .TextMatrix(targetRow, 5) = Rows(lineNo).Field3
                        .TextMatrix(targetRow, 6) = Rows(lineNo).Field4
                        .TextMatrix(targetRow, 7) = Rows(lineNo).Field10
                        .TextMatrix(targetRow, 2) = Rows(lineNo).Field12
                        .TextMatrix(targetRow, 3) = Rows(lineNo).Field6
                        .TextMatrix(targetRow, 4) = Rows(lineNo).Field8
                        .TextMatrix(targetRow, 9) = Rows(lineNo).Field7
                        ' Column 11 shows the line amount only when it is non-zero, so a zero
                        ' amount appears blank rather than as a formatted zero.
                        If Val(RowAmounts(lineNo)) <> 0 Then
                            .TextMatrix(targetRow, 11) = Formatting.AmountFormatter.FormatDecimal(RowAmounts(lineNo), 2)
                        Else
                            .TextMatrix(targetRow, 11) = ""
                        End If
                        .TextMatrix(targetRow, 13) = Str(RowVatCodes(lineNo)).Trim
                        targetRow += 1
NextLine:
                    End With
                Next offset
                ' The totals are read from each matching record and multiplied by sign. Later
                ' records overwrite earlier ones, so the last record's totals remain.
                txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30010)) * sign, 2)
                txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28908)) * sign, 2)
                txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30032)) * sign, 2)
                txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30056)) * sign, 2)
            Else
                ' A different number, or rowOffset reaching 1465, ends the loop without skipping
                ' past the current record.
                Exit Do
            End If
            ' The loop also ends when sx_Skip moves past the last record. The check runs right
            ' after the move, so no field is read at end of file.
            Apollo.ApolloAPI.sx_Skip(1) : If Apollo.ApolloAPI.sx_Eof() Then Exit Do
            ' rowOffset advances by 15 for each record read, which drives the 1465 cap checked at
            ' the top of the loop.
            rowOffset += 15 : recordIndex += 1
        Loop
        ' The document table is closed before RecalculateTotals(False) runs on the filled grid.
        Apollo.ApolloAPI.sx_Close() : RecalculateTotals(False)
        With flexFatture
            ' Places the current cell on the first grid row with a blank column 0, the row after
            ' the loaded lines. Any exception from setting CurrentCell is ignored, and the search
            ' stops at that row either way.
            For gridRow As Integer = 0 To .RowCount - 1
                If Trim(.TextMatrix(gridRow, 0)) = "" Then
                    Try
                        .CurrentCell = .Item(0, gridRow)
                    Catch ex As Exception

                    End Try
                    Exit For
                End If
            Next gridRow
        End With
    End Sub

End Class
End Namespace
