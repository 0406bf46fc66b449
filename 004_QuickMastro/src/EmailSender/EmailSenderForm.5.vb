' Fills placeholder tokens in a message body from database records and opens a WhatsApp chat link
' with the result, and saves a WhatsApp note to a file whenever it is edited. ShareLink picks the
' data source: with a LookupKey it calls FillPlaceholders, which also returns the phone number
' through its ByRef parameter. Without one it reads the phone by a seven-character code and uses
' ReplaceTokens. The class fields are shared scratch state that FillPlaceholders resets and then
' reads during substitution.
Imports System.Net
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace EmailSender
Partial Friend Class EmailSenderForm
    Inherits Form


    ''' <summary>
    ''' FillPlaceholders resets these fields on every call except Category, so Category keeps
    ''' whatever value the instance already held.
    ''' </summary>
    Dim AccountName As String
    Dim AccountCode As String
    Dim AccountNote As String
    Dim AccountEmail As String
    Dim AccountPhone As String
    Dim AccountRegion As String
    Dim Company As String
    Dim ContactEmail As String
    Dim Code As String
    Dim BillingStreet As String
    Dim BillingCity As String
    Dim BillingPostcode As String
    Dim EmailAddress As String
    Dim Line3 As String
    Dim Line5 As String
    Dim ShippingCountry As String
    Dim ComposedAddress As String
    Dim Category As String


    Private Function FillPlaceholders(key As String, body As String, ByRef phone As String) As String
        AccountName = ""
        AccountCode = ""
        AccountNote = ""
        AccountEmail = ""
        AccountPhone = ""
        AccountRegion = ""
        Company = ""
        ContactEmail = ""
        Code = ""
        BillingStreet = ""
        BillingCity = ""
        BillingPostcode = ""
        EmailAddress = ""
        Line3 = ""
        phone = ""
        Line5 = ""
        ShippingCountry = ""
        ComposedAddress = ""
        Dim x As String = ""

        ' Records are read and tokens replaced only when this returns True; otherwise the fields
        ' are still cleared, phone is empty and the body comes back unchanged.
        If Data.BatchRunner.SyncThirdStream("", True) Then

            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
            If sx_Seek(LookupKey) Then
                ' x is kept as the seek key for the linked table opened below; it stays empty when
                ' the seek fails.
                x = sx_GetString(Resources2.StringTable.GetString2(772640))

                Dim CTJI As String = sx_GetString(Resources2.StringTable.GetString2(772656)).Trim
                phone = sx_GetString(Resources2.StringTable.GetString2(132142)).TrimEnd
                EmailAddress = sx_GetString(Resources2.StringTable.GetString2(132118)).TrimEnd
                Dim Intestazione As String = sx_GetString(Resources2.StringTable.GetString2(257778)).TrimEnd
                Dim Sede As String = sx_GetString(Resources2.StringTable.GetString2(772676)).TrimEnd
                Dim CAP As String = sx_GetString(Resources2.StringTable.GetString2(772694)).TrimEnd
                Dim Provincia As String = sx_GetString(Resources2.StringTable.GetString2(772712)).Trim
                Dim Stato As String = sx_GetString(Resources2.StringTable.GetString2(772734)).TrimEnd
                Dim Telefono1 As String = sx_GetString(Resources2.StringTable.GetString2(29746)).TrimEnd
                Dim Telefono2 As String = sx_GetString(Resources2.StringTable.GetString2(772756)).Trim
                Dim Telefono3 As String = sx_GetString(Resources2.StringTable.GetString2(772778)).Trim
                If Provincia = "" Then Provincia = "BO"
                Dim Fax1 As String = sx_GetString(Resources2.StringTable.GetString2(772798)).TrimEnd
                Dim Fax2 As String = sx_GetString(Resources2.StringTable.GetString2(772822)).TrimEnd
            End If
            ' The first table is closed before the linked one is opened, because sx_Seek and
            ' sx_GetString act on whichever table is currently open.
            sx_Close()

            If Data.BatchRunner.OpenLinkedTable("", True) Then
                If sx_Seek(x) Then
                    ComposedAddress = sx_GetString(Resources2.StringTable.GetString2(460622)).TrimEnd

                    ' Puts the two address fields on separate lines.
                    ComposedAddress = Trim(ComposedAddress & vbCrLf & sx_GetString(Resources2.StringTable.GetString2(460640)))

                    Company = sx_GetString(Resources2.StringTable.GetString2(772846)).TrimEnd
                End If
                sx_Close()
            End If

            ' i is the 1-based position where the next search for an opening marker starts.
            Dim i As Integer = 1
            Do
                ' L is recomputed on every pass because each substitution changes the length of
                ' body.
                Dim L As Integer = Len(body)
                Dim p1 As Integer = InStr(i, body, "!<", vbTextCompare)
                If p1 > 0 Then
                    ' The closing marker is searched from p1. Example: in "Hi
                    ' !<ragione_sociale>!." p1=4 and p2=21, so Item is the 19 characters starting
                    ' at position 4.
                    Dim p2 As Integer = InStr(p1, body, ">!", vbTextCompare)
                    If p2 > 0 Then
                        Dim Item As String = Mid(body, p1, p2 + 2 - p1)

                        Dim Sost As String


                        Select Case Item
                            Case "!<ragione_sociale>!"
                                Sost = Trim(ComposedAddress)
                            Case "!<contatto>!"
                                Sost = Trim(Category)
                            Case "!<cod_utente>!"
                                Sost = Trim(Company)
                            Case "!<Data>!"
                                Sost = Trim(AccountName)
                            Case "!<Ora>!"
                                Sost = Trim(AccountCode)
                            Case "!<proprieta>!"
                                Sost = Trim(AccountNote)
                            Case "!<progetto>!"
                                Sost = Trim(AccountEmail)
                            Case "!<pianta>!"
                                Sost = Trim(AccountPhone)
                            Case "!<LUOGOINT>!"
                                Sost = Trim(BillingCity)
                            Case "!<descrizione_intervento>!"
                                Sost = Trim(BillingPostcode)
                            Case "!<calendario_amm.vo>!"
                                Sost = Trim(EmailAddress)
                            Case "!<codinstallatore>!"
                                Sost = Trim(Line3)
                            Case "!<intercett>!"
                                Sost = Trim(phone)
                            Case "!<note_installazione>!"
                                Sost = Trim(Line5)
                            Case Else
                                Sost = Nothing
                        End Select

                        If Sost IsNot Nothing Then
                            Dim L2 As Integer = Len(Sost)
                            ' An empty value is replaced by a line break rather than nothing, and
                            ' L2=1 still moves the scan past it.
                            If L2 = 0 Then
                                Sost = vbCrLf
                                L2 = 1
                            End If
                            Dim im0 As Integer = p2 + 2
                            ' Continuing the example with the value "ACME": im0=23, so the result
                            ' is "Hi " & "ACME" & "." giving "Hi ACME.".
                            Dim Risultato As String = Mid(body, 1, p1 - 1) & Sost & Mid(body, im0, L - im0 + 1)
                            body = Risultato

                            ' Scanning resumes right after the inserted text (4+4=8 in the
                            ' example), so markers inside substituted values are never expanded.
                            i = p1 + L2
                        Else
                            ' Unknown tokens stay in the text verbatim, and the scan skips past
                            ' them.
                            i = p2 + 2
                        End If

                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If

            Loop

        End If


        Return body

    End Function

    Public Sub ShareLink()

        Dim Tel As String = ""

        ' The body comes from the text box.
        Dim TestoMail As String = Trim(textBody.Text)

        If LookupKey <> "" Then
            TestoMail = FillPlaceholders(LookupKey, TestoMail, Tel)
        Else
            Dim Codice As String = Trim(CurrentCode)

            ' Without a LookupKey, only a code of exactly seven characters is accepted; anything
            ' else shows a message and nothing is sent.
            If Codice.Length <> 7 Then
                Call MsgBoxOverrides.MsgBox("Codice errato " & Codice)
                Exit Sub
            End If

            If Data.BatchRunner.RunOrderedPageBatch("", True) Then
                If sx_Seek(Codice) Then
                    Tel = sx_GetString(Resources2.StringTable.GetString2(132162)).Trim
                    ' Falls back to the second phone field when the first is empty or shorter than
                    ' six characters.
                    If Tel = "" Or Tel.Length < 6 Then
                        Tel = sx_GetString(Resources2.StringTable.GetString2(132142)).Trim
                    End If
                End If
                sx_Close()
            End If

            TestoMail = ReplaceTokens(Codice, TestoMail)
        End If

        ' A phone shorter than six characters blocks sending in either branch.
        If Tel = "" Or Tel.Length < 6 Then
            MsgBoxOverrides.MsgBox("Numero di telefono per inviare WhatsApp errato: " & vbCrLf & Tel, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        Else
            ' The filled text is written back to the text box before the link is opened.
            textBody.Text = TestoMail

            Dim URL As String

            URL = "https://wa.me/" & Tel & "?text=" & WebUtility.UrlEncode(TestoMail)

            ' Numbers starting with "+39" keep the wa.me link; every other number uses the
            ' web.whatsapp.com send URL. The text is URL-encoded in both.
            If Not Tel.StartsWith("+39") Then
                URL = "https://web.whatsapp.com/send?phone=" & Tel & "&text=" & WebUtility.UrlEncode(TestoMail)
            End If

            Process.Start(URL)

            ' ExitCode 0 marks a completed send before the form closes.
            ExitCode = 0

            Me.Close()
        End If

    End Sub


    Private Sub SaveWhatsAppNote(sender As Object, e As EventArgs) Handles txtWhatsApp.TextChanged
        ' The path is three AppState values concatenated directly, followed by the file name.
        Dim Percorso As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & "ConnectionTemp.dxf"
        ' Runs on every keystroke. Write failures are swallowed, so editing continues even if the
        ' file cannot be written.
        Try
            System.IO.File.WriteAllText(Percorso, txtWhatsApp.Text.TrimEnd)
        Catch ex As Exception

        End Try

    End Sub
End Class
End Namespace
