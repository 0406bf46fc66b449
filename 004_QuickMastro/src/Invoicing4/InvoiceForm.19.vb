' Backs an invoicing form that reads document records from indexed tables through the sx_ cursor
' calls and pushes them into form controls and shared arrays. FillDocumentList walks one archive
' per year of a date range, switching archives through AppState.CheckDigits, AppState.ArchiveKey
' and FileSetup.rll_setfile, then restores the starting archive. ApplyBalanceUpdates subtracts
' document line quantities from per-mode columns of a second table. LoadRecipients fills
' RecipientRows and the recipient combo for the client in txtCliente, and RecipientSelectedChanged
' copies the chosen row back into the recipient text boxes by index.
Imports Apollo
Imports Apollo.ApolloAPI
Imports Calculations
Imports Data
Imports FileServices
Imports GemBox.Spreadsheet
Imports Lookup
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports RalveTra
Imports Resources2
Imports SessionState
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.Http

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits Form

#Region "Variabili modulo"

#End Region

    ''' <summary>
    ''' Collects up to 30 document keys for accountCode dated between fromDate and toDate, with the
    ''' archive each came from, in documentKeys and archiveKeys (1-based, slot 0 unused). Dates are
    ''' read by position as two-digit day, two-digit month and four-digit year at characters 1, 4
    ''' and 7. With skipUnnumbered, documents whose value field reads 0 are left out.
    ''' </summary>
    Public Sub FillDocumentList(ByVal accountCode As String, ByVal fromDate As String, ByVal toDate As String,
                                     ByRef documentKeys As Object, ByRef archiveKeys As Object,
                                     ByVal skipUnnumbered As Boolean)
        On Error GoTo ErrorHandler
        Dim clw As Integer
        Dim clx As String
        Dim cly As Integer
        Dim sss As Integer
        ' Slots 1 to 30 are cleared first, so the caller can treat the first empty slot as the end
        ' of the list.
        For sss = 1 To 30
            documentKeys(sss) = ""
            archiveKeys(sss) = ""
        Next

        BatchRunner.OpenReportExtraColumnAGTable("", True)
        sx_Go(ModeIndex)
        If CurrentDocumentNumber = StringTable.GetString2(54286) Then sx_Go(ModeIndex + 4)
        cly = sx_GetInteger(StringTable.GetString2(60746))
        RecordLimit = cly
        sx_Close()

        Dim elcap As Short
        ' Only the years matter here. Example: fromDate "01/03/2022" and toDate "15/06/2024" give
        ' clo = 2. If toDate's year is earlier, clo stays 0 and only the current archive is read.
        Dim clm As Object = Val(Mid(fromDate, 7, 4))
        Dim cln As Short = CShort(Val(Mid(toDate, 7, 4)))
        Dim clo As Object = 0
        If cln >= clm Then
            clo = cln - clm
        End If
        ' clx keeps the archive that is active on entry. Both the normal exit and the error
        ' handler put it back, so the caller's archive is the same afterwards.
        clx = AppState.CheckDigits
        ' Walks from the oldest archive to the current one. With clo = 2 and clx = "10",
        ' CheckDigits becomes 8, 9 and then 10, formatted with the table's number format.
        For clw = clo To 0 Step -1
            AppState.CheckDigits = (Val(clx) - clw).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.CheckDigits
            FileSetup.rll_setfile()
            ' An archive year with no file on disk is skipped without any message.
            If System.IO.File.Exists(AppState.ReportDestinationText) Then

                Select Case ModeIndex
                    Case 1
                        BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        BatchRunner.AcquireOrderLock("")
                    Case 3
                        BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        BatchRunner.RunScanSequence("", True)
                End Select

                Dim cli1 = fromDate
                Dim cli2 = toDate
                Dim Origin As String = StringTable.GetString2(96322)
                Dim cop = sx_Query(Origin)
                Dim qqq = sx_QueryRecCount()
                sx_GoTop()
                ' And binds tighter than Or, so this reads (no records in the current archive) Or
                ' ModeIndex = 0. The sub returns early only when nothing has been collected yet.
                ' Otherwise it falls through, closes the tables again and goes on to the next
                ' year.
                If sx_Eof() And AppState.CheckDigits = clx Or ModeIndex = 0 Then
                    sx_CloseAll()
                    If elcap = 0 Then Exit Sub
                Else
                    Dim ckl As String = ""
                    Dim stbLet As String
                    ' CurrentRecordKey marks the document being scanned. Several consecutive
                    ' records can share one key, and ckl stops the same key from being added
                    ' twice.
                    CurrentRecordKey = sx_GetString(StringTable.GetString2(29616))
Lista:
                    ' The Lista label jumps back here, so the cursor of the current mode is
                    ' reselected before every record is read.
                    Select Case ModeIndex
                        Case 1
                            sx_Select(BatchRunner.ReportExtraColumnADArea)
                        Case 2
                            sx_Select(BatchRunner.Setting68)
                        Case 3
                            sx_Select(BatchRunner.ReportExtraColumnAEArea)
                        Case 4
                            sx_Select(BatchRunner.ScanCursor)
                    End Select
                    ' elcap = 30 stops the scan once every slot is full, even if more records
                    ' match.
                    If sx_Eof() Or elcap = 30 Then GoTo CondEof
                    Dim leg = sx_GetString(StringTable.GetString2(29616))
                    stbLet = sx_GetString(StringTable.GetString2(29648))
                    Dim cliM As String = sx_GetString(StringTable.GetString2(29592)).Trim
                    Dim leC As String = sx_GetString(StringTable.GetString2(29676))
                    Dim cgi As Integer = CInt(Val(Mid(cli1, 1, 2)))
                    Dim chi As Integer = CInt(Val(Mid(cli1, 4, 2)))
                    Dim chio As Integer = CInt(Val(Mid(cli1, 7, 4)))
                    Dim chef As Integer = CInt(Val(Mid(cli2, 1, 2)))
                    Dim clac As Integer = CInt(Val(Mid(cli2, 4, 2)))
                    Dim claca As Integer = CInt(Val(Mid(cli2, 7, 4)))
                    Dim cas As Integer = CInt(Val(Mid(leC, 1, 2)))
                    Dim PLS As Integer = CInt(Val(Mid(leC, 4, 2)))
                    Dim pulp As Integer = CInt(Val(Mid(leC, 7, 4)))
                    Dim Sa As Integer = 0

                    ' The check reports through Sa. Only Sa = 1 counts as inside the range; any
                    ' other value drops the record at the next line.
                    DateChecks.IsDatePartsInRange(Sa, pulp, PLS, cas, chio, chi, cgi, claca, clac, chef)
                    If Sa = 1 And cliM = StringTable.GetString2(94598) Then
                        If Trim(accountCode) = stbLet Then
                            ' This branch runs for the first record of a matching key. The Else
                            ' branch either skips a repeated record of the same key, or adopts a
                            ' new key and retries the same record without skipping, so that record
                            ' is then handled by this branch.
                            If leg = CurrentRecordKey And ckl <> leg Then
                                ckl = leg
                                stbLet = sx_GetString(StringTable.GetString2(29648))
                                If sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(54286) Then
                                    ' The option buttons and txtDataDoc are overwritten for each
                                    ' added document, so they end up showing the last one found.
                                    optFattura.Checked = True
                                    optNota.Checked = False
                                Else
                                    optFattura.Checked = False
                                    optNota.Checked = True
                                End If

                                txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))
                                Dim tDoc As String = sx_GetString(StringTable.GetString2(59848))
                                Dim vDoc As Decimal = sx_GetDouble(StringTable.GetString2(30056))
                                Dim doAdd As Boolean = True
                                ' vDoc = 0 is the only reason a matching document is left out.
                                ' elcap still counts only added entries, so the key and archive
                                ' arrays stay aligned.
                                If skipUnnumbered Then If vDoc = 0 Then doAdd = False
                                If doAdd = True Then
                                    elcap = elcap + 1
                                    documentKeys(elcap) = leg
                                    archiveKeys(elcap) = AppState.CheckDigits
                                End If
                            Else
                                If leg = CurrentRecordKey Then
                                    sx_Skip(1)
                                Else
                                    CurrentRecordKey = sx_GetString(StringTable.GetString2(29616))
                                End If
                                GoTo Lista
                            End If
                        End If
                    End If
                    sx_Skip(1)
                    If sx_Eof() Then GoTo CondEof Else GoTo Lista
CondEof:
                End If
                sx_CloseAll()
            End If
        Next
        ' Restores the starting archive and reopens its file, undoing the per-year switching done
        ' in the loop.
        AppState.CheckDigits = clx
        AppState.ArchiveKey = AppState.CheckDigits
        FileSetup.rll_setfile()

        Exit Sub

ErrorHandler:
        ' After any runtime error the message is shown and all tables are closed. The archive is
        ' restored only if clx was already captured, because before that nothing had been
        ' switched.
        MsgBox(Err.Description, CType(CDbl(StringTable.GetString2(1720)), MsgBoxStyle), "")
        sx_CloseAll()
        If clx IsNot Nothing Then
            AppState.CheckDigits = clx
            AppState.ArchiveKey = AppState.CheckDigits
            FileSetup.rll_setfile()
        End If
    End Sub

    ''' <summary>
    ''' For each entry whose key matches the current archive, finds its document and subtracts every
    ''' line's quantity from the matching item record. The column written depends on the record type
    ''' and on ModeIndex.
    ''' </summary>
    Private Sub ApplyBalanceUpdates()
        Dim ql As String
        Dim qe, su, pel As String
        Dim cod As Integer
        Dim um As String
        Dim mq As String
        Dim rl As String
        Dim lit, lineQuantity As Decimal
        Dim nhp As Boolean
        nhp = False
        BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
        ' z is the work area that holds the documents. A result of -1 aborts before any balance is
        ' changed.
        Dim z As Short = ScheduleHelper.ResolveActionCode(StringTable.GetString2(50548), ModeIndex, StringTable.GetString2(390))
        If z = -1 Then
            MsgBox(StringTable.GetString2(96376), MsgBoxStyle.Critical, StringTable.GetString2(2244))
            Exit Sub
        End If
        Dim cx As Integer
        For cx = 1 To UBound(ColumnNames)
            pel = Val(ColumnValues(cx)).ToString(StringTable.GetString2(894))
            ' Entries that belong to another archive are not processed. The nhp flag makes the
            ' notice appear only once per call.
            If pel <> "" And ColumnKeys(cx) <> AppState.CheckDigits And nhp = False Then
                MsgBox(StringTable.GetString2(96464), MsgBoxStyle.Information, StringTable.GetString2(1720))
                nhp = True
            End If
            If pel <> "" And ColumnKeys(cx) = AppState.CheckDigits Then
                sx_Select(z)
                ' A missing document closes all tables and stops the whole run, so later entries
                ' are not applied. With _suppressValidation set, this happens without a message.
                If sx_Seek(pel) = 0 Then
                    sx_CloseAll()
                    If _suppressValidation = False Then
                        MsgBox(StringTable.GetString2(95302) + pel + StringTable.GetString2(45662), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    End If
                    Exit Sub
                End If
                Dim fd As Integer
                Dim da As Decimal
                Dim pro As String = sx_GetString(StringTable.GetString2(29616))
                Dim pu = 1
                Do
                    su = sx_GetString(StringTable.GetString2(29616))
                    ' Each record of the same document key holds up to 16 line slots, read as
                    ' fields with suffixes 1 to 16. pu grows by 15 per record and must stay below
                    ' 1465, so at most 98 records are read per document (1 + 15 × 97 = 1456).
                    If su = pro And pu < 1465 Then
                        rl = sx_GetString(StringTable.GetString2(61138))
                        For fd = pu To pu + 15
                            sx_Select(z)
                            cod = fd - pu + 1
                            um = sx_GetString(StringTable.GetString2(29806) + Val(cod).ToString(StringTable.GetString2(498)))
                            qe = Mid(um + Space(13), 1, 13)
                            ' A line's item code is its first 13 characters, padded with spaces.
                            ' Blank codes and the two sentinel values are skipped.
                            If Trim(qe) <> "" And Trim(qe) <> Trim(StringTable.GetString2(31160)) And Trim(qe) <> Trim(StringTable.GetString2(30530)) Then
                                ' The quantity is the 7 characters starting at position 161 of the
                                ' line field. Val turns a non-numeric value into 0, so such a line
                                ' changes nothing.
                                lineQuantity = Val(Mid(um, 161, 7))
                                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                If sx_Seek(qe) Then
                                    If rl = StringTable.GetString2(50548) Then
                                        ' Str adds a leading space to positive numbers and Trim
                                        ' removes it. ModeIndex 2 therefore selects the column
                                        ' whose name ends in "2".
                                        ql = StringTable.GetString2(96678) + Trim(Str(ModeIndex))
                                        lit = sx_GetDouble(ql)
                                        sx_PutDouble(ql, lit - lineQuantity)
                                    Else
                                        mq = StringTable.GetString2(96696) + Trim(Str(ModeIndex))
                                        da = sx_GetDouble(mq)
                                        sx_PutDouble(mq, da - lineQuantity)
                                    End If
                                    ' Each line is committed on its own, so a failure part way
                                    ' through leaves the earlier lines already applied.
                                    sx_Commit()
                                End If
                            End If
                        Next
                    Else
                        Exit Do
                    End If
                    ' The line loop moved the selection to the item area, so the document area
                    ' must be selected again before skipping to the next record.
                    sx_Select(z)
                    sx_Skip(1)
                    If sx_Eof() Then Exit Do
                    pu = pu + 15
                Loop
            End If
        Next
        sx_CloseAll()
    End Sub

    ''' <summary>
    ''' Reads the consecutive records after the seek whose client field equals txtCliente, stopping
    ''' at the first non-matching record or end of file.
    ''' </summary>
    Private Sub LoadRecipients()
        Dim da, clientId As String
        Dim rowIndex As Integer
        Dim col As Integer
        txtID_Desti.Text = ""
        cmbSelDestinatario.Items.Clear()
        cmbSelDestinatario.Enabled = False
        For rowIndex = 1 To 150
            For col = 1 To 10
                RecipientRows(rowIndex, col) = ""
            Next
        Next
        clientId = txtCliente.Text.Trim()
        BatchRunner.RunOrderedItemBatch("", True)
        rowIndex = 1
        If sx_Seek(clientId) Then
            Do
                ' Stops at 119 rows even though RecipientRows is cleared for 150 rows, and only 7
                ' of its 10 columns are filled.
                If rowIndex >= 120 Then Exit Do
                If sx_Eof() Then Exit Do
                da = sx_GetString(StringTable.GetString2(94358)).Trim()
                If da <> clientId Then Exit Do
                RecipientRows(rowIndex, 1) = sx_GetString(StringTable.GetString2(96712)).Trim()
                RecipientRows(rowIndex, 2) = sx_GetString(StringTable.GetString2(91178)).Trim()
                RecipientRows(rowIndex, 3) = sx_GetString(StringTable.GetString2(91198)).Trim()
                RecipientRows(rowIndex, 4) = sx_GetString(StringTable.GetString2(94042)).Trim()
                RecipientRows(rowIndex, 5) = sx_GetString(StringTable.GetString2(94084)).Trim()
                RecipientRows(rowIndex, 6) = sx_GetString(StringTable.GetString2(94108)).Trim()
                RecipientRows(rowIndex, 7) = sx_GetString(StringTable.GetString2(94064)).Trim()
                ' The combo text is the code, padded or cut to 15 characters, then a separator and
                ' the name.
                cmbSelDestinatario.Items.Add(Mid(RecipientRows(rowIndex, 1) + Space(15), 1, 15) + StringTable.GetString2(480) + RecipientRows(rowIndex, 2))
                rowIndex = rowIndex + 1
                sx_Skip(1)
            Loop
        End If
        sx_Close()

        If cmbSelDestinatario.Items.Count > 0 Then
            ' The placeholder at index 0 lines the combo up with RecipientRows, whose rows start
            ' at 1. Setting SelectedIndex raises SelectedIndexChanged while the combo is still
            ' disabled, so the handler changes no fields.
            cmbSelDestinatario.Items.Insert(0, StringTable.GetString2(96732))
            cmbSelDestinatario.SelectedIndex = 0
            cmbSelDestinatario.Enabled = True
        Else
            cmbSelDestinatario.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Works only by position: SelectedIndex n reads RecipientRows(n). Any reordering of the combo
    ''' items would show the wrong recipient.
    ''' </summary>
    Private Sub RecipientSelectedChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles cmbSelDestinatario.SelectedIndexChanged
        Dim selectedText As String
        ' When the combo is disabled, selectedText stays Nothing. VB compares Nothing as equal to
        ' "", so the copy below is skipped and the text boxes keep their values.
        If cmbSelDestinatario.Enabled = True Then
            selectedText = Trim(cmbSelDestinatario.Text)
            txtID_Desti.Text = ""
            txtDestina0.Text = ""
            txtDestina1.Text = ""
            txtIndirizzoDesti0.Text = ""
            txtIndirizzoDesti1.Text = ""
            txtIndirizzoDesti2.Text = ""
        End If
        If selectedText <> StringTable.GetString2(96732) And selectedText <> "" Then
            Dim rowIndex As Integer
            rowIndex = cmbSelDestinatario.SelectedIndex
            txtID_Desti.Text = RecipientRows(rowIndex, 1)
            txtDestina0.Text = RecipientRows(rowIndex, 2)
            txtDestina1.Text = RecipientRows(rowIndex, 3)
            txtIndirizzoDesti0.Text = RecipientRows(rowIndex, 4)
            txtIndirizzoDesti1.Text = RecipientRows(rowIndex, 5)
            ' Stored columns 6 and 7 are joined with the same separator used in the combo text to
            ' form the third address line.
            txtIndirizzoDesti2.Text = Trim(RecipientRows(rowIndex, 6)) + StringTable.GetString2(480) + RecipientRows(rowIndex, 7)
        End If
    End Sub

End Class
End Namespace
