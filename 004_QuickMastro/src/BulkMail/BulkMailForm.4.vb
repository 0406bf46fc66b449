' Windows Forms event handlers for a bulk-mail window: exiting, refreshing SMTP settings, building
' the BCC list, managing attachments, loading email templates, and sending the queued messages one
' by one over SMTP. Progress is tracked in label text: lblInviiCompletati and lblInviiFalliti
' count sent and failed messages. The exit handler compares their sum with lblEmailAccodate to
' decide whether sending is still under way. The BCC builder consumes _bccAddresses, ContactIndex
' and BccPending and then resets the last two. SendMessagesAsync reports through _backgroundWorker
' and stops early when _isAttachmentMode is set.
Imports QuickMastro

Namespace BulkMail
Partial Friend Class BulkMailForm
    Inherits System.Windows.Forms.Form


    Private Sub ExitButtonClick(ByVal sender As Object, ByVal Span As System.Windows.Forms.MouseEventArgs) Handles cmdExit.ClickButtonArea
        Dim VVVV As Long

        ' Val returns 0 for empty or non-numeric label text. For example, 3 sent plus 1 failed
        ' against 5 queued gives 4 < 5, which counts as still sending.
        VVVV = Val(Me.lblInviiCompletati.Text) + Val(Me.lblInviiFalliti.Text)
        If (_processedCount > 0 Or VVVV < Val(lblEmailAccodate.Text)) Then
            ' Only a Yes answer closes the Apollo tables and the form; any other answer leaves
            ' everything running.
            Dim XCNCVB = MsgBoxOverrides.MsgBox("ATTENZIONE! Invio ancora in corso ! Proseguo con l'uscita ?", vbQuestion + vbYesNo, StringTable.GetString2(1720))
            If (XCNCVB = MsgBoxResult.Yes) Then
                Apollo.ApolloAPI.sx_CloseAll()
                EscapeKeyChar = 27
                Me.Close()
            Else
                Exit Sub
            End If
        End If
        ' When nothing is pending, the form is hidden rather than closed, so its state survives
        ' for a later show.
        EscapeKeyChar = 27
        Me.Visible = False

    End Sub

    Private Sub RefreshButtonClick(ByVal sender As Object, ByVal Span As System.Windows.Forms.MouseEventArgs) Handles cmdDestinatario.ClickButtonArea
        ConfigureSmtp()
    End Sub

    Private Sub BuildBccRecipients(ByVal sender As Object, ByVal Span As System.Windows.Forms.MouseEventArgs) Handles cmdEmailsToBCC.ClickButtonArea

        ' ContactIndex > 1 means a single collected contact takes the Else branch, which copies
        ' the To text into BCC unchanged.
        If (BccPending = True And ContactIndex > 1) Then

            BccTextBox.Text = ""
            Dim XXX As Short
            Dim EEE As Object
            Dim xxx2 As Object
            Dim bccList As String
            bccList = ""

            'Start qualifica
            Data.BatchRunner.RunOrderedPageBatch("", True)

            'apri tblemai in ricerca email
            For XXX = 0 To ContactIndex - 1
                ' Each of the first ContactIndex entries is a lookup key, trimmed before seeking.
                xxx2 = Trim(_bccAddresses(XXX))

                ' The work area is reselected on every pass so that the seek runs against
                ' ThirdCursor2 whatever the batch left active.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                If (Apollo.ApolloAPI.sx_Seek(xxx2) <> 0) Then
                    'if trovato prendo l'email
                    EEE = Apollo.ApolloAPI.sx_GetString("[TEMAIL.TEMAIL3]").Trim()
                    If (IsValidEmailAddress(EEE) = True) Then
                        'ottengo Email
                        If (bccList <> "") Then
                            ' Addresses are joined with ";" and no trailing separator; two valid
                            ' hits give "a@x;b@y". Keys that are not found and addresses that fail
                            ' validation are skipped.
                            bccList = bccList & ";" + EEE
                        Else
                            bccList = bccList + EEE
                        End If
                    End If
                End If
            Next XXX

            'Close File 
            Apollo.ApolloAPI.sx_Close()

            'assegna a ThisFORM
            BccTextBox.Text = bccList
            ' Clearing To and resetting ContactIndex and BccPending makes a second click take the
            ' Else branch.
            textToEmail.Text = ""
            ContactIndex = 0
            BccPending = False
        Else
            BccTextBox.Text = textToEmail.Text
            textToEmail.Text = ""
        End If
    End Sub

    Private Sub RemoveSelectedAttachment(ByVal sender As Object, ByVal Span As System.Windows.Forms.MouseEventArgs) Handles cmdEraseAllegato.ClickButtonArea
        Dim i As Short = listAttachments.SelectedIndex
        ' SelectedIndex is -1 when nothing is selected, which triggers the prompt instead of a
        ' removal.
        If (i >= 0) Then
            listAttachments.Items.RemoveAt(i)
        Else
            MsgBoxOverrides.MsgBox("Selezionare un elemento da eliminare", vbInformation, StringTable.GetString2(1720))
        End If
        Exit Sub

    End Sub

    Private Sub AddAttachment(ByVal sender As Object, ByVal Span As System.Windows.Forms.MouseEventArgs) Handles cmdAllegato.ClickButtonArea
        Dim OpenJPEGFileDialog As New OpenFileDialog
        ' Any error jumps to L0, so a failure in the dialog silently adds nothing.
        On Error GoTo L0

        '^ Set filters.
        AttachmentDialog.Filter = "Tutti i file|*.*"
        '^ Specify index of filter being displayed.
        AttachmentDialog.FilterIndex = 1
        ' FileName is cleared first so that cancelling the dialog leaves it empty and nothing is
        ' added.
        AttachmentDialog.FileName = ""
        '^ Show dialog as a modal dialog.
        AttachmentDialog.ShowDialog(Me)

        If AttachmentDialog.FileName <> "" Then
            listAttachments.Items.Add(AttachmentDialog.FileName)
        End If
L0:
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the radio button being unchecked and the one being checked, so
    ''' a switch reloads the template twice; each load reads whichever button is checked.
    ''' </summary>
    Private Sub OnTemplateChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles RB_Mod3.CheckedChanged, _
        RB_Mod2.CheckedChanged, RB_Mod5.CheckedChanged, RB_Mod4.CheckedChanged, RB_Mod1.CheckedChanged
        LoadEmailTemplate()
    End Sub

    ''' <summary>
    ''' Loads template 1–5 into subject and body according to the checked radio button, then fills
    ''' placeholders from ScheduleItems(0). ScheduleItems must therefore have at least one element.
    ''' </summary>
    Public Sub LoadEmailTemplate()
        If (RB_Mod1.Checked = True) Then
            Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(1, Nothing, textSubject, textBody)
        End If


        If (RB_Mod2.Checked = True) Then
            Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(2, Nothing, textSubject, textBody)
        End If


        If (RB_Mod3.Checked = True) Then
            Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(3, Nothing, textSubject, textBody)
        End If


        If (RB_Mod4.Checked = True) Then
            Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(4, Nothing, textSubject, textBody)
        End If

        If (RB_Mod5.Checked = True) Then
            Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(5, Nothing, textSubject, textBody)
        End If
        ' If no button is checked, the substitution still runs on the text already in the boxes.
        textSubject.Text = Mod_VARIE_ETS.rll_AggiornaTestoScad_ETS(textSubject.Text, ScheduleItems(0))
        textBody.Text = Mod_VARIE_ETS.rll_AggiornaTestoScad_ETS(textBody.Text, ScheduleItems(0))

    End Sub

    Private Async Function SendMessagesAsync(ByVal emails As List(Of GemBox.Email.MailMessage)) As Threading.Tasks.Task(Of String)
        Dim FF22 As String = ""


        GemBox.Email.ComponentInfo.SetLicense("FREE-LIMITED-KEY")

        If (rdbSSL.Checked) Then
            ' The Or keeps any protocols already enabled and adds TLS 1.2 to them.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or Net.SecurityProtocolType.Tls12
        End If

        If (rdbTLS.Checked) Then
            System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or Net.SecurityProtocolType.Tls12
        End If

        Try
            Try

                _backgroundWorker.ReportProgress(1)

                Dim userName As String = Trim(Me.textSMTPUsername.Text)
                Dim password As String = Trim(Me.textSMTPPassword.Text)

                Dim smtpHost As String = Me.textSMTPServer.Text
                ' The port text is converted implicitly; non-numeric text throws, and the outer
                ' handler shows it in a message box before any message is sent.
                Dim smtpPort As Integer = Me.textSMTPPort.Text

                For Each email In emails

                    'Faccio progress
                    _backgroundWorker.ReportProgress(1)
                    ' DoEvents keeps the form responsive, which lets the label counters repaint
                    ' during the loop.
                    Application.DoEvents()

                    Try
                        If (_isAttachmentMode = True) Then
                            ' Setting _isAttachmentMode ends the whole send loop, not just the
                            ' current message.
                            Exit For
                        End If

                        ' Only the first From address is carried into the copy, together with
                        ' every To, Cc and Bcc address.
                        Dim emailMsg As New GemBox.Email.MailMessage(
                            New GemBox.Email.MailAddress(email.From.Item(0).Address, email.From.Item(0).DisplayName),
                            New GemBox.Email.MailAddress(email.[To].Item(0).Address, email.[To].Item(0).DisplayName))
                        ' Index 0 went into the constructor, so the loop starts at 1. The copy
                        ' requires at least one From and one To address.
                        For toIndex As Integer = 1 To email.[To].Count - 1
                            emailMsg.[To].Add(email.[To].Item(toIndex))
                        Next
                        For Each ccAddress In email.Cc
                            emailMsg.Cc.Add(ccAddress)
                        Next
                        For Each bccAddress In email.Bcc
                            emailMsg.Bcc.Add(bccAddress)
                        Next

                        If chkRicevuta.Checked = True Then
                            ' Asks the recipient's client to send a read receipt to the first From
                            ' address.
                            emailMsg.MimeEntity.Headers.Add(New GemBox.Email.Mime.Header("Disposition-Notification-To", email.From.Item(0).Address))
                        End If

                        emailMsg.Subject = email.Subject
                        emailMsg.BodyText = email.BodyText

                        For Each attachment In email.Attachments
                            emailMsg.Attachments.Add(attachment)
                        Next

                        ' A new connection is opened, authenticated and disposed for each message,
                        ' with a 10-second read timeout.
                        Using smtp = New GemBox.Email.Smtp.SmtpClient(smtpHost, smtpPort)
                            smtp.ReadTimeout = New TimeSpan(0, 0, 10)
                            If (chkSSLOnConnect.Checked = True) Then
                                smtp.Connect(Security.Authentication.SslProtocols.Tls12)
                                smtp.Authenticate(userName, password)
                            Else
                                smtp.Connect()
                                smtp.Authenticate(userName, password)
                            End If
                            smtp.SendMessage(emailMsg)
                        End Using

                        'Incrementa Email Inviate

                        lblInviiCompletati.Text = ((Val(lblInviiCompletati.Text) + 1).ToString)
                        Dim ASJH = ""
                        ' An empty error text with True records a successful send.
                        Call AppendStatusAndLog(email.Id, email.[From].Item(0).DisplayName, email.[To].Item(0).Address, ASJH, email.Subject, True)
                    Catch sendEx As Exception
                        Dim senderAddress As String = ""
                        ' The failure log uses Sender rather than From, falling back to an empty
                        ' string.
                        If email.Sender IsNot Nothing AndAlso email.Sender.Address IsNot Nothing Then
                            senderAddress = email.Sender.Address
                        End If
                        Dim errorText As String = "Errore invio: " & sendEx.Message

                        'Incrementa Email Fallite
                        lblInviiFalliti.Text = ((Val(lblInviiFalliti.Text) + 1).ToString)
                        ' If the failed message had no To address, this read throws too, and the
                        ' outer handler ends the loop with a message box.
                        Call AppendStatusAndLog(email.Id, senderAddress, email.[To].Item(0).Address, errorText, email.Subject, True)
                    End Try
                Next

            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message, vbCritical, StringTable.GetString2(1720))
            Finally

            End Try
        Catch ex As Exception
        End Try

        Return FF22
    End Function

End Class
End Namespace
