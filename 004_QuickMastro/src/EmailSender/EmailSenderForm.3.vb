' Sets up and drives the email-sending form: SetData fills the SMTP settings, counters and message
' body from two configuration records and loads a WhatsApp text file. OnSelectRecipientsClick
' collects addresses from a ledger lookup dialog into the shared RecipientAddresses array and
' switches the form between typed and list recipients. LoadRecipients builds the Deadlines list
' from the current record of a data cursor before ApplyModifiers runs. A background worker sends
' regular progress ticks that keep the progress dialog repainting until it is cancelled.
Imports System.IO
Imports Resources2
Imports SessionState

Namespace EmailSender
Partial Friend Class EmailSenderForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Group flag; SetData resets it to False.
	''' </summary>
	Public bGruppo As Boolean
	''' <summary>
	''' Becomes True only when OnSelectRecipientsClick picked at least one address from the lookup
	''' list, and False when the list gave none or SetData resets the form.
	''' </summary>
	Public bInternet As Boolean
	Public bNoDoppioni As Boolean

	Private _progressDialog As ProgressDialogs.ProgressForm
	''' <summary>
	''' Declared WithEvents so the Handles clauses on the DoWork and ProgressChanged handlers below
	''' attach to this instance.
	''' </summary>
	Private WithEvents My_BgWorker As New System.ComponentModel.BackgroundWorker
	''' <summary>
	''' Resets the form state, then reads the settings. Both RecipientAddresses and _queuedAddresses
	''' are cleared over the bounds of RecipientAddresses, so _queuedAddresses must be at least that
	''' long.
	''' </summary>
	Sub SetData()

		OptBodyText.Checked = True
		LabelDestinatario.Text = StringTable.GetString2(765554)
		bGruppo = False
		IsToEmailEnabled = True
		SendInProgress = False
		'---- Reset della globale ---
		Dim i As Integer
		For i = 0 To UBound(RecipientAddresses)
			RecipientAddresses(i) = ""
			_queuedAddresses(i) = ""
		Next
		' -1 marks that no exit code has been set yet; OnFormClosing relies on this value.
		ExitCode = -1
		bInternet = False
		bNoDoppioni = False

		lblEmailAccodate.Text = StringTable.GetString2(1580)
		lblInviiCompletati.Text = StringTable.GetString2(1580)
		lblInviiFalliti.Text = StringTable.GetString2(1580)
		lblEmailScartate.Text = StringTable.GetString2(1580)

		Data.BatchRunner.RunUnorderedBatch("", True)

		Dim strTestata As String
		Dim strBodyText As String
		Dim strSalutoIniziale As String
		Dim strTestoCorpo As String
		Dim strCommiato As String 'Firma
		Dim strPieDiPagina As String
		Dim strAllegato As String
		Dim strNoteApi As String
		Dim strRichiestaIntervento As String
		Dim strPreventivo As String

		' Each sx_GetString after sx_Go(1) reads a field of the first record. The ten body parts
		' come from it.
		Apollo.ApolloAPI.sx_Go(1)
		strTestata = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402342)).TrimEnd()
		strBodyText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402364)).TrimEnd()
		strSalutoIniziale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402386)).TrimEnd()
		strTestoCorpo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402408)).TrimEnd()
		strCommiato = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402430)).TrimEnd()
		strPieDiPagina = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402452)).TrimEnd()
		strAllegato = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402474)).TrimEnd()
		strNoteApi = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402496)).TrimEnd()
		strRichiestaIntervento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402518)).TrimEnd()
		strPreventivo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402540)).TrimEnd()

		Dim strAUTPlain As String
		Dim strRicevuta As String
		Dim strPassword As String
		Dim strSenderEmail As String

		Dim strMsg1 As String
		Dim strMsg2 As String
		Dim strMsg3 As String
		Dim strMsg4 As String
		Dim strMsg5 As String
		Dim strMsg6 As String
		Dim strMsg7 As String
		Dim strMsg8 As String
		Dim strMsg9 As String

		strMsg1 = ""
		strMsg2 = ""
		strMsg3 = ""
		strMsg4 = ""
		strMsg5 = ""
		strMsg6 = ""
		strMsg7 = ""
		strMsg8 = ""
		strMsg9 = ""

		strSenderEmail = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127638)).Trim
		textSMTPServer.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426052)).Trim
		textSMTPUsername.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426090)).Trim
		strPassword = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426070))
		textSMTPPassword.Text = Trim(CodeValues.DataHelper.DecodeFiscalCode(strPassword, False))

		strRicevuta = StringTable.GetString2(771830)
		strAUTPlain = StringTable.GetString2(63552)
		' The second record is optional: if sx_Eof is not 0, the port, security mode, receipt
		' flag, extra messages and subject stay at the defaults set above.
		Apollo.ApolloAPI.sx_Go(2)
		If Apollo.ApolloAPI.sx_Eof = 0 Then
			textSMTPPort.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426052)).Trim
			strAUTPlain = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426070)).Trim
			strRicevuta = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426090)).Trim
			strMsg1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402342)).Trim
			strMsg2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402364)).Trim
			strMsg3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402386)).Trim
			strMsg4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402408)).Trim
			strMsg5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402430)).Trim
			strMsg6 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402452)).Trim
			strMsg7 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402474)).Trim
			strMsg8 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402496)).Trim
			strMsg9 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402518)).Trim

			Dim strOggettoCR As String

			strOggettoCR = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(402540)).TrimEnd()
			textSubject.Text = strOggettoCR
		End If
		' The cursor is closed only after both records have been read, so every field read must
		' come before this call.
		Apollo.ApolloAPI.sx_Close()

		' Any stored value other than the one compared here, including the default when the second
		' record is missing, selects TLS.
		If strAUTPlain = StringTable.GetString2(450814) Then
			rdbSSL.Checked = True
		Else
			rdbTLS.Checked = True
		End If

		If strRicevuta = StringTable.GetString2(450824) Then
			chkRicevuta.Checked = True
		Else
			chkRicevuta.Checked = False
		End If

		txtReplyTo.Text = strSenderEmail
		textSenderEmail.Text = strSenderEmail
		textSenderName.Text = strSenderEmail

		' A separator is added only to non-empty parts, so empty parts add nothing to the body.
		' For example, header "A", empty body text and greeting "B" give "A" + separator + "B" +
		' separator.
		If strTestata <> "" Then
			strTestata &= StringTable.GetString2(13780)
		End If
		If strBodyText <> "" Then
			strBodyText &= StringTable.GetString2(13780)
		End If
		If strSalutoIniziale <> "" Then
			strSalutoIniziale &= StringTable.GetString2(13780)
		End If
		If strTestoCorpo <> "" Then
			strTestoCorpo &= StringTable.GetString2(13780)
		End If
		If strCommiato <> "" Then
			strCommiato &= StringTable.GetString2(13780)
		End If
		If strPieDiPagina <> "" Then
			strPieDiPagina &= StringTable.GetString2(13780)
		End If
		If strAllegato <> "" Then
			strAllegato &= StringTable.GetString2(13780)
		End If
		If strNoteApi <> "" Then
			strNoteApi &= StringTable.GetString2(13780)
		End If
		If strRichiestaIntervento <> "" Then
			strRichiestaIntervento &= StringTable.GetString2(13780)
		End If
		If strPreventivo <> "" Then
			strPreventivo &= StringTable.GetString2(13780)
		End If

		If strMsg1 <> "" Then
			strMsg1 &= StringTable.GetString2(13780)
		End If
		If strMsg2 <> "" Then
			strMsg2 &= StringTable.GetString2(13780)
		End If
		If strMsg3 <> "" Then
			strMsg3 &= StringTable.GetString2(13780)
		End If
		If strMsg4 <> "" Then
			strMsg4 &= StringTable.GetString2(13780)
		End If
		If strMsg5 <> "" Then
			strMsg5 &= StringTable.GetString2(13780)
		End If
		If strMsg6 <> "" Then
			strMsg6 &= StringTable.GetString2(13780)
		End If
		If strMsg7 <> "" Then
			strMsg7 &= StringTable.GetString2(13780)
		End If
		If strMsg8 <> "" Then
			strMsg8 &= StringTable.GetString2(13780)
		End If
		If strMsg9 <> "" Then
			strMsg9 &= StringTable.GetString2(13780)
		End If

		' Order of concatenation fixes the body layout: the ten first-record parts, then the nine
		' second-record messages.
		textBody.Text = strTestata & strBodyText & strSalutoIniziale & strTestoCorpo & strCommiato & strPieDiPagina & strAllegato & strNoteApi & strRichiestaIntervento & strPreventivo & strMsg1 & strMsg2 & strMsg3 & strMsg4 & strMsg5 & strMsg6 & strMsg7 & strMsg8 & strMsg9

		' Messaggio WhatsApp

		Dim strPathFileWa As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & StringTable.GetString2(771844)

		Dim strText As String = ""
		Try
			' If the file is missing or unreadable, the exception is swallowed and strText stays
			' "", so the WhatsApp box just shows empty text.
			strText = File.ReadAllText(strPathFileWa)
		Catch ex As System.Exception
		End Try
		' When the file holds this exact text, it is replaced by the other stored text and written
		' back, so the next load reads the new content.
		If strText = StringTable.GetString2(771872) Then
			strText = StringTable.GetString2(771888)
			System.IO.File.WriteAllText(strPathFileWa, strText)
		End If
		txtWhatsApp.Text = strText
	End Sub


	''' <summary>
	''' Saves the sender, CC and recipient fields into the Saved values after the form closes, so
	''' they can be read once the form is gone.
	''' </summary>
	Private Sub OnFormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		SavedSenderEmail = textSenderEmail.Text
		SavedCcAddress = txtCC.Text
		SavedRecipients = textToEmail.Text
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub OnFormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Select Case eventArgs.CloseReason
			Case System.Windows.Forms.CloseReason.UserClosing
				' Only a user close with no exit code yet set gets 27. A code set earlier is kept,
				' and the other close reasons leave ExitCode unchanged.
				If ExitCode = -1 Then
					ExitCode = 27
				End If
			Case System.Windows.Forms.CloseReason.FormOwnerClosing
			Case System.Windows.Forms.CloseReason.TaskManagerClosing
			Case System.Windows.Forms.CloseReason.WindowsShutDown
			Case System.Windows.Forms.CloseReason.ApplicationExitCall
		End Select
	End Sub

	''' <summary>
	''' Prepares the shared AppState for a multi-select lookup with all eight filters set to the
	''' same value, shows the ledger lookup, then copies the chosen rows into RecipientAddresses.
	''' </summary>
	Private Sub OnSelectRecipientsClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListaDestinatari.Click
		Dim oScript As New QuickMastro.DateFormatter
		AppState.CurrentCode = ""
		AppState.CurrentDescription = StringTable.GetString2(30560)
		AppState.MultiSelect = True
		AppState.Filter1 = StringTable.GetString2(36966)
		AppState.Filter2 = StringTable.GetString2(36966)
		AppState.Filter3 = StringTable.GetString2(36966)
		AppState.Filter4 = StringTable.GetString2(36966)
		AppState.Filter5 = StringTable.GetString2(36966)
		AppState.Filter6 = StringTable.GetString2(36966)
		AppState.Filter7 = StringTable.GetString2(36966)
		AppState.Filter8 = StringTable.GetString2(36966)
		AppState.FilterExtra = StringTable.GetString2(58)
		Dim f1 As New LedgerSelection.LedgerLookupForm
		f1.chkFornitori.Visible = True

		' The dialog is shown only if CurrentDescription still holds the value assigned above when
		' the lookup form is created.
		If AppState.CurrentDescription = StringTable.GetString2(30560) Then
			f1.ShowDialog(Me)
		End If

		' An empty CurrentCode means nothing was chosen, so the address array, the To box and
		' _recipientCount keep their previous state.
		If AppState.CurrentCode <> "" Then
			Dim lRiga As Long
			Dim i As Long
			Dim x As Integer
			Dim strConto As String
			Dim strRagSoc As String
			Dim lRows As Long
			' x is the upper bound. The loop stops once x addresses are stored, so only indices 0
			' to x-1 are filled. With a bound of 500, rows fill slots 0–499 and the 500th address
			' shows the limit message and ends the loop.
			x = UBound(RecipientAddresses)
			lRiga = 0
			With f1.FlexConti
				'***contiamo i messaggi da inviare
				lRows = .RowCount - 1
				For i = 0 To lRows
					'***conto
					strConto = .TextMatrix(i, 0).Trim
					' Only grid rows whose first column matches this marker give an address;
					' column 1 holds the text stored.
					If strConto = StringTable.GetString2(8578) Then
						'***Ragione Sociale
						strRagSoc = .TextMatrix(i, 1).Trim
						RecipientAddresses(lRiga) = strRagSoc
						lRiga = lRiga + 1
						If lRiga >= x Then
							QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108398) & CStr(UBound(RecipientAddresses)) & StringTable.GetString2(108466), MsgBoxStyle.Information, StringTable.GetString2(53912))
							Exit For
						End If
					End If
				Next i
			End With
			f1.Close()
			' With no addresses the To box is re-enabled for manual typing. Otherwise it is locked
			' and shows the formatted count, and bInternet and IsToEmailEnabled are switched to
			' match.
			If lRiga = 0 Then
				textToEmail.Text = ""
				textToEmail.Enabled = True
				QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(772050), MsgBoxStyle.Information, StringTable.GetString2(53912))
				bInternet = False
				IsToEmailEnabled = True
			Else
				textToEmail.Text = StringTable.GetString2(772154) & oScript.Format(lRiga, StringTable.GetString2(772230)) & StringTable.GetString2(270582)
				textToEmail.Enabled = False
				bInternet = True
				IsToEmailEnabled = False
			End If
			_recipientCount = lRiga
		End If

		' More than one recipient replaces the recipient label with the count and hides
		' cmdDestinatario. Otherwise the default label from SetData comes back.
		If _recipientCount > 1 Then
			LabelDestinatario.Text = StringTable.GetString2(772248) & oScript.Format(_recipientCount, StringTable.GetString2(772230)) & StringTable.GetString2(270582)
			cmdDestinatario.Visible = False
		Else
			LabelDestinatario.Text = StringTable.GetString2(765554)
		End If
		f1.Close()
		f1.Dispose()

	End Sub

	''' <summary>
	''' Reports progress 1 to 100 with a 300 ms pause between steps (about 30 seconds a cycle), then
	''' starts again. It ends only when cancellation is requested, and marks the result as
	''' cancelled.
	''' </summary>
	Private Sub OnBackgroundDoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles My_BgWorker.DoWork
		Dim MaxCnt As Integer = 100
		Dim i As Integer = 1
		While True
			For i = 1 To 100
				If My_BgWorker.CancellationPending Then
					e.Cancel = True
					Exit Sub
				Else
					My_BgWorker.ReportProgress(i)
					Threading.Thread.Sleep(300)
				End If
			Next
		End While
	End Sub

	''' <summary>
	''' The percentage is not used; each tick just repaints the progress dialog and pumps pending
	''' window messages.
	''' </summary>
	Private Sub OnBackgroundProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles My_BgWorker.ProgressChanged
		_progressDialog.Refresh()
		Application.DoEvents()
	End Sub
	''' <summary>
	''' Popola la lista dei destinatari controllando il radio scelto
	''' </summary>
	''' <remarks></remarks>
	Private Sub LoadRecipients()


		' A new list each call, so earlier entries never carry over. When RB_ModNonSel is checked
		' it stays empty and the code goes straight to ApplyModifiers.
		Deadlines = New List(Of QuickMastro.Mod_VARIE_ETS.clsScadenzario)

		If RB_ModNonSel.Checked = True Then
			GoTo Fine
		End If

		Dim oScad As QuickMastro.Mod_VARIE_ETS.clsScadenzario

		oScad = New QuickMastro.Mod_VARIE_ETS.clsScadenzario
		' All fields below come from the current record of ThirdCursor2, so exactly one
		' clsScadenzario is added per call.
		Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
		'Prendo l'intera ragione sociale
		Dim strRagioneSociale As String = CStr(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104746))).Trim
		oScad.strEmail = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131230)).Trim

		oScad.strCodFiscale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(772300)).Trim
		oScad.strPartIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592)).Trim

		oScad.strIndirizzo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(772318)).Trim
		oScad.strNumCivico = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(151604)).Trim

		oScad.strCitta = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(772326)).Trim
		oScad.strProv = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(772334)).Trim
		oScad.strCAP = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(772342)).Trim
		oScad.strTelefono = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132142)).Trim
		' If the first phone field is empty, a second field is used instead.
		If oScad.strTelefono = "" Then oScad.strTelefono = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132162)).Trim

		Dim strTipoFisica As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(772350)).Trim

		Dim strCDF As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(772358)).Trim

		Dim strCognome As String = ""
		' By default the whole company name is the first name and the surname is empty. This holds
		' whenever the type value is not 1 or 4.
		Dim strNome As String = strRagioneSociale

		If Val(strTipoFisica) = 1 Or Val(strTipoFisica) = 4 Then
			Dim lPos As Integer = InStr(1, strRagioneSociale, StringTable.GetString2(17202), CompareMethod.Binary)
			' With the first separator at position 6 of an 11-character name, surname is
			' characters 1–5 and name is 7–11. A separator at position 1 falls through to the
			' second separator search. A separator in the last position leaves the name as the
			' whole string.
			If lPos > 1 Then
				strCognome = Trim(Mid(strRagioneSociale, 1, lPos - 1))
				If lPos < Len(strRagioneSociale) Then
					strNome = Trim(Mid(strRagioneSociale, lPos + 1, Len(strRagioneSociale)))
				End If
			Else
				lPos = InStr(1, strRagioneSociale, StringTable.GetString2(480), CompareMethod.Binary)
				If lPos > 0 Then
					' Here both halves include the character at lPos before trimming. If neither
					' separator is found, the whole name becomes the surname and also stays the
					' first name.
					strCognome = Trim(Mid(strRagioneSociale, 1, lPos))
					strNome = Trim(Mid(strRagioneSociale, lPos, Len(strRagioneSociale)))
				Else 'Il nome della ditta sarà solo cognome
					strCognome = strRagioneSociale
				End If
			End If
		End If

		oScad.strCognome = strCognome
		oScad.strNome = strNome
		Deadlines.Add(oScad)

Fine:
		' Runs on both paths, with a list that is either empty or holds one entry.
		ApplyModifiers()

	End Sub


End Class
End Namespace
