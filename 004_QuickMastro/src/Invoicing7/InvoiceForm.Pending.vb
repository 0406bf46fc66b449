' Gathers up to 30 open documents of one type for one client from the yearly archives that the
' date range spans. It fills two parallel 1-based arrays with each document number and the archive
' key it came from. To read each year, it switches the session's ClientNote and ArchiveKey to that
' year and reruns rll_setfile. At the end it puts both keys back and reruns rll_setfile, even
' after an error.
Imports Apollo.ApolloAPI

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills docNumbers and docYears (1-based, up to 30) with the distinct numbers of clientCode's
    ''' documents of docType that are still open (status 94598) and dated within fromDate..toDate,
    ''' with the archive key each came from. Archives are read oldest first, one per year of the
    ''' range; SaveInvoices then turns them into invoices.
    ''' </summary>
    Private Sub LoadPendingDocuments(docType As String, clientCode As String, fromDate As String, toDate As String, ByRef docNumbers As Object, ByRef docYears As Object)
        ' Every slot from 1 to 30 is blanked first, so no entry from an earlier call survives past
        ' the new count; slot 0 is never touched.
        For idx As Integer = 1 To 30
            docNumbers(idx) = ""
            docYears(idx) = ""
        Next
        Dim savedNote As String = SessionState.AppState.ClientNote
        ' Years are cut from fixed positions 7 to 10 of a dd/mm/yyyy text, and Val gives 0 when
        ' those characters are not digits.
        Dim firstYear As Integer = CInt(Val(Mid(fromDate, 7, 4)))
        Dim lastYear As Integer = CInt(Val(Mid(toDate, 7, 4)))
        Dim foundCount As Integer = 0
        Try
            ' Offsets count down, so 01/03/2022 to 15/06/2024 reads keys savedNote-2, savedNote-1
            ' and then savedNote. A reversed range reads only the current archive.
            For yearOffset As Integer = If(lastYear >= firstYear, lastYear - firstYear, 0) To 0 Step -1
                SessionState.AppState.ClientNote = (Val(savedNote) - yearOffset).ToString(StringTable.GetString2(498))
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                ' A year whose file is missing is skipped before any table is opened, so there is
                ' nothing to close for it.
                If Not System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then Continue For
                If docType = StringTable.GetString2(50548) Then
                    ' A BranchId outside 1 to 4 opens no table in either family.
                    Select Case BranchId
                        Case 1 : Data.BatchRunner.RunOrderFive("", True)
                        Case 2 : Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3 : Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4 : Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case BranchId
                        Case 1 : Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2 : Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3 : Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4 : Data.BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                End If
                sx_Query(StringTable.GetString2(96322))
                sx_GoTop()
                ' prevNumber restarts with each year but foundCount does not, so the cap of 30
                ' covers the whole range, and a number found in two archives is taken twice.
                Dim prevNumber As String = ""
                Do While Not sx_Eof() And foundCount < 30
                    Dim docNumber As String = sx_GetString(StringTable.GetString2(29616))
                    Dim docDate As String = sx_GetString(StringTable.GetString2(29676))
                    Dim inRange As Integer = 0
                    ' The result comes back through the first argument, and only 1 counts as
                    ' inside the range.
                    Calculations.DateChecks.IsDatePartsInRange(inRange, CInt(Val(Mid(docDate, 7, 4))), CInt(Val(Mid(docDate, 4, 2))), CInt(Val(Mid(docDate, 1, 2))),
                        firstYear, CInt(Val(Mid(fromDate, 4, 2))), CInt(Val(Mid(fromDate, 1, 2))), lastYear, CInt(Val(Mid(toDate, 4, 2))), CInt(Val(Mid(toDate, 1, 2))))
                    ' A document spans adjacent rows with one number; only its first row counts.
                    If inRange = 1 And sx_GetString(StringTable.GetString2(29592)).Trim = StringTable.GetString2(94598) _
                        And Trim(clientCode) = sx_GetString(StringTable.GetString2(29648)).Trim And docNumber <> prevNumber Then
                        ' For example, rows numbered 5, 5, 7 give two entries, 5 and 7.
                        prevNumber = docNumber
                        foundCount += 1
                        docNumbers(foundCount) = docNumber
                        ' The year slot keeps the archive key string, not the document's own date.
                        docYears(foundCount) = SessionState.AppState.ClientNote
                    End If
                    sx_Skip(1)
                Loop
                sx_CloseAll()
            Next
        Catch ex As Exception
            ' An error ends the scan of every remaining year, and the entries already found stay
            ' in the arrays.
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            sx_CloseAll()
        End Try
        ' This restore runs on both the normal and the error path, so the archive that was active
        ' on entry is selected again.
        SessionState.AppState.ClientNote = savedNote
        SessionState.AppState.ArchiveKey = savedNote
        FileServices.FileSetup.rll_setfile()
    End Sub
End Class
End Namespace
