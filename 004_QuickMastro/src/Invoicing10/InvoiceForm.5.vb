' Loads one stored invoice document into the form, selected by invoice number, document type and
' archive code. It checks the archive and reads description prefixes from a configuration table,
' choosing the record by ActionMode. It then opens the document table for that type and mode and
' seeks the invoice number. Each consecutive record with the same key fills the customer fields,
' an optional header row, up to sixteen detail lines in flexFatture, and the total boxes. The form
' fields ActionMode, InvoiceKind, the prefix fields, _invoiceRows, RowAmounts and RowFlags are
' shared with the rest of the form. At the end the grid cursor moves to the first empty row.
Imports System.IO
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing10
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' addHeader and the AppState.ConfirmOnExit setting decide whether a description row goes
        ''' before the first record's lines. archiveCode picks which archive's tables are read.
        ''' ActionMode (1 to 4) picks the table within each document type.
        ''' </summary>
        Private Sub ImportInvoiceRecords(ByVal invoiceNumber As Integer, ByVal docType As String, Optional ByVal addHeader As String = "S", Optional ByVal archiveCode As String = "")
            ' The grid row limit. Rows with an index at or above this value are never written.
            ' Both the scan for a free row and each row written are checked against it.
            Const MAX_RIGHE_FATTURA As Short = 1480
            Dim rowIndex As Integer
            Dim lastRow As Integer
            Dim pageCount As Integer
            Dim supplierCode As String
            Dim invoiceDate As String
            Dim reverseCode As String
            Dim detailLine As String
            Dim rowSlot As Integer
            Dim detailIndex As Integer
            Dim targhetta As String
            Dim scanRow As Integer
            ' Index of the next flexFatture row to write. It starts at the first empty row and
            ' advances once for the header row and once for each non-blank detail line.
            Dim man_col_t_ As Integer
            Dim payTerm1 As String
            Dim payTerm2 As String
            Dim payTerm3 As String
            Dim payTerm4 As String
            Dim payTerm5 As String
            Dim reverseFlag As String
            Dim recordKey As String
            Dim pav_tag As Integer
            ' Number of the first detail slot for the current record. It starts at 1 and grows by
            ' 15 per record read, and it is also the limit on how many records are read.
            Dim tother As Integer
            Dim queryCount As Integer
            Dim queryResult As Integer
            Dim lista_excludi As String
            Dim cap As String = ""
            Dim matchKey As String
            Dim seekKey As String
            Dim goRecord As Integer
            Dim codePrefix As String
            Dim basePath As String
            Dim openResult As Integer = 0
            Dim matLavCode As String = ""

            ' Val returns 0 for an empty, zero or non-numeric code, so "" and "A1" both stop here,
            ' while "07" gives 7 and passes.
            If Val(archiveCode) = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(59630), vbInformation, "")
                Exit Sub
            End If

            ' The configuration table path is built from the client code and region plus the
            ' config folder text and the archive code. The same prefix is reused below for the
            ' document tables.
            basePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ConfigFolderText & archiveCode
            ' The existence check adds the suffix with key 90252, but the open on the next line is
            ' given basePath as it is.
            If File.Exists(basePath & StringTable.GetString2(90252)) = False Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90896) & basePath, vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' The opened configuration table supplies the sx_Go and sx_GetString reads below, and
            ' it is closed at the sx_Close after them. That happens before any document table is
            ' opened.
            BatchRunner.ScanOffsetTertiary = CShort(BatchRunner.TryOpenUniqueFile(basePath, "", StringTable.GetString2(396)))

            ' codePrefix stays empty when docType matches none of the three branches.
            codePrefix = ""
            If docType = StringTable.GetString2(54278) Then
                ' For this type, ActionMode is used directly as a record number. Record 2 holds
                ' the prefix fields for mode 2.
                goRecord = ActionMode
                Apollo.ApolloAPI.sx_Go(CInt(Val(goRecord)))
                TertiaryPrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
                codePrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77974)).Trim
            End If
            ' Two records are read for this type. For ActionMode 2, codePrefix comes from record 2
            ' and PrimaryPrefix from record 6 (2 + 4).
            If docType = StringTable.GetString2(54286) Then
                goRecord = ActionMode
                Apollo.ApolloAPI.sx_Go(CInt(Val(goRecord)))
                codePrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim
                ' goRecord keeps this offset value, so the re-read before sx_Close uses record
                ' ActionMode + 4 for this type.
                goRecord = ActionMode + 4
                Apollo.ApolloAPI.sx_Go(CInt(Val(goRecord)))
                PrimaryPrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
            End If
            ' Both of these types read from record ActionMode + 8, so the 50566 type also sets
            ' SecondaryPrefix here.
            If docType = StringTable.GetString2(50548) Or docType = StringTable.GetString2(50566) Then
                goRecord = ActionMode + 8
                Apollo.ApolloAPI.sx_Go(CInt(Val(goRecord)))
                SecondaryPrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
                codePrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77052)).Trim
            End If
            ' This goes again to the last record chosen above, so _contactPerson comes from the
            ' same field as that record's prefix. If no branch matched, goRecord still holds its
            ' default of 0.
            Apollo.ApolloAPI.sx_Go(CInt(Val(goRecord)))
            _contactPerson = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90972)).Trim
            Apollo.ApolloAPI.sx_Close()
            ' For this type, the values just read are replaced by a fixed string in both
            ' _contactPerson and QuaternaryPrefix.
            If docType = StringTable.GetString2(50566) Then
                _contactPerson = StringTable.GetString2(90996)
                QuaternaryPrefix = StringTable.GetString2(90996)
            End If
            ' The separator is added only to a non-empty prefix, so an empty codePrefix adds
            ' nothing to the descriptions built later.
            If codePrefix <> "" Then
                codePrefix = StringTable.GetString2(666) & Trim(codePrefix)
            End If

            ' matchKey keeps the formatted number, so every record read in the loop is compared
            ' against the exact string used for the seek.
            seekKey = invoiceNumber.ToString(StringTable.GetString2(894))
            matchKey = seekKey
            ' Each of the four document types has the same shape. For the current archive
            ' (AppState.ClientNote), a BatchRunner opener for the mode is called. For any other
            ' archive, a path is built from per-mode folder text and the table is opened by path.
            If docType = StringTable.GetString2(54278) Then
                ' An ActionMode outside 1 to 4 opens nothing in this branch.
                If archiveCode = AppState.ClientNote Then
                    Select Case ActionMode
                        Case 1
                            BatchRunner.OpenReportExtraColumnAETable("", True)
                        Case 2
                            BatchRunner.OpenReportExtraColumnAATable("", True)
                        Case 3
                            BatchRunner.OpenReportExtraColumnASTable("", True)
                        Case 4
                            BatchRunner.OpenReportExtraColumnATTable("", True)
                    End Select
                Else
                    ' An ActionMode outside 1 to 4 leaves cap as "". File.Exists then returns
                    ' False, so the message below is shown.
                    Select Case ActionMode
                        Case 1
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonIgnoreText & archiveCode & StringTable.GetString2(90252)
                        Case 2
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGridText & archiveCode & StringTable.GetString2(90252)
                        Case 3
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonTodayText & archiveCode & StringTable.GetString2(90252)
                        Case 4
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonWeekText & archiveCode & StringTable.GetString2(90252)
                    End Select
                    ' On a missing table, every open area is closed with sx_CloseAll and focus
                    ' goes back to the invoice number box.
                    If File.Exists(cap) = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & cap & StringTable.GetString2(90300) & archiveCode, vbCritical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        InvoiceNumberBox.Focus()
                        Exit Sub
                    End If
                    openResult = BatchRunner.TryOpenUniqueFile(cap, "", StringTable.GetString2(396))
                    ' The index order is set by tag because the sx_Seek below and the sx_Skip in
                    ' the loop follow it. Records with the same key are then adjacent.
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If
            ' Same pattern as above, with its own set of openers and folder texts.
            If docType = StringTable.GetString2(54286) Then
                If archiveCode = AppState.ClientNote Then
                    Select Case ActionMode
                        Case 1
                            BatchRunner.OpenReportExtraColumnADTable("", True)
                        Case 2
                            BatchRunner.AcquireOrderLock("")
                        Case 3
                            BatchRunner.OpenReportExtraColumnAPTable("", True)
                        Case 4
                            BatchRunner.RunScanSequence("", True)
                    End Select
                Else
                    Select Case ActionMode
                        Case 1
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonAllText & archiveCode & StringTable.GetString2(90252)
                        Case 2
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonChartText & archiveCode & StringTable.GetString2(90252)
                        Case 3
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonYesterdayText & archiveCode & StringTable.GetString2(90252)
                        Case 4
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonMonthText & archiveCode & StringTable.GetString2(90252)
                    End Select
                    If File.Exists(cap) = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & cap & StringTable.GetString2(90300) & archiveCode, vbCritical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        InvoiceNumberBox.Focus()
                        Exit Sub
                    End If
                    openResult = BatchRunner.TryOpenUniqueFile(cap, "", StringTable.GetString2(396))
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If
            ' Same pattern as above, for the 50548 type.
            If docType = StringTable.GetString2(50548) Then
                If archiveCode = AppState.ClientNote Then
                    Select Case ActionMode
                        Case 1
                            BatchRunner.RunOrderFive("", True)
                        Case 2
                            BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case ActionMode
                        Case 1
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonLinkText & archiveCode & StringTable.GetString2(90252)
                        Case 2
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSplitText & archiveCode & StringTable.GetString2(90252)
                        Case 3
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonUnlinkText & archiveCode & StringTable.GetString2(90252)
                        Case 4
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonMergeText & archiveCode & StringTable.GetString2(90252)
                    End Select
                    If File.Exists(cap) = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & cap & StringTable.GetString2(90300) & archiveCode, vbCritical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        InvoiceNumberBox.Focus()
                        Exit Sub
                    End If
                    openResult = BatchRunner.TryOpenUniqueFile(cap, "", StringTable.GetString2(396))
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If
            ' Same pattern as above, for the 50566 type. The openers for this type are the
            ' retrying scan runners.
            If docType = StringTable.GetString2(50566) Then
                If archiveCode = AppState.ClientNote Then
                    Select Case ActionMode
                        Case 1
                            BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2
                            BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3
                            BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4
                            BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                Else
                    Select Case ActionMode
                        Case 1
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonReturnText & archiveCode & StringTable.GetString2(90252)
                        Case 2
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonBookText & archiveCode & StringTable.GetString2(90252)
                        Case 3
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonShipText & archiveCode & StringTable.GetString2(90252)
                        Case 4
                            cap = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonRestoreText & archiveCode & StringTable.GetString2(90252)
                    End Select
                    If File.Exists(cap) = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & cap & StringTable.GetString2(90300) & archiveCode, vbCritical, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        InvoiceNumberBox.Focus()
                        Exit Sub
                    End If
                    openResult = BatchRunner.TryOpenUniqueFile(cap, "", StringTable.GetString2(396))
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If
            End If

            ' Unless the unit setting equals the string with key 360, a filter expression is built
            ' from the archive code between two copies of the same delimiter. It is applied with
            ' sx_SetFilter, so the seek and skip only see matching records.
            If AppState.UnitOfMeasure <> StringTable.GetString2(360) Then
                lista_excludi = StringTable.GetString2(1978) & archiveCode & StringTable.GetString2(1978)
                Dim cmd As String = StringTable.GetString2(91022) & lista_excludi
                Apollo.ApolloAPI.sx_SetFilter(cmd)
                queryResult = Apollo.ApolloAPI.sx_Query(cmd)
                queryCount = Apollo.ApolloAPI.sx_QueryRecCount()
            End If

            ' sx_Seek returns 0 when the key is not found. The table is then closed, and the
            ' message names both the key and the archive.
            If Apollo.ApolloAPI.sx_Seek(seekKey) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) & seekKey & StringTable.GetString2(480) & archiveCode, vbExclamation, StringTable.GetString2(1720))
                InvoiceNumberBox.Focus()
                Exit Sub
            End If

            ' The tother < 1465 check reads at most 98 records. Record k (counting from 0) has
            ' tother = 1 + 15k, and the check fails once k reaches 98.
            tother = 1
            Dim supplierRef As String
            Dim chkBarcodeFT_ As Boolean = True
            ' segno is set again for every record. It is -1 when the record's type field differs
            ' from docType, and that negates the quantities and adds a marker to the header text.
            Dim segno As Short = 1
            pav_tag = 1

            ' The loop runs until a record fails the key or count check, the limit check on the
            ' header row exits it, or sx_Eof reports the end after a skip.
            Do While True
                recordKey = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                segno = 1
                ' docType is compared with the raw field value, without trimming.
                reverseFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                If docType <> reverseFlag Then segno = -1
                matLavCode = ""
                ' Only these two types read this code. For the others it stays "", so the
                ' four-character checks below can match only when the compared string is itself
                ' blank.
                If docType = StringTable.GetString2(50548) Or docType = StringTable.GetString2(50566) Then matLavCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91072)).Trim

                ' The header text boxes are set for every matching record, so the values shown are
                ' those of the last record read.
                If recordKey = matchKey And tother < 1465 Then
                    txtCliente.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                    mskDeskConto.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                    mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim
                    _txtIndirizzo_0.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim
                    _txtIndirizzo_1.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim
                    _txtIndirizzo_2.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim

                    payTerm1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113844)).Trim
                    payTerm2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113868)).Trim
                    payTerm3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113892)).Trim
                    payTerm4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113916)).Trim
                    payTerm5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113940)).Trim

                    ' _initialAccount is only replaced by a non-empty value, so a blank field
                    ' keeps the earlier value.
                    If payTerm1 <> "" Then
                        _initialAccount = payTerm1
                    End If

                    supplierRef = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                    ' When _attachmentLockedByPdf is set, the two tax fields keep their current
                    ' contents.
                    If Not _attachmentLockedByPdf Then
                        txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim
                        txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim
                    End If

                    ' 1481 is the result when no empty row exists, which is above the limit. For
                    ' example, an empty first column at row 12 gives 12, and a full grid gives
                    ' 1481 and the message below. The scan runs for each record, so rows already
                    ' filled by earlier records are skipped.
                    man_col_t_ = 1481
                    With flexFatture
                        For scanRow = 0 To .RowCount - 1
                            If Trim(.TextMatrix(scanRow, 0)) = "" Then
                                man_col_t_ = scanRow
                                pav_tag = man_col_t_
                                Exit For
                            End If
                        Next scanRow
                    End With
                    ' This exit and the one in the detail loop skip RefreshGridDetails and
                    ' RecalculateTotals. Only sx_CloseAll runs.
                    If man_col_t_ >= MAX_RIGHE_FATTURA Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & MAX_RIGHE_FATTURA.ToString & StringTable.GetString2(62292), vbInformation, StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If

                    ' The flag is cleared on the first matching record, so at most one description
                    ' row is written per call.
                    If chkBarcodeFT_ Then
                        chkBarcodeFT_ = False

                        ' The description row takes column 0 for a fixed marker and column 1 for
                        ' text that depends on docType. InvoiceKind 0, 3, 4 or 7 chooses a
                        ' different leading text than other kinds.
                        If addHeader = StringTable.GetString2(106) Or AppState.ConfirmOnExit Then
                            With flexFatture
                                .TextMatrix(man_col_t_, 0) = StringTable.GetString2(30530)
                                targhetta = ""
                                ' targhetta is placed between the prefix and the description only
                                ' in the prefix-based texts.
                                If segno <> 1 Then
                                    targhetta = StringTable.GetString2(99742)
                                End If

                                ' A non-empty PrimaryPrefix is assigned after the ConfirmOnExit
                                ' text, so it replaces that text. With no prefix and ConfirmOnExit
                                ' off, column 1 is not set for this type.
                                If docType = StringTable.GetString2(54286) Then
                                    ' These four InvoiceKind values share one leading text. Every
                                    ' other value uses the alternative text.
                                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                                        If AppState.ConfirmOnExit Then
                                            .TextMatrix(man_col_t_, 1) = StringTable.GetString2(61662) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                            .TextMatrix(man_col_t_, 3) = StringTable.GetString2(61716)
                                        End If
                                    Else
                                        If AppState.ConfirmOnExit Then
                                            .TextMatrix(man_col_t_, 1) = StringTable.GetString2(61724) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                            .TextMatrix(man_col_t_, 3) = StringTable.GetString2(61716)
                                        End If
                                    End If
                                    ' Trim means a prefix made only of spaces counts as empty.
                                    If Trim(PrimaryPrefix) <> "" Then
                                        .TextMatrix(man_col_t_, 1) = PrimaryPrefix & targhetta & StringTable.GetString2(61756) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                        .TextMatrix(man_col_t_, 3) = StringTable.GetString2(61716)
                                    End If
                                End If

                                ' For this type, a code whose first four characters match the key
                                ' 61774 string gives a shorter text. That text uses only
                                ' characters 5 to 9 of the code. Padding with spaces keeps Mid in
                                ' range, so "ABCD12" gives "12" plus three spaces.
                                If docType = StringTable.GetString2(50548) Then
                                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                                        If AppState.ConfirmOnExit Then
                                            ' matLavCode is padded to at least four characters so
                                            ' the comparison is against exactly four. A shorter
                                            ' code is compared with trailing spaces.
                                            If Mid(matLavCode & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(61786) & Mid(matLavCode & Space(10), 5, 5)
                                            Else
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(61862) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                            End If
                                        End If
                                    Else
                                        If AppState.ConfirmOnExit Then
                                            If Mid(matLavCode & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(61916) & Mid(matLavCode & Space(10), 5, 5)
                                            Else
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(61968) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                            End If
                                        End If
                                    End If
                                    ' SecondaryPrefix overrides the ConfirmOnExit text above in
                                    ' the same way that PrimaryPrefix does for the 54286 type.
                                    If Trim(SecondaryPrefix) <> "" Then
                                        If Mid(matLavCode & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                            .TextMatrix(man_col_t_, 1) = SecondaryPrefix & targhetta & StringTable.GetString2(62000) & Mid(matLavCode & Space(10), 5, 5)
                                        Else
                                            .TextMatrix(man_col_t_, 1) = SecondaryPrefix & targhetta & StringTable.GetString2(61756) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                        End If
                                    End If
                                End If

                                ' Both InvoiceKind groups use the same text (key 62038) for
                                ' matching codes. They differ only in the text used for other
                                ' codes.
                                If docType = StringTable.GetString2(50566) Then
                                    If InvoiceKind = 0 Or InvoiceKind = 4 Or InvoiceKind = 3 Or InvoiceKind = 7 Then
                                        If AppState.ConfirmOnExit Then
                                            If Mid(matLavCode & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(62038) & Mid(matLavCode & Space(10), 5, 5)
                                            Else
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(62098) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                            End If
                                        End If
                                    Else
                                        If AppState.ConfirmOnExit Then
                                            If Mid(matLavCode & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(62038) & Mid(matLavCode & Space(10), 5, 5)
                                            Else
                                                .TextMatrix(man_col_t_, 1) = StringTable.GetString2(62136) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                            End If
                                        End If
                                    End If
                                    If Trim(QuaternaryPrefix) <> "" Then
                                        If Mid(matLavCode & Space(4), 1, 4) = StringTable.GetString2(61774) Then
                                            .TextMatrix(man_col_t_, 1) = QuaternaryPrefix & targhetta & StringTable.GetString2(62000) & Mid(matLavCode & Space(10), 5, 5)
                                        Else
                                            .TextMatrix(man_col_t_, 1) = QuaternaryPrefix & targhetta & StringTable.GetString2(61756) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                        End If
                                    End If
                                End If

                                ' This type always writes column 1: the prefix form if
                                ' TertiaryPrefix is set, otherwise a fixed leading text.
                                If docType = StringTable.GetString2(54278) Then
                                    If Trim(TertiaryPrefix) <> "" Then
                                        .TextMatrix(man_col_t_, 1) = TertiaryPrefix & targhetta & StringTable.GetString2(61756) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                    Else
                                        .TextMatrix(man_col_t_, 1) = StringTable.GetString2(62176) & recordKey & codePrefix & StringTable.GetString2(59834) & supplierRef
                                    End If
                                End If

                                ' Column 3 gets the same fixed text for every type. The other
                                ' detail columns are blanked so a reused row carries no old
                                ' values.
                                .TextMatrix(man_col_t_, 3) = StringTable.GetString2(61716)
                                .TextMatrix(man_col_t_, 5) = ""
                                .TextMatrix(man_col_t_, 6) = ""
                                .TextMatrix(man_col_t_, 7) = ""
                                .TextMatrix(man_col_t_, 2) = ""
                                .TextMatrix(man_col_t_, 4) = ""
                                .TextMatrix(man_col_t_, 9) = ""
                                .TextMatrix(man_col_t_, 11) = ""
                                .TextMatrix(man_col_t_, 12) = ""
                                .TextMatrix(man_col_t_, 13) = ""

                                man_col_t_ = man_col_t_ + 1

                                ' Leaving here skips the detail lines and totals of this record
                                ' without a message. Control still reaches sx_Close,
                                ' RefreshGridDetails and RecalculateTotals below.
                                If man_col_t_ >= MAX_RIGHE_FATTURA Then
                                    Exit Do
                                End If
                            End With
                        End If
                    End If

                    ' tother to tother + 15 gives sixteen passes, and rowSlot runs 1 to 16 for
                    ' each record. _invoiceRows, RowAmounts and RowFlags are indexed by slot, so
                    ' each record overwrites the previous record's slots.
                    For detailIndex = tother To tother + 15
                        rowSlot = 1 + (detailIndex - tother)
                        With flexFatture
                            ' Each slot is read from its own fixed-width text field, named by a
                            ' prefix plus the slot number formatted with the key 498 format. The
                            ' Mid positions below split it into columns.
                            detailLine = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29806) & rowSlot.ToString(StringTable.GetString2(498)))
                            _invoiceRows(rowSlot).Field1 = Trim(Mid(detailLine, 1, 13))
                            _invoiceRows(rowSlot).Field2 = Trim(Mid(detailLine, 14, 70))
                            ' A slot with a blank code is reset to defaults and nothing goes to
                            ' the grid. man_col_t_ does not advance, so blank slots leave no gaps
                            ' between grid rows.
                            If Trim(_invoiceRows(rowSlot).Field1) = "" Then
                                _invoiceRows(rowSlot).Field3 = ""
                                _invoiceRows(rowSlot).Field4 = ""
                                _invoiceRows(rowSlot).Field12 = ""
                                _invoiceRows(rowSlot).Field6 = ""
                                _invoiceRows(rowSlot).Field7 = StringTable.GetString2(1580)
                                _invoiceRows(rowSlot).Field8 = ""
                                _invoiceRows(rowSlot).Field10 = ""
                                _invoiceRows(rowSlot).Field9 = ""
                                _invoiceRows(rowSlot).Field11 = StringTable.GetString2(1580)
                                RowAmounts(rowSlot) = 0
                                RowFlags(rowSlot) = 0
                            Else
                                ' Here the slot number is added with plain ToString, while the
                                ' detail and flag field names use the key 498 format.
                                RowAmounts(rowSlot) = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & rowSlot.ToString))
                                RowFlags(rowSlot) = CShort(AmountFormatter.ParseRoundedInt(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026) & rowSlot.ToString(StringTable.GetString2(498)))))
                                ' A negative flag is stored as 1. CShort throws OverflowException
                                ' if the parsed value is outside the Short range.
                                If RowFlags(rowSlot) < 0 Then RowFlags(rowSlot) = 1
                                _invoiceRows(rowSlot).Field3 = AmountFormatter.FormatDecimal(CDec(Val(Mid(detailLine, 84, 16))), 2)
                                ' When characters 100 to 109 hold a nonzero number, Field10 is
                                ' characters 137 to 152 formatted to two decimals. Otherwise
                                ' Field10 is those 16 characters raw and untrimmed.
                                If Val(Mid(detailLine, 100, 10)) <> 0 Then
                                    _invoiceRows(rowSlot).Field4 = Trim(Mid(detailLine, 100, 10))
                                    _invoiceRows(rowSlot).Field10 = AmountFormatter.FormatDecimal(CDec(Val(Mid(detailLine, 137, 16))), 2)
                                Else
                                    _invoiceRows(rowSlot).Field4 = Trim(Mid(detailLine, 100, 10))
                                    _invoiceRows(rowSlot).Field10 = Mid(detailLine, 137, 16)
                                End If
                                ' Val reads characters 161 to 167 up to the first non-numeric
                                ' character, and segno sets the sign. For example, "2.5" becomes
                                ' -2.5 when the record's type differs from docType.
                                _invoiceRows(rowSlot).Field12 = AmountFormatter.NormalizeDecimalText(CStr(Val(Mid(detailLine, 161, 7)) * segno))
                                _invoiceRows(rowSlot).Field6 = Trim(Mid(detailLine, 115, 5))
                                If Mid(detailLine, 120, 1) = StringTable.GetString2(1580) Then _invoiceRows(rowSlot).Field7 = StringTable.GetString2(1580) Else _invoiceRows(rowSlot).Field7 = StringTable.GetString2(16796)
                                ' The number of decimal places for Field8 comes from
                                ' AppState.PaymentTermsDays rather than a fixed 2.
                                _invoiceRows(rowSlot).Field8 = AmountFormatter.FormatDecimal(CDec(Val(Mid(detailLine, 121, 16))), AppState.PaymentTermsDays)
                                _invoiceRows(rowSlot).Field9 = Trim(Mid(detailLine, 153, 7))
                                If Mid(detailLine, 160, 1) = StringTable.GetString2(1580) Then _invoiceRows(rowSlot).Field11 = StringTable.GetString2(1580) Else _invoiceRows(rowSlot).Field11 = StringTable.GetString2(16796)

                                ' Grid columns do not follow the Field numbering. Field12 goes to
                                ' column 2, Field6 to column 3 and Field8 to column 4. Column 12
                                ' is not written for detail lines.
                                .TextMatrix(man_col_t_, 0) = _invoiceRows(rowSlot).Field1
                                .TextMatrix(man_col_t_, 1) = _invoiceRows(rowSlot).Field2
                                .TextMatrix(man_col_t_, 5) = _invoiceRows(rowSlot).Field3
                                .TextMatrix(man_col_t_, 6) = _invoiceRows(rowSlot).Field4
                                .TextMatrix(man_col_t_, 7) = _invoiceRows(rowSlot).Field10
                                .TextMatrix(man_col_t_, 2) = _invoiceRows(rowSlot).Field12
                                .TextMatrix(man_col_t_, 3) = _invoiceRows(rowSlot).Field6
                                .TextMatrix(man_col_t_, 4) = _invoiceRows(rowSlot).Field8
                                ' The stored flag maps to the matching text in columns 9 and 10,
                                ' and any other value becomes the key 8578 text.
                                If _invoiceRows(rowSlot).Field7 = StringTable.GetString2(1580) Then .TextMatrix(man_col_t_, 9) = StringTable.GetString2(1580) Else .TextMatrix(man_col_t_, 9) = StringTable.GetString2(8578)
                                If _invoiceRows(rowSlot).Field11 = StringTable.GetString2(1580) Then .TextMatrix(man_col_t_, 10) = StringTable.GetString2(1580) Else .TextMatrix(man_col_t_, 10) = StringTable.GetString2(8578)
                                If RowAmounts(rowSlot) <> 0 Then .TextMatrix(man_col_t_, 11) = AmountFormatter.FormatDecimal(RowAmounts(rowSlot), 2) Else .TextMatrix(man_col_t_, 11) = ""
                                If RowFlags(rowSlot) <> 0 Then .TextMatrix(man_col_t_, 13) = RowFlags(rowSlot).ToString Else .TextMatrix(man_col_t_, 13) = ""
                                man_col_t_ = man_col_t_ + 1
                                ' The check runs after every written row, so the row at index
                                ' MAX_RIGHE_FATTURA - 1 is the last one filled before the message.
                                If man_col_t_ >= MAX_RIGHE_FATTURA Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & MAX_RIGHE_FATTURA.ToString & StringTable.GetString2(62292), vbInformation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    Exit Sub
                                End If
                            End If
                        End With
                    Next detailIndex

                    ' The totals are read again for each matching record, so the boxes show the
                    ' last record's values.
                    txtNonImponibile.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30010))), 2)
                    txtIVA.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28908))), 2)
                    txtImponibile.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30032))), 2)
                    txtTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))), 2)
                    txtNetto.Text = AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91574))), 2)

                    ' These form fields are set from the same record as the total boxes above.
                    StampDuty = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91488)))
                    TotalAmountDue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91664)))
                    NetAmountRaw = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91688)))
                    reverseCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                    invoiceDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91712))
                    supplierCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91736))
                Else
                    ' Once a record's key differs, no later record can match under the index order
                    ' set above, so the loop ends.
                    Exit Do
                End If
                ' The skip comes before the Eof check. Reaching the end after the last record ends
                ' the loop with all matching records processed.
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                ' The next record's slot range starts 15 higher, which also moves it closer to the
                ' tother < 1465 limit.
                tother = tother + 15
                pageCount = pageCount + 1
            Loop
            ' The normal path closes only the current area with sx_Close, while the error paths
            ' use sx_CloseAll.
            Apollo.ApolloAPI.sx_Close()

            lastRow = man_col_t_ - 1
            ' These are called only once the grid is complete. The row-limit exits skip them.
            RefreshGridDetails()
            RecalculateTotals(False)

            ' The cursor goes to the first row with an empty first column. If every row is filled,
            ' pav_tag stays 0 and the cursor goes to row 0.
            pav_tag = 0
            For rowIndex = 0 To flexFatture.RowCount - 1
                If Trim(flexFatture.TextMatrix(rowIndex, 0)) = "" Then
                    pav_tag = rowIndex
                    Exit For
                End If
            Next rowIndex
            ' Setting Row and then Col leaves the cursor in the code column of the first free row,
            ' ready for the next entry.
            flexFatture.Row = pav_tag
            flexFatture.Col = 0
        End Sub

    End Class
End Namespace
