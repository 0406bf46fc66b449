' Fills the deferred-VAT entry form from the document type held in AccountCodePrefix. The type
' code decides which buttons, frames and checkboxes show, and whether the accounts grid is cleared
' or loaded from the stored record for that code. Loading seeks the type code in a data table,
' reads the header fields and the third-party and income flags, then reads up to nine account
' slots into grid rows 0 to 8 and _rowDescriptions. Every Apollo table opened on the way is closed
' with sx_CloseAll before the registration and document dates are set from the session stamp.
Option Strict Off
Option Explicit On
Namespace AccountEntry
Partial Friend Class DeferredVatForm
	Inherits System.Windows.Forms.Form
	Private Sub RefreshInvoiceView()
		Dim serviceText As String
		Dim rowDescription As String
		Dim accountDescription As String
		Dim lookupResult As Integer
		Dim column3Total As Decimal
		Dim column2Total As Decimal
		Dim rowNote As String
		Dim rowFlag As String
		Dim rowSign As String
		Dim formattedAmount As String
		Dim accountCode As String
		Dim noteField As String
		Dim flagField As String
		Dim signField As String
		Dim amountField As String
		Dim accountField As String
		Dim noteKey As String
		Dim flagKey As String
		Dim signKey As String
		Dim amountKey As String
		Dim accountKey As String
		Dim rowIndex As Integer
		Dim incomeFlag As String
		Dim thirdPartyFlag As String
		Dim extraField4 As String
		Dim extraField3 As String
		Dim extraField2 As String
		Dim extraField1 As String
		Dim bpstField As String
		Dim firstField As String
		Dim lastField As String
		Dim qonField As String
		Dim bodyField As String
		Dim docType As String
		Dim lastFilledRow As Integer
		Dim normalizedAmount As String
		Dim amount As Decimal
		Dim amountText As String
		' Nothing is refreshed once the form is closing, accepted or cancelled, so a late call
		' cannot overwrite controls the user has already confirmed or dropped.
		If IsClosing = True Or IsAccepted = True Or IsCancelled = True Then
			Exit Sub
		End If
		txtTypeDoc.Text = AccountCodePrefix
		' The code is upper-cased once here, so every prefix test below is case-insensitive while
		' txtTypeDoc keeps the text as entered.
		docType = UCase(AccountCodePrefix)
		' Padding with spaces before Mid makes each slice the requested length even for short
		' codes: "M" becomes "M    ", whose first two characters "M " do not match "MM". This line
		' only ever shows cmdBancarie; nothing in this method hides it again.
		If Mid(docType & Space(5 - 1), 1, 2) = "MM" Or Mid(docType & Space(5), 1, 5) = Resources2.StringTable.GetString2(282214) Then cmdBancarie.Visible = True
		chkCompensoTerzi.CheckState = System.Windows.Forms.CheckState.Unchecked
		' Mode "I" is the default; it becomes "E" only when the type falls outside the list tested
		' further down.
		CurrentMode = "I"
		chkSuReddito.CheckState = System.Windows.Forms.CheckState.Checked
		'scadenzario
		If SessionState.AppState.ScheduleEnabled = True Then
			chkScadenzario.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			chkScadenzario.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If

		' The income checkbox stays editable only when the session CacheMinutes value is exactly
		' 4; with any other value it keeps the state set above or loaded from the record.
		If Not (SessionState.AppState.CacheMinutes = 4) Then chkSuReddito.Enabled = False
        ' These types (F+FT, F+FDT, MM and the string-table code 282214) get the deferred-VAT
        ' layout: help frame, invoice list button and frame, with the schedule checkbox hidden.
        If Mid(docType & Space(4), 1, 4) = "F+FT" Or Mid(docType & Space(5), 1, 5) = "F+FDT" Or Mid(docType & Space(4), 1, 2) = "MM" Or Mid(docType & Space(5), 1, 5) = Resources2.StringTable.GetString2(282214) Then 'OK, MODIFICATO IL 17/10/2023
            cmdIvaEsigDiff.Visible = True
            FrameHelp.Visible = True
            chkScadenzario.Visible = False
            cmdListaFatture.Visible = True
            frameListaFT.Visible = True
            ' When the session ReportOwnerText equals string-table entry 106, the tab control is
            ' hidden and the two labels explain the conversion. Otherwise the deferred-VAT button
            ' is hidden again and the tab control and txtTotIncPg stay usable.
            If SessionState.AppState.ReportOwnerText = Resources2.StringTable.GetString2(106) Then
                TabControl1.Visible = False
                LabelIVADIFFERITA.Text = "Passaggio d'iva da differita ad " & cmdIvaEsigDiff.Text & "                 Assicurarsi che il documento da modificare sia la FT di dove le consegne sono state fatte.? ..o altrimenti"
                LabelIVADIFFERITA2.Text = "Annullare l'operazione e andare sulla ft originale e fare la conversione codice iva prima di effettuare la nota di credito."
            Else
                cmdIvaEsigDiff.Visible = False
                cmdListaFatture.Visible = True
                TabControl1.Visible = True
                txtTotIncPg.CtlEnabled = True
            End If
        Else
            cmdIvaEsigDiff.Visible = False
            FrameHelp.Visible = False
            chkScadenzario.Visible = True
        End If
        ' Loading happens only for types outside this list; any type in it, including BF, BOL,
        ' BOLLO, RBF, FAT, FTC and the deferred-VAT codes, goes to the clearing branch at the end.
        ' Each test slices a padded copy, so a three-letter code such as "BOL" is compared as "BOL
        ' " where a five-character prefix is checked.
        If Mid(docType & Space(5), 1, 2) <> "BF" And docType <> "BOLLO" And docType <> "BOL" And Mid(docType & Space(5), 1, 3) <> "RBF" And Mid(docType & Space(5), 1, 3) <> "FAT" And Mid(docType & Space(5), 1, 3) <> "FTC" And Mid(docType & Space(5), 1, 4) <> "F+FT" And Mid(docType & Space(5), 1, 2) <> "MM" And Mid(docType & Space(5), 1, 5) <> "F+FDT" And Mid(docType & Space(5), 1, 5) <> Resources2.StringTable.GetString2(282214) Then
            CurrentMode = "E"
            ' Amount columns 2 and 3 start on the grid's default back colour; rows that receive an
            ' amount, or that are blank, are repainted with the panel colour below.
            With FlexConti
                .DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                For gridRow As Integer = 0 To .RowCount - 1
                    For gridCol As Integer = 2 To 3
                        'aggiorno col prima col ondef
                        .CellBack(gridRow, gridCol, gridRow, gridCol) = .DefaultCellStyle.BackColor
                    Next
                Next
            End With
            ' Codes that do not start with "F" are read through the ordered-group table and the
            ' FourthCursor2 cursor. Codes starting with "F" take the invoice branch, which uses a
            ' different table and cursor.
            If Mid(docType & Space(5), 1, 1) <> "F" AndAlso IsCancelled = False AndAlso IsAccepted = False AndAlso IsClosing = False Then
                Data.BatchRunner.RunOrderedGroupBatch("", True)
                ' A blank code is never sought. An empty or failed seek goes to the Else branch,
                ' which only repaints columns 2 and 3 and leaves the grid text as it was.
                If docType.Trim() <> "" AndAlso Apollo.ApolloAPI.sx_Seek(docType) <> 0 Then
                    bodyField = Apollo.ApolloAPI.sx_GetString("pBdy")
                    mskDeskOp.Text = Apollo.ApolloAPI.sx_GetString("pSrv").Trim
                    qonField = Apollo.ApolloAPI.sx_GetString("pQonLF")
                    lastField = Apollo.ApolloAPI.sx_GetString("pLast")
                    firstField = Apollo.ApolloAPI.sx_GetString("pFirst")
                    bpstField = Apollo.ApolloAPI.sx_GetString("pBPST")
                    extraField1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080))
                    extraField2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088))
                    extraField3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096))
                    extraField4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104))
                    'tipo scadenzario
                    thirdPartyFlag = Apollo.ApolloAPI.sx_GetString("PQONAZ").Trim 'lettura dallo scadenzario Qon dell flag
                    chkCompensoTerzi.CheckState = System.Windows.Forms.CheckState.Unchecked
                    If thirdPartyFlag = Resources2.StringTable.GetString2(106) Then chkCompensoTerzi.CheckState = System.Windows.Forms.CheckState.Checked
                    ' Unlike the third-party flag, this value is compared without trimming, so
                    ' surrounding spaces make the income checkbox end up unchecked.
                    incomeFlag = Apollo.ApolloAPI.sx_GetString("PQONFI")
                    If incomeFlag = Resources2.StringTable.GetString2(106) Then
                        chkSuReddito.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkSuReddito.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    ' If the tertiary table does not open, the grid rows and _rowDescriptions keep
                    ' their previous contents.
                    If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                        lastFilledRow = 0
                        ' Slot n of the record (fields PAGCn, SEgnn, PHgnn, uEntpn, IPigzpn for n
                        ' from 1 to 9) fills grid row n-1 and _rowDescriptions(n-1). The grid and
                        ' that array must therefore hold at least nine rows.
                        For rowIndex = 1 To 9
                            ' The cursor is selected again at the top of each pass because the
                            ' record lookup later in the pass runs between field reads.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FourthCursor2)
                            accountKey = "PAGC" & Trim(Str(rowIndex))
                            amountKey = "SEgn" & Trim(Str(rowIndex))
                            signKey = "PHgn" & Trim(Str(rowIndex))
                            flagKey = "uEntp" & Trim(Str(rowIndex))
                            noteKey = "IPigzp" & Trim(Str(rowIndex))
                            accountField = Apollo.ApolloAPI.sx_GetString(accountKey)
                            amountField = Apollo.ApolloAPI.sx_GetString(amountKey)
                            signField = Apollo.ApolloAPI.sx_GetString(signKey)
                            flagField = Apollo.ApolloAPI.sx_GetString(flagKey)
                            noteField = Apollo.ApolloAPI.sx_GetString(noteKey)
                            ' The stored fields carry one leading character that is skipped, so
                            ' the account code is characters 2 to 8 of the field.
                            accountCode = Mid(accountField, 2, 7)
                            'qui raccolgo i valori dei documenti ccontab Pag contanti e non
                            normalizedAmount = Formatting.AmountFormatter.DecodeAmountText(Mid(amountField, 2, 10))
                            amount = CDec(Val(normalizedAmount))
                            amountText = Formatting.AmountFormatter.FormatDecimal(amount, 2)
                            ' A zero amount shows string-table entry 480 instead of "0.00"; the
                            ' invoice branch below shows the formatted zero instead.
                            If amount = 0 Then amountText = Resources2.StringTable.GetString2(480)
                            rowSign = Mid(signField, 2, 1)
                            rowFlag = Mid(flagField, 2, 1)
                            rowNote = Mid(noteField, 2, 14)
                            ' An all-space code means an unused slot. Characters 2 to 8 of an
                            ' empty field give "", and Space(0) is also "", so an empty field
                            ' counts as unused too.
                            If accountCode <> Space(Len(accountCode)) Then
                                With FlexConti
                                    .TextMatrix(rowIndex - 1, 0) = accountCode
                                    ' Sign "C" puts the amount in column 2 and adds it to
                                    ' column2Total. Any other sign, blank included, puts it in
                                    ' column 3 and adds to column3Total. For example, sign "D"
                                    ' with a field holding 150 shows 150.00 in column 3.
                                    If rowSign = "C" Then
                                        .TextMatrix(rowIndex - 1, 2) = amountText
                                        .TextMatrix(rowIndex - 1, 3) = Resources2.StringTable.GetString2(480)
                                        .CellBack(rowIndex - 1, 2, rowIndex - 1, 2) = SessionState.AppState.PanelBackColor
                                        column2Total += amount
                                    Else
                                        .TextMatrix(rowIndex - 1, 2) = Resources2.StringTable.GetString2(480)
                                        .TextMatrix(rowIndex - 1, 3) = amountText
                                        .CellBack(rowIndex - 1, 3, rowIndex - 1, 3) = SessionState.AppState.PanelBackColor
                                        column3Total += amount
                                    End If
                                    .TextMatrix(rowIndex - 1, 4) = rowNote
                                End With
                                ' The description is preset to the code before the lookup, so
                                ' column 1 shows whatever accountDescription holds once
                                ' LoadRecordBatch returns. rowDescription is reset so an earlier
                                ' row's text cannot carry over.
                                lookupResult = 0 : accountDescription = accountCode : rowDescription = ""
                                CodeUtils.RecordLookup.LoadRecordBatch(accountCode, accountDescription, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), lookupResult, rowDescription, True)
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FourthCursor2)
                                FlexConti.TextMatrix(rowIndex - 1, 1) = accountDescription
                                ' _rowDescriptions stays aligned with the grid: a filled slot
                                ' stores the looked-up text and an unused slot stores "".
                                _rowDescriptions(rowIndex - 1) = rowDescription
                                ' lastFilledRow keeps the 1-based number of the last used slot,
                                ' even if unused slots lie in between.
                                lastFilledRow = rowIndex
                            Else
                                With FlexConti
                                    .TextMatrix(rowIndex - 1, 0) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 1) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 2) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 3) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 4) = Resources2.StringTable.GetString2(480)
                                    .CellBack(rowIndex - 1, 2, rowIndex - 1, 3) = SessionState.AppState.PanelBackColor
                                End With
                                _rowDescriptions(rowIndex - 1) = ""
                            End If
                        Next
                        With FlexConti
                            ' Because lastFilledRow is 1-based, painting starts at the grid row
                            ' just after the last used slot. If slots 1 to 3 are used, rows 3 to
                            ' the end get the panel colour and rows 0 to 2 keep the colours set in
                            ' the loop.
                            For gridRow As Integer = lastFilledRow To .RowCount - 1
                                For gridCol As Integer = 2 To 3
                                    'aggiorno col prima col ondef
                                    .CellBack(gridRow, gridCol, gridRow, gridCol) = SessionState.AppState.PanelBackColor
                                Next
                            Next
                        End With
                    End If
                Else
                    With FlexConti
                        For gridRow As Integer = 0 To .RowCount - 1
                            For gridCol As Integer = 2 To 3
                                'aggiorno col prima col ondef
                                .CellBack(gridRow, gridCol, gridRow, gridCol) = SessionState.AppState.PanelBackColor
                            Next
                        Next
                    End With
                End If
                ' Closing all tables here also closes those opened by the batch runner, so the
                ' next refresh reopens them from scratch.
                Apollo.ApolloAPI.sx_CloseAll()
            Else 'documento FATTURA
                ' Invoice-type codes are read from the summary-text table; no blank check is made
                ' before the seek.
                Data.BatchRunner.OpenReportSummaryTextTable("", True)
                If Apollo.ApolloAPI.sx_Seek(docType) <> 0 Then
                    bodyField = Apollo.ApolloAPI.sx_GetString("pBdy")
                    ' Unlike the other branch, the service text goes into a local variable and
                    ' mskDeskOp is left untouched.
                    serviceText = Apollo.ApolloAPI.sx_GetString("pSrv").TrimEnd()
                    qonField = Apollo.ApolloAPI.sx_GetString("pQonLF")
                    lastField = Apollo.ApolloAPI.sx_GetString("pLast")
                    firstField = Apollo.ApolloAPI.sx_GetString("pFirst")
                    bpstField = Apollo.ApolloAPI.sx_GetString("pBPST")
                    extraField1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080))
                    extraField2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088))
                    extraField3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096))
                    extraField4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104))
                    ' This branch reads the same nine field groups and fills the grid the same
                    ' way, with three differences. It reselects PrimaryCursor3 after each lookup,
                    ' it parses the amount with Val and no decoding, and it does not repaint
                    ' unused slots one by one.
                    If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                        lastFilledRow = 0
                        For rowIndex = 1 To 9
                            accountKey = "PAGC" & Trim(Str(rowIndex))
                            amountKey = "SEgn" & Trim(Str(rowIndex))
                            signKey = "PHgn" & Trim(Str(rowIndex))
                            flagKey = "uEntp" & Trim(Str(rowIndex))
                            noteKey = "IPigzp" & Trim(Str(rowIndex))
                            accountField = Apollo.ApolloAPI.sx_GetString(accountKey)
                            amountField = Apollo.ApolloAPI.sx_GetString(amountKey)
                            signField = Apollo.ApolloAPI.sx_GetString(signKey)
                            flagField = Apollo.ApolloAPI.sx_GetString(flagKey)
                            noteField = Apollo.ApolloAPI.sx_GetString(noteKey)
                            accountCode = Mid(accountField, 2, 7)
                            ' Without decoding, Val reads digits from the start of the slice and
                            ' stops at the first other character, so a value such as "12.50" gives
                            ' 12.5.
                            amount = CDec(Val(Mid(amountField, 2, 10)))
                            formattedAmount = Formatting.AmountFormatter.FormatDecimal(amount, 2)
                            rowSign = Mid(signField, 2, 1)
                            rowFlag = Mid(flagField, 2, 1)
                            rowNote = Mid(noteField, 2, 14)
                            If accountCode <> Space(Len(accountCode)) Then
                                With FlexConti
                                    .TextMatrix(rowIndex - 1, 0) = accountCode
                                    If rowSign = "C" Then
                                        .TextMatrix(rowIndex - 1, 2) = formattedAmount
                                        .TextMatrix(rowIndex - 1, 3) = Resources2.StringTable.GetString2(480)
                                        .CellBack(rowIndex - 1, 2, rowIndex - 1, 2) = SessionState.AppState.PanelBackColor
                                        column2Total += amount
                                    Else
                                        .TextMatrix(rowIndex - 1, 2) = Resources2.StringTable.GetString2(480)
                                        .TextMatrix(rowIndex - 1, 3) = formattedAmount
                                        .CellBack(rowIndex - 1, 3, rowIndex - 1, 3) = SessionState.AppState.PanelBackColor
                                        column3Total += amount
                                    End If
                                    .TextMatrix(rowIndex - 1, 4) = rowNote
                                End With
                                lookupResult = 0 : accountDescription = accountCode : rowDescription = ""
                                CodeUtils.RecordLookup.LoadRecordBatch(accountCode, accountDescription, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), lookupResult, rowDescription, True)
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor3)
                                FlexConti.TextMatrix(rowIndex - 1, 1) = accountDescription
                                _rowDescriptions(rowIndex - 1) = rowDescription
                                lastFilledRow = rowIndex
                            Else
                                ' Unused slots are cleared but not repainted here; only the
                                ' trailing loop after the last used slot sets their colour.
                                With FlexConti
                                    .TextMatrix(rowIndex - 1, 0) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 1) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 2) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 3) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(rowIndex - 1, 4) = Resources2.StringTable.GetString2(480)
                                End With
                                _rowDescriptions(rowIndex - 1) = ""
                            End If
                        Next
                        With FlexConti
                            For gridRow As Integer = lastFilledRow To .RowCount - 1
                                For gridCol As Integer = 2 To 3
                                    'aggiorno col prima col ondef
                                    .CellBack(gridRow, gridCol, gridRow, gridCol) = SessionState.AppState.PanelBackColor
                                Next
                            Next
                        End With
                    End If
                End If
                ' Closing all tables here happens even when the seek failed, so no table stays
                ' open after either branch.
                Apollo.ApolloAPI.sx_CloseAll()
            End If
        Else
            'azzero
            mskDeskOp.Text = ""
            For rowIndex = 1 To 9
                With FlexConti
                    .TextMatrix(rowIndex - 1, 0) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rowIndex - 1, 1) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rowIndex - 1, 2) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rowIndex - 1, 3) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rowIndex - 1, 4) = Resources2.StringTable.GetString2(480)
                End With
                _rowDescriptions(rowIndex - 1) = ""
            Next
            ' Every row of columns 2 and 3 is painted with the panel colour, not only the nine
            ' rows cleared above.
            With FlexConti
                For gridRow As Integer = 0 To .RowCount - 1
                    For gridCol As Integer = 2 To 3
                        'aggiorno col prima col ondef
                        .CellBack(gridRow, gridCol, gridRow, gridCol) = SessionState.AppState.PanelBackColor
                    Next
                Next
            End With
        End If
        ' These assignments run for every document type that passed the opening guard, whichever
        ' branch filled the grid.
        mskProgress.Text = CompanyCode
        ' The registration and document dates both take the session LastRunStamp, so both fields
        ' start out the same.
        mskDataReg.Text = SessionState.AppState.LastRunStamp
        mskDataDoc.Text = SessionState.AppState.LastRunStamp
    End Sub
End Class
End Namespace
