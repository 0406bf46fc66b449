' Supports a data-entry form whose grid FlexConti holds one account line per row. Cell edits are
' allowed or refused per column, account codes are chosen through an account lookup form, and
' RecalculateTotals refreshes each row's date and amounts and then the form total. The confirm
' button runs RunImport. RunImport seeks the current record by ProgressText, passes it through
' date checks and the mode router, and collects the account entries stored in it. It then deletes
' the record from two data areas, updates matching records in a third area, and passes the
' collected entries to LedgerDatabase.UpdateAccountBalances. AppState and form flags such as
' IsLoading, SaveOnExit and HasChanges carry the shared state between these steps.
Imports AccountLookup
Imports AmountTools
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Calculations
Imports Data
Imports DatabaseAccess
Imports DataFileTools
Imports Formatting
Imports ModeRouting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace DailyReceiptsEntry
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' Reads the code in column 9 of the given row and hands it to an AccountLookupForm through
        ''' AppState. Whatever code and description the lookup leaves in AppState are then written
        ''' back into columns 9 and 10.
        ''' </summary>
        Private Sub EditGridRow(ByRef iRow As Short)
            Dim sTmp As String
            Dim sNewCodice As String

            sNewCodice = FlexConti.TextMatrix(iRow, 9)
            If Trim(sNewCodice) = StringTable.GetString2(153250) Then sNewCodice = FlexConti.TextMatrix(iRow, 9)

            sNewCodice = Replace(sNewCodice, StringTable.GetString2(1308), StringTable.GetString2(480))

            Dim frmLookup As New AccountLookupForm
            ' The lookup form takes its input and filters from these AppState fields, so they must
            ' be set before LookupItemCode or ShowDialog runs.
            AppState.CurrentCode = sNewCodice
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.LookupF4Enabled = False
            AppState.LookupPlusFilter = StringTable.GetString2(44972)
            AppState.LookupReferencePrefix = StringTable.GetString2(16802)
            AppState.LookupLevel1Prefix = StringTable.GetString2(16796)
            AppState.LookupLevel2Prefix = StringTable.GetString2(44972)
            AppState.LookupLevel3Prefix = StringTable.GetString2(44972)
            AppState.LookupLevel4Prefix = StringTable.GetString2(44972)
            AppState.LookupLevel5Prefix = StringTable.GetString2(44972)
            AppState.LookupLevel1 = StringTable.GetString2(16796)

            With frmLookup
                .ActionCode = StringTable.GetString2(153250)
                If .LookupItemCode(StringTable.GetString2(1580)) = StringTable.GetString2(153250) Then
                    ' The dialog opens only while AppState.CurrentDescription still equals the
                    ' value assigned just before the lookup.
                    If AppState.CurrentDescription = StringTable.GetString2(30560) Then .ShowDialog(Me)
                End If
                .Close()
            End With
            ' The AppState values are written to the row whether or not the lookup changed them.
            sTmp = AppState.CurrentCode
            FlexConti.TextMatrix(iRow, 9) = AppState.CurrentCode
            FlexConti.TextMatrix(iRow, 10) = AppState.CurrentDescription
            ' A code whose first character matches neither accepted prefix is rejected. The user
            ' is told, and both cells are cleared so the row keeps no rejected account.
            If Mid(sTmp, 1, 1) <> StringTable.GetString2(16796) And Mid(sTmp, 1, 1) <> StringTable.GetString2(44972) Then
                MsgBox(StringTable.GetString2(505524) & AppState.CurrentCode & StringTable.GetString2(505678) & AppState.CurrentDescription, vbInformation, StringTable.GetString2(1720))

                FlexConti.TextMatrix(iRow, 9) = StringTable.GetString2(480)
                FlexConti.TextMatrix(iRow, 10) = StringTable.GetString2(480)
            End If
        End Sub

        ''' <summary>
        ''' Trims the value in place, so the caller's variable is trimmed too because it is passed
        ''' ByRef. Returns 0 when the trimmed value equals the comparison string; otherwise the
        ''' value goes through VB's implicit conversion to Double, which throws on non-numeric text.
        ''' </summary>
        Private Function ParseAmount(ByRef value As Object) As Double
            value = Trim(value)
            If value <> StringTable.GetString2(153250) Then
                ParseAmount = value
            Else
                ParseAmount = 0
            End If
        End Function

        ''' <summary>
        ''' Refreshes the status bar on every entry. Start runs once per form instance, and only on
        ''' the first entry made while loading, not busy and not in delete mode. The Static flag
        ''' keeps its value between calls on the same instance.
        ''' </summary>
        Private Sub OnGridEnter(sender As Object, e As EventArgs) Handles FlexConti.Enter
            UpdateStatusBar()
            Static ReloadDone As Boolean = False
            If IsLoading And Not ReloadDone And IsBusy = False And CanDelete = False Then
                ReloadDone = True
                Start()
            End If
            ' IsLoading is cleared on every entry, so later entries do not meet the condition for
            ' Start.
            IsLoading = False
            FlexConti.Focus()

        End Sub

        ''' <summary>
        ''' Columns outside 0, 1, 3, 4, 5, 7, 8 and 9 are refused outright. Within those columns,
        ''' each later check can only set Cancel to True, so any single failed check blocks the
        ''' edit.
        ''' </summary>
        Private Sub OnCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
            e.Cancel = False
            If e.ColumnIndex <> 0 And e.ColumnIndex <> 1 And e.ColumnIndex <> 3 And e.ColumnIndex <> 4 And e.ColumnIndex <> 5 And e.ColumnIndex <> 7 And e.ColumnIndex <> 8 And e.ColumnIndex <> 9 Then
                e.Cancel = True
            Else
                With FlexConti
                    Dim iRow As Integer
                    Dim iCol As Integer
                    Dim sCodice As String

                    iRow = e.RowIndex
                    iCol = e.ColumnIndex
                    sCodice = .TextMatrix(iRow, 4).Trim

                    ' In secure, report-locked or connected mode, a row whose trimmed, upper-cased
                    ' column-4 code starts with one particular character is read-only. Appending
                    ' Space(1) means a blank cell yields a space instead of an empty string.
                    If (AppState.IsSecureMode Or AppState.IsReportLocked Or AppState.IsConnected) And Mid(UCase(Trim(.TextMatrix(iRow, 4))) & Space(1), 1, 1) = StringTable.GetString2(342) Then
                        e.Cancel = True
                    End If
                    If iCol = 4 Then
                        ' For one specific code in column 4, the edit is cancelled and the grid is
                        ' told to move to column 6 of the same row.
                        If UCase(sCodice) = StringTable.GetString2(386244) Then
                            .NextCurrentCol = iCol + 2
                            .NextCurrentRow = iRow
                            e.Cancel = True
                        End If
                    End If
                    If iCol = 3 And Not chkScorporo.Checked Then
                    End If
                    ' While chkScorporo is checked, column 5 cannot be edited.
                    If iCol = 5 And chkScorporo.Checked Then
                        e.Cancel = True
                    End If
                    If iCol = 6 Then
                        If chkScorporo.Checked Then
                            e.Cancel = True
                        Else
                            If Val(sCodice) = 0 Then e.Cancel = True
                        End If
                    End If
                    If iCol = 10 Then e.Cancel = True
                    If IsBusy = True Then
                    End If
                End With
            End If
        End Sub

        ''' <summary>
        ''' For each row with a non-blank column 1, writes the formatted date into column 2. Column
        ''' 5 is read as dPrezzo and column 6 as dImpFatt, and both feed the running totals. Column
        ''' 3 is rewritten as their sum to two decimals. For example, 100 in column 5 and 22 in
        ''' column 6 give 122 in column 3 and add 122 to mskTotFattura.
        ''' </summary>
        Private Sub RecalculateTotals()
            Dim sData As String
            Dim i As Integer
            Dim dPrezzo As Decimal
            Dim dImpFatt As Decimal
            Dim sTmp As String
            Dim sCodice As String

            Dim dTotImport As Decimal
            Dim dTotIva As Decimal

            Dim dTotale As Short

            dTotale = 0
            dTotIva = 0
            dTotImport = 0

            With FlexConti

                For i = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 1)) <> StringTable.GetString2(153250) Then
                        ' DateTime.Parse follows the current culture and throws FormatException on
                        ' text it cannot read, so a non-date value in column 1 stops the
                        ' recalculation.
                        sData = DateTime.Parse(.TextMatrix(i, 1)).ToString(StringTable.GetString2(505710))
                        .TextMatrix(i, 2) = UCase(sData)

                        sTmp = .TextMatrix(i, 5)
                        dPrezzo = Val(AmountFormatter.NormalizeDecimalText(sTmp))

                        sCodice = .TextMatrix(i, 4)
                        ' Applies when column 4 is non-empty, Val reads it as 0 (text starting
                        ' with a letter, or a zero) and its first character differs from the given
                        ' one. In that case column 3 becomes the amount source: it replaces
                        ' dPrezzo and is copied into column 5.
                        If Val(.TextMatrix(i, 4)) = 0 And Len(Trim(.TextMatrix(i, 4))) > 0 And Mid(.TextMatrix(i, 4), 1, 1) <> StringTable.GetString2(46) Then
                            sTmp = .TextMatrix(i, 3)
                            dPrezzo = Val(AmountFormatter.NormalizeDecimalText(sTmp))
                            .TextMatrix(i, 5) = .TextMatrix(i, 3)
                        End If

                        sTmp = .TextMatrix(i, 6)
                        dImpFatt = Val(AmountFormatter.NormalizeDecimalText(sTmp))

                        dTotImport = dTotImport + dPrezzo
                        dTotIva = dTotIva + dImpFatt

                        dTotale = dTotale + 1
                        sTmp = .TextMatrix(i, 5)
                        ' If column 3 is visible and current and column 5 reads as zero, the
                        ' column-3 value is copied into column 5 instead of being overwritten.
                        ' Otherwise column 3 is recomputed as the row sum.
                        If Not .ColHidden(3) And .Col = 3 And Val(AmountFormatter.NormalizeDecimalText(sTmp)) = 0 Then
                            .TextMatrix(i, 5) = .TextMatrix(i, 3)
                        Else
                            .TextMatrix(i, 3) = AmountFormatter.FormatDecimal(dImpFatt + dPrezzo, 2)
                        End If

                    End If
                Next i
            End With
            mskTotFattura.Text = AmountFormatter.FormatDecimal(dTotImport + dTotIva, 2)
        End Sub

        ''' <summary>
        ''' Runs RunImport with its prompt. Only when it succeeds and AppState.IsReadOnly is set is
        ''' one record entry exported under the name from FileHelper.BuildStampedName. The form
        ''' closes either way, with CloseRequested set.
        ''' </summary>
        Private Sub OnConfirmClick(sender As Object, e As EventArgs) Handles cmdCancella.Click
            If RunImport(True) Then
                If AppState.IsReadOnly Then
                    Dim msg As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)

                    Dim oList As List(Of FileHelper.RecordEntry) = New List(Of FileHelper.RecordEntry)
                    Dim el As FileHelper.RecordEntry = New FileHelper.RecordEntry
                    el.Title = ProgressText
                    el.Detail = StringTable.GetString2(58)
                    el.Note = AppState.ArchiveDocumentType
                    oList.Add(el)

                    FileHelper.ExportRecords(msg, oList)
                End If
            End If

            CloseRequested = True
            Me.Close()
        End Sub

        ''' <summary>
        ''' Returns True only when execution reaches its end. Every early exit leaves the default
        ''' False, and several of them also set HasChanges. It returns immediately once
        ''' ImportCompleted is set.
        ''' </summary>
        Public Function RunImport(Optional ByVal pmtConferma As Boolean = True) As Boolean
            Dim cConti As classConti
            Dim cContiScritte As List(Of classConti)
            Dim sKey As String
            Dim sTmpKey As String, sTmp As String
            Dim iRecNo As Integer, i As Integer

            If ImportCompleted Then Exit Function

            ' The prompt is skipped when SaveOnExit is set or pmtConferma is False.
            ' vbDefaultButton2 makes Cancel the default answer.
            If Not SaveOnExit And pmtConferma Then
                If MsgBox(StringTable.GetString2(319890), vbOKCancel + vbDefaultButton2 + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then
                    Exit Function
                End If
            End If

            cContiScritte = New List(Of classConti)
            cConti = New classConti

            ' If RunOrderOne fails, nothing below runs and the function returns False without a
            ' message.
            If BatchRunner.RunOrderOne(StringTable.GetString2(70), True) Then
                ' A result of 0 from sx_Seek means no record matched the key built from
                ' ProgressText. All areas are closed before the message so no handle stays open.
                If sx_Seek(AmountFormatter.FormatNumberText(ProgressText)) = 0 Then
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & ProgressText & StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                    Exit Function
                End If

                sTmpKey = sx_GetString(StringTable.GetString2(134882))
                iRecNo = 0
                ' The stored key is cut into pieces of 2, 2 and 4 characters joined by a
                ' separator; for example, ABCDEFGH gives AB, CD and EFGH with the separator
                ' between them.
                sKey = Mid(sTmpKey, 1, 2) & StringTable.GetString2(666) & Mid(sTmpKey, 3, 2) & StringTable.GetString2(666) & Mid(sTmpKey, 5, 4)
                If Not SaveOnExit Then
                    ' Each check reports through iRecNo ByRef, and a result of 3 halts the
                    ' deletion. After CheckAgainstConfiguredDates the user may still answer Yes
                    ' and go on, but a 3 from CheckRemoteCode always aborts.
                    DateChecks.CheckAgainstConfiguredDates(sKey, iRecNo)
                    If iRecNo = 3 Then
                        If MsgBox(StringTable.GetString2(489384) & AppState.CurrentDateTimeText & StringTable.GetString2(489526) & AppState.DisplayFooterText & StringTable.GetString2(59918) & AppState.PeriodEndText & StringTable.GetString2(489566), vbQuestion + vbDefaultButton2 + vbYesNo, StringTable.GetString2(1720)) = vbNo Then
                            sx_CloseAll()
                            HasChanges = True
                            Exit Function
                        End If

                    Else
                        DateChecks.CheckRemoteCode(sKey, iRecNo, DocumentType)
                        If iRecNo = 3 Then
                            sx_CloseAll()
                            MsgBox(StringTable.GetString2(489598), vbExclamation, StringTable.GetString2(1720))
                            HasChanges = True
                            Exit Function
                        End If
                    End If
                End If
                ' iRecNo is reset so the earlier check result cannot be mistaken for ApplyMode's
                ' result.
                iRecNo = 0
                Call ModeRouter.ApplyMode(CurrentRow, iRecNo, StringTable.GetString2(70))

                If iRecNo = 3 Then
                    sx_CloseAll()
                    Exit Function
                End If
                ' Area Setting144 is reselected under another tag order and the same key is sought
                ' again; failure aborts with HasChanges set.
                sx_Select(BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

                If sx_Seek(AmountFormatter.FormatNumberText(ProgressText)) = 0 Then
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & ProgressText & StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                    HasChanges = True
                    Exit Function
                End If


                ' Moves one record forward under another order, then restores the area, order and
                ' record number, so the deletes below act on the sought record.
                If Not SaveOnExit Then
                    iRecNo = sx_RecNo()
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                    sx_Go(iRecNo)
                    sx_Skip(1)
                    If sx_Eof() = 0 Then
                        If Not SaveOnExit Then
                        End If
                    End If
                    sx_Select(BatchRunner.Setting144)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                    sx_Go(iRecNo)
                End If

                ' One field plus numbered fields 0 to 9 each hold an entry in a fixed layout:
                ' characters 1-7 are the code, 8-16 an encoded amount decoded by DecodeAmountText,
                ' and 17 the sDareAvere flag.
                sx_Select(BatchRunner.LastIndexThird)
                sTmp = sx_GetString(StringTable.GetString2(489920))
                cConti = New classConti
                With cConti
                    .sCodice = Mid(sTmp, 1, 7)
                    .sDareAvere = Mid(sTmp, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sTmp, 8, 9)))
                    ' A code of seven spaces marks an unused slot and is not collected.
                    If .sCodice <> Space(7) Then cContiScritte.Add(cConti)
                End With

                For i = 0 To 9
                    sTmp = sx_GetString(StringTable.GetString2(113250) & Trim(Str(i)))
                    cConti = New classConti
                    With cConti
                        .sCodice = Mid(sTmp, 1, 7)
                        .sDareAvere = Mid(sTmp, 17, 1)
                        .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sTmp, 8, 9)))
                        If .sCodice <> Space(7) Then cContiScritte.Add(cConti)
                    End With
                Next

                ' Entries are read before the delete. sx_Pack runs only when AppState.IsValidated
                ' is set.
                sx_Delete()
                If AppState.IsValidated Then sx_Pack()
                sx_Close()


                sx_Select(BatchRunner.Setting144)
                sx_Delete()

                If AppState.IsValidated Then sx_Pack()
                sx_Close()

                ' In records returned by the query built around ProgressText, one field is
                ' replaced with the bytes of a string-table value, with a width of 1024. The
                ' commit happens only when the query returned rows.
                If BatchRunner.AcquireTertiaryHandle(StringTable.GetString2(70)) Then
                    sTmp = StringTable.GetString2(505720) & AmountFormatter.FormatNumberText(ProgressText) & StringTable.GetString2(151490)
                    iRecNo = sx_Query(sTmp)
                    i = sx_QueryRecCount()
                    If i > 0 Then
                        sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(153250)))
                        sx_Commit()
                    End If
                    sx_Close()
                End If

                ' Unless SkipPosting is set, the collected entries go to UpdateAccountBalances;
                ' this call comes after both records have been deleted.
                If Not SkipPosting Then
                    LedgerDatabase.UpdateAccountBalances(cContiScritte, True)
                End If

                ' When an attachment name is present, ArchivePath is set to the comparison string
                ' before it is passed to SaveDocument together with the name.
                If Trim(AttachmentName) <> StringTable.GetString2(153250) Then
                    ArchivePath = StringTable.GetString2(153250)
                    AppHelpers.SaveDocument(ArchivePath, AttachmentName)
                End If
                sx_CloseAll()
                RunImport = True

                ' In the interactive flow, the user is informed and the form reloads, with
                ' IsLoading held True only while LoadFormData runs.
                If Not SaveOnExit And pmtConferma Then
                    MsgBox(StringTable.GetString2(108348), vbInformation, StringTable.GetString2(1720))
                    IsLoading = True
                    LoadFormData()
                    IsLoading = False
                End If

            End If

        End Function


    End Class
End Namespace
