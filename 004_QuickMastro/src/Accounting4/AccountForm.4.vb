' Posts entries picked in a register dialog into the FlexConti grid as paired rows, and also
' handles two buttons and the running totals. ImportEntries handles each selected row in turn. It
' switches the active data file to that row's note and reads fixed-width code, amount and sign
' fields from the located record. It looks up an amount already recorded in a third table, then
' restores the original note before writing a main row and a counterpart row, each carrying the
' rounded difference. UpdateTotals reads those grid columns back to fill the three total labels
' and ItemCount. The session note must be restored before the grid is touched.
Imports Data
Imports AmountTools
Imports ControlTheming
Imports ClinicLedger
Imports ReportDialogs
Imports ApolloChecks
Imports CodeUtils
Imports Formatting
Imports DataMaintenance
Imports LedgerBalances
Imports SessionState
Imports Resources2
Imports FileServices
Imports Billing2
Imports QuickMastro.MsgBoxOverrides

Namespace Accounting4
Partial Friend Class AccountForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both accountCode and noteText are overwritten from each selected row's Title and Remarks.
    ''' Every processed selection produces one main row and one counterpart row with the same
    ''' amount, on opposite amount columns.
    ''' </summary>
    Private Sub ImportEntries(ByVal accountCode As String, ByVal noteText As String, ByVal dialog As VatRegisterForm)

        Dim tb As String, ok As String, zCodConto As String
        Dim wb As String, cellText As String
        Dim headerCode As String, savedNote As String, seekKey As String, seekPrefix As String
        Dim planCode As String, counterPlanCode As String, totalCode As String, balanceClass As String
        Dim accountLevel As Integer, levelIndex As Integer
        Dim needQuan As Decimal, needDare As String
        Dim totCode As String, totQuan As Decimal, totSign As String
        Dim description As String, movDescription As String
        Dim docType As String, docKind As String
        Dim foundQuan As Double, searchKey As String, fieldName As String
        Dim lookupCount As Integer, numText As String, memoText As String
        Dim topKey As String, headerValue As String, headerRef As String
        Dim accountValue As String, accountRef As String, codeValue As String, codeRef As String
        Dim oktotdiff As Decimal
        ' Holds the reference text returned by RecordLookup for each grid row, indexed by the same
        ' row number used in FlexConti.
        Dim CkHeadDet(100) As String
        Dim i As Integer, yy As Integer, nextRow As Integer

        ' The active note is saved once and put back both on the not-found exit and before the
        ' grid is written, so the form always ends on its own file.
        savedNote = AppState.ClientNote

        ' The array is sized from the grid row count and the selection count and then indexed by grid row.
        ReDim CkHeadDet(FlexConti.RowCount + (dialog.SelectedRows.Count + 10) * 2)

        'prima prelevo da testa di prima nota i codconto e tipomov
        For Each row As AppUtilities.RecordRow In dialog.SelectedRows

            noteText = row.Remarks
            accountCode = row.Title

            ' Setting ClientNote, copying it to ArchiveKey and calling rll_setfile always happen
            ' together; this trio is what switches the active data file.
            AppState.ClientNote = noteText
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()

            ' seekKey serves first to seek the main record and later as the prefix of the
            ' third-table search key.
            seekKey = AmountFormatter.FormatNumberText(accountCode)
            BatchRunner.OpenReportAmountColumnTable("", True)

            ' The header code comes from record 1 of the amount-column table and is reused as
            ' zCodConto, so both counterpart branches write the same code in column 0.
            Apollo.ApolloAPI.sx_Go(1)

            headerCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318292)).Trim
            zCodConto = headerCode
            Apollo.ApolloAPI.sx_Close()

            BatchRunner.OpenReportTertiaryTable("", True)
            BatchRunner.OpenReportOutputTextTable("", True)

            ' A failed seek closes every area, restores the note and leaves the whole method. The
            ' remaining selections are skipped, and rows already written stay in the grid.
            If Apollo.ApolloAPI.sx_Seek(seekKey) = 0 Then
                Apollo.ApolloAPI.sx_CloseAll()
                MsgBox(StringTable.GetString2(251568) & accountCode, MsgBoxStyle.Information, StringTable.GetString2(1720))
                AppState.ClientNote = savedNote
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                Exit Sub
            End If

            planCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
            counterPlanCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
            totalCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
            balanceClass = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
            accountLevel = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(134974))
            levelIndex = accountLevel + AppState.HeaderRowHeight

            ' Only the first character of the balance class is kept.
            balanceClass = Mid(balanceClass, 1, 1)

            ' The field is fixed-width: characters 1-7 give the code, 8-16 an encoded amount that
            ' is decoded and passed to Val, and character 17 the sign. The same layout is parsed
            ' from the second field below.
            wb = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
            tb = Mid(wb, 1, 7)
            needQuan = Val(AmountFormatter.DecodeAmountText(Mid(wb, 8, 9)))
            needDare = Mid(wb, 17, 1)

            wb = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134958))
            totCode = Mid(wb, 1, 7)
            totQuan = Val(AmountFormatter.DecodeAmountText(Mid(wb, 8, 9)))
            totSign = Mid(wb, 17, 1)

            description = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866)).Trim

            ' The sign character picks the prefix of movDescription, which becomes the text of the
            ' counterpart row.
            If needDare = StringTable.GetString2(46) Then
                movDescription = StringTable.GetString2(318312) & description
            Else
                movDescription = StringTable.GetString2(318322) & description
            End If

            seekPrefix = seekKey

            ' Padding then cutting to four characters makes the type match the four-character case
            ' values, so "AB" becomes "AB  ". When no case matches, docKind keeps whatever value
            ' it already had.
            docType = Mid(txtTypeDoc.Text & Space(4), 1, 4)
            Select Case docType
                Case StringTable.GetString2(318564)
                    docKind = StringTable.GetString2(318382)
                Case StringTable.GetString2(318576)
                    docKind = StringTable.GetString2(318390)
                Case StringTable.GetString2(318588)
                    docKind = StringTable.GetString2(318398)
                Case StringTable.GetString2(318600)
                    docKind = StringTable.GetString2(318406)
            End Select

            foundQuan = 0

            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

            ' With inventory tracking on and the tag present, the key is the prefix plus two
            ' spaces. Otherwise it is the prefix plus a code built from the description and
            ' docKind.
            If AppState.IsInventoryTracked And Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(318414)) > 0 Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(318414)))
                searchKey = seekPrefix & Space(2)
            Else
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(151274)))
                searchKey = LedgerOperations.BuildCodeKey(description, docKind)
                searchKey = seekPrefix & searchKey
            End If

            ' The key is trimmed before the seek, so the two padding spaces of the first branch
            ' are dropped. On a hit, the amount is read from positions 8-16 of the same field
            ' layout used for needQuan. On a miss, foundQuan stays 0.
            If Apollo.ApolloAPI.sx_Seek(Trim(searchKey)) <> 0 Then
                fieldName = StringTable.GetString2(135150)
                wb = Apollo.ApolloAPI.sx_GetString(fieldName)
                foundQuan = Val(AmountFormatter.DecodeAmountText(Mid(wb, 8, 9)))
            Else
                LastSearchResult = CStr(0)
            End If

            Apollo.ApolloAPI.sx_Close()

            ' Each of the three lookups leaves its reference in memoText, which is copied out at
            ' once because the next call reuses it.
            lookupCount = 0
            numText = ""
            memoText = ""

            headerValue = headerCode
            topKey = headerCode
            RecordLookup.LoadRecordBatch(topKey, headerValue, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), lookupCount, memoText, True)
            headerRef = memoText

            accountValue = zCodConto
            topKey = zCodConto
            RecordLookup.LoadRecordBatch(topKey, accountValue, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), lookupCount, memoText, True)
            accountRef = memoText

            codeValue = tb
            topKey = tb
            RecordLookup.LoadRecordBatch(topKey, codeValue, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), lookupCount, memoText, True)
            codeRef = memoText

            Apollo.ApolloAPI.sx_CloseAll()

            ' The posted amount is what is needed minus what is already found, rounded to two
            ' places. For example, 150.456 - 50.2 = 100.256 gives 100.26.
            oktotdiff = System.Math.Round(needQuan - foundQuan, 2)

            ' The note is restored before writing the grid so later reads on the form use the
            ' original file.
            AppState.ClientNote = savedNote
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()

            'inserisco riga e la compilo
            With FlexConti
                ' The first row with a blank column 0 is reused. Only when none exists is a row
                ' appended, and the value returned by AddItem serves as its index.
                yy = -1
                For i = 0 To FlexConti.RowCount - 1
                    ok = .TextMatrix(i, 0)
                    If Trim(ok) = "" Then
                        yy = i
                        Exit For
                    End If
                Next
                If yy < 0 Then
                    yy = .AddItem("", -1)
                End If
                If yy >= 0 Then
                    i = yy
                    ' Main row layout: column 0 holds the code, column 1 its trimmed value, and
                    ' column 4 the description padded or cut to exactly 25 characters.
                    .TextMatrix(i, 1) = Trim(codeValue)
                    .TextMatrix(i, 0) = tb

                    .TextMatrix(i, 4) = Mid(description & Space(25), 1, 25)

                    CkHeadDet(i) = codeRef
                    ' On a matching sign, the difference goes in column 3 and the counterpart row
                    ' takes it in column 2; otherwise the sides are swapped. Either way, column 2
                    ' and column 3 totals rise by the same amount.
                    If needDare = StringTable.GetString2(64) Then
                        .TextMatrix(i, 3) = AmountFormatter.FormatDecimal(oktotdiff, 2)

                        nextRow = i
                        ' The counterpart search starts just after the main row and moves forward,
                        ' appending rows once past the end, until it finds a blank column 0. The
                        ' counterpart therefore always lies below its main row.
                        Do
                            nextRow = nextRow + 1
                            If nextRow > .RowCount - 1 Then
                                .AddItem("", -1)
                            End If
                            cellText = .TextMatrix(nextRow, 0)
                            If Trim(cellText) = "" Then
                                .TextMatrix(nextRow, 4) = Mid(movDescription & Space(25), 1, 25)
                                .TextMatrix(nextRow, 0) = headerCode
                                .TextMatrix(nextRow, 1) = headerValue
                                .TextMatrix(nextRow, 2) = AmountFormatter.FormatDecimal(oktotdiff, 2)
                                ' Both branches store the header reference for the counterpart
                                ' row, while the main row holds the code reference.
                                CkHeadDet(nextRow) = headerRef
                                Exit Do
                            End If
                        Loop
                    Else
                        .TextMatrix(i, 2) = AmountFormatter.FormatDecimal(oktotdiff, 2)

                        nextRow = i
                        Do
                            nextRow = nextRow + 1
                            If nextRow > .RowCount - 1 Then
                                .AddItem("", -1)
                            End If
                            cellText = .TextMatrix(nextRow, 0)
                            If Trim(cellText) = "" Then
                                .TextMatrix(nextRow, 4) = Mid(movDescription & Space(25), 1, 25)
                                .TextMatrix(nextRow, 0) = zCodConto
                                .TextMatrix(nextRow, 1) = accountValue
                                .TextMatrix(nextRow, 3) = AmountFormatter.FormatDecimal(oktotdiff, 2)
                                CkHeadDet(nextRow) = headerRef
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' After both checks pass, one of four document types opens the balance form directly with a
    ''' fixed sort key. Any other type first asks for sort order, mode and zero-balance option in
    ''' ReportOptionsDialog.
    ''' </summary>
    Private Sub OnOpenDocumentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNonSaldate.Click
        Dim OpenTabell As String = ""
        If ApolloValidator.ValidateItemCode(StringTable.GetString2(318624)) = False Then Exit Sub

        If DatabaseMaintenance.ReadStoredValue() = StringTable.GetString2(106) Then
            MsgBox(StringTable.GetString2(318642), MsgBoxStyle.Information, StringTable.GetString2(1720))

            Exit Sub
        End If

        Dim xzz As Object

        Dim one As New LedgerBalanceForm
        Dim KeyPass As String, BttIndicativo As String
        Dim FileID As String = AppState.CurrencyCode
        Dim FileDett As String = AppState.CurrencySymbol

        KeyPass = StringTable.GetString2(360) : Dim bolconto As Boolean = True

        xzz = StringTable.GetString2(272088)

        OpenTabell = Trim(DocumentType)

        ' Two of the four types select one report mode and the other two select the second mode.
        If OpenTabell = StringTable.GetString2(318876) Or OpenTabell = StringTable.GetString2(79058) Or OpenTabell = StringTable.GetString2(282214) Or OpenTabell = StringTable.GetString2(282200) Then
            If OpenTabell = StringTable.GetString2(318876) Or OpenTabell = StringTable.GetString2(282200) Then
                BttIndicativo = StringTable.GetString2(272102)

            Else
                BttIndicativo = StringTable.GetString2(272112)
            End If

            one.ReportMode = BttIndicativo
            ' The two text fields receive the session's currency code and currency symbol.
            one._startDateText = FileID
            one._endDateText = FileDett
            one.Visible = False
            one._isFilterEnabled = bolconto
            one.SetReportName(KeyPass)
            one.ApplyReadOnlyMode()
            one.ShowDialog()

        Else
            Dim two As New ReportOptionsDialog() : two.ShowDialog()
            ' Leaving the options dialog with Escape skips the balance form. The options dialog is
            ' disposed in either case.
            If two.ExitCode <> Keys.Escape Then
                KeyPass = two.SortOrder
                BttIndicativo = two.ClientType
                bolconto = two.IncludeZeroBalances

                one._startDateText = FileID
                one._endDateText = FileDett
                one.Visible = False
                one.ReportMode = BttIndicativo
                one._isFilterEnabled = bolconto
                one.SetReportName(KeyPass)
                one.ApplyReadOnlyMode()
                one.ShowDialog()
            End If
            two.Dispose()

        End If
        ' The balance form is closed on every path that reaches here, including when it was never
        ' shown.
        one.Close()

    End Sub
    ''' <summary>
    ''' A non-blank AttachmentPath takes precedence. The file name is used only when the path is
    ''' blank, and nothing opens when both are blank.
    ''' </summary>
    Private Sub OnOpenFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAllegato.Click

        If Trim(AttachmentPath) = "" Then
            If Trim(AttachmentFileName) <> "" Then
                AppHelpers.OpenFileExternally("", AttachmentFileName)
            End If
        Else
            AppHelpers.OpenFileExternally(AttachmentPath, "")
        End If
    End Sub

    ''' <summary>
    ''' Sums column 2 and column 3 over rows whose column 0 is filled and shows both sums and their
    ''' rounded difference. Text is normalized before Val, which reads only a period as the decimal
    ''' point. For instance, a main row with 100.26 in column 3 and its counterpart with 100.26 in
    ''' column 2 add nothing to the difference.
    ''' </summary>
    Public Sub UpdateTotals()

        Dim i As Integer
        Dim totdare, totavere, dareavere As Decimal
        totdare = 0 : totavere = 0
        Dim j As Short = 0

        With FlexConti
            For i = 0 To .RowCount - 1
                If Trim(.TextMatrix(i, 0)) <> "" Then
                    totdare = totdare + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 2)))
                    totavere = totavere + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 3)))
                    j = j + 1
                End If
            Next
        End With
        ' All three labels use the same format string and culture from the string table, so they
        ' display alike whatever the machine's locale.
        lblProgDare.Text = totdare.ToString(StringTable.GetString2(1490), New Globalization.CultureInfo(StringTable.GetString2(318886)))
        lblProgAvere.Text = totavere.ToString(StringTable.GetString2(1490), New Globalization.CultureInfo(StringTable.GetString2(318886)))

        dareavere = System.Math.Round(totdare - totavere, 2)
        lblProgDiff.Text = dareavere.ToString(StringTable.GetString2(1490), New Globalization.CultureInfo(StringTable.GetString2(318886)))
        ' ItemCount is the number of filled rows, passed through zero-decimal formatting and then
        ' CInt.
        ItemCount = CInt(AmountFormatter.FormatDecimal(j, 0))

    End Sub

End Class
End Namespace
