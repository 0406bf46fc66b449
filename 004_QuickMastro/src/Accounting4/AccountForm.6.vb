' Drives the account grid of this form: its keyboard shortcuts, which cells may be edited, a
' view-only mode and saving. While IsAborted or IsBusy is set, F7 saves and closes. When the form
' isn't locked, F3 fills a row's balance, F4 opens the entry dialog, F5 clears a row, F10 confirms
' and F12 looks up a code. SaveConti reads the current entries for the document number, deletes or
' resets linked records in the Apollo tables, and refreshes account balances. F7 and the
' cmdCancella button run the same save-then-close sequence. SoloVisualizza sets IsLocked, which
' turns off editing, saving and those shortcuts, and makes GetExitCode return 1.
Namespace Accounting4
Partial Friend Class AccountForm
    Inherits Form


    ''' <summary>
    ''' Each handled branch sets e.Handled and exits; any key other than those listed, Esc included,
    ''' leaves e.Handled False so the grid processes it normally.
    ''' </summary>
    Private Sub OnFlexKeyDown(sender As Object, e As KeyEventArgs) Handles FlexConti.KeyDown
        Dim v As Short = CShort(e.KeyCode)
        Dim code As Short = CShort(e.KeyData \ 65536)
        Dim intRiga As Integer
        Dim intColonna As Integer
        Dim vMessaggio As String
        Dim vConto As String

        ' The F7 save is offered only while IsAborted or IsBusy; if SaveConti returns False the
        ' key falls through to the checks below and, not being Esc, goes unhandled.
        If IsAborted Or IsBusy Then 'solo se tasto funzione F7 premuto
            If v = 118 Then
                ' In read-only archive mode a single RecordEntry carrying the progress text is
                ' exported to a stamped file name before the confirmation message.
                If SaveConti(True) Then
                    If SessionState.AppState.IsReadOnly Then
                        Dim vLista As String = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                        Dim StatoOP As New List(Of DataFileTools.FileHelper.RecordEntry)
                        Dim newStatoOP As New DataFileTools.FileHelper.RecordEntry
                        newStatoOP.Title = mskProgress.Text
                        newStatoOP.Detail = Resources2.StringTable.GetString2(58)
                        newStatoOP.Note = SessionState.AppState.ArchiveDocumentType
                        StatoOP.Add(newStatoOP)
                        DataFileTools.FileHelper.ExportRecords(vLista, StatoOP)
                    End If
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(210720), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    Confirmed = True
                    Close()
                    v = 0
                    e.Handled = True
                    Exit Sub
                End If
            End If
        End If

        ' Every shortcut in this block is skipped once SoloVisualizza has set IsLocked; only Esc
        ' still acts.
        If IsLocked = False Then
            If v = 114 And IsLocked = False Then 'F3
                Try
                    Dim varColonna As Integer
                    Dim vCodice As String
                    Dim bb As String

                    varColonna = FlexConti.CurrentCell.ColumnIndex

                    vCodice = FlexConti.CurrentRow.Cells(0).Value.ToString.Trim

                    ' Keeps at most the first seven characters of the row's code, e.g.
                    ' "1234567890" gives "1234567" and "12" stays "12".
                    bb = Trim(Mid(vCodice & Space(7), 1, 7))

                    Dim cc As Decimal = AmountTools.AppHelpers.CalculateBalance(bb)
                    Dim cd As Decimal
                    cd = Val(FlexConti.CurrentRow.Cells(2).Value)
                    Dim da As Decimal
                    da = Val(FlexConti.CurrentRow.Cells(3).Value)

                    ' With the cursor on column 2 the balance always goes to column 2; on column 3
                    ' it goes to 3; on any other column it goes to 3 only when column 3 already
                    ' holds a nonzero amount, e.g. 150 in column 3 with the cursor on column 4
                    ' writes to column 3. The opposite column is blanked so only one side holds an
                    ' amount.
                    If (da <> 0 Or varColonna = 3) And varColonna <> 2 Then
                        FlexConti.CurrentRow.Cells(3).Value = Formatting.AmountFormatter.FormatDecimal(cc, 2)
                        FlexConti.CurrentRow.Cells(2).Value = ""
                    Else
                        FlexConti.CurrentRow.Cells(2).Value = Formatting.AmountFormatter.FormatDecimal(cc, 2)
                        FlexConti.CurrentRow.Cells(3).Value = ""
                    End If
                Catch ex As Exception
                End Try
                v = 0
                e.Handled = True
                Exit Sub
            End If
            If v = 115 Then 'F4

                v = 0
                Dim m As New Invoicing2.AccountEntryForm
                m.ShowDialog()
                e.Handled = True
                Exit Sub
            End If

            ' Removing the row and appending a new one at the end with string 480 keeps the grid's
            ' row count unchanged; the cursor moves to column 0 of the row above, or stays on row
            ' 0, and the totals are recomputed.
            If v = 116 And IsLocked = False Then 'DELETE --> F5
                Dim r As Integer
                r = FlexConti.CurrentCell.RowIndex
                FlexConti.RemoveItem(r)
                FlexConti.AddItem(Resources2.StringTable.GetString2(480), -1)
                If r > 0 Then r = r - 1
                FlexConti.CurrentCell = FlexConti(0, r)
                v = 0

                UpdateTotals()

                e.Handled = True
                Exit Sub


            End If
            ' Focus moves to cmdOK first, then its handler is called directly.
            If v = 121 And IsLocked = False Then 'F10
                e.Handled = True
                cmdOK.Focus()
                OnConfirmClick2(cmdOK, New EventArgs())
                v = 0
                Exit Sub

            End If
            ' Acts only when the grid has focus and the row has a code; the text PromptForCode
            ' returns through vMessaggio is written into column 4.
            If v = 123 And IsLocked = False Then 'Tasto F12 ricerca Codice Conto
                If ActiveControl IsNot Nothing Then
                    If ActiveControl.Name = FlexConti.Name Then 'UC_FLEXGRID

                        v = 0
                        With FlexConti
                            intRiga = FlexConti.CurrentCell.RowIndex
                            vConto = Trim(.TextMatrix(intRiga, 0))
                            If vConto <> "" Then
                                vMessaggio = ""
                                CodeUtils.RecordLookup.PromptForCode(vConto, vMessaggio)
                                .TextMatrix(intRiga, 4) = vMessaggio
                            End If
                        End With
                        e.Handled = True
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Esc closes without asking when the form is locked, has no items or was already
        ' confirmed; otherwise it closes only after the user answers OK.
        If v = 27 Then 'ESC
            If IsLocked Or (ItemCount = 0) Or Confirmed Then
                Close()
            Else
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97992), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
                    Close()
                End If
            End If
            e.Handled = True
        Else

            Exit Sub

        End If

        e.Handled = True
    End Sub

    ''' <summary>
    ''' Column 0 is always editable and column 1 never; columns 2 to 4 open only once the row has a
    ''' nonblank code in column 0, otherwise the edit is cancelled and the cursor is sent back to
    ''' column 0.
    ''' </summary>
    Private Sub OnFlexCellBeforeEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit

        e.Cancel = True
        If e.ColumnIndex = 0 Then e.Cancel = False

        If Trim(FlexConti.TextMatrix(e.RowIndex, 0)) <> "" Then
            If e.ColumnIndex = 2 Then e.Cancel = False
            If e.ColumnIndex = 3 Then e.Cancel = False
            If e.ColumnIndex = 4 Then e.Cancel = False
        Else
            If e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4 Then FlexConti.Col = 0
        End If

    End Sub

    ''' <summary>
    ''' Besides hiding the action controls, setting IsLocked makes SaveConti return False at once,
    ''' disables the F3 to F12 keys, lets Esc close without asking and makes GetExitCode return 1.
    ''' </summary>
    Public Sub SoloVisualizza()

        cmdCancella.Visible = False
        cmdOK.Visible = False
        cmdElencoConti.Visible = False
        frameListaFT.Visible = False
        FrameData.Enabled = False
        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False

        IsLocked = True

        FlexConti.ReadOnly = True
        mskDeskOp.ReadOnly = True

        chkSuReddito.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns True only after all steps run; returns False when locked, when the user cancels the
    ''' prompt, when the date check reports 3, or when reading the existing entries fails. The
    ''' parameter only decides whether the confirmation prompt can appear.
    ''' </summary>
    Private Function SaveConti(Optional _CALLING_update_on_web_service As Boolean = True) As Boolean

        'RITORNA FALSE SE FALLISCE
        SaveConti = False

        Dim ListaFattureEmesse As New List(Of QuickMastro.classConti)
        Dim vContoVuoto As New QuickMastro.classConti

        If IsLocked Then Exit Function
        Dim dataValidaIva As Integer = 0
        If ShouldSubmit = False And _CALLING_update_on_web_service = True Then
            ' DefaultButton2 makes Cancel the preselected answer, so pressing Enter abandons the
            ' save.
            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(319890), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Function
        End If

        Dim vDataReg As String = mskDataReg.Text
        ' CheckRemoteExpiry sets dataValidaIva from the registration date text; a value of 3 stops
        ' the save and closes all open work areas, unless ShouldSubmit is set.
        Calculations.DateChecks.CheckRemoteExpiry(vDataReg, dataValidaIva)
        If dataValidaIva = 3 Then
            If ShouldSubmit = False Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(319524), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Function
            End If
        End If
        Dim vKey As String = Formatting.AmountFormatter.FormatNumberText(CurrentNumber)
        Dim vTestaCoge As String = ""
        Dim vCollegato As String = ""
        Dim vAReddito As String = ""

        ' ReadContiEntries fills the list and the three linked keys for this document number; if
        ' the work area can't be opened, the save continues with an empty list and blank keys.
        If Data.BatchRunner.OpenWorkArea(Resources2.StringTable.GetString2(70), True) Then
            If Not CodeUtils.RecordLookup.ReadContiEntries(vKey, ListaFattureEmesse, vAReddito, vCollegato, vTestaCoge) Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Function
            End If
            Apollo.ApolloAPI.sx_Close()
        End If

        ' The record named by vTestaCoge is deleted; the table is packed only when IsValidated is
        ' set.
        If vTestaCoge <> "" Then
            If Data.BatchRunner.OpenReportExtraColumnXTable(Resources2.StringTable.GetString2(70), True) Then
                If Apollo.ApolloAPI.sx_Seek(vTestaCoge) Then
                    Apollo.ApolloAPI.sx_Delete()
                    If SessionState.AppState.IsValidated Then
                        Apollo.ApolloAPI.sx_Pack()
                    End If
                End If
                Apollo.ApolloAPI.sx_Close()
            End If
        End If
        ' When vAReddito matches this string and a linked key exists, the linked record's field is
        ' overwritten with string 480 and committed.
        If vAReddito = Resources2.StringTable.GetString2(320474) Then
            If vCollegato.Trim <> "" Then
                If Data.BatchRunner.OpenFirstFileNameTable(Resources2.StringTable.GetString2(70), True) Then
                    If Apollo.ApolloAPI.sx_Seek(vCollegato) Then
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(320488), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
        End If

        If Trim(DocumentType) = Resources2.StringTable.GetString2(282214) Or Trim(DocumentType) = Resources2.StringTable.GetString2(282200) Then
            If Data.BatchRunner.OpenOrderedWorkArea(Resources2.StringTable.GetString2(70), True) Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(190076)))
                vKey = Formatting.AmountFormatter.FormatNumberText(CurrentNumber)
                If Apollo.ApolloAPI.sx_Seek(vKey) Then
                    ' Slots from 1 upward are used, since k starts being stored at 1. The array
                    ' grows when more than 100 matching records are found.
                    Dim arrrec(100) As Integer
                    Dim k As Integer = 0
                    ' The seek lands on the first match; the loop walks forward while the field
                    ' still equals vKey and stops at the first different key or at end of file, so
                    ' only that consecutive block is collected.
                    Do
                        If Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320506))) = vKey Then
                            k = k + 1
                            ' For example the 101st match grows the array to bounds 0 to 202.
                            If k > UBound(arrrec) Then ReDim Preserve arrrec(k * 2)
                            arrrec(k) = Apollo.ApolloAPI.sx_RecNo
                        Else
                            Exit Do
                        End If
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof Then Exit Do
                    Loop
                    ' Record numbers are collected first and the indexes closed before editing, so
                    ' the changes are applied by physical record number with sx_Go rather than
                    ' while moving along the index.
                    Apollo.ApolloAPI.sx_CloseIndexes()
                    For j As Integer = 1 To k

                        Apollo.ApolloAPI.sx_Go(arrrec(j))
                        ' Each collected record gets string 480 in one field and five spaces in
                        ' another, committed record by record.
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))

                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135524), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(5)))
                        Apollo.ApolloAPI.sx_Commit()
                    Next
                End If
                Apollo.ApolloAPI.sx_Close()
            End If

            If ShouldSubmit = False Then
                Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonSelectText, False, False, False)
            End If
        End If

        ' Balances are refreshed from the entries read before the changes above; SkipReload turns
        ' this step off.
        If SkipReload = False Then
            DatabaseAccess.LedgerDatabase.UpdateAccountBalances(ListaFattureEmesse, True)
        End If

        If Trim(AttachmentFileName) <> "" Then
            ' AttachmentPath is cleared before it is passed with the file name to SaveDocument.
            AttachmentPath = ""
            AmountTools.AppHelpers.SaveDocument(AttachmentPath, AttachmentFileName)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Although it handles cmdCancella.Click, it saves and closes exactly as the F7 branch of
    ''' OnFlexKeyDown does, so the two copies must be kept in step.
    ''' </summary>
    Private Sub OnConfirmClick(sender As Object, e As EventArgs) Handles cmdCancella.Click

        If SaveConti(True) Then

            If SessionState.AppState.IsReadOnly Then

                Dim vLista As String = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                Dim StatoOP As New List(Of DataFileTools.FileHelper.RecordEntry)
                Dim newStatoOP As New DataFileTools.FileHelper.RecordEntry
                newStatoOP.Title = mskProgress.Text
                newStatoOP.Detail = Resources2.StringTable.GetString2(58)
                newStatoOP.Note = SessionState.AppState.ArchiveDocumentType
                StatoOP.Add(newStatoOP)
                DataFileTools.FileHelper.ExportRecords(vLista, StatoOP)
            End If

            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(210720), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            ' Setting Confirmed lets a later Esc close without prompting.
            Confirmed = True
            Close()
        End If


    End Sub

    ''' <summary>
    ''' Returns 1 for a locked form; otherwise the result of PostDeskEntries when IsAborted is set,
    ''' or of BuildJournalEntries.
    ''' </summary>
    Private Function GetExitCode() As Short

        If IsLocked = True Then
            Return 1
        End If

        If IsAborted = True Then
            Return PostDeskEntries()
        Else
            Return BuildJournalEntries()
        End If

    End Function

End Class
End Namespace
