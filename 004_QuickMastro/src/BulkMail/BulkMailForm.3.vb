' Keeps a status grid and a history log of bulk-mail recipients, and builds WhatsApp messages from
' a saved draft template. AppendStatusAndLog updates or adds the grid row keyed by recipient and,
' when a status is given and history is requested, appends a line to a log file under
' AppState.EmailLogFolder. RecordSubjectLog calls it with the current subject and asks for history
' only on the last item of a run. ApplyTemplateFields reads one contact record through
' RunOrderedPageBatch, sx_Seek, sx_GetString and sx_Close into form-level members, then replaces
' recognised tags in a text with those values. LoadWhatsAppDraft and SendWhatsAppMessage both pass
' their text through ApplyTemplateFields before showing or sending it.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Data
Imports AmountTools

Namespace BulkMail
Partial Friend Class BulkMailForm
    Inherits Form

    ''' <summary>
    ''' Filled by ApplyTemplateFields from the contact record, or cleared to empty when no record is
    ''' found, and read back when its tag is expanded.
    ''' </summary>
    Dim ContactExtra As String
    ''' <summary>
    ''' columnOne and columnTwo are ByRef: on an existing row an empty argument is filled from the
    ''' grid cell, so the log line carries the values already shown. Any runtime error jumps to L0,
    ''' which resumes at the next statement, so a failing step is skipped instead of ending the
    ''' routine.
    ''' </summary>
    Private Sub AppendStatusAndLog(recipient As String, ByRef columnTwo As String, ByRef columnOne As String, ByRef status As String, ByRef subject As String, saveHistory As Boolean)
        On Error GoTo L0

        ' A Nothing recipient is replaced by a fixed table string, so the grid lookup and the log
        ' line always have a key.
        If recipient Is Nothing Then recipient = StringTable.GetString2(844130)

        With flexStatus
            ' Only a positive row index counts as a match, so a hit on row 0 is handled as a new
            ' recipient and a row is added.
            Dim rowIndex As Integer = .FindRow(recipient, -1, 0, False, False)

            If rowIndex > 0 Then ' modifica
                If columnOne <> "" Then
                    .TextMatrix(rowIndex, 1) = columnOne
                Else
                    columnOne = .TextMatrix(rowIndex, 1)
                End If
                If columnTwo <> "" Then
                    .TextMatrix(rowIndex, 2) = columnTwo
                Else
                    columnTwo = .TextMatrix(rowIndex, 2)
                End If
                ' Status is overwritten only when non-empty, so a call with an empty status keeps
                ' what the row already shows.
                If status <> "" Then .TextMatrix(rowIndex, 3) = status

                ' Scrolls when the row lies above the top row or more than six rows below it; e.g.
                ' TopRow 10 and row 18 sets TopRow to 18, while row 15 leaves it alone.
                If (.TopRow > rowIndex) Or (.TopRow + 6 < rowIndex) Then .TopRow = rowIndex
            Else ' add
                ' AddItem takes a single string whose cells are separated by the table string
                ' 11550, in the order recipient, column one, column two, status.
                .AddItem(recipient & StringTable.GetString2(11550) & columnOne & StringTable.GetString2(11550) & columnTwo & StringTable.GetString2(11550) & status, -1)
            End If
        End With

        ' An empty status is never written to history, even when the caller asked for it.
        If status = "" Then saveHistory = False

        Dim formatter As New DateFormatter

        ' °°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°°
        ' gestione storico email
        If saveHistory = False Then Return

        Dim attachments As String
        Dim index As Integer
        Dim bccText As String

        attachments = ""
        ' Joins the attachment names; only whether the result is empty is used next, to pick
        ' between two fixed table strings.
        For index = 0 To (listAttachments.Items.Count - 1)
            If index = 0 Then
                attachments = attachments & Trim(listAttachments.Items.Item(index).ToString)
            Else
                attachments = attachments & StringTable.GetString2(17202) & Trim(listAttachments.Items.Item(index).ToString)
            End If
        Next index
        If attachments <> "" Then
            attachments = StringTable.GetString2(30576)
        Else
            attachments = StringTable.GetString2(63552)
        End If
        bccText = Trim(BccTextBox.Text)
        Dim ccText As String = Trim(txtCC.Text)

        Dim historyFile As String
        Dim logLine As String
        Dim header As String
        Dim fileNumber As Integer

        header = ""
        ' The file name comes from the current time formatted with table format 1390, so calls
        ' that format to the same value share one file.
        historyFile = AppState.EmailLogFolder & formatter.Format(Now, StringTable.GetString2(1390)) & StringTable.GetString2(772502)
        ' Dir returns an empty string when the file does not exist, so the header is written only
        ' when the file is new.
        If (Dir(historyFile) = "") Then
            header = StringTable.GetString2(772536)
        End If
        ' Fields use the same separator as the grid: formatted time, recipient, both columns, CC,
        ' BCC, status, subject and the attachment marker.
        logLine = formatter.Format(Now, StringTable.GetString2(1594)) & StringTable.GetString2(11550) & recipient & StringTable.GetString2(11550) & columnOne & StringTable.GetString2(11550) & columnTwo & StringTable.GetString2(11550) &
            ccText & StringTable.GetString2(11550) & bccText & StringTable.GetString2(11550) & status & StringTable.GetString2(11550) & subject & StringTable.GetString2(11550) & attachments
        fileNumber = FreeFile()

        ' While BatchRunner.IsDirectoryLocked reports the path as busy, a new name is built that
        ' adds a second formatted time part, and the check repeats.
        Do While (BatchRunner.IsDirectoryLocked(historyFile))
            historyFile = AppState.EmailLogFolder & formatter.Format(Now, StringTable.GetString2(1390)) & StringTable.GetString2(1308) & formatter.Format(Now, StringTable.GetString2(844138)) & StringTable.GetString2(772502)
        Loop
        ' Append mode creates a missing file and writes at its end; the handle from FreeFile is
        ' closed right after the two writes.
        FileOpen(fileNumber, historyFile, OpenMode.Append)
        If header <> "" Then PrintLine(fileNumber, header)
        PrintLine(fileNumber, logLine)
        FileClose(fileNumber)

        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' isLast is true only when current equals total; e.g. 5 of 5 writes history while 4 of 5 only
    ''' updates the grid. Empty columns keep the cells already in the row.
    ''' </summary>
    Private Sub RecordSubjectLog(recipient As String, status As String, current As Integer, total As Integer)
        Dim isLast As Boolean = False
        If current = total Then isLast = True
        AppendStatusAndLog(recipient, "", "", status, Trim(textSubject.Text), isLast)
    End Sub

    ''' <summary>
    ''' On focus, strips leading whitespace and puts the caret at the start.
    ''' </summary>
    Private Sub TrimSubjectOnLeave(sender As Object, e As EventArgs) Handles textSubject.GotFocus
        textSubject.Text = textSubject.Text.TrimStart
        textSubject.SelectionStart = 0
    End Sub

    ''' <summary>
    ''' Selecting at the end and then setting SelectionStart to 0 leaves the caret at the start with
    ''' nothing selected.
    ''' </summary>
    Private Sub ResetBodyCaret(sender As Object, e As EventArgs) Handles textBody.GotFocus
        textBody.Select(textBody.Text.Length, 0)
        textBody.SelectionStart = 0
    End Sub

    ''' <summary>
    ''' The button is shown only for a PhoneNumber exactly seven characters long, the same length
    ''' SendWhatsAppMessage requires.
    ''' </summary>
    Private Sub UpdateWhatsAppButton(sender As Object, e As EventArgs)
        If Len(PhoneNumber) = 7 Then
            cmdSendWhatsApp.Visible = True
        Else
            cmdSendWhatsApp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' AutoSend is cleared before SendButtonClick runs, so the send fires once; the form is hidden
    ''' and repainted first.
    ''' </summary>
    Private Sub HideWhenRequested(sender As Object, e As EventArgs)
        If AutoSend Then
            Me.Visible = False
            Me.Refresh()
            AutoSend = False
            SendButtonClick(Nothing, Nothing)
        End If
    End Sub

    Private Sub SendWhatsAppMessage(sender As Object, e As EventArgs) Handles cmdSendWhatsApp.Click
        Dim mobileNumber As String = ""
        Dim contactKey As String
        contactKey = Trim(PhoneNumber)
        If contactKey.Length <> 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(773316) & contactKey, MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' The number is read from field 132162 and, when that is shorter than six characters, from
        ' field 132142; sx_Close is called only when the batch call succeeded.
        If BatchRunner.RunOrderedPageBatch("", True) Then
            If sx_Seek(contactKey) Then
                mobileNumber = sx_GetString(StringTable.GetString2(132162)).Trim
                If mobileNumber = "" Or mobileNumber.Length < 6 Then
                    mobileNumber = sx_GetString(StringTable.GetString2(132142)).Trim
                End If
            End If
            sx_Close()
        End If

        ' Under six characters, including empty or no record found, a message is shown and nothing
        ' is sent.
        If mobileNumber = "" Or mobileNumber.Length < 6 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(773374) & mobileNumber, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim message As String
        message = Trim(textBody.Text)
        ' The body is replaced with the expanded text, so the form shows exactly what goes into
        ' the URL.
        message = ApplyTemplateFields(contactKey, message)
        textBody.Text = message

        Dim url As String
        ' The message is URL-encoded; when the number does not start with table string 773496, a
        ' different base string is used.
        url = StringTable.GetString2(773446) & mobileNumber & StringTable.GetString2(773478) & System.Net.WebUtility.UrlEncode(message)
        If Not mobileNumber.StartsWith(StringTable.GetString2(773496)) Then
            url = StringTable.GetString2(773504) & mobileNumber & StringTable.GetString2(773478) & System.Net.WebUtility.UrlEncode(message)
        End If
        ' After the URL is handed to Process.Start, EscapeKeyChar is reset and the form closes.
        System.Diagnostics.Process.Start(url)
        EscapeKeyChar = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the draft on every text change to a path built from client code, region and spacer;
    ''' any write exception is swallowed so typing continues.
    ''' </summary>
    Private Sub SaveWhatsAppDraft(sender As Object, e As EventArgs) Handles txtWhatsApp.TextChanged
        Dim draftPath As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & StringTable.GetString2(771844)
        Try
            IO.File.WriteAllText(draftPath, txtWhatsApp.Text.TrimEnd)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When RunOrderedPageBatch returns False, the text is returned unchanged and the contact
    ''' members keep their previous values.
    ''' </summary>
    Private Function ApplyTemplateFields(contactKey As String, templateText As String) As String
        Dim tagStart As Integer
        Dim textLength As Integer
        Dim searchFrom As Integer
        Dim fieldValue As String
        Dim valueLength As Integer
        Dim afterTag As Integer

        ' Lettura Dati
        If BatchRunner.RunOrderedPageBatch("", True) Then
            ' On no match, the members are cleared so values from a previous contact are not
            ' substituted.
            If sx_Seek(contactKey) Then
                ContactFirstName = Trim(sx_GetString(StringTable.GetString2(104746)))
                ContactLastName = Trim(sx_GetString(StringTable.GetString2(132184)))
                ContactCity = Trim(sx_GetString(StringTable.GetString2(31592)))
                ContactCompany = Trim(sx_GetString(StringTable.GetString2(131230)))
                ContactRegion = Trim(sx_GetString(StringTable.GetString2(31608)))
                ContactPostalCode = Trim(sx_GetString(StringTable.GetString2(31624)))
                ContactCountry = Trim(sx_GetString(StringTable.GetString2(31632)))
                ContactPhone = Trim(sx_GetString(StringTable.GetString2(31616)))
                ContactNotes = sx_GetString(StringTable.GetString2(94174))
                ContactCompany = Trim(sx_GetString(StringTable.GetString2(31600)))
                ContactEmail = sx_GetString(StringTable.GetString2(94182))
                ContactId = sx_GetString(StringTable.GetString2(31566))

                ContactTitle = sx_GetString(StringTable.GetString2(31582)).TrimEnd
                ContactAddress = sx_GetString(StringTable.GetString2(132088)).TrimEnd
                ContactFax = sx_GetString(StringTable.GetString2(132102)).TrimEnd
                ContactExtra = sx_GetString(StringTable.GetString2(132118)).TrimEnd
                ContactWebsite = sx_GetString(StringTable.GetString2(132132)).TrimEnd
                ContactBirthDate = sx_GetString(StringTable.GetString2(132142)).TrimEnd
                ContactCode = sx_GetString(StringTable.GetString2(132162)).TrimEnd
                ContactStatus = sx_GetString(StringTable.GetString2(132184)).TrimEnd

                ContactTag = sx_GetString(StringTable.GetString2(94138)).TrimEnd
            Else
                ContactFirstName = ""
                ContactLastName = ""
                ContactCity = ""
                ContactRegion = ""
                ContactPostalCode = ""
                ContactCountry = ""
                ContactPhone = ""
                ContactNotes = ""
                ContactCompany = ""
                ContactEmail = ""
                ContactId = ""
                ContactTitle = ""
                ContactAddress = ""
                ContactFax = ""
                ContactExtra = ""
                ContactWebsite = ""
                ContactBirthDate = ""
                ContactCode = ""
                ContactStatus = ""
            End If
            sx_Close()
            ' Fine Lettura Dati

            searchFrom = 1
            Do
                ' Recomputed on each pass because every replacement changes the text length.
                textLength = Len(templateText)
                ' InStr is 1-based and case-insensitive here; starting at searchFrom skips text
                ' already replaced.
                tagStart = InStr(searchFrom, templateText, StringTable.GetString2(772864), vbTextCompare)

                Dim tagEnd As Integer
                If tagStart <= 0 Then
                    Exit Do
                Else
                    ' calcolo ultimo carattere parola chiave
                    tagEnd = InStr(tagStart, templateText, StringTable.GetString2(772874), vbTextCompare)
                    If tagEnd <= 0 Then Exit Do
                End If

                Dim tag As String
                ' The tag runs from the opening marker to three characters past the start of the
                ' closing marker; e.g. tagStart 5 and tagEnd 12 take 10 characters, positions 5 to
                ' 14.
                tag = Mid$(templateText, tagStart, (tagEnd + 3) - tagStart)
                Dim result As String
                Dim isKnownTag As Boolean = True

                Select Case tag
                    Case StringTable.GetString2(772884)
                        fieldValue = Trim(ContactFirstName)
                    Case StringTable.GetString2(772914)
                        fieldValue = Trim(ContactLastName)
                    Case StringTable.GetString2(772954)
                        fieldValue = Trim(ContactCompany)
                    Case StringTable.GetString2(772996)
                        fieldValue = Trim(ContactCity)
                    Case StringTable.GetString2(773032)
                        fieldValue = Trim(ContactRegion)
                    Case StringTable.GetString2(773066)
                        fieldValue = Trim(ContactPostalCode)
                    Case StringTable.GetString2(773092)
                        fieldValue = Trim(ContactCountry)
                    Case StringTable.GetString2(773126)
                        fieldValue = Trim(ContactPhone)
                    Case StringTable.GetString2(773148)
                        fieldValue = Trim(ContactAddress)
                    Case StringTable.GetString2(773174)
                        fieldValue = Trim(ContactFax)
                    Case StringTable.GetString2(773202)
                        fieldValue = Trim(ContactExtra)
                    Case StringTable.GetString2(773228)
                        fieldValue = Trim(ContactWebsite)
                    Case StringTable.GetString2(773250)
                        fieldValue = Trim(ContactBirthDate)
                    Case StringTable.GetString2(773282)
                        fieldValue = Trim(ContactCode)
                    Case Else
                        isKnownTag = False
                End Select

                ' An empty value becomes a one-character table string, so valueLength is 1 and the
                ' search still moves forward.
                If Not isKnownTag = False Then
                    valueLength = Len(fieldValue)
                    If valueLength = 0 Then
                        fieldValue = StringTable.GetString2(480)
                        valueLength = 1
                    End If
                    afterTag = tagEnd + 3

                    ' With text length 30, tagStart 5 and tagEnd 12, afterTag is 15: characters
                    ' 1-4, then the value, then characters 15-30.
                    result = Mid$(templateText, 1, tagStart - 1) & fieldValue & Mid$(templateText, afterTag, (textLength - afterTag) + 1)
                    templateText = result
                    ' The search resumes after the inserted value, so a value that contains the
                    ' opening marker is not expanded again.
                    searchFrom = tagStart + valueLength
                Else
                    ' Unknown tags stay in the text and the search continues past them.
                    searchFrom = tagEnd + 3    ' next step
                End If

            Loop
        End If
        Return templateText
    End Function
    ''' <summary>
    ''' The draft file is read without an error handler, so a read failure reaches the caller.
    ''' </summary>
    Public Sub LoadWhatsAppDraft()
        Dim draftPath As String
        draftPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & StringTable.GetString2(771844)
        Dim draftText As String
        draftText = IO.File.ReadAllText(draftPath)
        ' When the stored text equals table string 771872, it is replaced by a preset and written
        ' back to the same file.
        If draftText = StringTable.GetString2(771872) Then
            draftText = StringTable.GetString2(771888)     ' preset
            IO.File.WriteAllText(draftPath, draftText)
        End If
        ' The body is then set to the draft expanded for PhoneNumber.
        txtWhatsApp.Text = draftText

        ' set Body default
        textBody.Text = ApplyTemplateFields(Me.PhoneNumber, txtWhatsApp.Text)
    End Sub
    ''' <summary>
    ''' Clears the message fields and attachments, resets BccPending, IsNewMessage and ContactIndex,
    ''' restores the recipient label and hides its button; the status grid and WhatsApp draft are
    ''' left as they are.
    ''' </summary>
    Private Sub ClearForm(sender As Object, e As MouseEventArgs) Handles cmdReset.ClickButtonArea
        ' reset form
        textBody.Text = ""
        textToEmail.Text = ""
        BccTextBox.Text = ""
        txtCC.Text = ""
        textSubject.Text = ""
        textHtmlBody.Text = ""
        listAttachments.Items.Clear()
        BccPending = False
        IsNewMessage = True
        ContactIndex = 0
        LabelDestinatario.Text = StringTable.GetString2(765554)
        cmdDestinatario.Visible = False
    End Sub

    ''' <summary>
    ''' Clicking cmdShowLog calls AppHelpers.ShowShellExecuteError.
    ''' </summary>
    Private Sub ShowHelpDialog(sender As Object, e As MouseEventArgs) Handles cmdShowLog.ClickButtonArea
        AppHelpers.ShowShellExecuteError()
    End Sub
End Class
End Namespace
