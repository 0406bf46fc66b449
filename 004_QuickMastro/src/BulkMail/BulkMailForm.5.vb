' Builds and sends bulk e-mail from the form when the Send button is clicked. The handler
' validates the SMTP server, sender and recipient fields, shows a marquee progress window and
' starts a background worker, then builds a list of GemBox MailMessage objects. In BCC mode it
' builds one message per stored key, reading each address from a data cursor; otherwise it builds
' a single message to the To field. The list is passed to SendMessagesAsync, after which counters,
' the progress window and the Send button are reset. Any exception cancels the worker, closes the
' cursors and re-enables sending.
Option Strict Off
Option Explicit On

Imports GemBox.Email
Imports Apollo.ApolloAPI
Imports Activation
Imports Resources2
Imports ProgressDialogs
Imports Data
Imports AmountTools
Imports QuickMastro

Namespace BulkMail
Partial Friend Class BulkMailForm
	Inherits System.Windows.Forms.Form

	Private Async Sub SendButtonClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cmdSend.ClickButtonArea
		' The whole handler runs only when this license check passes; otherwise control falls
		' straight to End Sub.
		If LicenseChecks.IsFieldEditable(StringTable.GetString(1342662), False) Then
			Me._isAttachmentMode = False
			Me._mailOptions = New ProgressForm
			' The GemBox license is set before any GemBox type is created in this handler.
			GemBox.Email.ComponentInfo.SetLicense(StringTable.GetString(1346840))
			Try
				' Body and subject are normalised by replacing one string-table entry with the
				' entry that later serves as the split separator for the body.
				Me.textBody.Text = Me.textBody.Text.Replace(StringTable.GetString(2238), StringTable.GetString(13780))
				Me.textSubject.Text = Me.textSubject.Text.Replace(StringTable.GetString(2238), StringTable.GetString(13780))
				Me.textSenderEmail.Text = Me.textSenderEmail.Text.Trim
				Me.textToEmail.Text = Me.textToEmail.Text.Trim
				Me.SSTabConfiguraz.SelectTab(0)
				Me.SSTabConfiguraz.Refresh()
				Me._storedTextA = StringTable.GetString(770664)
				' The Uscita label sits after End Try, so every GoTo Uscita skips the rest of the
				' send, including the cleanup at the end of the Try block.
				If Not (LicenseChecks.IsFieldEditable(StringTable.GetString(1342950), False)) Then GoTo Uscita

				If Me.BccPending = True Then
					Me.IsNewMessage = False
				End If
				Me.flexStatus.RowCount = 1

				If Trim(Me.textSMTPServer.Text) = "" Then
					MsgBox(StringTable.GetString(1347198), MsgBoxStyle.Critical, StringTable.GetString(1720))
					GoTo Uscita
				End If

				If Me.IsValidEmailAddress(Me.textSenderEmail.Text) = False Then
					If MsgBox(StringTable.GetString(1347386) & Me.textSenderEmail.Text, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, StringTable.GetString(1720)) = MsgBoxResult.Cancel Then
						Me.EscapeKeyChar = System.Windows.Forms.Keys.Escape
					End If
					GoTo Uscita
				End If
				' The To address is rejected when it is invalid outside BCC mode, or when it is
				' invalid for a new message with no contacts.
				If (Me.IsValidEmailAddress(Me.textToEmail.Text) = False And Me.BccPending = False) Or (Me.IsNewMessage = True And Me.ContactIndex = 0 And Me.IsValidEmailAddress(Me.textToEmail.Text) = False) Then
					If MsgBox(StringTable.GetString(1347308) & Me.textToEmail.Text, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, StringTable.GetString(1720)) = MsgBoxResult.Cancel Then
						Me.EscapeKeyChar = System.Windows.Forms.Keys.Escape
					End If
					GoTo Uscita
				End If
				If Me.BccPending = True And Me.ContactIndex > 1 Then
					If MsgBox(StringTable.GetString(1347456), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(1720)) = MsgBoxResult.No Then
						GoTo Uscita
					End If
					Dim _bodyLines() As String
					' The body is split on the separator and each piece is rejoined with the
					' separator appended. With separator S, "xSy" becomes "xSyS", so LastStatus
					' always ends with one extra separator.
					_bodyLines = Split(Me.textBody.Text, StringTable.GetString(13780), -1)
					Me.LastStatus = ""
					Dim _bodyLineIndex As Short
					For _bodyLineIndex = 0 To UBound(_bodyLines)
						Me.LastStatus = Me.LastStatus & _bodyLines(_bodyLineIndex) & StringTable.GetString(13780)
					Next
				Else
					Me.LastStatus = Me.textBody.Text
				End If

				Me._backgroundWorker.WorkerReportsProgress = True
				Me._backgroundWorker.WorkerSupportsCancellation = True

				If Me._backgroundWorker.IsBusy = True Then
					'Notify the worker thread that a cancel has been requested.
					'The cancel will not actually happen until the thread in the
					'DoWork checks the bw.CancellationPending flag.
					If Me._backgroundWorker.WorkerSupportsCancellation = True Then
						Me._backgroundWorker.CancelAsync()
					End If
				End If
				Me._mailOptions.ShowInTaskbar = False
				Me._mailOptions.TopMost = True
				Me._mailOptions.Text = ""
				Me._mailOptions.labeltop.Text = StringTable.GetString(1347522)
				Me._mailOptions.labelfondo.Text = StringTable.GetString(1347554) & Me.ContactIndex.ToString
				Me._mailOptions.ShowMarquee()

				Me._mailOptions.Show(Me)
				Me._mailOptions.Refresh()
				' The worker runs alongside the build loop, which stays on the UI thread. It is
				' asked to cancel again after sending, and in the Catch block.
				Me._backgroundWorker.RunWorkerAsync()
				Me.cmdSend.Enabled = False

				Dim _recipientIndex As Int64
				Dim _firstRecipient As String
				_recipientIndex = 0
				_firstRecipient = ""
				Dim _firstRecipientName As String
				_firstRecipientName = ""


				Me._storedCountC = 0
				Me._isRunning = True
				' ContactIndex is raised from 0 to 1 so the loop below runs at least once, either
				' for a new message or for a BCC send with no contacts.
				If Me.IsNewMessage = True And Me.ContactIndex = 0 Then
					Me.ContactIndex = 1
				End If
				If Me.BccPending = True And Me.ContactIndex = 0 Then
					Me.ContactIndex = 1
				End If

				Dim _batchSent As Int32
				_batchSent = 0
				BatchRunner.RunOrderedPageBatch("", True)
				Dim _mailsBuilt As Int32
				_mailsBuilt = 0
				Dim _recipientAdded As Boolean
				_recipientAdded = False
				Dim _skippedCount As Int64
				_skippedCount = 0
				Dim _pendingMessages As New List(Of MailMessage)

				' In BCC mode each index is a stored key. In the other branch, Exit For stops the
				' loop after the first message.
				For _recipientIndex = 0 To (Me.ContactIndex - 1)

					Dim _currentMessage As MailMessage
					_currentMessage = New MailMessage
					Dim _attachmentFiles As New List(Of String)
					Dim _ccList As New List(Of String)
					Dim _bccList As New List(Of String)

					Dim _senderEmail As String
					_senderEmail = Me.textSenderEmail.Text.Trim
					Dim _senderName As String
					_senderName = Me.textSenderName.Text.Trim
					Dim _replyToEmail As String
					_replyToEmail = Me.txtReplyTo.Text.Trim
					Dim _replyToAddress As String
					_replyToAddress = Me.txtReplyTo.Text.Trim

					' Attachments are rebuilt for every message, and paths that no longer exist on
					' disk are skipped without a warning.
					For Each _attachmentPath As String In Me.listAttachments.Items
						If System.IO.File.Exists(_attachmentPath) Then
							Dim Allegatomail As New Attachment(_attachmentPath)
							_currentMessage.Attachments.Add(Allegatomail)
						End If
					Next

					' CC and BCC addresses are attached only while no message has been queued, so
					' at most the first queued message carries them.
					If _recipientAdded = False Then

						Dim _bccText As String
						Dim _ccText As String
						_bccText = Trim(Me.BccTextBox.Text)
						_ccText = Trim(Me.txtCC.Text)

						If Trim(_bccText) <> "" Then
							Dim _splitAddresses() As String

							' The BCC and CC fields are split on the same separator, and any entry
							' that fails IsValidEmailAddress is dropped.
							_splitAddresses = Split(_bccText, StringTable.GetString(17202), -1)
							Dim _bccAddress As String
							For Each _bccAddress In _splitAddresses
								If Me.IsValidEmailAddress(_bccAddress) = True Then
									_currentMessage.Bcc.Add(New MailAddress(_bccAddress, _bccAddress))
								End If
							Next _bccAddress


						End If


						If Trim(_ccText) <> "" Then

							Dim _splitAddresses() As String


							_splitAddresses = Split(_ccText, StringTable.GetString(17202), -1)
							Dim _ccAddress As String
							For Each _ccAddress In _splitAddresses
								If Me.IsValidEmailAddress(_ccAddress) = True Then
									_currentMessage.Cc.Add(New MailAddress(_ccAddress, _ccAddress))
								End If
							Next _ccAddress
						End If

					End If

					' BodyText is set here and then replaced with the plain body, or left in place
					' next to the HTML body when the text option is unchecked.
					_currentMessage.BodyText = Me.textBody.Text.TrimEnd
					Dim _bodyContent As String = ""

					If Me.OptBodyText.Checked = False Then
						_bodyContent = Me.textHtmlBody.Text
						_currentMessage.BodyHtml = _bodyContent
					Else
						_bodyContent = Me.textBody.Text
						_currentMessage.BodyText = _bodyContent
					End If
					Dim _subjectText As String
					_subjectText = Me.textSubject.Text.TrimEnd

					_mailsBuilt = _mailsBuilt + 1
					' Reply-To and From both use the sender address and name from the form.
					_currentMessage.ReplyTo.Add(New MailAddress(_senderEmail, _senderName))
					_currentMessage.From.Add(New MailAddress(_senderEmail, _senderName))

					_currentMessage.Subject = _subjectText
					Dim _formatter As New DateFormatter

					If Me.BccPending = True And Me.ContactIndex > 0 Then

						Dim _rowKey As String
						' The key for this index comes from _bccAddresses and is looked up on the
						' cursor. A nonzero result from sx_Seek is treated as a match, and a key
						' with no match adds nothing and logs nothing.
						_rowKey = Me._bccAddresses(_recipientIndex)
						Dim _rowEmail As String
						_rowEmail = ""
						sx_Select(BatchRunner.ThirdCursor2)
						If sx_Seek(_rowKey) <> 0 Then
							_rowEmail = sx_GetString(StringTable.GetString(132118)).Trim
							Dim _rowName As String
							_rowName = sx_GetString(StringTable.GetString(104746)).Trim
							' Only a valid address is queued. An invalid one is logged with its
							' key, name and address, and it is counted both in _storedCountC and
							' in the discarded label.
							If Me.IsValidEmailAddress(_rowEmail) = True Then
								_firstRecipient = _rowEmail
								_firstRecipientName = _rowName
								Dim _toDisplayName As String
								Dim _toAddress As String
								_toDisplayName = _rowEmail
								_toAddress = _rowEmail

								_currentMessage.To.Add(New MailAddress(_toAddress, _toDisplayName))
								Dim _useSmtpAuth As Boolean
								If Trim(Me.textSMTPUsername.Text) <> "" Then
									_useSmtpAuth = True
								Else
									_useSmtpAuth = False
								End If


								_pendingMessages.Add(_currentMessage)
								_recipientAdded = True
							Else
								Dim _errorMessage As String
								_errorMessage = _rowKey & StringTable.GetString(45662) & _rowName & StringTable.GetString(1347590) & _rowEmail

								_errorMessage = _errorMessage & StringTable.GetString(1347612)
								Dim _statusText As String
								_statusText = StringTable.GetString(1347698) & Me.flexStatus.RowCount

								Dim _statusLabel As String
								_statusLabel = ""
								Me.AppendStatusAndLog((_statusText), _statusLabel, StringTable.GetString(1347714), _errorMessage, Trim(Me.textSubject.Text), True)
								Me._storedCountC = Me._storedCountC + 1

								' The discarded label is parsed with Val, so an empty or
								' non-numeric label counts as 0. The incremented value is then
								' reformatted, so "4" becomes 5.
								Me.lblEmailScartate.Text = _formatter.Format(Val(Me.lblEmailScartate.Text) + 1, StringTable.GetString(1314052))
							End If
						End If

					Else
						Dim _toRecipientRaw As String
						_toRecipientRaw = Me.textToEmail.Text.Trim
						Dim _toRecipients As String
						_toRecipients = Me.textToEmail.Text.Trim
						Dim _separator As String
						_separator = ""
						' If both candidate separators are present, the second overrides the
						' first. IndexOf > 0 also ignores a separator found at position 0.
						If _toRecipients.IndexOf(StringTable.GetString(103478)) > 0 Then
							_separator = StringTable.GetString(103478)
						End If
						If _toRecipients.IndexOf(StringTable.GetString(17202)) > 0 Then
							_separator = StringTable.GetString(17202)
						End If

						If _separator <> "" Then
							Dim _toParts() As String
							_toParts = _toRecipients.Split(_separator)
							Dim _toAddressPart As String
							For Each _toAddressPart In _toParts
								If Me.IsValidEmailAddress(_toAddressPart) = True Then
									_currentMessage.To.Add(New MailAddress(_toAddressPart, _toAddressPart))
								End If
							Next _toAddressPart
						Else
							If Me.IsValidEmailAddress(_toRecipients) = True Then
								' A single address is added only if it is valid, so the message
								' can be queued with no To recipient at all.
								_currentMessage.To.Add(New MailAddress(_toRecipients, _toRecipientRaw))
							End If
						End If

						_pendingMessages.Add(_currentMessage)
						_recipientAdded = True
						Exit For
					End If

					_skippedCount = _skippedCount + 1
				Next _recipientIndex

				' The cursor is closed and the running flag is cleared before the await, so
				' neither stays open while the messages go out.
				Me._isRunning = False
				Call sx_Close()
				If _pendingMessages.Count > 0 Then
					' A non-empty error string from SendMessagesAsync is shown as one extra row in
					' flexStatus instead of in a message box.
					Dim _sendError As String = Await Me.SendMessagesAsync(_pendingMessages)
					If _sendError <> "" Then
						With Me.flexStatus
							.AddItem(StringTable.GetString(1347794) & _sendError, -1)
							.Refresh()
						End With
					End If
				Else
					' An empty queue means no message passed validation, so nothing is sent and a
					' critical message is shown.
					MsgBox(StringTable.GetString(1347806), MsgBoxStyle.Critical, StringTable.GetString(1720))


				End If

				Me.cmdSend.Enabled = True
				If Me._backgroundWorker.IsBusy = True Then
					'Notify the worker thread that a cancel has been requested.
					'The cancel will not actually happen until the thread in the
					'DoWork checks the bw.CancellationPending flag.
					If Me._backgroundWorker.WorkerSupportsCancellation = True Then
						Me._backgroundWorker.CancelAsync()
					End If
				End If
				Me._mailOptions.Close()

				' After a failure the sender, body and CC are saved into properties and the form
				' is hidden. Otherwise the completed count is reported and every counter label is
				' reset.
				If Me.HasFailures = True Then
					Me.SavedSenderEmail = Me.textSenderEmail.Text.TrimEnd
					Me.LastStatus = Me.textBody.Text.TrimEnd
					Me.SavedCc = Me.txtCC.Text.TrimEnd
					Me.EscapeKeyChar = 0
					Me.Visible = False
				Else
					' When the completed-sends label reads as 0, the user is notified before the
					' summary box is shown.
					If Val(Me.lblInviiCompletati.Text) = 0 Then


						AppHelpers.NotifyNothingSent()

					End If
					MsgBox(StringTable.GetString(1347876) & Me.lblInviiCompletati.Text, MsgBoxStyle.Information, StringTable.GetString(1720))
					Me.lblEmailAccodate.Text = StringTable.GetString(1580)
					Me.lblInviiCompletati.Text = StringTable.GetString(1580)
					Me.lblInviiFalliti.Text = StringTable.GetString(1580)
					Me.lblEmailScartate.Text = StringTable.GetString(1580)
				End If
			Catch _lastException As Exception
				' On any exception the worker is cancelled, the progress form is closed, all
				' cursors are closed and Send is re-enabled before leaving.
				If Me._backgroundWorker.IsBusy = True Then
					'Notify the worker thread that a cancel has been requested.
					'The cancel will not actually happen until the thread in the
					'DoWork checks the bw.CancellationPending flag.
					If Me._backgroundWorker.WorkerSupportsCancellation = True Then
						Me._backgroundWorker.CancelAsync()
					End If
				End If
				Me._mailOptions.Close()
				MsgBox(Err.Description, MsgBoxStyle.OkOnly, StringTable.GetString(1347912))
				sx_CloseAll()
				Me.cmdSend.Enabled = True
				Exit Sub

			End Try
Uscita:
		End If
	End Sub
End Class
End Namespace
