' Cancels the invoice whose number is in InvoiceNumberTextBox, after the user confirms, and cleans
' up related data in the current and previous year. OnOkClick opens the table chosen by ActionKind
' and checks the last record for the session date against the entered number. It then runs
' CancelInvoiceAmounts, deletes every matching record, and hands related lock-file keys to a
' reconciliation routine through CollectAndDeleteRecords. It also resets a reference field in both
' years' archives and rebuilds balances. ValidateAndLoad must run first, because it makes cmdOK
' visible, and _suppressWarnings stays set while either method rewrites data.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	Private Sub OnOkClick()
        Dim expectedKey As String

        Dim periodText As String

        Dim invoiceNumber As String

        Dim canReset As Boolean
        Dim yearIndex As Integer
        Dim keyPrefix As String
        Dim query As String
        Dim numberText As String
        Dim lastNumber As String
        Dim flagChar As String
        Dim savedYear As String
        Dim areaHandle As Integer
        Dim recordCount As Integer
        Dim dateLiteral As String
        Dim referenceText As String
        ' cmdOK only becomes visible in ValidateAndLoad, so this guard stops a cancel before an
        ' invoice number has been validated and loaded.
        If cmdOK.Visible = False Then Exit Sub

        If MsgBox(Resources2.StringTable.GetString2(63172), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

        ' Every exit after this point clears the flag again, including the aborts at the
        ' empty-query and user-declined checks.
        _suppressWarnings = True

        ' ActionKind values 1 to 4 each open their own table; any other value opens nothing here.
        Select Case ActionKind
            Case 1
                Call Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
            Case 2
                Call Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
            Case 3
                Call Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
            Case 4
                Call Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
        End Select

        periodText = SessionState.AppState.CurrencyCode
        ' Takes characters 1-2, 4-5 and 7-10 of the session value, joins them with separator
        ' string 684 and wraps them in string 1978. For example, "12-34-5678" gives the pieces
        ' "12", "34" and "5678".
        dateLiteral = Resources2.StringTable.GetString2(1978) & Mid(periodText, 1, 2) & Resources2.StringTable.GetString2(684) & Mid(periodText, 4, 2) & Resources2.StringTable.GetString2(684) & Mid(periodText, 7, 4) & Resources2.StringTable.GetString2(1978)
        query = Resources2.StringTable.GetString2(54522) & dateLiteral & Resources2.StringTable.GetString2(54702)
        areaHandle = sx_Query(query)
        recordCount = sx_QueryRecCount
        ' Moving to the bottom makes the field reads below come from the last record of the query
        ' result; an empty result sets Eof and aborts the cancel.
        sx_GoBottom()
        If sx_Eof <> 0 Then
            _suppressWarnings = False
            sx_CloseAll()
            Exit Sub
        End If

        lastNumber = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
        flagChar = sx_GetString(Resources2.StringTable.GetString2(59848)).Trim

        ' If the entered number is not the last one recorded, the user must explicitly agree to
        ' continue; answering No aborts with nothing changed.
        If Not (lastNumber = InvoiceNumberTextBox.Text) Then
            sx_Close()
            If MsgBox(Resources2.StringTable.GetString2(97660), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                _suppressWarnings = False
                Exit Sub
            End If
        End If
        ' Closes every area, so the table for ActionKind has to be reopened after
        ' CancelInvoiceAmounts.
        sx_CloseAll()

        Call CancelInvoiceAmounts()

        Select Case ActionKind
            Case 1
                Call Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
            Case 2
                Call Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
            Case 3
                Call Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
            Case 4
                Call Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
        End Select

        ' Seeks repeatedly so that every record keyed by the invoice number is removed, not just
        ' the first one, with a pack after each delete.
        Do While sx_Seek(InvoiceNumberTextBox.Text) <> 0
            sx_Delete()
            sx_Pack()
        Loop
        sx_Pack()
        sx_Close()

        numberText = InvoiceNumberTextBox.Text
        ' kindText is ActionKind formatted with format string 1580, which must match how the
        ' lock-file filter stores the kind.
        Call CollectAndDeleteRecords(numberText, SessionState.AppState.ClientNote, ActionKind.ToString(Resources2.StringTable.GetString2(1580)))

        savedYear = SessionState.AppState.ClientNote
        invoiceNumber = Trim(InvoiceNumberTextBox.Text)
        ' Runs twice, for the previous year and then the session year; with savedYear "10",
        ' yearIndex takes 9 and then 10. Each pass repoints the session year and archive key, and
        ' rll_setfile relies on both to resolve the file.
        For yearIndex = Val(savedYear) - 1 To savedYear
            SessionState.AppState.ClientNote = yearIndex.ToString(Resources2.StringTable.GetString2(498))
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

            Call FileServices.FileSetup.rll_setfile()
            ' A year whose file does not exist is skipped entirely.
            If IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
                Select Case ActionKind
                    Case 1
                        Call Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
                    Case 2
                        Call Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
                    Case 3
                        Call Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
                    Case 4
                        Call Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
                End Select

                sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(61350)))
                If sx_Seek(invoiceNumber) <> 0 Then
                    canReset = True
                    referenceText = sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
                    ' Padding to six characters makes Mid return a space rather than an empty
                    ' string for short references; "ABC" yields a space as the flag character.
                    flagChar = Mid(referenceText & Space(6), 6, 1)
                    keyPrefix = Mid(referenceText, 1, 5)

                    If (flagChar = Resources2.StringTable.GetString2(330)) Or (flagChar = Resources2.StringTable.GetString2(480)) Then
                        ' For the earlier year, the reference is reset only if the whole field
                        ' equals the invoice number, separator 684 and the session year. This
                        ' keeps the reset to records that belong to this cancelled invoice.
                        If yearIndex < Val(savedYear) Or Len(keyPrefix) > 5 Then
                            keyPrefix = sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
                            canReset = False
                            expectedKey = invoiceNumber & Resources2.StringTable.GetString2(684) & savedYear
                            If keyPrefix = expectedKey Then canReset = True
                        End If
                        If canReset Then
                            ' Overwrites the reference field (length 1024) with string 94598, and
                            ' commits so the change is written before the area is closed.
                            sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                            sx_Commit()
                        End If
                    End If
                End If

                sx_Close()
            End If
        Next
        
        savedYear = SessionState.AppState.ClientNote
        invoiceNumber = Trim(InvoiceNumberTextBox.Text)
        For yearIndex = Val(savedYear) - 1 To savedYear
            SessionState.AppState.ClientNote = yearIndex.ToString(Resources2.StringTable.GetString2(498))
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

            Call FileServices.FileSetup.rll_setfile()
            If IO.File.Exists(SessionState.AppState.ReportDestinationText) Then

                ' Same year scan, but the area comes from ResolveActionCode. A result of -1
                ' reports an error and stops the scan, and the session year is still restored
                ' below.
                areaHandle = Lookup.ScheduleHelper.ResolveActionCode(Resources2.StringTable.GetString2(50548), ActionKind, Resources2.StringTable.GetString2(390))
                If areaHandle = -1 Then
                    MsgBox(Resources2.StringTable.GetString2(96376), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
                    Exit For
                End If
                sx_Select(areaHandle)
                sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(61350)))
                If sx_Seek(invoiceNumber) <> 0 Then
                    canReset = True
                    referenceText = sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
                    flagChar = Mid(referenceText & Space(6), 6, 1)
                    keyPrefix = Mid(referenceText, 1, 5)

                    If (flagChar = Resources2.StringTable.GetString2(330)) Or (flagChar = Resources2.StringTable.GetString2(480)) Then
                        If yearIndex < Val(savedYear) Or Len(keyPrefix) > 5 Then
                            keyPrefix = referenceText
                            canReset = False
                            expectedKey = invoiceNumber & Resources2.StringTable.GetString2(684) & savedYear
                            If keyPrefix = expectedKey Then canReset = True
                        End If
                    End If
                    ' Unlike the first scan, this check sits outside the flag test, so a found
                    ' record whose flag matches neither value is reset as well.
                    If canReset Then
                        sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                        sx_Commit()
                    End If
                End If

                sx_Close()

            End If
        Next

        ' Restores the session year and archive key changed by both loops and re-resolves the
        ' file, so later code works on the current year again.
        SessionState.AppState.ClientNote = savedYear
        SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
        Call FileServices.FileSetup.rll_setfile()

        Dim isKind1 As Boolean
        Dim isKind2 As Boolean
        Dim isKind3 As Boolean
        Dim isKind4 As Boolean

        ' Exactly one flag is True for ActionKind 1 to 4; any other value passes all False to
        ' RebuildBalances.
        isKind1 = False
        isKind2 = False
        isKind3 = False
        isKind4 = False
        If ActionKind = 1 Then isKind1 = True
        If ActionKind = 2 Then isKind2 = True
        If ActionKind = 3 Then isKind3 = True
        If ActionKind = 4 Then isKind4 = True
        Call Ledger.Batch.AdjustmentBatch.RebuildBalances(False, "", "", "", isKind1, isKind2, isKind3, isKind4)

        ' The document is saved only when a non-blank note exists, and it is given an empty
        ' attachment path.
        If Trim(TemporaryNote) <> "" Then
            _attachmentPath = ""
            Call AmountTools.AppHelpers.SaveDocument(_attachmentPath, TemporaryNote)
        End If

        _suppressWarnings = False
    End Sub

    ''' <summary>
    ''' Opens the lock-file table, filters it by invoice number, year and kind, and deletes every
    ''' matching record. Along the way it builds a list of key values, which goes to
    ''' Mondo_ImportaSaldo_sub only when at least one was found.
    ''' </summary>
    Private Sub CollectAndDeleteRecords(ByVal invoiceNumber As String, ByVal yearText As String, ByVal kindText As String)

        Dim fieldC As String
        Dim fieldB As String
        Dim fieldA As String
        Dim filterText As String
        Dim queryResult As Integer
        Dim recordCount As Integer
        Dim valueIndex As Integer
        Dim keyValue As String
        ' Holds up to 10001 keys, indexes 0 to 10000.
        Dim values(10000) As String

        Call Data.BatchRunner.OpenNextNumeroLockFileTable(Resources2.StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(61350)))
        filterText = Resources2.StringTable.GetString2(62956) & invoiceNumber & Resources2.StringTable.GetString2(62982) & yearText & Resources2.StringTable.GetString2(63026) & kindText & Resources2.StringTable.GetString2(97556)

        sx_SetFilter(filterText)
        queryResult = sx_Query(filterText)
        recordCount = sx_QueryRecCount
        values(0) = ""
        If recordCount > 0 Then
            valueIndex = 0
            Do
                If sx_Eof <> 0 Then Exit Do
                fieldA = sx_GetString(Resources2.StringTable.GetString2(61510)).Trim
                fieldB = sx_GetString(Resources2.StringTable.GetString2(61490)).Trim
                fieldC = sx_GetString(Resources2.StringTable.GetString2(61528)).Trim
                keyValue = sx_GetString(Resources2.StringTable.GetString2(61448))
                ' Only a key that differs from the previous one starts a new slot, so repeats are
                ' dropped only when they are adjacent: keys A, A, B, A give A, B, A.
                If values(valueIndex) = "" Then
                    values(valueIndex) = keyValue
                Else
                    If values(valueIndex) <> keyValue Then
                        valueIndex = valueIndex + 1
                        values(valueIndex) = keyValue
                    End If
                End If
                sx_Delete()
                ' Skip moves to the next filtered record after each delete; the pack after the
                ' loop removes the deleted records physically.
                sx_Skip(1)
            Loop
            sx_Pack()
        End If
        sx_Close()
        ' An empty first slot means no records matched, so the reconciliation call is skipped.
        If Trim(values(0)) <> "" Then
            Call AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(values)
        End If

    End Sub

    ''' <summary>
    ''' Returns False, with a message, when the invoice number is blank. Otherwise it normalises the
    ''' number, enables cancelling and loads the invoice data.
    ''' </summary>
    Public Function ValidateAndLoad() As Boolean

        Dim numberText As String
        ValidateAndLoad = True
        If Trim(InvoiceNumberTextBox.Text) = "" Then
            ValidateAndLoad = False
            MsgBox(Resources2.StringTable.GetString2(54432), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Function
        End If
        ' Skipped while a rewrite is already in progress; the flag is held on while the text box
        ' is changed.
        If _suppressWarnings = False Then
            _suppressWarnings = True
            numberText = InvoiceNumberTextBox.Text
            ' Val reads the leading number and format 894 re-renders it, so "  42abc" becomes 42
            ' in that format; the result is also stored in DocumentType2.
            InvoiceNumberTextBox.Text = Val(numberText).ToString(Resources2.StringTable.GetString2(894))
            DocumentType2 = InvoiceNumberTextBox.Text
            _suppressWarnings = False

            ' Showing cmdOK is what lets OnOkClick proceed, and locking the text box keeps the
            ' number fixed for the cancel.
            cmdOK.Visible = True
            InvoiceNumberTextBox.Enabled = False

            ' IsLoaded is True only while LoadInvoiceData2 runs.
            IsLoaded = True

            Call LoadInvoiceData2()
            Me.frameAllegati.Visible = True

            IsLoaded = False
        End If

    End Function

End Class
End Namespace
