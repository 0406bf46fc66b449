' Click handler for the Send button that validates the form, builds one GemBox MailMessage per
' recipient and sends the whole batch in a single awaited call. Recipients come either from a list
' of record codes looked up through the sx_ cursor functions, or from the To text box, which may
' hold several addresses. While the messages are built, a progress dialog and a BackgroundWorker
' run alongside. Afterwards the status grid and counter labels report the outcome. Then the form
' either closes with saved field values or resets its counters, depending on SendWithoutAsking and
' IsComposing.
Imports Activation
Imports AmountTools
Imports Apollo.ApolloAPI
Imports Data
Imports GemBox.Email
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2

Namespace EmailSender
Partial Friend Class EmailSenderForm
    Inherits Form

#Region "Variabili locali 'SEND'. Cond.1"

#End Region

#Disable Warning IDE1006 ' Stili di denominazione
    ''' <summary>
    ''' Async Sub, so the UI thread stays free during SendEmailsAsync. Every failure inside the Try
    ''' is caught below, so the button is re-enabled and open cursors are closed.
    ''' </summary>
    Public Async Sub SendButtonClick(ByVal Sender As System.Object, ByVal Args As System.EventArgs) Handles cmdSend.Click
#Enable Warning IDE1006 ' Stili di denominazione
        ' Only used when the "(input)" marker has been replaced, to rebuild SavedBody piece by
        ' piece.
        Dim BodyLines() As String
        Dim LastLineIndex As Short
        Dim LineIndex As Short
        Dim RecipientId As String
        Dim RecipientName As String

        ' Untouched copies of subject and body, taken before the loop, because BuildMessage
        ' overwrites the text boxes for each recipient.
        Dim SubjectTemplate As String
        Dim BodyTemplate As String

        ' Cleared on each click so that an earlier stop request does not carry over into this run.
        _stopRequested = False

        ' A new dialog for each click; it is closed on success and in the Catch block.
        _progressDialog = New ProgressForm

        ' Set before any GemBox object (MailMessage, Attachment, MailAddress) is created in this
        ' method.
        ComponentInfo.SetLicense("YOUR-GEMBOX-EMAIL-LICENSE-KEY")

        Try
            Me.textBody.Text = Me.textBody.Text.Replace("(input)", "$])")

            Me.textSubject.Text = Me.textSubject.Text.Replace("(input)", "$])")

            ' Addresses are trimmed in the text boxes themselves, so isEmail and the later reads
            ' see the same values.
            Me.textSenderEmail.Text = Me.textSenderEmail.Text.Trim

            Me.textToEmail.Text = Me.textToEmail.Text.Trim
            'ConfigNascondeTab
            Me.SSTabConfiguraz.SelectTab(0)
            ' Selecting the first tab and refreshing makes the switch visible before the modal
            ' message boxes that may follow.
            Me.SSTabConfiguraz.Refresh()

            ' Preset to the "no recipients found" text; it stays that way unless other code
            ' replaces it.
            _currentRecipient = vbCrLf & "Non sono stati trovati destinatari nel database." & vbCrLf & "Controllare la selezione dei dati effettuata nella combo 'Seleziona Tabella'."

            ' All sending logic depends on this check; when it returns False the click does
            ' nothing and shows no message.
            If LicenseChecks.IsFieldEditable(StringTable.GetString2(1342950), False) Then

                ' The two modes exclude each other: IsToEmailEnabled is always the inverse of
                ' IsRecipientList.
                If IsRecipientList Then
                    IsToEmailEnabled = False
                Else
                    IsToEmailEnabled = True
                End If
                ' Leaves the status grid with a single row before new results are added.
                flexStatus.RowCount = 1

                ' Sending stops here if no SMTP server is set, before any dialog or worker is
                ' started.
                If Trim(textSMTPServer.Text) = "" Then
                    MsgBoxOverrides.MsgBox("Nessun server smtp di uscita è stato impostato." & vbCrLf & "Inserire un valore nella scheda di configurazione _server smtp_", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Invio email")
                    Exit Sub
                End If
                ' Rejects a To address that fails isEmail when in single mode, or in To mode with
                ' no recipients counted.
                If (Not isEmail(Me.textToEmail.Text) And IsRecipientList = False) Or (IsToEmailEnabled And _recipientCount = 0 And Not isEmail(Me.textToEmail.Text)) Then
                    ' Cancel sets ExitCode 27; OK leaves ExitCode unchanged. In both cases nothing
                    ' is sent and the form stays open.
                    If (MsgBoxOverrides.MsgBox("L'indirizzo di posta del destinatario non risulta corretto:" & Me.textToEmail.Text, MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Invio email")) = MsgBoxResult.Cancel Then
                        'msgbox e esc torna alla finestra di configurazione
                        ExitCode = 27
                    End If
                    Exit Sub
                End If
                ' The sender address is checked in both modes, because every message uses it for
                ' From and possibly Reply-To.
                If Not isEmail(Me.textSenderEmail.Text) Then
                    If (MsgBoxOverrides.MsgBox("L'indirizzo di posta del mittente non risulta corretto:" & Me.textSenderEmail.Text, MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Invio email")) = MsgBoxResult.Cancel Then
                        'msgbox e esc torna alla finestra di configurazione
                        ExitCode = 27
                    End If
                    Exit Sub
                End If

                'l'invio singolo può essere inviato direttamente senza richiedere conferma all'utente
                'ma nel caso di invio cluster chiedo sempre conferma all'utente dopo aver analizzato il numero di destinatari presenti
                If (IsRecipientList And _recipientCount > 1) Then

                    '0 = no --> esci senza invio
                    '1 = si --> continua ed invia

                    Select Case MsgBoxOverrides.MsgBox(StringTable.GetString2(1347456), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Invio email")
                        ' No stops before any progress dialog or worker starts, so there is
                        ' nothing to undo.
                        Case = MsgBoxResult.No
                            Exit Sub
                    End Select
                    ' Rebuilds SavedBody with "$])" appended after each piece. For example,
                    ' "A$])B" splits into A and B and becomes "A$])B$])".
                    BodyLines = Split(Me.textBody.Text, "$])")

                    SavedBody = ""
                    LastLineIndex = UBound(BodyLines)
                    For LineIndex = 0 To LastLineIndex
                        SavedBody = SavedBody & BodyLines(LineIndex) & "$])"
                    Next

                Else
                    ' Single mode and one-recipient lists keep the body text exactly as typed.
                    SavedBody = Me.textBody.Text
                End If


                My_BgWorker.WorkerReportsProgress = True
                My_BgWorker.WorkerSupportsCancellation = True

                ' A worker still busy from an earlier click gets a cancellation request before
                ' RunWorkerAsync is called again.
                If My_BgWorker.IsBusy Then
                    If My_BgWorker.WorkerSupportsCancellation Then
                        My_BgWorker.CancelAsync()
                    End If
                End If

                Me._progressDialog.ShowInTaskbar = False
                Me._progressDialog.TopMost = True

                _progressDialog.Text = ""
                _progressDialog.labeltop.Text = "Invio Messaggi di Posta Elettronica"
                _progressDialog.labelfondo.Text = "Accodamento di " & _recipientCount.ToString

                ' Marquee mode, because no per-message progress is pushed to the dialog while
                ' messages are built.
                _progressDialog.ShowMarquee()

                Me._progressDialog.Show(Me)
                Me._progressDialog.Refresh()
                ' esegue in background mentre esegue il ciclo di scrittura
                My_BgWorker.RunWorkerAsync()
                ' Disabled until the send finishes or the Catch block runs, so a second click
                ' cannot start an overlapping run.
                cmdSend.Enabled = False

                Dim RowIndex As Long = 0
                Dim LastEmail As String = ""
                Dim LastName As String = ""

                ' Counts rejected addresses during this run; each invalid address adds 1.
                _delayMs = 0
                SendInProgress = True

                ' A count of 0 is raised to 1 so the loop below runs at least once in either mode.
                If IsToEmailEnabled And _recipientCount = 0 Then
                    _recipientCount = 1
                End If
                If IsRecipientList And _recipientCount = 0 Then
                    _recipientCount = 1
                End If

                Dim SenderEmail As String
                Dim SenderName As String
                Dim ReplyToAddress As String

                Dim ResetCounter As Integer = 0
                ' Called once before the loop, after the worker has started.
                Call BatchRunner.RunOrderedPageBatch("", True)


                Dim Iteration As Integer = 0
                Dim IsDone As Boolean = False
                Dim BuiltCount As Long = 0
                ' Messages are only collected inside the loop; nothing is sent until every one has
                ' been built.
                Dim Messages As New List(Of MailMessage)
                Dim Message As MailMessage

                SubjectTemplate = textSubject.Text
                BodyTemplate = textBody.Text
                ' In list mode each pass handles RecipientAddresses(RowIndex). In To mode the Exit
                ' For ends the loop after the first pass.
                For RowIndex = 0 To _recipientCount - 1 Step 1

                    ' Restores the unsubstituted templates, because BuildMessage wrote the
                    ' previous recipient's values into these boxes.
                    Me.textSubject.Text = SubjectTemplate
                    Me.textBody.Text = BodyTemplate

                    ' A new MailMessage each pass; when a recipient is rejected, that pass's
                    ' message is simply dropped.
                    Message = New MailMessage
                    Dim Recipients As New List(Of String)
                    Dim CopyRecipients As New List(Of String)
                    Dim BlindRecipients As New List(Of String)

                    SenderEmail = Me.textSenderEmail.Text.Trim
                    SenderName = Me.textSenderName.Text.Trim
                    ReplyToAddress = Me.txtReplyTo.Text.Trim
                    ' Never read in the shown code.
                    Dim ReplyToCopy As String = Me.txtReplyTo.Text.Trim

                    ' allega file
                    For Each AttachmentPath As String In Me.listAttachments.Items
                        ' Paths whose file no longer exists are skipped without a log entry.
                        ' Existing files are attached again to every message.
                        If System.IO.File.Exists(AttachmentPath) Then
                            Dim Attachment As New GemBox.Email.Attachment(AttachmentPath)
                            Message.Attachments.Add(Attachment)
                        End If
                    Next

                    'inserisco solo al primo giro bcc e cc
                    If IsDone = False Then
                        'aggiungo bcc e cc
                        Dim BccText As String
                        ' Cc and Bcc go only on the first message that is actually added. IsDone
                        ' becomes True only after Messages.Add, so if the first recipients are
                        ' rejected, the next built message gets them.
                        Dim CcText As String

                        BccText = Trim(Me.txtBcc.Text)
                        CcText = Trim(Me.txtCC.Text)

                        If Trim(BccText) <> "" Then
                            Dim SplitParts() As String
                            ' Only ";" separates Cc/Bcc entries; parts that fail isEmail are
                            ' dropped without logging. The display name equals the address.
                            SplitParts = Split(BccText, ";")
                            For Each Part As String In SplitParts
                                If Mod_VARIE_ETS.isEmail(Part) Then
                                    Message.Bcc.Add(New MailAddress(Part, Part))
                                End If
                            Next
                        End If

                        If Trim(CcText) <> "" Then
                            Dim SplitParts() As String
                            SplitParts = Split(CcText, ";")
                            For Each CcPart As String In SplitParts
                                If Mod_VARIE_ETS.isEmail(CcPart) Then
                                    Message.Cc.Add(New MailAddress(CcPart, CcPart))
                                End If
                            Next
                        End If
                    End If
                    ' Counts loop passes, including rejected ones; it is not read later in this
                    ' method.
                    Iteration = Iteration + 1

                    ' Reply-To falls back to the sender address when the Reply-To box is blank,
                    ' and in both cases uses the sender name as display name.
                    Message.ReplyTo.Add(New MailAddress(If(ReplyToAddress <> "", ReplyToAddress, SenderEmail), SenderName))
                    Message.From.Add(New MailAddress(SenderEmail, SenderName))

                    '  **************************************************************
                    'Messaggio di ricevuta di lettura MDN disposition notification

                    If Me.chkRicevuta.Checked Then
                    End If


                    ' ********************************************************
                    ' attivo l'invio in batch raggruppato per email
                    ' 1= spunta 'send multiplo' [IsRecipientList]
                    ' 2= spunta su 'uniche' dove per le email uguali fa un invio singolo
                    ' 3= invio non singolo ed è stata spuntata email uniche [IsToEmailEnabled]

                    If IsRecipientList And _recipientCount > 0 Then
                        ' ****************************************************************
                        ' in RecipientAddresses(RowIndex) have the code of the anagraphic table (customer, supplier...)
                        RecipientId = RecipientAddresses(RowIndex)
                        ' Filled from the record found by sx_Seek on the cursor selected just
                        ' below.
                        Dim RecipientEmail As String = ""
                        sx_Select(BatchRunner.ThirdCursor2)
                        ' A nonzero result means the code was found. A code that is not found
                        ' skips the row with no log and no discard count.
                        If sx_Seek(RecipientId) <> 0 Then

                            ' Field PEM is preferred; PEM2 is used only when PEM is blank or fails
                            ' isEmail.
                            RecipientEmail = sx_GetString("PEM").Trim
                            If RecipientEmail = "" OrElse Not isEmail(RecipientEmail) Then
                                RecipientEmail = sx_GetString("PEM2").Trim
                            End If

                            RecipientName = sx_GetString("Denominazione").Trim

                            ' Only an address that passes isEmail here produces a message;
                            ' otherwise the else branch logs the discard.
                            If isEmail(RecipientEmail) Then

                                ' ************************************************************
                                ' trovata la email proseguo con la gestione della comunciazione

                                LoadRecipients()

                                'giugno 2010 attivo oggetto e corpo
                                Dim BodyContent As String = ""
                                Message.Subject = Me.textSubject.Text.TrimEnd()

                                ' When OptBodyText is unchecked the HTML box text is taken; in
                                ' this branch it is assigned only to BodyText.
                                If Not Me.OptBodyText.Checked Then
                                    BodyContent = Me.textHtmlBody.Text
                                Else
                                    BodyContent = Me.textBody.Text
                                End If

                                ' BuildMessage fills in values for RecipientId, and its results
                                ' are written back into the form's text boxes.
                                Me.textSubject.Text = BuildMessage(Me.textSubject.Text, RecipientId)
                                Me.textBody.Text = BuildMessage(Me.textBody.Text, RecipientId)
                                Me.textHtmlBody.Text = BuildMessage(Me.textHtmlBody.Text, RecipientId)

                                Message.BodyText = BodyContent
                                LastEmail = RecipientEmail
                                LastName = RecipientName
                                Dim ToDisplayName As String = RecipientEmail
                                Dim ToAddress As String = RecipientEmail
                                ' The recipient address doubles as the display name; the
                                ' Denominazione value goes only to LastName and the logs.
                                Message.To.Add(New MailAddress(ToAddress, ToDisplayName))
                                ' Set from whether an SMTP username is filled in, but not used
                                ' further in this branch.
                                Dim UseSmtpLogin As Boolean
                                If Trim(Me.textSMTPUsername.Text) <> "" Then
                                    UseSmtpLogin = True
                                Else
                                    UseSmtpLogin = False
                                End If
                                Messages.Add(Message)
                                IsDone = True

                            Else

                                ' The log line combines the record code, name and address so the
                                ' rejected row can be found again.
                                Dim ErrorText As String = RecipientId & ". Nome: " & RecipientName & "  Email: " & RecipientEmail
                                ErrorText &= "   Email non valida."
                                Dim StatusText As String = StringTable.GetString2(1347698) & CStr(flexStatus.RowCount)
                                Call LogEmailSend(StatusText, "", StringTable.GetString2(1347714), ErrorText, Trim(Me.textSubject.Text), True)
                                _delayMs = (_delayMs + 1)
                                ' Val treats a blank label as 0, so the first discard shows as 1.
                                ' Str adds a leading space for positive numbers.
                                Me.lblEmailScartate.Text = Str(Val(Me.lblEmailScartate.Text) + 1)

                            End If
                        End If

                    Else
                        ' Both variables hold the same trimmed To text; they differ only in where
                        ' they are used below.
                        Dim FallbackToEmail As String = Me.textToEmail.Text.Trim
                        Dim ToText As String = Me.textToEmail.Text.Trim

                        sx_Select(BatchRunner.ThirdCursor2)
                        ' When CurrentCode is found, LoadRecipients runs before the subject and
                        ' body are read.
                        If sx_Seek(CurrentCode) <> 0 Then
                            LoadRecipients()
                        End If

                        Dim MessageBodyText As String = ""

                        Message.Subject = Me.textSubject.Text.TrimEnd()

                        ' When OptBodyText is unchecked, the same HTML text goes into both
                        ' BodyText and BodyHtml.
                        If Not Me.OptBodyText.Checked Then
                            MessageBodyText = Me.textHtmlBody.Text
                            Message.BodyText = MessageBodyText
                            Message.BodyHtml = MessageBodyText
                        Else
                            MessageBodyText = Me.textBody.Text
                            Message.BodyText = MessageBodyText
                        End If


                        ' verifica se sono presenti destinatari multipli
                        Dim Separator As String = ""
                        If ToText.IndexOf(",") > 0 Then
                            Separator = ","
                        End If
                        If ToText.IndexOf(";") > 0 Then
                            Separator = ";"
                        End If

                        If Separator <> "" Then
                            ' Each part is checked on its own: valid parts become To entries and
                            ' invalid parts are logged and counted as discards.
                            Dim ToAddresses() As String = ToText.Split(Separator)

                            For Each ToAddressPart As String In ToAddresses
                                If Mod_VARIE_ETS.isEmail(ToAddressPart) Then
                                    Message.To.Add(New MailAddress(ToAddressPart, ToAddressPart))
                                Else
                                    Dim ErrorText As String = "indirizzo [" & ToAddressPart
                                    ErrorText &= "   Email non valida."
                                    Dim StatusText As String = StringTable.GetString2(1347698) & CStr(flexStatus.RowCount)
                                    Call LogEmailSend(StatusText, "", StringTable.GetString2(1347714), ErrorText, Trim(ToAddressPart), True)
                                    _delayMs = (_delayMs + 1)
                                    Me.lblEmailScartate.Text = Str(Val(Me.lblEmailScartate.Text) + 1)
                                End If

                            Next
                        Else

                            ' With no separator the whole To text must pass isEmail; otherwise the
                            ' message is still added, with no To address.
                            If Mod_VARIE_ETS.isEmail(FallbackToEmail) Then
                                Message.To.Add(New MailAddress(ToText, FallbackToEmail))
                            Else
                                Dim ErrorText As String = "indirizzo [" & FallbackToEmail
                                ErrorText &= "   Email non valida."
                                Dim StatusText As String = StringTable.GetString2(1347698) & CStr(flexStatus.RowCount)
                                Call LogEmailSend(StatusText, "", StringTable.GetString2(1347714), ErrorText, Trim(FallbackToEmail), True)
                                _delayMs = (_delayMs + 1)
                                Me.lblEmailScartate.Text = Str(Val(Me.lblEmailScartate.Text) + 1)
                            End If

                        End If

                        ' In this mode exactly one message is added, whatever the validation
                        ' result.
                        Messages.Add(Message)
                        IsDone = True

                        Exit For ' esci senza replicare le liste dei destinatari

                    End If

                    ' Reached only in list mode, because To mode leaves the loop through Exit For
                    ' above.
                    BuiltCount = BuiltCount + 1

                Next

                ' Building is over, so the cursor and progress dialog are closed before the
                ' network send is awaited.
                SendInProgress = False
                sx_Close()
                Me._progressDialog.Close()

                If (Messages.Count > 0) Then
                    ' An empty string means no general failure. Any other text is appended as one
                    ' row in the status grid.
                    Dim FailureReport As String = Await SendEmailsAsync(Messages)

                    If FailureReport <> "" Then
                        With Me.flexStatus
                            .AddItem("Messaggio Generale: (" & FailureReport, -1)
                            .Refresh()
                        End With
                    End If
                Else
                    ' Reached when every list row was missing or rejected, so the message list
                    ' stayed empty.
                    MsgBoxOverrides.MsgBox("Non sono state individuate email con i filtri indicati", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Invio email")

                End If

                Me.cmdSend.Enabled = True
                ' The worker is cancelled only after sending completes, so it runs for the whole
                ' build and send.
                If My_BgWorker.IsBusy Then
                    If My_BgWorker.WorkerSupportsCancellation Then
                        My_BgWorker.CancelAsync()
                    End If
                End If

                ' Saves the trimmed field values and closes with ExitCode 0. The counter labels
                ' are not reset on this path.
                If SendWithoutAsking = True Then
                    SavedSenderEmail = textSenderEmail.Text.TrimEnd()
                    SavedBody = textBody.Text.TrimEnd()
                    SavedCcAddress = txtCC.Text.TrimEnd()
                    SavedRecipients = textToEmail.Text.TrimEnd()
                    ExitCode = 0

                    Me.Close()
                Else
                    ' The completed count is read from the label text, which is updated outside
                    ' this method.
                    If Val(Me.lblInviiCompletati.Text) = 0 Then
                        Call AppHelpers.NotifyNothingSent()

                    End If

                    If IsComposing Then
                        ' When composing, the completed count is carried into _maxRecipients
                        ' instead of being shown and reset.
                        _maxRecipients = CInt(Val(Me.lblInviiCompletati.Text))
                    Else
                        MsgBoxOverrides.MsgBox("NO TWO - Conferma invio email: " & Me.lblInviiCompletati.Text, MsgBoxStyle.Information, "Invio email")
                        ' Resets all four counters to "0" so the next click starts from zero.
                        Me.lblEmailAccodate.Text = "0"
                        Me.lblInviiCompletati.Text = "0"
                        Me.lblInviiFalliti.Text = "0"
                        Me.lblEmailScartate.Text = "0"
                    End If

                End If

            End If
        Catch LastException As Exception
            ' Cleanup mirrors the success path: stop the worker, close the dialog, close all sx_
            ' cursors and re-enable the button.
            If My_BgWorker.IsBusy Then
                If My_BgWorker.WorkerSupportsCancellation Then
                    My_BgWorker.CancelAsync()
                End If
            End If
            Me._progressDialog.Close()
            ' Err.Description reports the caught exception's message through the VB Err object.
            MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.OkOnly, StringTable.GetString2(1347912))
            sx_CloseAll()
            Me.cmdSend.Enabled = True
        End Try
    End Sub

#Region "Variabili locali 'SEND'. Cond.2"

#End Region


End Class
End Namespace
