' Finds a typed seven-character customer code in one of four indexed tables chosen by ActionMode,
' reads a value and a registry key from the matching records, and passes them to
' ImportInvoiceRecords. When the code is missing from the current archive, the search switches
' SessionState.AppState.ClientNote and ArchiveKey to the previous number, reopens the table,
' searches again and then restores both. The sx_ calls act on the current table, so each search
' opens, rewinds, sets the index tag, seeks, reads and skips in that order, and ends with
' sx_CloseAll. Other handlers open account-entry and document-import dialogs, open an attachment,
' close the form when a record limit is exceeded, and post document numbers through
' ScheduleHelper.
Imports Apollo.ApolloAPI
Imports Newtonsoft


Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Dim cod_Cliente As String

    ''' <summary>
    ''' When salta is True the search runs silently: no not-found warning, no focus change and no
    ''' import.
    ''' </summary>
    Private Sub SearchByCustomer(Optional ByVal salta As Boolean = False)
        ' The text is trimmed first, so "  ABC1234 " passes as seven characters, while "ABC123" is
        ' rejected with a warning before any table is opened.
        If (Trim(txtCliente.Text) = "") Or (Len(Trim(txtCliente.Text)) <> 7) Then
            QuickMastro.MsgBoxOverrides.MsgBox(Global.Resources2.StringTable.GetString2(90126), MsgBoxStyle.Exclamation, Global.Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' ActionMode values 1 to 4 pick the table; any other value opens none of them.
        Select Case ActionMode

            Case 1
                Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnATTable("", True)

        End Select
        sx_GoTop()
        sx_SetOrder(sx_TagArea(Global.Resources2.StringTable.GetString2(30080)))

        Dim s As String = ""
        Dim conta As Integer = 0
        Dim nnewnum As String = Trim(txtCliente.Text)
        Dim numRegistro As String = SessionState.AppState.ClientNote

        ' Seek uses the index tag set just above; a miss means the code is absent from the current
        ' archive.
        If Not sx_Seek(nnewnum) Then
            sx_CloseAll()
            Dim oldnumOrig As String = SessionState.AppState.ClientNote
            ' Steps back one archive number, e.g. ClientNote "12" becomes 11 formatted with the
            ' table's format string. ArchiveKey and rll_setfile must follow so that the
            ' destination path points at that archive.
            SessionState.AppState.ClientNote = (Val(oldnumOrig) - 1).ToString(Global.Resources2.StringTable.GetString2(498))
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            Call FileServices.FileSetup.rll_setfile()
            ' Only an existing archive file is opened; otherwise conta stays 0 and the warning
            ' below fires.
            If (Dir(SessionState.AppState.ReportDestinationText, FileAttribute.Archive) <> "") Then
                Select Case ActionMode
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
                sx_GoTop()

                If (sx_Eof()) Then
                    sx_CloseAll()
                Else
                    sx_SetOrder(sx_TagArea(Global.Resources2.StringTable.GetString2(30080)))
                    If (sx_Seek(nnewnum)) Then
                        Dim conta_s As String = Trim(sx_GetString(Global.Resources2.StringTable.GetString2(29616)))
                        conta = CInt(Val(conta_s))

                        Dim nnamestr, temp_s As String
                        ' From here numRegistro holds the stepped-back number, so imported rows
                        ' refer to the previous archive rather than the restored one.
                        numRegistro = SessionState.AppState.ClientNote
                        ' Walks the consecutive index entries whose code field equals the typed
                        ' code, stopping at end of file or at the first different code. The first
                        ' pass re-reads the record found by the seek.
                        Do
                            Select Case ActionMode
                                Case 1
                                    sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                Case 2
                                    sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                                Case 3
                                    sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                                Case 4
                                    sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                            End Select

                            If sx_Eof() Then Exit Do
                            temp_s = Trim(sx_GetString(Global.Resources2.StringTable.GetString2(29616)))
                            nnamestr = sx_GetString(Global.Resources2.StringTable.GetString2(29648))

                            If Not (Trim(nnewnum) = nnamestr) Then Exit Do
                            ' Each matching row whose value differs from CurrentCustomer
                            ' overwrites conta, so the last such row in the run wins.
                            If (temp_s = CurrentCustomer) = False Then
                                conta_s = Trim(sx_GetString(Global.Resources2.StringTable.GetString2(29616)))
                                conta = CInt(Val(conta_s))
                                numRegistro = SessionState.AppState.ClientNote
                            End If
                            Select Case ActionMode
                                Case 1
                                    sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                Case 2
                                    sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                                Case 3
                                    sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                                Case 4
                                    sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                            End Select
                            sx_Skip(1)
                            If sx_Eof() Then Exit Do
                        Loop
                    End If
                End If
            End If
            ' ClientNote, ArchiveKey and the file setup are restored whether or not the previous
            ' archive held the code, so later work sees the current archive again.
            sx_CloseAll()
            SessionState.AppState.ClientNote = oldnumOrig
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            Call FileServices.FileSetup.rll_setfile()

            ' Zero means nothing usable was found. This check exists only on the fallback path, so
            ' a direct hit carrying a zero value still imports.
            If (conta = 0) Then
                If Not (salta) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Global.Resources2.StringTable.GetString2(90196), MsgBoxStyle.Exclamation, Global.Resources2.StringTable.GetString2(1720))
                End If
                Exit Sub
            End If
        Else
            ' On a direct hit, conta starts from the found record and is updated when a later
            ' matching row carries a different value; e.g. values 3, 3, 5 leave conta at 5.
            Dim conta_s As String = Trim(sx_GetString(Global.Resources2.StringTable.GetString2(29616)))
            conta = CInt(Val(conta_s))

            Dim nnamestr_ As String
            Dim nnamestr_temp As String
            Dim nnamestr As String

            nnamestr_ = sx_GetString(Global.Resources2.StringTable.GetString2(77356))

            Do
                Select Case ActionMode
                    Case 1
                        sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                    Case 2
                        sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                    Case 3
                        sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                    Case 4
                        sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                End Select

                If sx_Eof() Then Exit Do
                nnamestr_temp = Trim(sx_GetString(Global.Resources2.StringTable.GetString2(29616)))
                nnamestr = sx_GetString(Global.Resources2.StringTable.GetString2(29648))

                If (Trim(nnewnum) = nnamestr) Then
                    If (nnamestr_temp = conta_s) = False Then
                        conta_s = Trim(sx_GetString(Global.Resources2.StringTable.GetString2(29616)))
                        conta = CInt(Val(conta_s))
                        numRegistro = SessionState.AppState.ClientNote
                        nnamestr_ = sx_GetString(Global.Resources2.StringTable.GetString2(77356))
                    End If
                Else
                    Exit Do
                End If

                Select Case ActionMode
                    Case 1
                        sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                    Case 2
                        sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                    Case 3
                        sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                    Case 4
                        sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                End Select
                sx_Skip(1)
                If sx_Eof() Then Exit Do
            Loop
        End If

        ' Closes every table before focus moves or the import runs.
        sx_CloseAll()
        If (salta) Then Exit Sub
        flexFatture.Focus()
        ImportInvoiceRecords(conta, Global.Resources2.StringTable.GetString2(54278), Global.Resources2.StringTable.GetString2(360), numRegistro)

    End Sub


    ''' <summary>
    ''' The dialog is reset before its fields are preset, and SelectMatchingMastro runs only after
    ''' both mask fields are filled. The dialog is disposed once the modal call returns.
    ''' </summary>
    Private Sub cmdNewCliente_Click(sender As System.Object, e As System.EventArgs) Handles cmdNewCliente.Click
        Dim fS61 As New Invoicing2.AccountEntryForm()
        With fS61
            Call .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = Global.Resources2.StringTable.GetString2(16796)
            .mskMastro.Text = Global.Resources2.StringTable.GetString2(28506)
            Call .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With
    End Sub
    Private Sub OnPrintClick(sender As System.Object, e As System.EventArgs) Handles cmdShowAllegatoCliente.Click
        AmountTools.AppHelpers.ShellOpen("", cod_Cliente)
    End Sub

    ''' <summary>
    ''' Runs on every activation, so the limit is checked again whenever the form regains focus;
    ''' e.g. 501 records closes the form, 500 does not. ClosingMode 27 and IsAborted record why the
    ''' form is closing.
    ''' </summary>
    Private Sub CheckRowLimit(sender As System.Object, e As System.EventArgs) Handles MyBase.Activated
        If Activation.LicenseChecks.DocumentType = Global.Resources2.StringTable.GetString2(108170) Then
            If RecordCount > 500 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Global.Resources2.StringTable.GetString2(108178) + Str(500) + Global.Resources2.StringTable.GetString2(90702), MsgBoxStyle.Critical, Global.Resources2.StringTable.GetString2(1720))
                ClosingMode = 27
                IsAborted = True
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' ReplaceMatchingRecords runs before the flags are read. With _hasRecord, two actions receive
    ''' the same string; with _isPrinted, a third action receives the number joined to ClientNote.
    ''' </summary>
    Private Sub SendDocumentNumbers()
        If Not SuppressInfoMessage Then
            Call ReplaceMatchingRecords()
            Dim nnewstring As String = ""
            If (_hasRecord = True) Then
                nnewstring = Trim(InvoiceNumberBox.Text) + Global.Resources2.StringTable.GetString2(330)
                Call Lookup.ScheduleHelper.ApplyRecordAction(Global.Resources2.StringTable.GetString2(50548), ActionMode, nnewstring)
                Call Lookup.ScheduleHelper.ApplyRecordAction(Global.Resources2.StringTable.GetString2(50566), ActionMode, nnewstring)
            End If
            If (_isPrinted = True) Then
                nnewstring = Trim(InvoiceNumberBox.Text) + Global.Resources2.StringTable.GetString2(684) + SessionState.AppState.ClientNote
                Call Lookup.ScheduleHelper.ApplyRecordAction(Global.Resources2.StringTable.GetString2(54286), ActionMode, nnewstring)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ImportForm receives ActionMode, the operation type and this form's name as context, and the
    ''' current customer code prefills its filter.
    ''' </summary>
    Private Sub OnSelectInvoices(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopyFT.Click
        Dim fattnumero As String = ""
        Dim fattserie As Integer
        Dim fForm As New ConversionImport.ImportForm()
        With fForm
            .SequenceNumber = ActionMode
            .OperationType = Global.Resources2.StringTable.GetString2(54278)
            .SelectedCode = Me.Name
            Call .LoadCustomerGrid("")
            .txtCliente.Text = txtCliente.Text
            .ShowDialog()
            Dim i As Integer
            ' Each selected entry is parsed by position: characters 1 to 5 through Val, characters
            ' 7 and 8 as text, with character 6 skipped, so "00012-03" gives 12 and "03". Val
            ' yields 0 for non-numeric text, so such entries are not imported.
            For i = 0 To ._selectedDocuments.Count - 1
                fattserie = CInt(Val(Mid(._selectedDocuments.Item(i), 1, 5)))
                fattnumero = Mid(._selectedDocuments.Item(i), 7, 2)
                If fattserie > 0 Then
                    Call ImportInvoiceRecords(fattserie, Global.Resources2.StringTable.GetString2(54278), Global.Resources2.StringTable.GetString2(360), fattnumero)
                End If
            Next
            ' _selectedDocuments is read before Close and Dispose.
            .Close()
            .Dispose()
        End With
        flexFatture.Focus()
    End Sub

End Class
End Namespace
