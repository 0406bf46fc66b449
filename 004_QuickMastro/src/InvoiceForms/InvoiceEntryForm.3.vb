' Saves an invoice's nine instalment rows to an extra-column table and handles the entry form's
' buttons: progress number, annotations, account lookup and creation, attachments and close
' confirmation. Saving opens that table, picks or reuses a reference key, appends one record with
' nine numbered field groups taken from the records array and the FlexRatei grid, and commits. It
' then reopens the table under the same name to write that reference onto the record found by
' sourceKey. The attachment handlers share AllegatoPath and IsAttachmentLoaded, and a close that
' goes ahead sets IsReadOnly, which the save-bolla button checks.
Imports Apollo.ApolloAPI
Imports ApolloFormatting.ByteConverter
Imports Accounting
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState
Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits Form
    ''' <summary>
    ''' Written into the same field on every pass of the save loop, so it must be set before
    ''' SaveRecordsToDatabase runs.
    ''' </summary>
    Public DocumentCode As String
    ''' <summary>
    ''' Reads records(1) through records(9), so the array needs at least ten elements; grid rows 0
    ''' to 8 match them. If the table fails to open, nothing is written.
    ''' </summary>
    Private Sub SaveRecordsToDatabase(ByVal sourceKey As String, ByRef records() As RecordExporter.FixedCharLayoutOne)
        Dim i As Integer
        Dim Rif As String
        Dim rst As String
        Dim DataReg As String
        Dim DataDoc As String
        Dim NumRif As String
        Dim CodIVA As String
        Dim footnote As String
        Dim descr As String
        Dim res As Decimal
        Dim totdoc As String
        Dim AliqIva As String
        Dim Bollo As String
        Dim descPag As String
        Dim DataDocBolla As String
        Dim NumDocBolla As String

        ' Trimming makes a code of only spaces count as empty, which sends it to the branch that
        ' numbers a new reference.
        _progressiveCode = Trim(_progressiveCode)

        If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
            If _progressiveCode <> "" Then
                ' A nonzero sx_Seek result is treated as a hit. The old record is deleted so the
                ' same key can be appended again, and it is packed only when AppState.IsValidated
                ' is set.
                If sx_Seek(_progressiveCode) <> 0 Then
                    sx_Delete()
                    If AppState.IsValidated Then
                        sx_Pack()
                    End If
                End If
                Rif = _progressiveCode
            Else
                ' A new key continues from the last record: its characters 3 to 7 are parsed only
                ' when its first two characters equal AppState.ClientNote. For example, a number
                ' part of 00041 gives 42, formatted with the table's format string; otherwise a
                ' fixed starting suffix is used.
                sx_GoBottom()


                If sx_Eof() = 0 Then
                    Dim ricerca As String
                    Dim numero As Integer

                    ricerca = sx_GetString(StringTable.GetString2(320102))
                    If Mid(ricerca, 1, 2) = AppState.ClientNote Then
                        numero = Val(Mid(ricerca, 3, 5))
                        rst = (numero + 1).ToString(StringTable.GetString2(894))
                    Else
                        rst = StringTable.GetString2(60844)
                    End If
                Else
                    rst = StringTable.GetString2(60844)
                End If
                Rif = AppState.ClientNote & rst
            End If
            ' If the chosen key already exists, all tables are closed and nothing is appended.
            If sx_Seek(Rif) <> 0 Then
                MsgBox(StringTable.GetString2(322644), MsgBoxStyle.Information, StringTable.GetString2(1720))
                sx_CloseAll()
                Exit Sub
            End If
            ' Characters 1-2, 4-5 and 7-10 of the masked text are joined, dropping the separators
            ' at positions 3 and 6 and giving an eight-character value.
            DataReg = Mid(mskDataReg.Text, 1, 2) & Mid(mskDataReg.Text, 4, 2) & Mid(mskDataReg.Text, 7, 4)
            DataDoc = Mid(mskDataDoc.Text, 1, 2) & Mid(mskDataDoc.Text, 4, 2) & Mid(mskDataDoc.Text, 7, 4)
            sx_AppendBlank()
            sx_Replace(StringTable.GetString2(320102), 1024, ToDefaultBytes(Rif))
            sx_Replace(StringTable.GetString2(258972), 1024, ToDefaultBytes(DataReg))
            sx_Replace(StringTable.GetString2(29676), 1024, ToDefaultBytes(DataDoc))
            ' Each pass fills one field group whose names end in the row number 1 to 9, read from
            ' grid row i - 1.
            For i = 1 To 9
                NumDocBolla = FlexRatei.TextMatrix(i - 1, 3)
                DataDocBolla = FlexRatei.TextMatrix(i - 1, 4)
                ' Columns 3 and 4 of the grid are reduced with the same slicing as the two dates
                ' above.
                NumRif = Mid(NumDocBolla, 1, 2) & Mid(NumDocBolla, 4, 2) & Mid(NumDocBolla, 7, 4)
                footnote = Mid(DataDocBolla, 1, 2) & Mid(DataDocBolla, 4, 2) & Mid(DataDocBolla, 7, 4)


                sx_Replace(StringTable.GetString2(322724), 1024, ToDefaultBytes(DocumentCode))


                ' CodIVA is the first seven characters of Part1, descr is Part2 trimmed and then
                ' padded or cut to exactly twelve characters, and AliqIva is the first character
                ' of Part6.
                CodIVA = Mid(New String(records(i).Part1), 1, 7)
                descr = Mid(Trim(New String(records(i).Part2)) & Space(12), 1, 12)
                AliqIva = Mid(New String(records(i).Part6), 1, 1)
                Bollo = AmountFormatter.DecodeAmountText(FlexRatei.TextMatrix(i - 1, 6))
                descPag = AmountFormatter.DecodeAmountText(_gridRowLabels(i))


                ' The amount is descr minus Bollo and descPag, rounded to two places. For example,
                ' 100.00 - (2.00 + 3.50) gives 94.5, written as two decimals. Val reads the
                ' leading number and ignores the padding spaces.
                res = Math.Round(Val(descr) - (Val(Bollo) + Val(descPag)), 2)
                totdoc = AmountFormatter.FormatDecimal(res, 2)


                Dim field1 As String = StringTable.GetString2(93328) + Trim(Str(i))
                Dim field2 As String = StringTable.GetString2(322742) + Trim(Str(i))
                Dim field3 As String = StringTable.GetString2(322758) + Trim(Str(i))
                Dim field4 As String = StringTable.GetString2(322780) + Trim(Str(i))
                Dim field5 As String = StringTable.GetString2(322802) + Trim(Str(i))
                Dim field6 As String = StringTable.GetString2(322822) + Trim(Str(i))
                Dim field7 As String = StringTable.GetString2(322452) + Trim(Str(i))
                Dim field8 As String = StringTable.GetString2(322466) + Trim(Str(i))
                ' Only rows whose code starts with the marker string get their values. Other rows
                ' have those fields blanked, but NumRif and footnote are written in both cases.
                If Mid(CodIVA, 1, 1) = StringTable.GetString2(46092) Then
                    sx_Replace(field1, 1024, ToDefaultBytes(CodIVA))
                    sx_Replace(field2, 1024, ToDefaultBytes(AliqIva))
                    sx_Replace(field3, 1024, ToDefaultBytes(descr))
                    sx_Replace(field5, 1024, ToDefaultBytes(Bollo))
                    sx_Replace(field6, 1024, ToDefaultBytes(descPag))
                    sx_Replace(field7, 1024, ToDefaultBytes(NumRif))
                    sx_Replace(field4, 1024, ToDefaultBytes(totdoc))
                    sx_Replace(field8, 1024, ToDefaultBytes(footnote))


                Else
                    sx_Replace(field1, 1024, ToDefaultBytes(""))
                    sx_Replace(field2, 1024, ToDefaultBytes(""))
                    sx_Replace(field3, 1024, ToDefaultBytes(""))
                    sx_Replace(field5, 1024, ToDefaultBytes(""))
                    sx_Replace(field6, 1024, ToDefaultBytes(""))
                    sx_Replace(field7, 1024, ToDefaultBytes(NumRif))
                    sx_Replace(field4, 1024, ToDefaultBytes(""))
                    sx_Replace(field8, 1024, ToDefaultBytes(footnote))


                End If
            Next i
            ' The record is committed and its work area closed before the table is opened again
            ' below.
            sx_Commit()
            sx_Select(BatchRunner.ReportExtraColumnXArea)
            sx_Close()


            ' The key field of the source record is overwritten with the new reference. If
            ' sourceKey is not found, every table is closed and an error naming the key is shown.
            If BatchRunner.OpenTable(StringTable.GetString2(70), True) Then
                If sx_Seek(sourceKey) <> 0 Then
                    sx_Replace(StringTable.GetString2(320102), 1024, ToDefaultBytes(Rif))
                    sx_Commit()
                    sx_Close()
                Else
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & sourceKey & StringTable.GetString2(483098), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' A progress value that is zero or not numeric ends the handler. A dialog result is applied
    ''' only when it is nonzero; it is then formatted with AppState.ProgressFormat, copied into
    ''' ProgressText and flagged as a pending change.
    ''' </summary>
    Private Sub EditProgress(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddRecord.Click
        Dim rst As String
        If Val(mskProgress.Text) = 0 Then
            Exit Sub
        End If
        Dim oInputDia As NumOpEmptyForms.ProgressDialog = New NumOpEmptyForms.ProgressDialog
        With oInputDia
            .txtNumOp.Text = mskProgress.Text
            .ShowDialog()
            rst = .NumOp
        End With
        If Val(rst) <> 0 Then
            mskProgress.Text = Val(rst).ToString(AppState.ProgressFormat)
            ProgressText = mskProgress.Text
            HasPendingChanges = True
        End If
    End Sub
    Private Sub OpenRegistryEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnotazioni.Click

        Dim anno As String

        ' The year comes from characters 7 to 10 of AppState.CurrencyCode. In one unit-of-measure
        ' mode the user picks a period instead, and a nonzero ResultCode cancels the whole action.
        anno = Mid(AppState.CurrencyCode, 7, 4)
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            Dim obj As PeriodSelection.PeriodDialog = New PeriodSelection.PeriodDialog
            With obj
                .ShowDialog()
                If .ResultCode <> 0 Then
                    Exit Sub
                End If
                anno = Mid(.FromPeriod, 7, 4)
            End With
        End If


        Dim annotaz As Annotations.AnnotationForm = New Annotations.AnnotationForm
        With annotaz
            .FiscalYear = anno
            .PopulateAndShow()
            Dim num As Short

            ' The registry combo is preselected from the form's row position. For example,
            ' RecordIndex 5 with HeaderRowHeight 2 gives 3, which selects index 2.
            num = RecordIndex - AppState.HeaderRowHeight
            .cmbRegistro.SelectedIndex = num - 1
            .ShowDialog()
        End With

    End Sub
    Private Sub OnPlaceholderClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCodeBarFile.Click

    End Sub

    Private Sub OnReservedHook(ByVal text As String)

    End Sub
    Private Sub RestoreContoAndFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLastConto.Click

        ' Does nothing when no reference code is stored. Otherwise it restores the code, runs the
        ' account lookup and moves focus to the invoice number.
        If ReferenceCode <> "" Then
            mskConto.Text = ReferenceCode
            LookupContoDialog()
            mskNumFT.Focus()
        End If

    End Sub
    Private Sub OpenGroupMasterDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewCliente.Click

        ' The account form is preset with fixed group and master codes, matched to its master
        ' before it is shown, and disposed once its modal dialog closes.
        Dim obj As Invoicing2.AccountEntryForm = New Invoicing2.AccountEntryForm
        With obj
            .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = StringTable.GetString2(16802)
            .mskMastro.Text = StringTable.GetString2(118928)
            .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With
    End Sub
    Private Sub RefreshOnActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveBollaCarico.Click
        ' Skipped while the form is read-only; otherwise the pending action is run with True
        ' passed.
        If IsReadOnly Then
            Exit Sub
        Else
            Dim NoDoc As Boolean
            NoDoc = True
            ProcessPendingAction(NoDoc)
        End If
    End Sub
    Private Sub OnLoadNoOp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVebCam.Click

    End Sub
    Private Sub OnKeyDownHandled(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim KeyCodeConstants As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        ' Every key release refreshes the status bar.
        UpdateStatusBar()

    End Sub
    Private Sub InitializeSelectedTab(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTabExtra.SelectedIndexChanged
        Static _selectedTabIndex As Short = SSTabExtra.SelectedIndex
        ' Each tab change rebuilds the rate grid.
        UpdateRateGrid()

        _selectedTabIndex = SSTabExtra.SelectedIndex
    End Sub
    Private Sub ChooseAttachment(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAllegaIns.Click
        ' The path is cleared first; a cancelled dialog restores the pending attachment.
        Dim previousPath As String = AllegatoPath
        AllegatoPath = ""
        Dim OFile As OpenFileDialog = New OpenFileDialog
        Dim file As String
        With OFile
            .FileName = ""
            .Title = StringTable.GetString2(88228)
            .ShowDialog()
            file = Trim(.FileName)
        End With
        ' A chosen file resets IsAttachmentLoaded to False and shows the erase and view buttons.
        If file <> "" Then
            IsAttachmentLoaded = False
            AllegatoPath = file
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        Else
            AllegatoPath = previousPath
        End If

    End Sub
    Private Sub EraseAttachment(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEraseAllegato.Click
        ' No is the default answer. Confirming clears the path, sets IsAttachmentLoaded to True
        ' and hides both buttons.
        If MsgBox(StringTable.GetString2(88588), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then
            AllegatoPath = ""
            IsAttachmentLoaded = True
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        End If
    End Sub
    Private Sub SendAttachment(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowAllegato.Click

        ' A newly chosen path takes precedence over the stored attachment name. When both are
        ' blank, nothing opens.
        If Trim(AllegatoPath) = "" Then
            If Trim(AttachmentName) <> "" Then
                AmountTools.AppHelpers.OpenFileExternally("", AttachmentName)
            End If
        Else
            AmountTools.AppHelpers.OpenFileExternally(AllegatoPath, "")
        End If

    End Sub
    Private Sub OnFormClosingConfirm(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim sngCancel As CloseReason = e.CloseReason
        ' The value 27 is recorded on every closing attempt, whether or not the close is later
        ' cancelled.
        ClosingKeyCode = 27
        ' The prompt appears only for a user close of an editable form that was not closed with
        ' Escape; answering No cancels.
        If IsReadOnly = False And sngCancel = CloseReason.UserClosing And ClosedWithEscape = False Then


            Dim msg As String = StringTable.GetString2(417342)
            If MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720)) = vbNo Then
                e.Cancel = True
            Else
            End If
        End If
        ' Once the close goes ahead, the form is marked read-only, so a repeated FormClosing skips
        ' the prompt.
        If Not e.Cancel Then
            IsReadOnly = True
        End If
    End Sub

End Class
End Namespace
