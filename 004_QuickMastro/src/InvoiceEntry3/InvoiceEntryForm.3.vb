' Saves an invoice's rate rows into an auxiliary table and handles the form's buttons, tab, status
' bar, attachment and closing events. SaveRecord opens the extra-column table and either replaces
' the row under the current key or numbers a new key. It appends a row holding two compacted dates
' and up to nine rate rows built from the FlexRatei grid, the rows array and _previousAmounts,
' then reopens the main table to store the new key on the record found under previousKey. The
' attachment handlers share AttachmentName2 and IsEditable: choosing a file sets both and shows
' the erase and show buttons, removing clears them and hides the buttons, and opening prefers
' AttachmentName2 over AttachmentName. The remaining handlers open dialogs for the progress value,
' register annotations and account lookup, forward status-bar clicks as keystrokes and confirm a
' user close.
Imports System.Data.SqlClient
Imports DGVPrinterHelper
Imports Apollo.ApolloAPI

Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Grid row i-1 is paired with rows(i) and _previousAmounts(i) for i from 1 to 9, so both
    ''' arrays must have an upper bound of at least 9. If the new key already exists, the method
    ''' shows a message, closes every open table and writes nothing.
    ''' </summary>
    Private Sub SaveRecord(ByVal previousKey As String, ByRef rows() As Accounting.RecordExporter.FixedCharLayoutOne)
        Dim i As Integer
        Dim nR As String
        Dim dD As String
        Dim con1 As String
        Dim con2 As String
        Dim con3 As String
        Dim con4 As String
        Dim a1 As String
        Dim a2 As String
        Dim a3 As String
        Dim a4 As String
        Dim a5 As String
        Dim a6 As String
        Dim imp As Decimal
        Dim c1 As String
        Dim c2 As String
        Dim c3 As String
        Dim c4 As String
        Dim c5 As String
        Dim c6 As String
        Dim c7 As String
        Dim c8 As String
        Dim c9 As String


        ' Trimming makes a key of only spaces count as empty, which sends the save down the
        ' new-key branch.
        _currentRecordKey = Trim(_currentRecordKey)

        If Data.BatchRunner.OpenReportExtraColumnXTable(Resources2.StringTable.GetString2(70), True) = True Then

            ' With an existing key, its old row is deleted first and the key is reused, so saving
            ' replaces the record rather than adding a second one. The deleted row is packed out
            ' only when the session is validated.
            If _currentRecordKey <> "" Then
                If sx_Seek(_currentRecordKey) <> 0 Then
                    sx_Delete()
                    If SessionState.AppState.IsValidated = True Then sx_Pack()
                End If
                nR = _currentRecordKey
            Else

                ' A new key continues the numbering of the last row, but only if that row's key
                ' starts with ClientNote. For example, a last key of "AB00041" with ClientNote
                ' "AB" gives Log = 41, and 42 is formatted with the resource format string. With
                ' an empty table or a different prefix, numbering restarts from the resource
                ' default.
                sx_GoBottom()
                If sx_Eof() = 0 Then
                    Dim Amp As String
                    Dim Log As Integer
                    Amp = sx_GetString(Resources2.StringTable.GetString2(320102))
                    If Mid(Amp, 1, 2) = SessionState.AppState.ClientNote Then
                        Log = CInt(Val(Mid(Amp, 3, 5)))
                        Amp = (Log + 1).ToString(Resources2.StringTable.GetString2(894))
                        dD = Amp
                    Else
                        dD = Resources2.StringTable.GetString2(60844)
                    End If
                Else
                    dD = Resources2.StringTable.GetString2(60844)
                End If
                nR = SessionState.AppState.ClientNote & dD

            End If

            ' A non-zero seek result means a row with this key is already present, so the save
            ' stops before appending.
            If sx_Seek(nR) <> 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(322644), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                sx_CloseAll()
                Exit Sub
            End If

            ' Drops the separators at positions 3 and 6 of the masked date text, so "ab/cd/efgh"
            ' becomes "abcdefgh". The same compaction is used for each grid row's two dates below.
            con1 = Mid(mskDataReg.Text, 1, 2) & Mid(mskDataReg.Text, 4, 2) & Mid(mskDataReg.Text, 7, 4)
            con2 = Mid(mskDataDoc.Text, 1, 2) & Mid(mskDataDoc.Text, 4, 2) & Mid(mskDataDoc.Text, 7, 4)

            sx_AppendBlank()
            sx_Replace(Resources2.StringTable.GetString2(320102), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nR))
            sx_Replace(Resources2.StringTable.GetString2(258972), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(con1))
            sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(con2))

            For i = 1 To 9
                con3 = FlexRatei.TextMatrix(i - 1, 3)
                con4 = FlexRatei.TextMatrix(i - 1, 4)
                c1 = Mid(con3, 1, 2) & Mid(con3, 4, 2) & Mid(con3, 7, 4)
                c2 = Mid(con4, 1, 2) & Mid(con4, 4, 2) & Mid(con4, 7, 4)
                sx_Replace(Resources2.StringTable.GetString2(322724), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DocumentType2))

                a2 = Mid(rows(i).Part1, 1, 7)
                ' Trims Part2, then pads or cuts it to exactly 12 characters so the stored field
                ' always has a fixed width.
                a3 = Mid(Trim(rows(i).Part2) & Space(12), 1, 12)
                a4 = Formatting.AmountFormatter.DecodeAmountText(FlexRatei.TextMatrix(i - 1, 6))
                a5 = Formatting.AmountFormatter.DecodeAmountText(_previousAmounts(i))
                a1 = Mid(rows(i).Part6, 1, 1)
                ' The remaining amount is Part2 minus the grid amount and the previous amount,
                ' rounded to 2 places. For example, 100.00 - (30.00 + 20.50) gives 49.50.
                imp = Math.Round(Val(a3) - (Val(a4) + Val(a5)), 2)
                a6 = Formatting.AmountFormatter.FormatDecimal(imp, 2)


                ' Field names are a resource prefix plus the row number. Str adds a leading space
                ' for positive numbers, so Trim is needed to produce names ending in "1" to "9".
                c3 = Resources2.StringTable.GetString2(93328) & Trim(Str(i))
                c9 = Resources2.StringTable.GetString2(322742) & Trim(Str(i))
                c8 = Resources2.StringTable.GetString2(322758) & Trim(Str(i))
                c7 = Resources2.StringTable.GetString2(322780) & Trim(Str(i))
                c6 = Resources2.StringTable.GetString2(322802) & Trim(Str(i))
                c5 = Resources2.StringTable.GetString2(322822) & Trim(Str(i))
                c4 = Resources2.StringTable.GetString2(322452) & Trim(Str(i))
                con3 = Resources2.StringTable.GetString2(322466) & Trim(Str(i))

                ' Only rows whose code starts with the resource character get their code, amounts
                ' and flag written. Other rows get blank fields, but their two dates are still
                ' stored.
                If Mid(a2, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                    sx_Replace(c3, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(a2))
                    sx_Replace(c9, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(a1))
                    sx_Replace(c8, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(a3))
                    sx_Replace(c7, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(a6))
                    sx_Replace(c6, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(a4))
                    sx_Replace(c5, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(a5))
                    sx_Replace(c4, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(c1))
                    sx_Replace(con3, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(c2))
                Else
                    sx_Replace(c3, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sx_Replace(c9, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sx_Replace(c8, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sx_Replace(c7, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sx_Replace(c6, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sx_Replace(c5, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sx_Replace(c4, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(c1))
                    sx_Replace(con3, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(c2))
                End If
            Next i

            ' The extra-column area is committed and closed before the main table is opened,
            ' because the later sx_ calls act on whichever table is currently open or selected.
            sx_Commit()
            sx_Select(Data.BatchRunner.ReportExtraColumnXArea)
            sx_Close()


            ' Relinks the main record found under previousKey to the saved key nR. If that record
            ' is missing, every table is closed and an error naming the normalized key is shown,
            ' while the extra-column row stays saved.
            If Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True) = True Then
                If sx_Seek(previousKey) <> 0 Then
                    sx_Replace(Resources2.StringTable.GetString2(320102), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nR))
                    sx_Commit()
                    sx_Close()
                Else
                    sx_CloseAll()
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(319980) & Formatting.AmountFormatter.NormalizeTextSafe(previousKey) & Resources2.StringTable.GetString2(483098), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
            Else
            End If

        Else
        End If

    End Sub

    Private Sub EditProgressValue(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddRecord.Click
        Dim newValue As String
        ' The dialog opens only when the current value is non-zero. A zero or blank result leaves
        ' the field, AccountCode and IsDirty2 unchanged.
        If Val(mskProgress.Text) <> 0 Then

            Dim Read As New NumOpEmptyForms.ProgressDialog

            With Read
                .txtNumOp.Text = mskProgress.Text
                .ShowDialog()
                newValue = .NumOp
            End With

            If Val(newValue) <> 0 Then
                ' Val drops any non-numeric tail before the number is reformatted, and AccountCode
                ' receives the reformatted text rather than the raw dialog value.
                mskProgress.Text = Val(newValue).ToString(SessionState.AppState.NumberFormat)
                AccountCode = mskProgress.Text
                IsDirty2 = True
            End If
        End If
    End Sub

    Private Sub OpenRegistroSelector(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnotazioni.Click
        Dim registryIndex As Short
        Dim dialogResult As Short
        Dim year As String

        Dim fromPeriod As String
        Dim toPeriod As String

        Dim annotations As Annotations.AnnotationForm
        Dim periodDialog As PeriodSelection.PeriodDialog

        ' The default fiscal year is characters 7 to 10 of CurrencyCode. When UnitOfMeasure
        ' matches the resource value, it is replaced by characters 7 to 10 of the chosen start
        ' period instead.
        year = Mid(SessionState.AppState.CurrencyCode, 7, 4)


        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then

            periodDialog = New PeriodSelection.PeriodDialog()
            With periodDialog

                .ShowDialog()

                dialogResult = .ResultCode
                fromPeriod = .FromPeriod
                toPeriod = .ToPeriod

            End With


            ' Only a result code of 0 continues. Any other code closes without opening the
            ' annotations form.
            If dialogResult = 0 Then
                year = Mid(fromPeriod, 7, 4)
            Else
                Exit Sub
            End If


        End If

        annotations = New Annotations.AnnotationForm
        With annotations


            .FiscalYear = year
            ' The form is populated before the register index is set, so the combo already holds
            ' its items when SelectedIndex is assigned.
            .PopulateAndShow()


            ' For example, LastRecordIndex 5 and HeaderRowHeight 1 select combo index 3. A
            ' difference of 0 gives -1, which leaves no item selected.
            registryIndex = LastRecordIndex - SessionState.AppState.HeaderRowHeight

            .cmbRegistro.SelectedIndex = registryIndex - 1
            .ShowDialog()
        End With



    End Sub

    Private Sub NoOpAttachmentHandler(ByVal value As String)


    End Sub

    Private Sub OpenMastroLookup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewCliente.Click
        Dim dlg As New Invoicing2.AccountEntryForm
        With dlg
            .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = Resources2.StringTable.GetString2(16796)
            .mskMastro.Text = Resources2.StringTable.GetString2(28506)
            .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub HandleKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = e.KeyCode
        ' The modifier flags sit above the low 16 bits of KeyData, so dividing by &H10000 yields
        ' Shift 1, Control 2 and Alt 4 as a combined value, with Shift+Control giving 3.
        Dim Shift As Short = e.KeyData \ &H10000

        UpdateStatusBar()
    End Sub


    Private Sub OnTabSelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSTabExtra.SelectedIndexChanged
        Static previousTabIndex As Short = SSTabExtra.SelectedIndex

        ' The rate rows are refreshed on every tab change, whichever tab was previously selected.
        UpdateRateRows()

        previousTabIndex = SSTabExtra.SelectedIndex

    End Sub


    Private Sub OnStatusLabelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click, _StatusBar1_Panel12.Click, _StatusBar1_Panel13.Click, _StatusBar1_Panel14.Click
        Dim sender As System.Windows.Forms.ToolStripStatusLabel = CType(eventSender, System.Windows.Forms.ToolStripStatusLabel)
        Dim codTemp As String
        ' The label text is padded to at least 3 characters before being cut and uppercased, so
        ' short labels still compare safely.
        codTemp = UCase(Mid(sender.Text + Space(3), 1, 3))
        If codTemp = Resources2.StringTable.GetString2(87684) Then
            SendKeys.Send(Resources2.StringTable.GetString2(87714))
        End If
        ' A label made of the resource letter followed by a number above zero is sent as a
        ' keystroke, with that code wrapped in the resource prefix and suffix.
        If Mid(codTemp, 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(codTemp, 2, 2)) > 0 Then
            SendKeys.Send(Resources2.StringTable.GetString2(87728) & Trim(codTemp) & Resources2.StringTable.GetString2(87734))
        End If
    End Sub


    Private Sub ChooseAttachment(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllegaIns.Click

        ' Cleared before the dialog opens; a cancelled dialog restores the file picked earlier.
        Dim previousName As String = AttachmentName2
        AttachmentName2 = ""

        Dim Files As New OpenFileDialog

        Dim selectedFile As String

        With Files
            .FileName = ""
            .Title = Resources2.StringTable.GetString2(88228)
            .ShowDialog()
            selectedFile = Trim(.FileName)

        End With

        ' An empty file name, such as from a cancelled dialog, leaves the buttons and IsEditable
        ' as they were.
        If selectedFile <> "" Then

            IsEditable = False
            AttachmentName2 = selectedFile


            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True

        Else
            AttachmentName2 = previousName
        End If

    End Sub


    Private Sub RemoveAttachment(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEraseAllegato.Click


        Dim answer As MsgBoxResult

        answer = QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(88588), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720))
        If answer = MsgBoxResult.Yes Then

            AttachmentName2 = ""
            IsEditable = True

            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False


        End If

    End Sub

    Private Sub OpenAttachment(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAllegato.Click


        ' A newly chosen attachment takes priority. The stored AttachmentName is opened only when
        ' nothing new has been picked.
        If Trim(AttachmentName2) = "" Then

            If Trim(AttachmentName) <> "" Then

                AmountTools.AppHelpers.OpenFileExternally("", AttachmentName)

            End If

        Else

            AmountTools.AppHelpers.OpenFileExternally(AttachmentName2, "")

        End If


    End Sub


    Private Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim reason As System.Windows.Forms.CloseReason = e.CloseReason

        ExitKeyCode = 27 'vbKeyEscape evito che si chiuda col doppio clic

        ' Confirmation is asked only for a user-initiated close of an editable form that was not
        ' closed by Escape. Answering No cancels the close, and any other answer lets the form
        ' close.
        If IsReadOnly = False And reason = System.Windows.Forms.CloseReason.UserClosing And ClosedByEscape = False Then

            Dim messaggio As String

            messaggio = Resources2.StringTable.GetString2(417342)

            If QuickMastro.MsgBoxOverrides.MsgBox(messaggio, MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                e.Cancel = True
            Else

            End If

        End If
    End Sub
End Class
End Namespace
