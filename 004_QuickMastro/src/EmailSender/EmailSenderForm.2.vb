' Builds and sends an e-mail summary of a document from a compose form. ComposeEmail reads the
' sender and SMTP settings from record 1 of an Apollo table. It fills the subject and body from a
' stored template, appends the document lines and amounts as plain text, copies that text into an
' HTML body and then calls the send handler straight away. The other handlers let the user pick a
' recipient through an account lookup, move the To address or a looked-up recipient list into BCC,
' edit the attachment list and clear the form. SendWithoutAsking, IsRecipientList and
' _recipientCount are shared state: ComposeEmail and OnResetClick set them, and the BCC handler
' reads and clears them.
Imports System.IO

Imports QuickMastro.MsgBoxOverrides

Namespace EmailSender
Partial Friend Class EmailSenderForm
    Inherits Form

    Public SendWithoutAsking As Boolean
    Public IsRecipientList As Boolean

    ''' <summary>
    ''' Holds the number of entries in RecipientAddresses to resolve. The BCC handler walks the list
    ''' only when this is greater than one, and ComposeEmail sets it to 1 just before sending.
    ''' </summary>
    Private _recipientCount As Integer

    Private SendInProgress As Boolean

    ''' <summary>
    ''' extraLines must hold at least four entries because indexes 0 to 3 are read with no check. An
    ''' empty lines list adds nothing between the two separator rows. By the time this returns,
    ''' SendButtonClick has already run.
    ''' </summary>
    Public Sub ComposeEmail(ByVal toEmail As String, ByVal companyCode As String, ByVal companyName As String, ByVal lines As List(Of String),
                           ByVal taxableAmount As Double, ByVal vatAmount As Decimal, ByVal totalAmount As Decimal, ByVal discountAmount As Decimal, ByVal withholdingAmount As Decimal,
                           extraLines() As String)


        Dim sPathHtml As String
        Dim x As String

        Me.IsComposing = True

        ' Clearing SendWithoutAsking here means a call to InviaSenzaChiedere made before
        ' ComposeEmail does not carry into the send that this method triggers.
        SendWithoutAsking = False
        SendInProgress = False

        _recipientCount = 0

        txtBcc.Text = ""
        txtCC.Text = ""
        cmdListaDestinatari.Visible = True

        Data.BatchRunner.RunUnorderedBatch("", True)

        Dim EmailMittente As String
        Dim sCheckReturnReceipt As String
        Dim PasswordMittente As String
        Dim SenderEmail As String
        Dim buffer As String

        ' The settings come from record 1, and the table is closed before the form fields are
        ' filled. The stored password is passed through DecodeFiscalCode before it is shown.
        Apollo.ApolloAPI.sx_Go(1)
        SenderEmail = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
        Me.textSMTPServer.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426052)).Trim
        textSMTPUsername.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426090)).Trim
        buffer = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(426070))
        textSMTPPassword.Text = Trim(CodeValues.DataHelper.DecodeFiscalCode(buffer, False))
        Apollo.ApolloAPI.sx_Close()

        txtCC.Text = ""
        textSenderEmail.Text = SenderEmail
        textSenderName.Text = SenderEmail
        textBody.Text = ""
        Me.textSubject.Text = ""
        listAttachments.Items.Clear()

        textToEmail.Text = toEmail

        QuickMastro.Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(5, Nothing, textSubject, textBody)

        ' When the template gives neither a subject nor a body, a letter path is built from the
        ' company code, with CR and LF replaced by underscores. That path text is written to
        ' Preview.html under the current folder, and the template is read once more.
        If textBody.Text.Trim = "" And textSubject.Text.Trim = "" Then
            sPathHtml = "File_Html\Lettera\LF_" & companyCode & Resources2.StringTable.GetString2(770776)
            sPathHtml = sPathHtml.Replace(Chr(13), "_")
            sPathHtml = sPathHtml.Replace(Chr(10), "_")
            File.WriteAllText(SessionState.AppState.PathSeparatorPrefix & Trim(SessionState.AppState.CurrentFolder) & "\File_Html\Lettera\Preview.html", sPathHtml)

            QuickMastro.Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(5, Nothing, textSubject, textBody)
        End If

        textBody.AppendText(System.Environment.NewLine & " ")
        textBody.AppendText(System.Environment.NewLine & vbTab & vbTab & "Modello di Messaggio Standard")
        textBody.AppendText(System.Environment.NewLine & " ")
        textBody.AppendText(System.Environment.NewLine & "Documento Inviato Il " & Now.ToShortDateString & " " & Now.ToShortTimeString)
        textBody.AppendText(System.Environment.NewLine & "Azienda       : " & companyCode)
        textBody.AppendText(System.Environment.NewLine & "Ragione Sociale: " & companyName)
        textBody.AppendText(System.Environment.NewLine & extraLines(0))
        textBody.AppendText(System.Environment.NewLine & extraLines(1))
        textBody.AppendText(System.Environment.NewLine & extraLines(2))
        textBody.AppendText(System.Environment.NewLine & extraLines(3))
        textBody.AppendText(System.Environment.NewLine & "--------------------")

        For Each riga As String In lines
            textBody.AppendText(System.Environment.NewLine & riga)
        Next

        textBody.AppendText(System.Environment.NewLine & "--------------------")
        ' Each amount uses the "#,#0.00" pattern padded to 12 characters. For example, 1234.5
        ' becomes "1,234.50" with four leading spaces, using the current culture's separators. The
        ' taxable row is always printed; the discount, withholding, VAT and total rows are left
        ' out when their value is zero.
        textBody.AppendText(System.Environment.NewLine & "Imponibile : " & taxableAmount.ToString("#,#0.00").PadLeft(12))
        If discountAmount <> 0 Then textBody.AppendText(System.Environment.NewLine & "Sconto     : " & discountAmount.ToString("#,#0.00").PadLeft(12))
        If withholdingAmount <> 0 Then textBody.AppendText(System.Environment.NewLine & "Ritenuta   : " & withholdingAmount.ToString("#,#0.00").PadLeft(12))
        If vatAmount <> 0 Then textBody.AppendText(System.Environment.NewLine & "IVA         : " & vatAmount.ToString("#,#0.00").PadLeft(12))
        If totalAmount <> 0 Then textBody.AppendText(System.Environment.NewLine & "Totale      : " & totalAmount.ToString("#,#0.00").PadLeft(12))
        textBody.AppendText(System.Environment.NewLine & "--------------------")
        textBody.AppendText(System.Environment.NewLine)


        'PREPARAIL TESTO HTML
        x = "<html><Body>" & System.Net.WebUtility.HtmlEncode(textBody.Text) & "</body></html>"
        ' The text is HTML-encoded first so that markup characters show as text. CRLF pairs are
        ' replaced before lone LF and CR, so each line break gives one <br> and not two.
        x = x.Replace(System.Environment.NewLine, "<br>")
        x = x.Replace(Chr(10), "<br>")
        x = x.Replace(Chr(13), "<br>")
        textHtmlBody.Text = x
        ' The plain-text option is selected and a single recipient is assumed. The send handler is
        ' then invoked with no sender or event arguments.
        Me.OptBodyText.Checked = True
        Me.IsToEmailEnabled = True
        Me._recipientCount = 1
        Me.SendButtonClick(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Adds the chosen path only, and the same file can be added twice. Any error raised in the
    ''' handler jumps to L0 and ends it silently.
    ''' </summary>
    Private Sub OnAddAttachmentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllegato.Click
        Dim orddom As New OpenFileDialog

        On Error GoTo L0

        AttachmentDialog.Filter = "PDF Documents (*.pdf)|*.pdf|All Files(*.*)|*.*"
        AttachmentDialog.FilterIndex = 1

        If AttachmentDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        If AttachmentDialog.FileName <> "" Then

            listAttachments.Items.Add(AttachmentDialog.FileName)

        End If

L0:

    End Sub

    Private Sub OnEditSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDestinatario.Click

        Call EditSmtpSettings()

    End Sub

    ''' <summary>
    ''' Opens the account lookup preset for customer codes and shows it only if the lookup left
    ''' CurrentDescription unchanged. The dialog is closed and disposed before the results are used,
    ''' so the To address and code come only from CurrentLocation and CurrentCode in SessionState.
    ''' </summary>
    Private Sub EditSmtpSettings()
        Dim f As New AccountLookup.AccountLookupForm

        f.ClearFilters()

        SessionState.AppState.LookupActive = True

        SessionState.AppState.CurrentCode = ""
        SessionState.AppState.CurrentDescription = "QM_Customers"
        SessionState.AppState.CurrentField = "Code"

        f.ActionCode = "Code"
        f.LookupItemCode("Aziende")

        If SessionState.AppState.CurrentDescription = "QM_Customers" Then
            f.ShowDialog(Me)
        End If

        f.Close()
        f.Dispose()

        textToEmail.Text = SessionState.AppState.CurrentLocation
        CurrentCode = SessionState.AppState.CurrentCode

        ' cmdSendWhatsApp is shown only when the code has exactly seven characters after trimming.
        ' Any other length, including empty, hides it.
        If CurrentCode.Trim.Length = 7 Then
            cmdSendWhatsApp.Visible = True
        Else
            Me.cmdSendWhatsApp.Visible = False
        End If

    End Sub

    Private Sub OnRecipientsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailsToBCC.Click

        Dim i As Short
        Dim tempEmail As String
        Dim sKey As String
        Dim MyString As String

        ' Applies only to a recipient list with two or more entries. Each key is looked up in
        ' ThirdCursor2. The "PEM" field is preferred, and a second field is used when PEM is blank
        ' or fails isEmail. Addresses that pass isEmail are joined with commas, so two hits give
        ' "first,second".
        If Me.IsRecipientList = True And _recipientCount > 1 Then

            txtBcc.Text = ""
            MyString = ""

            Data.BatchRunner.RunOrderedPageBatch("", True)

            ' Keys with no matching record, and records with no valid address, are skipped without
            ' any message.
            For i = 0 To _recipientCount - 1

                sKey = Trim(RecipientAddresses(i))

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)

                If Apollo.ApolloAPI.sx_Seek(sKey) Then

                    tempEmail = Apollo.ApolloAPI.sx_GetString("PEM").Trim

                    If tempEmail = "" OrElse QuickMastro.Mod_VARIE_ETS.isEmail(tempEmail) = False Then tempEmail = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132338)).Trim

                    If QuickMastro.Mod_VARIE_ETS.isEmail(tempEmail) = True Then
                        If MyString <> "" Then
                            MyString = MyString & "," & tempEmail
                        Else
                            MyString = MyString & tempEmail
                        End If
                    End If

                End If

            Next

            Apollo.ApolloAPI.sx_Close()

            txtBcc.Text = MyString
            textToEmail.Text = ""

            ' Clearing the list state means the next click takes the single-address branch.
            _recipientCount = 0
            IsRecipientList = False

        Else
            ' Without a list, the single To address is moved into BCC and To is emptied.
            txtBcc.Text = textToEmail.Text
            textToEmail.Text = ""
        End If

    End Sub

    Private Sub OnRemoveAttachmentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEraseAllegato.Click
        Dim i As Short

        i = listAttachments.SelectedIndex

        ' SelectedIndex is -1 when nothing is selected, so the user gets a message instead of a
        ' removal.
        If i >= 0 Then
            listAttachments.Items.RemoveAt(i)
        Else
            MsgBox("Seleziona Prima Un Allegato Da Canecellare", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' Clears the text fields, the attachments and the recipient state. SendWithoutAsking and
    ''' SendInProgress keep their values.
    ''' </summary>
    Private Sub OnResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click

        textBody.Text = ""
        textToEmail.Text = ""
        txtBcc.Text = ""
        txtCC.Text = ""
        Me.textSubject.Text = ""
        textHtmlBody.Text = ""

        listAttachments.Items.Clear()

        Me.IsRecipientList = False
        Me.IsToEmailEnabled = True
        Me._recipientCount = 0


        LabelDestinatario.Text = "Destinatario"
        cmdDestinatario.Visible = True

    End Sub

    ''' <summary>
    ''' Only sets the flag. Because ComposeEmail clears it on entry, it affects only sends made
    ''' after ComposeEmail has started.
    ''' </summary>
    Public Sub InviaSenzaChiedere()

        Me.SendWithoutAsking = True

    End Sub

End Class
End Namespace
