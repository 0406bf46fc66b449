' Drives the email sender form: keyboard shortcuts, the close confirmation, loading sender and
' SMTP settings from a database record for a multi-recipient send, and recording each send's
' outcome in the status grid and a daily log file. The form's shared fields carry state between
' handlers: ExitCode is set to 27 on every close path, RetryCount and the three counter labels
' decide whether closing needs confirmation, and AutoSendPending lets OnDeferredReopen start a
' send once. sx_CloseAll is called after database reads and before the form closes on a confirmed
' exit.
Imports Apollo
Imports Apollo.ApolloAPI
Imports SessionState
Imports AccountLookup
Imports Data
Imports AmountTools
Imports CodeValues

Namespace EmailSender
    Partial Friend Class EmailSenderForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' When True, OnDeferredReopen hides the form and fires SendButtonClick once. The flag is
        ''' cleared before the send starts.
        ''' </summary>
        Public AutoSendPending As Boolean

        Private Sub OnFormKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
            Dim keyCode As Short = CShort(e.KeyCode)
            ' Dividing KeyData by &H10000 shifts the modifier flags into the low bits, so Shift
            ' gives 1, Control 2 and Alt 4.
            Dim shift As Short = CShort(e.KeyData \ &H10000)
            ' Key code 27 is Escape. ExitCode is set only when the user answers Yes.
            If keyCode = 27 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(772368), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    ExitCode = 27
                    sx_CloseAll()
                    Me.Close()
                End If
            End If
            ' Key code 114 is F3. The lookup form exchanges data through AppState, not through
            ' return values.
            If keyCode = 114 Then
                Dim addresses As String = Replace(Trim(textToEmail.Text), Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
                AppState.CurrentCode = addresses
                AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
                Dim FrmEmailRubrica As New AccountLookupForm
                FrmEmailRubrica.ActionCode = Resources2.StringTable.GetString2(61580)
                FrmEmailRubrica.IsEditing = True
                FrmEmailRubrica.Refresh()
                ' The dialog opens only if the silent lookup returns an empty code and
                ' AppState.CurrentDescription still holds the marker set above.
                If FrmEmailRubrica.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                    If AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                        FrmEmailRubrica.ShowDialog(Me)
                    End If
                End If
                ' Runs on both paths, so if nothing updated AppState.CurrentLocation, the field
                ' takes whatever value it already held.
                textToEmail.Text = AppState.CurrentLocation
                FrmEmailRubrica.Close()
                FrmEmailRubrica.Dispose()
            End If
        End Sub

        Private Sub OnFormKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim keyAscii As Short = Asc(e.KeyChar)
            ' Unlike the KeyDown handler, ExitCode becomes 27 before the question, so it stays 27
            ' even when the user answers No.
            If keyAscii = 27 Then
                ExitCode = 27
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(772368), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    sx_CloseAll()
                    Me.Close()
                End If
            End If
            e.KeyChar = Chr(keyAscii)
            ' Setting keyAscii to 0 is the way to cancel a key here: the character is written back
            ' and the key is marked handled.
            If keyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub ConfirmCloseWhenIncomplete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

            ' Val turns an empty or non-numeric label into 0. For example, 3 completed plus 1
            ' failed against 5 queued gives 4 < 5, so the user is asked to confirm.
            Dim processed As Long = Val(lblInviiCompletati.Text) + Val(lblInviiFalliti.Text)
            If RetryCount > 0 Or processed < Val(lblEmailAccodate.Text) Then
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(772426), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    sx_CloseAll()
                    ExitCode = 27
                    Me.Close()
                Else
                    ' Answering No leaves the form open with ExitCode unchanged.
                    Exit Sub
                End If
            End If
            ' Reached when nothing is pending. The form closes without calling sx_CloseAll.
            ExitCode = 27
            Me.Close()

        End Sub

        ''' <summary>
        ''' Always returns True. It resets the recipient array, the counter and the To/CC/Bcc fields
        ''' before loading settings, so the multi-send starts empty.
        ''' </summary>
        Function InvioMultiNoAllegatoPredef() As Boolean

            Call SetData()

            InvioMultiNoAllegatoPredef = True
            SendInProgress = False
            Dim index As Integer
            For index = 0 To UBound(RecipientAddresses)
                RecipientAddresses(index) = ""
            Next
            _recipientCount = 0
            textToEmail.Text = ""
            txtBcc.Text = ""
            txtCC.Text = ""
            cmdListaDestinatari.Visible = True

            ' The batch must run and the cursor must sit on record 1 before the sx_GetString
            ' reads. sx_CloseAll below ends access, so every read has to come before it.
            Call BatchRunner.RunUnorderedBatch("", True)
            Call ApolloAPI.sx_Go(1)
            Dim firstValue As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
            Dim secondValue As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(154096)).Trim
            Dim thirdValue As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426042)).Trim
            Dim senderAddress As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
            textSMTPServer.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426052)).Trim
            textSMTPUsername.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426090)).Trim
            Dim encPassword As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426070))
            ' The stored password is decoded before it goes into the SMTP password field.
            textSMTPPassword.Text = Trim(DataHelper.DecodeFiscalCode(encPassword, False))

            sx_CloseAll()
            txtCC.Text = ""
            textSenderEmail.Text = senderAddress
            ' The same stored address is used as both the sender email and the display name.
            textSenderName.Text = senderAddress
            textBody.Text = ""
            DirectCast(textSubject, System.Windows.Forms.TextBox).Text = ""
            listAttachments.Items.Clear()
            textToEmail.Text = ""

            helpFatturazione.Visible = True
        End Function

        ''' <summary>
        ''' The first three characters of the panel text are upper-cased and padded with spaces, so
        ''' short text still yields a three-character prefix. The helper is a late-bound object
        ''' created by ProgID, and its method is called by name.
        ''' </summary>
        Private Sub OnStatusLabelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _StatusBarMain_Panel1.Click, _StatusBarMain_Panel2.Click, _StatusBarMain_Panel3.Click, _StatusBarMain_Panel4.Click, _StatusBarMain_Panel5.Click, _StatusBarMain_Panel6.Click, _StatusBarMain_Panel7.Click

            Dim statusLabel As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
            Dim helper As Object = CreateObject(Resources2.StringTable.GetString2(87654))
            Dim prefix As String = UCase(Mid$(statusLabel.Text.Trim + Space(3), 1, 3))

            If prefix = Resources2.StringTable.GetString2(87684) Then CallByName(helper, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87714))

            ' The second and third characters must parse to a positive number. For example, a
            ' prefix "X12" gives Val("12") = 12, which passes.
            If Mid$(prefix, 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid$(prefix, 2, 2)) > 0 Then
                CallByName(helper, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87728) + Trim$(prefix) + Resources2.StringTable.GetString2(87734))
            End If

        End Sub

        ''' <summary>
        ''' Column 0 of the grid holds the address. Status and details are ByRef: a non-empty value
        ''' overwrites the grid cell, while an empty one is filled from the grid and handed back to
        ''' the caller. With On Error Resume Next semantics, any failing statement is skipped and
        ''' the rest still runs.
        ''' </summary>
        Private Sub LogEmailSend(ByVal address As String, ByRef status As String, ByRef details As String, ByRef result As String, ByRef subject As String, ByVal appendToLog As Boolean)
            On Error GoTo L0
            Dim grid As UC_FLEXGRID.UC_DataGridView
            Dim rowIndex As Integer
            Dim attachments As String
            Dim index As Integer
            Dim logPath As String
            Dim logLine As String
            Dim header As String
            Dim bcc As Object
            Dim cc As Object
            Dim fileNumber As Object
            Dim timePart As String
            grid = Me.flexStatus
            If address Is Nothing Then address = ""
            rowIndex = grid.FindRow(address, -1, 0, False, False)
            If Not rowIndex < 0 Then
                If details <> "" Then
                    grid.TextMatrix(rowIndex, 1) = details
                Else
                    details = grid.TextMatrix(rowIndex, 1)
                End If
                If status <> "" Then
                    grid.TextMatrix(rowIndex, 2) = status
                Else
                    status = grid.TextMatrix(rowIndex, 2)
                End If
                If result <> "" Then grid.TextMatrix(rowIndex, 3) = result
                ' Scrolls only when the row lies above the top row or more than six rows below it.
                If grid.TopRow > rowIndex Or grid.TopRow + 6 < rowIndex Then grid.TopRow = rowIndex
            Else
                Call grid.AddItem(address & Resources2.StringTable.GetString2(11550) & details & Resources2.StringTable.GetString2(11550) & status & Resources2.StringTable.GetString2(11550) & result, -1)
            End If
            grid = Nothing

            ' A file entry is written only when a result is supplied.
            If result = "" Then appendToLog = False
            If appendToLog Then
                attachments = ""
                For index = 0 To listAttachments.Items.Count - 1
                    If index = 0 Then
                        attachments = attachments & Trim(listAttachments.Items(index).ToString)
                    Else
                        attachments = attachments & Resources2.StringTable.GetString2(17202) & Trim(listAttachments.Items(index).ToString)
                    End If
                Next
                ' The joined attachment names are replaced by one of two fixed strings, so the log
                ' records only whether attachments existed.
                If attachments <> "" Then attachments = Resources2.StringTable.GetString2(30576) Else attachments = Resources2.StringTable.GetString2(63552)
                bcc = Trim(txtBcc.Text)
                cc = Trim(txtCC.Text)
                header = ""
                ' Day, month and year are concatenated without padding, giving one log file per
                ' day.
                logPath = ApolloAPI.sx_DbPath & sx_Data & sx_Progetto & Now.Day.ToString & Now.Month.ToString & Now.Year.ToString & Resources2.StringTable.GetString2(772502)

                ' The header is chosen only when the dated file does not exist yet.
                If Dir(logPath) = "" Then header = Resources2.StringTable.GetString2(772536)

                logLine = Now.Hour.ToString & Resources2.StringTable.GetString2(1202) & Now.Minute.ToString & Resources2.StringTable.GetString2(1202) & Now.Second.ToString & Resources2.StringTable.GetString2(11550) & address & Resources2.StringTable.GetString2(11550) & details & Resources2.StringTable.GetString2(11550) & status & Resources2.StringTable.GetString2(11550) & cc & Resources2.StringTable.GetString2(11550) & bcc & Resources2.StringTable.GetString2(11550) & result & Resources2.StringTable.GetString2(11550) & subject & Resources2.StringTable.GetString2(11550) & attachments

                fileNumber = FreeFile()
                ' While the path reports as locked, a time-stamped variant is built from the
                ' current time on each pass. The loop continues until a path is free.
                Do While BatchRunner.IsDirectoryLocked(logPath)
                    timePart = Now.Hour.ToString & Now.Minute.ToString & Now.Second.ToString
                    Dim datePart As String = Now.Day.ToString & Now.Month.ToString & Now.Year.ToString

                    logPath = ApolloAPI.sx_DbPath & sx_Data & sx_Progetto & datePart & Resources2.StringTable.GetString2(1308) & timePart & Resources2.StringTable.GetString2(772502)
                Loop
                ' Append mode creates the file if it is missing.
                FileOpen(fileNumber, logPath, OpenMode.Append)
                If header <> "" Then PrintLine(fileNumber, header)
                PrintLine(fileNumber, logLine)
                FileClose(fileNumber)
            End If
            Exit Sub
L0:
            Resume Next
        End Sub

        ''' <summary>
        ''' Passes empty status and details so the existing grid values are kept. A file entry is
        ''' written only for the last item: 3 of 5 updates the grid only, while 5 of 5 also appends
        ''' to the log.
        ''' </summary>
        Private Sub LogSubjectSend(ByVal address As String, ByVal result As String, ByVal sentCount As Integer, ByVal totalCount As Integer)
            Dim isLast As Boolean
            isLast = False
            If sentCount = totalCount Then isLast = True
            Call LogEmailSend(address, "", "", result, Trim(DirectCast(textSubject, System.Windows.Forms.TextBox).Text), isLast)
        End Sub

        Private Sub OnContactsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            AppHelpers.ShowShellExecuteError()
        End Sub

        Private Sub OnSubjectLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textSubject.Leave
            ' Only leading spaces are removed; trailing text is kept.
            DirectCast(textSubject, System.Windows.Forms.TextBox).Text = DirectCast(textSubject, System.Windows.Forms.TextBox).Text.TrimStart()
            DirectCast(textSubject, System.Windows.Forms.TextBoxBase).SelectionStart = 0
        End Sub

        Private Sub OnBodyEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textBody.GotFocus
            Dim bodyLength As System.Object
            ' The caret first moves to the end, then SelectionStart = 0 leaves it at the start
            ' with nothing selected.
            bodyLength = textBody.Text.Length
            textBody.Select(bodyLength, 0)
            textBody.SelectionStart = 0
        End Sub

        Private Sub OnHelpCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHelp.CheckedChanged
            ' Both help frames always share the checkbox state.
            If chkHelp.Checked Then
                frameHelp.Visible = True
                FrameHelpLeft.Visible = True
            Else
                frameHelp.Visible = False
                FrameHelpLeft.Visible = False
            End If
        End Sub

        Private Sub OnNoOpEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End Sub

        Private Sub UpdateWhatsAppButtonVisibility(ByVal sender As System.Object, ByVal e As System.EventArgs)

            ' Len of Nothing is 0, so an unset code hides the button; only a code of exactly 7
            ' characters shows it.
            If Len(CurrentCode) = 7 Then
                cmdSendWhatsApp.Visible = True
            Else
                cmdSendWhatsApp.Visible = False
            End If
        End Sub

        Private Sub OnDeferredReopen(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If AutoSendPending Then
                ' The form is hidden and repainted before sending, so the send runs without the
                ' form on screen.
                Me.Visible = False
                Me.Refresh()
                AutoSendPending = False
                Call SendButtonClick(Nothing, Nothing)
            End If
        End Sub

        Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendWhatsApp.Click
            Call ShareLink()
        End Sub

    End Class
End Namespace
