' Fills a message template with a record's personal data, opens the template-management dialog,
' and sends a list of prepared messages one at a time over SMTP. Each message is copied into a new
' message, sent on its own connection, then counted in the success or failure label and logged
' through LogEmailSend. A failure on one message is counted and logged, and the loop goes on to
' the next. Setting _stopRequested ends the loop before the next send.
Namespace EmailSender
Partial Friend Class EmailSenderForm
    Inherits Form

    ''' <summary>
    ''' Each tag is replaced wherever it occurs, case-sensitively and in the order listed; any other
    ''' tag stays in the text. For example, strIndirizzo "Via Roma" with an empty strNumCivico gives
    ''' "Via Roma", because Trim drops the joining space.
    ''' </summary>
    Private Function ReplacePlaceholders(ByVal template As String, ByVal scadenza As QuickMastro.Mod_VARIE_ETS.clsScadenzario) As String
        Dim result As String = template
        result = result.Replace("<COGNOME>", scadenza.strCognome)
        result = result.Replace("<NOME>", scadenza.strNome)
        result = result.Replace("<CODICE_FISCALE>", scadenza.strCodFiscale)
        result = result.Replace("<PART_IVA>", scadenza.strPartIVA)
        result = result.Replace("<INDIRIZZO>", Trim(scadenza.strIndirizzo & " " & scadenza.strNumCivico))
        result = result.Replace("<CITTA>", scadenza.strCitta)
        result = result.Replace("<CAP>", scadenza.strCAP)
        result = result.Replace("<PROV>", scadenza.strProv)
        result = result.Replace("<TELEFONO>", scadenza.strTelefono)

        Return result
    End Function


    Private Sub OnManageEmailsClick(sender As Object, e As EventArgs) Handles btnGestioneModelli.Click
        Using frmGestModEmails As New QuickMastro.frm_GestioneModEmails()
            frmGestModEmails.ShowDialog()
        End Using
        ' Resets the template choice to RB_ModNonSel once the dialog has closed.
        RB_ModNonSel.Checked = True
    End Sub

    Private Async Function SendEmailsAsync(ByVal Messages As List(Of GemBox.Email.MailMessage)) As Task(Of String)
        Dim Result As String = ""
        Dim Username As String = Trim(textSMTPUsername.Text)
        Dim Password As String = Trim(textSMTPPassword.Text)
        Dim Server As String = textSMTPServer.Text 'smtp.live.com
        ' CInt throws on non-numeric port text, and this sits outside the Try, so the exception
        ' reaches the caller instead of the message box.
        Dim Port As Integer = CInt(textSMTPPort.Text) '587

        GemBox.Email.ComponentInfo.SetLicense("YOUR-GEMBOX-LICENSE-KEY")

        ' The protocol flags are OR-ed into the process-wide setting and never removed, so they
        ' also apply to later connections elsewhere in the process.
        If rdbSSL.Checked Then System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
        If rdbTLS.Checked Then System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls12

        Try
            ' One progress report is made before the loop and another for each message, each with
            ' the value 1.
            Me.My_BgWorker.ReportProgress(1)
            For Each CurrentMessage As GemBox.Email.MailMessage In Messages
                Me.My_BgWorker.ReportProgress(1)
                ' Lets pending form events run between messages while this loop holds the thread.
                Application.DoEvents()

                Try
                    ' Only the first sender and first recipient are carried over. An empty From or
                    ' To list throws here, and the inner Catch counts that message as failed.
                    Dim OutgoingMessage As New GemBox.Email.MailMessage(New GemBox.Email.MailAddress(CurrentMessage.From(0).Address, CurrentMessage.From(0).DisplayName), New GemBox.Email.MailAddress() {New GemBox.Email.MailAddress(CurrentMessage.To(0).Address, CurrentMessage.To(0).DisplayName)})
                    OutgoingMessage.Subject = CurrentMessage.Subject
                    OutgoingMessage.BodyText = CurrentMessage.BodyText

                    'copio CC
                    If CurrentMessage.Cc.Count > 0 Then
                        For Each CcAddress As GemBox.Email.MailAddress In CurrentMessage.Cc
                            OutgoingMessage.Cc.Add(CcAddress)
                        Next
                    End If

                    'copio BCC
                    If CurrentMessage.Bcc.Count > 0 Then
                        For Each BccAddress As GemBox.Email.MailAddress In CurrentMessage.Bcc
                            OutgoingMessage.Bcc.Add(BccAddress)
                        Next
                    End If

                    'copio REPLY TO
                    If CurrentMessage.ReplyTo.Count > 0 Then
                        ' Only the first Reply-To address is copied.
                        OutgoingMessage.ReplyTo.Add(CurrentMessage.ReplyTo(0))
                    End If

                    'copio gli allegati normali
                    For Each Attachment As GemBox.Email.Attachment In CurrentMessage.Attachments
                        OutgoingMessage.Attachments.Add(Attachment)
                    Next

                    If Me.chkRicevuta.Checked Then
                        ' The receipt header points at the original sender's address.
                        OutgoingMessage.MimeEntity.Headers.Add(New GemBox.Email.Mime.Header("Read-Receipt-To", CurrentMessage.From(0).Address))
                    End If

                    ' Leaving here skips the send, the counter and the log for the message just
                    ' built.
                    If Me._stopRequested Then Exit For

                    ' Each message gets its own connection, which is disposed after sending.
                    Using SmtpClient As New GemBox.Email.Smtp.SmtpClient(Server, Port)
                        If Me.chkSSLOnConnect.Checked Then
                            ' Negotiates TLS 1.0–1.2 at connect time. The Else branch uses the
                            ' client's default connect.
                            SmtpClient.Connect(System.Security.Authentication.SslProtocols.Tls Or System.Security.Authentication.SslProtocols.Tls11 Or System.Security.Authentication.SslProtocols.Tls12)
                            SmtpClient.Authenticate(Username, Password)
                        Else
                            SmtpClient.Connect()
                            SmtpClient.Authenticate(Username, Password)
                        End If
                        SmtpClient.SendMessage(OutgoingMessage)
                    End Using

                    'AGGIORNO LA LABEL  
                    Me.lblInviiCompletati.Text = (Val(Me.lblInviiCompletati.Text) + 1).ToString

                    Dim LogStatus As String = "Inviata"

                    'Aggiorno nel database l'email inviata
                    Me.LogEmailSend(CurrentMessage.Id, CurrentMessage.From(0).DisplayName, CurrentMessage.To(0).Address, LogStatus, CurrentMessage.Subject, True)
                Catch SendException As Exception
                    ' The From and To lists are checked before use, because the failure may have
                    ' come from one of them being empty.
                    Dim ErrorText As String = "Errore: " & SendException.Message
                    ' Val returns 0 for non-numeric label text, so the counter then restarts at 1.
                    Me.lblInviiFalliti.Text = (Val(Me.lblInviiFalliti.Text) + 1).ToString
                    Dim SenderAddress As String = ""
                    If CurrentMessage.From.Count > 0 Then SenderAddress = CurrentMessage.From(0).DisplayName
                    Dim RecipientAddress As String = ""
                    If CurrentMessage.To.Count > 0 Then RecipientAddress = CurrentMessage.To(0).Address
                    Me.LogEmailSend(CurrentMessage.Id, SenderAddress, RecipientAddress, ErrorText, CurrentMessage.Subject, True)
                End Try
            Next
        Catch OuterException As Exception
            ' Only errors outside the per-message handler reach this box.
            QuickMastro.MsgBoxOverrides.MsgBox(OuterException.Message, MsgBoxStyle.Critical, "Errore")
        Finally

        End Try
        Return Result
    End Function
End Class
End Namespace
