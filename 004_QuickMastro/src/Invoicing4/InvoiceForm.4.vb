' Handles several invoice form commands: picking a free invoice number to fill a gap in the
' sequence, opening a map for the shipping address, blanking grid columns, opening the attachment,
' and loading a customer's latest invoice. Database work follows one pattern: open the table
' chosen by ModeIndex through Data.BatchRunner, position with sx_SetOrder, sx_GoTop, sx_Seek and
' sx_Skip, read fields with sx_GetString, then close with sx_Close or sx_CloseAll.
' SelectInvoiceNumber depends on GetNextInvoiceNumber for its default value, and OnCustomerChanged
' delegates to LoadCustomerInvoices. LoadCustomerInvoices temporarily switches the shared
' SessionState.AppState archive keys and restores them before loading.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Invoicing4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by RunReport; when True, an empty _attachmentPath makes it open AttachmentFile instead.
    ''' </summary>
    Dim isDeferredInvoice As Boolean
    '
    '
    Private Sub SelectInvoiceNumber(sender As Object, e As EventArgs) Handles cmdInsFattura.Click
        Dim nuovoidft As String
        Dim tmpNumDoc As String
        Dim tmpDefault As String

        ' GetNextInvoiceNumber returns "" when it finds no gap, so a sequence without holes ends
        ' here with a message before any prompt.
        tmpDefault = GetNextInvoiceNumber()
        _hasUnsavedChanges = False
        If Trim(tmpDefault) = "" Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(89556), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        ' Each pass prompts, normalises, opens the ModeIndex table and tests the number. The loop
        ' is left by Exit Do only when the number is unused and its predecessor exists, and by
        ' Exit Sub on empty input or on Cancel.
        Do
            nuovoidft = InputBox(Resources2.StringTable.GetString2(89714), Resources2.StringTable.GetString2(89810), tmpDefault)
            ' InputBox returns "" when the user cancels or clears the box, so both end the
            ' command.
            If nuovoidft = "" Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(89846), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Val keeps only the leading number, so "12abc" is searched as 12 in the string-table
            ' format and text with no leading digits becomes 0.
            nuovoidft = Val(nuovoidft).ToString(Resources2.StringTable.GetString2(894))

            Select Case ModeIndex
                Case 1 : Data.BatchRunner.OpenReportExtraColumnADTable(Resources2.StringTable.GetString2(70), True)
                Case 2 : Data.BatchRunner.AcquireOrderLock(Resources2.StringTable.GetString2(70))
                Case 3 : Data.BatchRunner.OpenReportExtraColumnAPTable(Resources2.StringTable.GetString2(70), True)
                Case 4 : Data.BatchRunner.RunScanSequence(Resources2.StringTable.GetString2(70), True)
            End Select

            ' The number is already used; any answer other than Cancel goes round the loop to
            ' prompt again.
            If sx_Seek(nuovoidft) Then
                sx_Close()
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(89894), MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
            Else
                ' Example: for 12 this seeks 11. A number is accepted only when its predecessor is
                ' on file, which keeps the numbering contiguous.
                tmpNumDoc = (Val(nuovoidft) - 1).ToString(Resources2.StringTable.GetString2(894))
                If sx_Seek(tmpNumDoc) Then
                    ' After positioning on the predecessor the number itself is sought again; not
                    ' finding it means it is free and the loop ends.
                    If sx_Seek(nuovoidft) Then
                        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(89894), MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
                        sx_Close()
                    Else
                        'Va bene
                        sx_Close()
                        Exit Do
                    End If
                Else
                    ' Predecessor missing: the message shows that number, Cancel ends the command,
                    ' and any other answer prompts again.
                    sx_Close()
                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(89962) & tmpNumDoc, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
                End If
            End If
        Loop
        ' The flag and the number are set only for the OnBeforeSave call, which receives cmdOK as
        ' sender; both are cleared afterwards so the form keeps no pending number.
        _hasUnsavedChanges = True
        _txtNumFT.Text = nuovoidft
        OnBeforeSave(cmdOK, New EventArgs())
        _hasUnsavedChanges = False
        _txtNumFT.Text = ""
    End Sub

    ''' <summary>
    ''' Walks every record in the order of the tag set below, comparing each number with the
    ''' previous one, and returns the first missing number formatted, or "" if none is missing.
    ''' Example: 1, 2, 3, 5 returns 4 formatted; repeats such as 3, 3 count as no gap. Gaps are
    ''' found only if the tag gives ascending numeric order.
    ''' </summary>
    Private Function GetNextInvoiceNumber() As String
        Select Case ModeIndex
            Case 1 : Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2 : Data.BatchRunner.AcquireOrderLock("")
            Case 3 : Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4 : Data.BatchRunner.RunScanSequence("", True)
        End Select
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        sx_GoTop()
        Dim ftCorrente As String = ""
        Dim newft As String, id As String = Resources2.StringTable.GetString2(90112)
        Do While sx_Eof() = False
            newft = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))

            ' id starts as a string-table sentinel so the first record only seeds it; a previous
            ' value whose Val is 0 also reseeds it.
            If id = Resources2.StringTable.GetString2(90112) Or Val(id) = 0 Then
                id = newft
                'NOTHIG TO DO
            ElseIf Val(newft) = (Val(id) + 1) Or Val(newft) = Val(id) Then
                'PERFECT- NOTHING TO DO
            Else
                'BINGO -> TROVATO UN BUCO
                '
                ftCorrente = (Val(id) + 1).ToString(Resources2.StringTable.GetString2(894))
                Exit Do
            End If

            id = newft
            sx_Skip(1)
        Loop
        ' Reached both after a gap is found and at end of file, so the tables are closed on either
        ' path.
        sx_CloseAll()
        Return ftCorrente
    End Function

    Private Sub OpenAddressInBrowser(sender As Object, e As EventArgs) Handles cmdMappaSpedizione.Click
        ' Blank lines are skipped so the separator appended after each non-blank line is never
        ' doubled.
        Dim indirizzo As String = Trim(txtIndirizzoDesti0.Text)
        Dim indirizzoPart2 As String = Trim(txtIndirizzoDesti1.Text)
        Dim indirizzoPart3 As String = Trim(txtIndirizzoDesti2.Text)
        Dim uristringhina As String = Resources2.StringTable.GetString2(88674)
        Dim stringONE As String

        If indirizzo <> "" Then uristringhina += indirizzo + Resources2.StringTable.GetString2(88796)

        If indirizzoPart2 <> "" Then uristringhina += indirizzoPart2 + Resources2.StringTable.GetString2(88796)
        If indirizzoPart3 <> "" Then uristringhina += indirizzoPart3 + Resources2.StringTable.GetString2(88796)

        stringONE = uristringhina
        ' Shown modally; the handler returns only after the browser form closes.
        Dim frmShowWebBrowserOBJ As New frm_ShowWebBrowser
        frmShowWebBrowserOBJ.SetURL(stringONE)
        frmShowWebBrowserOBJ.ShowDialog()
    End Sub

    Private gridBuffer(,) As String
    ''' <summary>
    ''' Blanks columns 1 to 3 of rows 0 to 1480, leaving column 0, then recomputes totals.
    ''' gridBuffer must already be sized with at least 1481 rows and 4 columns.
    ''' </summary>
    Private Sub ClearGridRows(sender As Object, e As EventArgs) Handles cmdRicalcolaPesi.Click
        Dim xz As Object
        '
        For xz = 0 To 1480
            gridBuffer(xz, 1) = ""
            gridBuffer(xz, 2) = ""
            gridBuffer(xz, 3) = ""
        Next
        RecalculateTotals(False)
    End Sub

    Private Sub RunReport(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click
        '
        If isDeferredInvoice = True Or IsViewOnly Or IsInsertMode Then
            If Trim(_attachmentPath) = "" Then
                AmountTools.AppHelpers.OpenFileExternally("", AttachmentFile)
            Else
                AmountTools.AppHelpers.OpenFileExternally(_attachmentPath, "")
            End If
        Else
            AmountTools.AppHelpers.OpenFileExternally(_attachmentPath, "")
        End If

    End Sub

    Private Sub OnCustomerChanged(sender As Object, e As EventArgs) Handles cmdLastDoc.Click
        ' False means interactive use: the not-found message is shown and the invoice opens
        ' through LoadInvoice2 after focusing the grid.
        LoadCustomerInvoices(False)
    End Sub

    ''' <summary>
    ''' Finds the customer's last invoice in the current archive, or else in the archive whose
    ''' ClientNote is one less, then loads it. spazzio holds that number, 0 meaning none; lastIDFT
    ''' holds the ClientNote of the archive where it was found; ftCorrente is read only in the
    ''' current archive and drives the two checkboxes.
    ''' </summary>
    Private Sub LoadCustomerInvoices(Optional modoSlave As Boolean = False)
        Dim idft As String
        Dim idftCliente As String

        ' The code must be exactly 7 characters after trimming; a blank code fails this too.
        If Trim(txtCliente.Text) = "" Or Len(Trim(txtCliente.Text)) <> 7 Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90126), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        Select Case ModeIndex
            Case 1 : Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2 : Data.BatchRunner.AcquireOrderLock("")
            Case 3 : Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4 : Data.BatchRunner.RunScanSequence("", True)
        End Select
        sx_GoTop()
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
        Dim ftCorrente As String = ""
        Dim newIDFT As String, lasft As String = "", spazzio As Integer = 0, lastIDFT As String
        '
        idftCliente = Trim(txtCliente.Text)
        lastIDFT = SessionState.AppState.ClientNote
        If Not sx_Seek(idftCliente) Then    'if NO fatture with this client -> procede to next (earlier) code
            Call sx_CloseAll()
            Dim tmpftBKP As String

            ' ClientNote and ArchiveKey move to the previous value and rll_setfile is called.
            ' Example: a ClientNote of 8 becomes 7, formatted with the string-table format. Both
            ' are restored after the search, whatever its outcome.
            tmpftBKP = SessionState.AppState.ClientNote
            SessionState.AppState.ClientNote = (Val(tmpftBKP) - 1).ToString(Resources2.StringTable.GetString2(498))
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            ' The earlier archive is searched only if the file at ReportDestinationText exists;
            ' otherwise spazzio stays 0.
            If Dir(SessionState.AppState.ReportDestinationText, FileAttribute.Archive) <> "" Then
                Select Case ModeIndex
                    Case 1 : Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2 : Data.BatchRunner.AcquireOrderLock("")
                    Case 3 : Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4 : Data.BatchRunner.RunScanSequence("", True)
                End Select
                sx_GoTop()
                If sx_Eof() Then
                    sx_CloseAll()
                Else
                    sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
                    If sx_Seek(idftCliente) Then
                        newIDFT = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                        spazzio = Val(newIDFT)
                        lastIDFT = SessionState.AppState.ClientNote
                        ' Walks forward from the first match while the customer field equals the
                        ' code; each accepted record overwrites newIDFT, so the last one in tag
                        ' order wins.
                        Do
                            Select Case ModeIndex
                                ' Reselecting the ModeIndex area before the read and again before
                                ' the skip keeps both acting on the table opened above.
                                Case 1 : sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                                Case 2 : sx_Select(Data.BatchRunner.Setting68)
                                Case 3 : sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                Case 4 : sx_Select(Data.BatchRunner.ScanCursor)
                            End Select
                            If sx_Eof() Then Exit Do
                            lasft = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                            idft = sx_GetString(Resources2.StringTable.GetString2(29648))
                            If Trim(idftCliente) = idft Then
                                ' A record whose number equals CurrentRecordKey is passed over, so
                                ' the invoice already on screen is not the one chosen.
                                If lasft = CurrentRecordKey Then
                                    'GO ON NOTHING TO DO
                                Else
                                    newIDFT = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                                    spazzio = Val(newIDFT)
                                    lastIDFT = SessionState.AppState.ClientNote
                                End If
                            Else
                                Exit Do
                            End If
                            Select Case ModeIndex
                                Case 1 : sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                                Case 2 : sx_Select(Data.BatchRunner.Setting68)
                                Case 3 : sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                Case 4 : sx_Select(Data.BatchRunner.ScanCursor)
                            End Select
                            sx_Skip(1)
                            If sx_Eof() Then Exit Do
                        Loop
                    End If
                End If
            End If
            Call sx_CloseAll()
            ' Restoring the saved value and calling rll_setfile again returns the form to the
            ' current archive.
            SessionState.AppState.ClientNote = tmpftBKP
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            ' Zero means no invoice in either archive; modoSlave suppresses the message but the
            ' method still returns.
            If spazzio = 0 Then
                If modoSlave = False Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90196), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                End If
                Exit Sub
            End If
        Else
            newIDFT = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
            spazzio = Val(newIDFT)
            '
            ftCorrente = sx_GetString(Resources2.StringTable.GetString2(77356))
            ' Same walk in the current archive. Only a number different from the previous one
            ' updates the result, and ftCorrente is taken from that same record.
            Do
                Select Case ModeIndex
                    Case 1 : sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                    Case 2 : sx_Select(Data.BatchRunner.Setting68)
                    Case 3 : sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                    Case 4 : sx_Select(Data.BatchRunner.ScanCursor)
                End Select
                If sx_Eof() Then Exit Do
                lasft = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                idft = sx_GetString(Resources2.StringTable.GetString2(29648))
                If Trim(idftCliente) = idft Then
                    If lasft <> newIDFT Then
                        newIDFT = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                        spazzio = Val(newIDFT)
                        lastIDFT = SessionState.AppState.ClientNote
                        ftCorrente = sx_GetString(Resources2.StringTable.GetString2(77356))
                    End If
                Else
                    Exit Do
                End If
                Select Case ModeIndex
                    Case 1 : sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                    Case 2 : sx_Select(Data.BatchRunner.Setting68)
                    Case 3 : sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                    Case 4 : sx_Select(Data.BatchRunner.ScanCursor)
                End Select
                sx_Skip(1)
                If sx_Eof() Then Exit Do
            Loop
        End If
        Call sx_CloseAll()
        ' Both checkboxes are cleared first, so at most one ends up checked, according to
        ' ftCorrente.
        If spazzio > 0 Then
            chkSplitPayment.CheckState = CheckState.Unchecked
            chkIVAEsigDiff.CheckState = CheckState.Unchecked
            If ftCorrente = Resources2.StringTable.GetString2(16796) Then
                chkIVAEsigDiff.CheckState = CheckState.Checked
            ElseIf ftCorrente = Resources2.StringTable.GetString2(106) Then
                chkSplitPayment.CheckState = CheckState.Checked
            End If
        End If
        ' Both loaders get the same invoice number, the same two string-table arguments and the
        ' archive's ClientNote; only the non-slave path moves focus to the grid.
        If modoSlave Then
            LoadInvoice(spazzio, Resources2.StringTable.GetString2(54286), Resources2.StringTable.GetString2(360), lastIDFT)
        Else
            flexFatture.Focus()
            LoadInvoice2(spazzio, Resources2.StringTable.GetString2(54286), Resources2.StringTable.GetString2(360), lastIDFT)
        End If
    End Sub


End Class
End Namespace
