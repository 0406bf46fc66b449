' Deletes the document shown on the form and undoes its effects across several tables chosen by
' OperationMode (1 to 4). SaveDeclaration asks for confirmation and checks that the document is
' the last one returned by a query built from a session date. It then reverses the document's
' amounts through DeductInvoiceAmounts, removes its rows, passes linked order rows to
' ExtractDistinctEntries and clears reference fields in the previous and current year archives.
' Finally it rebuilds balances and removes the attachment record and file through
' DeleteDeclarationFile. The year values in SessionState.AppState are shared state: they are
' switched for each year and restored before the final rll_setfile call.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while cmdOK is visible; once SkipDateValidation is set, every early return clears
    ''' it again.
    ''' </summary>
    Private Sub SaveDeclaration()
        If cmdOK.Visible = False Then Exit Sub
        Dim dateFilter As String
        Dim expectedRef As String
        Dim refPrefix As String
        Dim flag As String
        Dim reference As String
        Dim found As Boolean
        Dim dateText As String
        Dim queryResult As Integer
        Dim recordCount As Integer
        Dim yearIndex As Integer
        Dim lockMessage As String
        Dim invoiceNumber As String
        Dim docDate As String
        Dim lockCount As Integer

        Dim modeText As String = OperationMode.ToString(Localization.StringTable.GetString(1580))
        Dim docNumber As String = InvoiceNumberTextBox.Text
        docDate = txtDataDoc.Text
        ' A non-empty result from LookupDescriptionByYear stops everything with an error message
        ' before any table is opened or changed.
        lockMessage = Lookup.ScheduleHelper.LookupDescriptionByYear(docNumber, modeText, lockCount, docDate)
        If lockMessage <> "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(Localization.StringTable.GetString(112688), MsgBoxStyle.Critical, Localization.StringTable.GetString(1720))
            Exit Sub
        End If

        ' DefaultButton2 makes Cancel the default answer, so pressing Enter aborts the deletion.
        If QuickMastro.MsgBoxOverrides.MsgBox(Localization.StringTable.GetString(63172), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, Localization.StringTable.GetString(1720)) = MsgBoxResult.Cancel Then Exit Sub
        SkipDateValidation = True
        ' OperationMode picks which of four tables holds the document rows; the same choice is
        ' repeated after DeductInvoiceAmounts, which needs the areas closed.
        Select Case OperationMode
            Case 1
                Data.BatchRunner.OpenReportExtraColumnAETable(Localization.StringTable.GetString(70), True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBFTable(Localization.StringTable.GetString(70), True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnASTable(Localization.StringTable.GetString(70), True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnATTable(Localization.StringTable.GetString(70), True)
        End Select
        dateText = SessionState.AppState.CurrencyCode
        ' Characters 1–2, 4–5 and 7–10 of the session value are rejoined with the separator string
        ' and wrapped in delimiters, so the value is expected to have a fixed 10-character layout.
        dateFilter = Localization.StringTable.GetString(1978) & Mid(dateText, 1, 2) & Localization.StringTable.GetString(684) & Mid(dateText, 4, 2) & Localization.StringTable.GetString(684) & Mid(dateText, 7, 4) & Localization.StringTable.GetString(1978)
        Dim queryText As String = Localization.StringTable.GetString(54522) & dateFilter & Localization.StringTable.GetString(54702)
        queryResult = sx_Query(queryText)
        recordCount = sx_QueryRecCount()
        ' Moving to the bottom of the query result selects the last matching record; an empty
        ' result leaves Eof true and nothing is deleted.
        sx_GoBottom()
        If sx_Eof() Then
            SkipDateValidation = False
            sx_CloseAll()
            Exit Sub
        End If
        Dim lastNumber As String
        lastNumber = Trim(sx_GetString(Localization.StringTable.GetString(29616)))
        Dim lastStatus As String = sx_GetString(Localization.StringTable.GetString(59848)).Trim
        ' Only the last record of the query may be deleted; a mismatch with the untrimmed text box
        ' value blocks the deletion.
        If lastNumber <> InvoiceNumberTextBox.Text Then
            sx_Close()
            QuickMastro.MsgBoxOverrides.MsgBox(Localization.StringTable.GetString(112882), vbExclamation, Localization.StringTable.GetString(1720))
            SkipDateValidation = False
            Exit Sub
        End If
        ' Records with this status ask for a second Yes/No confirmation, defaulting to No.
        If lastStatus = Localization.StringTable.GetString(396) Then
            If QuickMastro.MsgBoxOverrides.MsgBox(Localization.StringTable.GetString(113038), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, Localization.StringTable.GetString(1720)) = MsgBoxResult.No Then
                sx_Close()
                SkipDateValidation = False
                Exit Sub
            End If
        End If
        sx_CloseAll()
        DeductInvoiceAmounts()
        Select Case OperationMode
            Case 1
                Data.BatchRunner.OpenReportExtraColumnAETable(Localization.StringTable.GetString(70), True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBFTable(Localization.StringTable.GetString(70), True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnASTable(Localization.StringTable.GetString(70), True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnATTable(Localization.StringTable.GetString(70), True)
        End Select
        'Trying deleting doublicate
        Do
            ' Seeking again after each delete removes every row with this number, not just the
            ' first; each delete is packed at once.
            If sx_Seek(InvoiceNumberTextBox.Text) Then
                sx_Delete()
                sx_Pack()
            Else
                Exit Do
            End If
        Loop
        sx_Pack()
        sx_Close()
        invoiceNumber = InvoiceNumberTextBox.Text
        ExtractDistinctEntries(invoiceNumber, SessionState.AppState.ClientNote, OperationMode.ToString(Localization.StringTable.GetString(1580)))
        ' Linked records are removed only when a client code is set or the intent text is not
        ' blank.
        If _clientCode <> "" Or txtDichiarazioneIntento.Text.Trim <> "" Then ControlTheming.AppUtilities.RemoveMatchingRecords(txtCliente.Text, InvoiceNumberTextBox.Text, OperationMode, SessionState.AppState.ClientNote, "")
        Dim yearText As String = SessionState.AppState.ClientNote
        Dim seekKey As String = Trim(InvoiceNumberTextBox.Text)
        Dim areaIndex As Short
        ' Visits the previous year and then the current one, e.g. a stored year of N gives N-1 and
        ' then N. Each pass rewrites ClientNote and ArchiveYear and calls rll_setfile; a year is
        ' skipped when the resulting ReportDestinationText path does not exist.
        For yearIndex = CInt(Val(yearText) - 1) To CInt(yearText)
            SessionState.AppState.ClientNote = yearIndex.ToString(Localization.StringTable.GetString(498))
            SessionState.AppState.ArchiveYear = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
                Select Case OperationMode
                    Case 1
                        Call Data.BatchRunner.OpenReportExtraColumnADTable(Localization.StringTable.GetString(70), True)
                    Case 2
                        Call Data.BatchRunner.AcquireOrderLock(Localization.StringTable.GetString(70))
                    Case 3
                        Call Data.BatchRunner.OpenReportExtraColumnAPTable(Localization.StringTable.GetString(70), True)
                    Case 4
                        Call Data.BatchRunner.RunScanSequence(Localization.StringTable.GetString(70), True)
                End Select
                sx_SetOrder(sx_TagArea(Localization.StringTable.GetString(61350)))
                If sx_Seek(seekKey) Then
                    found = True
                    reference = sx_GetString(Localization.StringTable.GetString(29592)).Trim
                    ' Padding with six spaces makes Mid return a character even for short
                    ' references: "ABC" gives a space as flag, while refPrefix takes at most the
                    ' first five characters.
                    flag = Mid(reference & Space(6), 6, 1)
                    refPrefix = Mid(reference, 1, 5)
                    If flag = Localization.StringTable.GetString(330) Or flag = Localization.StringTable.GetString(480) Then
                        ' In the older year, a record with a matching flag is cleared only if its
                        ' whole reference equals the number, the separator and the current year.
                        If yearIndex < Val(yearText) Or Len(refPrefix) > 5 Then
                            refPrefix = sx_GetString(Localization.StringTable.GetString(29592)).Trim
                            found = False
                            expectedRef = seekKey & Localization.StringTable.GetString(684) & yearText
                            If refPrefix = expectedRef Then found = True
                        End If
                        If found Then
                            ' The reference field is overwritten with a fixed value, 1024 bytes
                            ' wide, and committed immediately.
                            sx_Replace(Localization.StringTable.GetString(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Localization.StringTable.GetString(94598)))
                            sx_Commit()
                        End If
                    End If
                End If
                sx_Close()
            End If
        Next
        ' After the first loop ClientNote holds the last year visited, which is the original year
        ' in the format from string 498.
        yearText = SessionState.AppState.ClientNote
        seekKey = Trim(InvoiceNumberTextBox.Text)
        For yearIndex = CInt(Val(yearText) - 1) To CInt(yearText)
            SessionState.AppState.ClientNote = yearIndex.ToString(Localization.StringTable.GetString(498))
            SessionState.AppState.ArchiveYear = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
                ' The area for the second pass is resolved from the mode rather than opened
                ' through BatchRunner, so it is selected explicitly below.
                areaIndex = Lookup.ScheduleHelper.ResolveActionCode(Localization.StringTable.GetString(50548), OperationMode, Localization.StringTable.GetString(390))
                ' -1 means no area could be resolved, and the remaining years of this loop are skipped.
                If areaIndex = -1 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Localization.StringTable.GetString(96376), MsgBoxStyle.Critical, Localization.StringTable.GetString(2244))
                    Exit For
                End If
                sx_Select(areaIndex)
                sx_SetOrder(sx_TagArea(Localization.StringTable.GetString(61350)))
                If sx_Seek(seekKey) Then
                    found = True
                    reference = sx_GetString(Localization.StringTable.GetString(29592)).Trim
                    flag = Mid(reference & Space(6), 6, 1)
                    refPrefix = Mid(reference, 1, 5)
                    If flag = Localization.StringTable.GetString(330) Or flag = Localization.StringTable.GetString(480) Then
                        If yearIndex < Val(yearText) Or Len(refPrefix) > 5 Then
                            found = False
                            expectedRef = seekKey & Localization.StringTable.GetString(684) & yearText
                            If reference = expectedRef Then found = True
                        End If
                    End If
                    ' Unlike the first loop, a hit whose flag matches neither value keeps found
                    ' True, so its reference is cleared too.
                    If found Then
                        sx_Replace(Localization.StringTable.GetString(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Localization.StringTable.GetString(94598)))
                        sx_Commit()
                    End If
                End If
                sx_Close()
            End If
        Next
        ' Restores the session year and file setup even when the second loop left early through
        ' Exit For, so the calls below act on the current year.
        SessionState.AppState.ClientNote = yearText
        SessionState.AppState.ArchiveYear = SessionState.AppState.ClientNote
        FileServices.FileSetup.rll_setfile()
        Dim isMode1 As Boolean = False
        Dim isMode2 As Boolean = False
        Dim isMode3 As Boolean = False
        Dim isMode4 As Boolean = False
        ' Exactly one flag is True for modes 1 to 4; any other mode passes all four as False to
        ' RebuildBalances.
        If OperationMode = 1 Then isMode1 = True
        If OperationMode = 2 Then isMode2 = True
        If OperationMode = 3 Then isMode3 = True
        If OperationMode = 4 Then isMode4 = True
        Ledger.Batch.AdjustmentBatch.RebuildBalances(False, "", "", "", isMode1, isMode2, isMode3, isMode4)

        ' The key joins the formatted mode, the session year and the trimmed number; the loop
        ' below deletes every row with that key.
        Dim deleteKey As String = OperationMode.ToString(Localization.StringTable.GetString(1580)) & SessionState.AppState.ClientNote & Trim(InvoiceNumberTextBox.Text)
        If Data.BatchRunner.OpenReportExtraColumnBITable(Localization.StringTable.GetString(70), True) Then
            Do
                If sx_Seek(deleteKey) Then
                    sx_Delete()
                    sx_Pack()
                Else
                    Exit Do
                End If
            Loop
        End If
        sx_CloseAll()
        DeleteDeclarationFile(Trim(InvoiceNumberTextBox.Text))
        ' A non-blank attachment file is passed to SaveDocument after _agentCode has been cleared.
        If Trim(_attachmentFile) <> "" Then
            _agentCode = ""
            AmountTools.AppHelpers.SaveDocument(_agentCode, _attachmentFile)
        End If
        SkipDateValidation = False
    End Sub

    ''' <summary>
    ''' Deletes every row matching the document number, year and type filter and collects their
    ''' order numbers for Mondo_ImportaSaldo_sub. A new slot starts only when the order number
    ''' differs from the previous row's, so the sequence A, A, B, A yields A, B, A. Order numbers
    ''' are stored untrimmed, and the array holds indexes 0 to 10000.
    ''' </summary>
    Private Sub ExtractDistinctEntries(ByVal objTDG As String, ByVal objNumDoc As String, ByVal TipoDoc As String)
        Dim orderNumber As String
        Dim typeValue As String
        Dim numberValue As String
        Dim codeValue As String
        Dim orderIndex As Integer
        Dim recordCount As Integer
        Dim queryResult As Integer
        Dim arrNumOrdini(10000) As String

        Data.BatchRunner.OpenNextNumeroLockFileTable(Localization.StringTable.GetString(70), True)
        sx_SetOrder(sx_TagArea(Localization.StringTable.GetString(61350)))
        ' The same filter text is applied as the table filter and as the query, so Eof ends the
        ' loop after the last matching row.
        Dim filterText As String = Localization.StringTable.GetString(62956) & objTDG & Localization.StringTable.GetString(62982) & objNumDoc & Localization.StringTable.GetString(63026) & TipoDoc & Localization.StringTable.GetString(97556)
        sx_SetFilter(filterText)
        queryResult = sx_Query(filterText)
        recordCount = sx_QueryRecCount()
        arrNumOrdini(0) = ""
        If recordCount > 0 Then
            orderIndex = 0
            Do
                If sx_Eof() Then Exit Do
                codeValue = sx_GetString(Localization.StringTable.GetString(61510)).Trim
                numberValue = sx_GetString(Localization.StringTable.GetString(61490)).Trim
                typeValue = sx_GetString(Localization.StringTable.GetString(61528)).Trim
                orderNumber = sx_GetString(Localization.StringTable.GetString(61448))
                ' An empty slot is filled rather than advanced, so a blank order number in slot 0
                ' is overwritten by the next row's value.
                If arrNumOrdini(orderIndex) = "" Then
                    arrNumOrdini(orderIndex) = orderNumber
                Else
                    If arrNumOrdini(orderIndex) <> orderNumber Then
                        orderIndex = orderIndex + 1
                        arrNumOrdini(orderIndex) = orderNumber
                    End If
                End If
                sx_Delete()
                ' Each row is deleted before moving on, and the deleted rows are packed once after
                ' the loop.
                sx_Skip(1)
            Loop
            sx_Pack()
        End If
        sx_Close()

        ' A blank first slot means no orders were collected, and Mondo_ImportaSaldo_sub is not called.
        If Trim(arrNumOrdini(0)) <> "" Then
            Call AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(arrNumOrdini)
        End If
    End Sub

    ''' <summary>
    ''' Removes the index row for the document's attachment and deletes the attachment file when it
    ''' exists on disk.
    ''' </summary>
    Private Sub DeleteDeclarationFile(ByVal NumDoc As String)
        ' Any runtime error shows its description and execution resumes at the next statement, so
        ' sx_Close still runs after a failed step.
        On Error GoTo L0
        Dim pathall As String
        Dim nIdx As Integer
        Dim folderName As String

        nIdx = Data.BatchRunner.TryOpenUniqueFile(SessionState.AppState.ItemUnit, Localization.StringTable.GetString(70), Localization.StringTable.GetString(396))
        sx_SetOrder(sx_TagArea(Localization.StringTable.GetString(30350)))

        folderName = Localization.StringTable.GetString(113250) & OperationMode.ToString(Localization.StringTable.GetString(1580))
        ' Val followed by a numeric format turns the number into a fixed layout, so surrounding
        ' spaces and leading zeros in NumDoc do not change the key.
        Dim seekKey As String = OperationMode.ToString(Localization.StringTable.GetString(1580)) & Val(NumDoc).ToString(Localization.StringTable.GetString(894))
        Dim NomePdf As String
        ' Selects the area opened by TryOpenUniqueFile before seeking.
        sx_Select(nIdx)
        If sx_Seek(seekKey) Then
            NomePdf = Trim(sx_GetString(Localization.StringTable.GetString(113260)))
            sx_Delete()
            sx_Pack()
            ' The path joins ShipToAddress, a mode-specific folder name, the separator and the
            ' file name stored in the deleted row; Kill runs only if that file exists.
            pathall = SessionState.AppState.ShipToAddress & folderName & Localization.StringTable.GetString(37208) & NomePdf
            If System.IO.File.Exists(pathall) Then Kill(pathall)
        End If
        sx_Close()
        Exit Sub
L0:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description)
        Resume Next
    End Sub

End Class
End Namespace
