' Runs a bulk e-mail form. The constructor builds a four-column status grid and removes the two
' WhatsApp tab pages. SetData resets the per-send arrays and counters, then fills the SMTP,
' sender, WhatsApp text and subject/body fields from records 1 and 2 of an Apollo source opened by
' Data.BatchRunner.RunUnorderedBatch. InvioMultiNoAllegatoPredef calls SetData, then clears
' recipients, subject, body and attachments for a multi-recipient send. ConfigureSmtp and the F3
' key open an account lookup and read its result back through AppState. A BackgroundWorker
' repaints _mailOptions during a send, and Escape asks for confirmation before closing every
' Apollo source and the form.
Imports System.ComponentModel
Imports Apollo
Imports Resources2
Imports SessionState

Namespace BulkMail
Partial Friend Class BulkMailForm
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' The constructor and SetData reset this to False, and only InviaSenzaChiedere sets it to
	''' True, so that call must come after SetData to take effect.
	''' </summary>
	Public AutoSend As Boolean = False
	''' <summary>
	''' OnFormClosed copies the sender and CC boxes into this field and SavedCc, so a caller can
	''' still read them after the form has closed.
	''' </summary>
	Public SavedSenderEmail As String = ""
	Public SavedCc As String = ""
	Public LastStatus As String = ""
	Dim _processedCount As Long = 0
	''' <summary>
	''' Both arrays have an upper bound of 10000, which gives 10001 slots each. SetData clears both,
	''' but InvioMultiNoAllegatoPredef clears only _bccAddresses.
	''' </summary>
	Dim _bccAddresses(10000) As String
	Dim _recipientStatuses(10000) As String
	Dim _isAttachmentMode As Boolean = False
	Public PhoneNumber As String = ""
	Public IsWhatsAppEnabled As Boolean = False
    ''' <summary>
    ''' DoWork runs SimulateProgress on a pool thread, and OnProgressChanged handles each reported
    ''' tick on the UI thread.
    ''' </summary>
    Private WithEvents _backgroundWorker As BackgroundWorker = New BackgroundWorker()
	
	Sub New() 
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        AutoSend = False
        IsNewMessage = True
		
		_storedTextA = StringTable.GetString2(770664)
		_currentIndex = 0
		
		With Me.flexStatus
			.Clear()
			' One fixed header row and no data rows, so the grid starts empty under its four
			' headers.
			.FixedRows = 1
			.FixedCols = 0
			.RowCount = 0
			.Cols = 4
			
			.IsNewTable = True
			
			.HeaderTextValue(0, StringTable.GetString2(770676))
			.HeaderTextValue(1, StringTable.GetString2(770688))
			.HeaderTextValue(2, StringTable.GetString2(770712))
			.HeaderTextValue(3, StringTable.GetString2(770732))
			.ColWidth(0) = 40
			.ColWidth(1) = 200
			.ColWidth(2) = 150
			.ColWidth(3) = 2000
		End With
		
		' Removing these pages from the tab control keeps the WhatsApp help and message tabs
		' hidden when the form opens.
		Me.SSTabConfiguraz.TabPages.Remove(Me.TabPageHelpWhatsApp)
		Me.SSTabConfiguraz.TabPages.Remove(Me.TabPageMessWhatsApp)
	End Sub
	
	
	''' <summary>
	''' Opens the account lookup in selection mode, copies the chosen location into the To field and
	''' the chosen code into PhoneNumber. The WhatsApp button shows only when the trimmed code has
	''' exactly 7 characters: " 1234567 " shows it, "123456" hides it.
	''' </summary>
	Private Sub ConfigureSmtp()
    Dim lookupForm As New AccountLookup.AccountLookupForm()
    lookupForm.ClearFilters()

        ' AppState is how values pass to and from the lookup: they are set before LookupItemCode
        ' reads them. The preset CurrentDescription works as a marker: if it is unchanged
        ' afterwards, the item was not resolved directly and the dialog is shown.
        AppState.SelectionMode = True
        AppState.CurrentCode = ""
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SelectionPrompt = StringTable.GetString2(58)
        lookupForm.ActionCode = StringTable.GetString2(58)
        lookupForm.LookupItemCode(StringTable.GetString2(16796))
        If AppState.CurrentDescription = StringTable.GetString2(30560) Then
            lookupForm.ShowDialog(Me)
        End If
        ' The lookup form is closed and disposed whether or not its dialog was shown; the results
        ' are read from AppState after that.
        lookupForm.Close()
        lookupForm.Dispose()
        textToEmail.Text = AppState.CurrentLocation
        PhoneNumber = AppState.CurrentCode
        If PhoneNumber.Trim.Length = 7 Then
            Me.cmdSendWhatsApp.Visible = True
        Else
            Me.cmdSendWhatsApp.Visible = False
        End If
	End Sub
	Public Sub InviaSenzaChiedere()
		AutoSend = True
	End Sub
	
	Public Sub SetData()
        Dim a As String, b As String
		Dim d As Integer, e As String

        Dim DestinatariStr As String, FileWhatsapp As String, Testo As String, aFile As String
        OptBodyText.Checked = True
        LabelDestinatario.Text = StringTable.GetString2(765554)
		
		AutoSend = False
		IsNewMessage = True
        ' azzero le variabili per le barre di avanzamento
        _isRunning = False
		
		
		
        ' Clears every slot of both arrays so no address or status from an earlier batch remains.
        Dim intI As Integer = UBound(_bccAddresses)
        For d = 0 To intI
            _bccAddresses(d) = ""
            _recipientStatuses(d) = ""
        Next
		
		
		EscapeKeyChar = 0
		BccPending = False
		HasFailures = False
		
		lblEmailAccodate.Text = StringTable.GetString2(1580)
		lblInviiCompletati.Text = StringTable.GetString2(1580)
		lblInviiFalliti.Text = StringTable.GetString2(1580)
		lblEmailScartate.Text = StringTable.GetString2(1580)
		
		DestinatariStr = ""

        ' Leggo Parametri dal file di configurazione
        Data.BatchRunner.RunUnorderedBatch("", True)
		
		' Each sx_GetString reads the record selected by sx_Go. Record 1 supplies the sender
		' address, server, username and encoded password.
		Apollo.ApolloAPI.sx_Go(1)
		DestinatariStr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127638)).Trim
		
		textSMTPServer.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426052)).Trim

		textSMTPUsername.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426090)).Trim
		
		e = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426070))
		
		' The password is stored encoded and is decoded through DecodeFiscalCode with its flag
		' False before it reaches the text box.
		textSMTPPassword.Text = Trim(CodeValues.DataHelper.DecodeFiscalCode(e, False))
		
		' These defaults for the receipt flag and security mode stay in force when record 2 is
		' missing (sx_Eof not 0).
		b = StringTable.GetString2(771830)
		a = StringTable.GetString2(63552)
		Apollo.ApolloAPI.sx_Go(2)
		
		If Apollo.ApolloAPI.sx_Eof = 0 Then
            ' Record 2 reuses record 1's field keys for other meanings: the key that gave the
            ' server name in record 1 gives the port here.
            textSMTPPort.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426052)).Trim
			a = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426070)).Trim
			b = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426090)).Trim
        End If
		
		Apollo.ApolloAPI.sx_Close()
		
        ' Any value other than this one, including the default, selects TLS.
        If a = StringTable.GetString2(450814) Then
			rdbSSL.Checked = True
		Else
			rdbTLS.Checked = True
		End If
		
        If b = StringTable.GetString2(450824) Then
			chkRicevuta.Checked = True
		Else
			chkRicevuta.Checked = False
		End If
		
		' The single address from record 1 fills the sender name, sender e-mail and reply-to
		' fields.
		textSenderName.Text = DestinatariStr
		textSenderEmail.Text = DestinatariStr
        txtReplyTo.Text = DestinatariStr
        FileWhatsapp = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & StringTable.GetString2(771844)
        Testo = ""
        ' A failed read is swallowed and leaves Testo empty, so a missing WhatsApp file is not an
        ' error.
        Try
            Testo = System.IO.File.ReadAllText(FileWhatsapp)
        Catch ex As Exception

        End Try
        ' When the file holds this exact marker text, the default text replaces it and is written
        ' back, so the next load reads the default.
        If Testo = StringTable.GetString2(771872) Then
            Testo = StringTable.GetString2(771888)
            System.IO.File.WriteAllText(FileWhatsapp, Testo)
        End If
        txtWhatsApp.Text = Testo
        textSubject.Text = ""
		textBody.Text = ""

        ' The template's text has one substring replaced, then it is split on vbCr. Because i5
        ' starts at -1, the first piece becomes the subject and each later piece is appended to
        ' the body with the separator. For example, pieces "Hi", "A", "B" give subject "Hi" and
        ' body "A" + separator + "B" + separator.
        aFile = AppState.PathSeparatorPrefix & Trim(AppState.SpacerTwenty & StringTable.GetString2(794238)) & StringTable.GetString2(844090)
        If System.IO.File.Exists(aFile) Then
            Dim aContent As String = System.IO.File.ReadAllText(aFile)
            aContent = aContent.Replace(StringTable.GetString2(771154), StringTable.GetString2(13780))
            Dim lines As String() = aContent.Split(vbCr)
            If lines.Length > 0 Then
                Dim i5 As Integer = -1
                For Each line As String In lines
                    If i5 < 0 Then
                        textSubject.Text = line
                    Else
                        textBody.Text += line + StringTable.GetString2(13780)
                    End If
                    i5 += 1
                Next
            End If
        End If
    End Sub
	
	Private Sub OnFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Me.SavedSenderEmail = textSenderEmail.Text
		Me.SavedCc = Me.txtCC.Text
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
	
	''' <summary>
	''' Writes back the incoming Cancel value unchanged, so closing goes ahead for every close
	''' reason.
	''' </summary>
	Private Sub OnFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Boolean = e.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
		End If
		e.Cancel = Cancel
    End Sub
	
	Function IsValidEmailAddress(ByVal strEmail As String) As Boolean
        Dim at As Short, Punto As Short, BlankOrNext As Short

        If strEmail.Trim = "" Then
            IsValidEmailAddress = False
            Exit Function
        End If

        ' Starts as valid and turns False only on a failed rule. Blank input returns False before
        ' any search.
        IsValidEmailAddress = True
        at = InStr(1, strEmail, StringTable.GetString2(226698), CompareMethod.Text)
        Punto = InStr(at + 2, strEmail, StringTable.GetString2(584), CompareMethod.Text)       'cerca il punto dopo la @        
        BlankOrNext = InStr(at + 2, strEmail, StringTable.GetString2(226704), CompareMethod.Text)           'verifica che non ci siano spazi dopo la @
        If at = 0 Or Punto = 0 Or BlankOrNext <> 0 Or QuickMastro.DateFormatter.Right(strEmail, 1) = StringTable.GetString2(584) Then              'verifica che il punto esista e che non sia l'ultimo carattere
            IsValidEmailAddress = False
            Exit Function
        End If
	End Function
	
	''' <summary>
	''' Reports 1 to 100 with 300 ms between ticks, about 30 seconds per pass, then restarts at 1.
	''' The only way out is CancellationPending, which also marks the run as cancelled.
	''' </summary>
	Private Sub SimulateProgress(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _backgroundWorker.DoWork
		Dim totalSteps As Integer = 100
		Dim i As Integer = 1
Riesegui:
		i = 1
		Do
			If _backgroundWorker.CancellationPending Then
				e.Cancel = True
				Exit Sub
			Else
				_backgroundWorker.ReportProgress(i)
				System.Threading.Thread.Sleep(300)
			End If
			i += 1
		Loop Until i > 100
		GoTo Riesegui
	End Sub
	
	''' <summary>
	''' The reported percentage is ignored; each tick only repaints _mailOptions and pumps pending
	''' window messages.
	''' </summary>
	Private Sub OnProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles _backgroundWorker.ProgressChanged
        Me._mailOptions.Refresh()
        System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub OnKeyDown(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim aEMail As String
		If KeyCode = 27 Then
            ' Suppressing the key press stops OnKeyPress from receiving this Escape, so the
            ' question is asked once.
            eventArgs.SuppressKeyPress = True
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(772368), MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                      StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

                EscapeKeyChar = 27
                Apollo.ApolloAPI.sx_CloseAll()
                Me.Close()
            End If

        End If
        ' The To text, with one substring replaced, becomes the lookup code in editing mode. The
        ' dialog opens only when LookupItemCode returns empty and the marker description is
        ' unchanged, and the To field is overwritten from AppState in every case.
        If KeyCode = Keys.F3 Then      'funzione di verifica e inserimento nuovo destinatario....
            aEMail = Trim(textToEmail.Text)
            aEMail = Replace(aEMail, StringTable.GetString2(1308), StringTable.GetString2(480))
            Dim lookupForm As New AccountLookup.AccountLookupForm()
            AppState.CurrentCode = aEMail
            AppState.CurrentDescription = StringTable.GetString2(30560)
            lookupForm.ActionCode = StringTable.GetString2(61580)
            lookupForm.IsEditing = True
            lookupForm.Refresh()
            If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    lookupForm.ShowDialog(Me)
                End If
            End If
            textToEmail.Text = AppState.CurrentLocation
            lookupForm.Close()
            lookupForm.Dispose()

        End If

	End Sub
	
	Private Sub OnKeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' As in KeyDown, EscapeKeyChar is set only when the user answers Yes.
		If KeyAscii = 27 Then
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(772368), MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                      StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                EscapeKeyChar = 27
                Apollo.ApolloAPI.sx_CloseAll()
                Me.Close()
            End If
		End If
		' The character is written back unchanged, and the key is marked handled only when it is
		' the NUL character.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Runs SetData first, then reads record 1 again to set the sender fields. It clears the
	''' subject and body that SetData loaded from the template, along with the recipients, CC and
	''' attachments, and always returns True.
	''' </summary>
	Public Function InvioMultiNoAllegatoPredef() As Boolean
        Dim i As Integer, d As Integer
		Dim UltimoDestinatario As String
        Dim DestinatariStr As String, EmailCC As String, EmailSender As String, pwdPrevista As String

		SetData()
		
        InvioMultiNoAllegatoPredef = True
		
        ' azzero le variabili per le barre di avanzamento
        _isRunning = False
		d = UBound(_bccAddresses)
		For i = 0 To d
			_bccAddresses(i) = ""
		Next 
		ContactIndex = 0
		
		textToEmail.Text = ""
		BccTextBox.Text = ""

        txtCC.Text = ""
        Me.cmdListaDestinatari.Visible = True
		
        ' Leggo Parametri dal file di configurazione
        Data.BatchRunner.RunUnorderedBatch("", True)
		
		Apollo.ApolloAPI.sx_Go(1)
		EmailCC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
		UltimoDestinatario = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(154096)).Trim
		DestinatariStr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426042)).Trim
		EmailSender = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127638)).Trim
		
		textSMTPServer.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426052)).Trim
		textSMTPUsername.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426090)).Trim
		pwdPrevista = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426070))
		
        textSMTPPassword.Text = Trim(CodeValues.DataHelper.DecodeFiscalCode(pwdPrevista, False))
		' Closes every Apollo source, not only the current one as SetData does.
		Apollo.ApolloAPI.sx_CloseAll()
		
		txtCC.Text = ""
		textSenderEmail.Text = EmailSender
        textSenderName.Text = EmailSender
		textBody.Text = ""
		textSubject.Text = ""

        Me.listAttachments.Items.Clear()

        textToEmail.Text = ""
		InvioMultiNoAllegatoPredef = True
	End Function
	
	''' <summary>
	''' Late-binds a COM object by its ProgID. It takes the panel text, trimmed, padded with three
	''' spaces, cut to three characters and upper-cased. Text " k7" becomes "K7 ", and Val("7 ") is
	''' 7. An exact code match calls the object's method with a fixed argument. A matching first
	''' character followed by a positive number calls the same method with the code wrapped in a
	''' prefix and suffix.
	''' </summary>
	Private Sub OnStatusLabelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _StatusBarMain_Panel1.Click, _StatusBarMain_Panel2.Click, _StatusBarMain_Panel3.Click, _StatusBarMain_Panel4.Click
		Dim StatusBarC As System.Windows.Forms.ToolStripStatusLabel = CType(eventSender, System.Windows.Forms.ToolStripStatusLabel)
        Dim ComHandler As Object, e As String, ComandoShell As String
		
		ComHandler = CreateObject(StringTable.GetString2(87654))
		
        ComandoShell = UCase(Mid(StatusBarC.Text.Trim + Space(3), 1, 3))
        If ComandoShell = StringTable.GetString2(87684) Then
			CallByName(ComHandler, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87714))
		End If
		
        If (Mid(ComandoShell, 1, 1) = StringTable.GetString2(330)) And (Val(Mid(ComandoShell, 2, 2)) > 0) Then
            e = StringTable.GetString2(87728) + Trim(ComandoShell) + StringTable.GetString2(87734)
			CallByName(ComHandler, StringTable.GetString2(87694), CallType.Method, e)
		End If

    End Sub

End Class
End Namespace
