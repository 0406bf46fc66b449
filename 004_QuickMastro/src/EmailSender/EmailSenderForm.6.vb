' Fills email and message text for one record from the Apollo data layer and shows the results on
' the form. ReplaceTokens and BuildMessage each seek a record by key and copy its fields into
' form-level or local variables, then substitute those values for marker tokens in a template
' string. LoadTemplate reads a template file, shows it raw in txtWhatsApp and shows the expanded
' text in textBody. Checking one of the five model radio buttons either loads recipients for
' CurrentCode or falls back to ApplyModifiers.
Imports QuickMastro

Namespace EmailSender
Partial Friend Class EmailSenderForm
    Inherits Form

    ''' <summary>
    ''' Set by ReplaceTokens from the current record and cleared to empty when the seek finds
    ''' nothing.
    ''' </summary>
    Dim AccountProvince As String
    Dim Line4 As String
    ''' <summary>
    ''' Both ReplaceTokens and BuildMessage assign this from the record, but ReplaceTokens does not
    ''' clear it on a missed seek, so it keeps its previous value then.
    ''' </summary>
    Dim Language As String
    ''' <summary>
    ''' Looks up key a, caches the record's fields in form members, then expands marker tokens in c.
    ''' If RunOrderedPageBatch returns False, c comes back unchanged.
    ''' </summary>
    Private Function ReplaceTokens(ByVal a As String, ByVal c As String) As String
        If Data.BatchRunner.RunOrderedPageBatch("", True) = True Then
            ' A zero result means no record matched a, and the Else branch blanks every cached
            ' field so no values remain from an earlier record.
            If Apollo.ApolloAPI.sx_Seek(a) <> 0 Then
                ComposedAddress = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104746)))
                Category = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132184)))

                AccountName = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)))
                Company = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131230)))
                AccountCode = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608)))

                AccountNote = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624)))
                AccountEmail = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632)))
                AccountProvince = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616)))
                AccountRegion = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94174))
                Company = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)))
                ContactEmail = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))
                Code = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566))
                BillingStreet = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582)).TrimEnd()
                BillingCity = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132088)).TrimEnd()
                BillingPostcode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132102)).TrimEnd()
                EmailAddress = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132118)).TrimEnd()
                Line3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132132)).TrimEnd()
                Line4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132142)).TrimEnd()
                Line5 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132162)).TrimEnd()
                ShippingCountry = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132184)).TrimEnd()
                Language = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94138)).TrimEnd()
                ' When the primary address is empty or rejected by isEmail, a second record field
                ' is used instead. That fallback is not validated.
                If EmailAddress = "" OrElse isEmail(EmailAddress) = False Then EmailAddress = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132338)).Trim
            Else
                ComposedAddress = ""
                Category = ""
                AccountName = ""
                AccountCode = ""
                AccountNote = ""
                AccountEmail = ""
                AccountProvince = ""
                AccountRegion = ""
                Company = ""
                ContactEmail = ""
                Code = ""
                BillingStreet = ""
                BillingCity = ""
                BillingPostcode = ""
                EmailAddress = ""
                Line3 = ""
                Line4 = ""
                Line5 = ""
                ShippingCountry = ""
            End If
            ' The table is closed before the token loop, so the loop below works only on the
            ' values cached above.
            Apollo.ApolloAPI.sx_Close()


            ' iniPtr is the 1-based position where the next search for a start marker begins. It
            ' only moves forward, so the loop ends once no start marker, or no end marker after
            ' it, remains.
            Dim iniPtr As Integer = 1
            Do
                Dim llen As Integer = Len(c)
                ' InStr with CompareMethod.Text finds the start marker case-insensitively.
                Dim ptr1 As Integer = InStr(iniPtr, c, Resources2.StringTable.GetString2(772864), CompareMethod.Text) 'inizio variabile
                If ptr1 <= 0 Then Exit Do
                Dim ptr2 As Integer = InStr(ptr1, c, Resources2.StringTable.GetString2(772874), CompareMethod.Text) 'fine variabile
                If ptr2 <= 0 Then Exit Do
                ' The token runs from the start marker through the three characters beginning at
                ' ptr2. For example, ptr1 = 5 and ptr2 = 12 gives a length of 12 + 3 - 5 = 10,
                ' which covers positions 5 to 14.
                Dim C1R = Mid(c, ptr1, ptr2 + 3 - ptr1)
                Dim Cp1 As String
                Select Case C1R
                    Case Resources2.StringTable.GetString2(772884) : Cp1 = Trim(ComposedAddress)
                    Case Resources2.StringTable.GetString2(772914) : Cp1 = Trim(Category)

                    Case Resources2.StringTable.GetString2(772954) : Cp1 = Trim(Company)
                    Case Resources2.StringTable.GetString2(772996) : Cp1 = Trim(AccountName)
                    Case Resources2.StringTable.GetString2(773032) : Cp1 = Trim(AccountCode)
                    Case Resources2.StringTable.GetString2(773066) : Cp1 = Trim(AccountNote)
                    Case Resources2.StringTable.GetString2(773092) : Cp1 = Trim(AccountEmail)
                    Case Resources2.StringTable.GetString2(773126) : Cp1 = Trim(AccountProvince)
                    Case Resources2.StringTable.GetString2(773148) : Cp1 = Trim(BillingCity)
                    Case Resources2.StringTable.GetString2(773174) : Cp1 = Trim(BillingPostcode)
                    Case Resources2.StringTable.GetString2(773202) : Cp1 = Trim(EmailAddress)
                    Case Resources2.StringTable.GetString2(773228) : Cp1 = Trim(Line3)
                    Case Resources2.StringTable.GetString2(773250) : Cp1 = Trim(Line4)
                    Case Resources2.StringTable.GetString2(773282) : Cp1 = Trim(Line5)
                    ' An unrecognised token is left in place, and the search restarts one
                    ' character past its start, so the next marker inside it can still be found.
                    Case Else
                        iniPtr = ptr1 + 1
                        Continue Do
                End Select
                Dim vLen As Integer
                vLen = Len(Cp1)
                ' An empty value is replaced by a filler string and counted as length 1, so the
                ' token never simply vanishes and iniPtr still advances.
                If vLen = 0 Then
                    Cp1 = Resources2.StringTable.GetString2(480)
                    vLen = 1
                End If

                ' a1 is everything before the token and a2 everything from ip to the end. When the
                ' token ends the string, ip = llen + 1 and Mid returns an empty a2.
                Dim ip As Integer = ptr2 + 3
                Dim a1 As String = Mid(c, 1, ptr1 - 1)
                Dim a2 As String = Mid(c, ip, llen - ip + 1)
                Dim CC1 As String = a1 & Cp1 & a2
                c = CC1
                ' Scanning resumes right after the inserted value. For example, "Rome" inserted at
                ' ptr1 = 5 resumes at 9, so markers inside substituted text are not expanded
                ' again.
                iniPtr = ptr1 + vLen
            Loop
        End If
        Return c
    End Function
    ''' <summary>
    ''' The path is built from three AppState values plus a fixed suffix. File.ReadAllText throws if
    ''' that file is missing.
    ''' </summary>
    Public Sub LoadTemplate()
        Dim fileMail As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(771844)
        Dim str As String = System.IO.File.ReadAllText(fileMail)
        ' When the file holds exactly one specific content, it is replaced by a default template
        ' and written back, so later loads read the default directly.
        If str = Resources2.StringTable.GetString2(771872) Then
            str = Resources2.StringTable.GetString2(771888)
            System.IO.File.WriteAllText(fileMail, str)
        End If
        txtWhatsApp.Text = str
        ' txtWhatsApp keeps the raw template, and textBody gets the version expanded for
        ' CurrentCode.
        textBody.Text = ReplaceTokens(CurrentCode, txtWhatsApp.Text)
    End Sub
    ''' <summary>
    ''' CheckedChanged fires for the button being unchecked as well as the one being checked, so
    ''' switching models runs this handler for both buttons.
    ''' </summary>
    Private Sub OnOpenClick(sender As Object, e As EventArgs) Handles RB_Mod1.CheckedChanged, RB_Mod2.CheckedChanged, RB_Mod3.CheckedChanged, RB_Mod4.CheckedChanged, RB_Mod5.CheckedChanged
        If Data.BatchRunner.RunOrderedPageBatch("", True) = True Then
            ' An empty CurrentCode skips the seek and goes straight to the Else branch. The table
            ' is closed on both paths.
            If CurrentCode <> "" AndAlso Apollo.ApolloAPI.sx_Seek(CurrentCode) <> 0 Then
                LoadRecipients()
                Apollo.ApolloAPI.sx_Close()
            Else
                Apollo.ApolloAPI.sx_Close()
                ApplyModifiers()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each of the five radio buttons is tested on its own. Every checked one calls
    ''' rll_ReadModelloEmail_ETS with its model number, 1 to 5, and the subject and body boxes, in
    ''' ascending order.
    ''' </summary>
    Public Sub ApplyModifiers()
        If RB_Mod1.Checked = True Then
            QuickMastro.Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(1, Nothing, textSubject, textBody)
        End If
        If RB_Mod2.Checked = True Then
            QuickMastro.Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(2, Nothing, textSubject, textBody)
        End If
        If RB_Mod3.Checked = True Then
            QuickMastro.Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(3, Nothing, textSubject, textBody)
        End If
        If RB_Mod4.Checked = True Then
            QuickMastro.Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(4, Nothing, textSubject, textBody)
        End If
        If RB_Mod5.Checked = True Then
            QuickMastro.Mod_VARIE_ETS.rll_ReadModelloEmail_ETS(5, Nothing, textSubject, textBody)
        End If

        ' The first Deadlines item fills placeholders in both subject and body, unless the
        ' no-model button is checked. Because And does not short-circuit, RB_ModNonSel.Checked is
        ' read even when Deadlines is Nothing.
        If Not Deadlines Is Nothing And RB_ModNonSel.Checked = False Then
            textSubject.Text = ReplacePlaceholders(textSubject.Text, Deadlines.Item(0))
            textBody.Text = ReplacePlaceholders(textBody.Text, Deadlines.Item(0))
        End If

    End Sub
    ''' <summary>
    ''' Expands template a for the record whose key is c on cursor ThirdCursor2. If the seek fails,
    ''' every local stays empty, so each token below is replaced by an empty string.
    ''' </summary>
    Private Function BuildMessage(a As String, c As String) As String
        Dim d As String = a
        Dim Ragsoc As Object = "", Nome As Object = "", Via As Object = "", Citta As Object = "", Prov As Object = "", tipo As Object = ""
        Dim Cognome As Object = "", Cf As Object = "", PIVA As Object = "", CodiceTipoPrefisso As Object = ""
        Dim Scon2 As Object = "", Scon3 As Object = "", Scon4 As Object = "", Scon5 As Object = "", Scon6 As Object = "", Scon7 As Object = "", Telefono As Object = ""
        Dim RaSoCliFor As String = ""
        Dim SecondoNome As String = ""

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
        ' Category and Language are form members and are overwritten here, while the other values
        ' stay local to this call.
        If Apollo.ApolloAPI.sx_Seek(c) <> 0 Then 'ANAG
            RaSoCliFor = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104746)))
            Category = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132184)))
            Ragsoc = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)))
            Cognome = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131230)))
            Nome = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608)))
            Via = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624)))
            Citta = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632)))
            Prov = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616)))
            Cognome = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)))
            Cf = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))
            PIVA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566))
            SecondoNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(151604)).Trim
            Scon2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132088)).TrimEnd
            Scon3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132102)).TrimEnd
            Scon4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132118)).TrimEnd
            Scon5 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132132)).TrimEnd
            Scon6 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132142)).TrimEnd
            Scon7 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132162)).TrimEnd
            Telefono = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132184)).TrimEnd
            Language = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94138)).TrimEnd
            tipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772350)).Trim
            CodiceTipoPrefisso = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772358)).Trim

            If Scon4 = "" OrElse isEmail(Scon4) = False Then Scon4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132338)).Trim
        End If


        Dim p1 As String = ""
        Dim TR1 As String = RaSoCliFor

        ' Val of an empty or non-numeric tipo is 0, so the name is split only for types 1 and 4.
        ' Otherwise p1 stays empty and TR1 holds the whole name.
        If Val(tipo) = 1 Or Val(tipo) = 4 Then
            Dim kPk As Integer
            kPk = InStr(1, RaSoCliFor, Resources2.StringTable.GetString2(17202), CompareMethod.Binary)
            ' The split needs the separator past the first character. For a separator at position
            ' 6, p1 takes characters 1 to 5 and TR1 takes everything after position 6. When the
            ' separator is the last character, TR1 keeps the full name.
            If kPk > 1 Then
                p1 = Trim(Mid(RaSoCliFor, 1, kPk - 1))
                If kPk < Len(RaSoCliFor) Then
                    TR1 = Trim(Mid(RaSoCliFor, kPk + 1, Len(RaSoCliFor)))
                End If
            Else
                ' Without that separator, the filler character used in ReplaceTokens becomes the
                ' split point. Here both p1 and TR1 include the character at kPk, and Trim removes
                ' it when it is whitespace.
                kPk = InStr(1, RaSoCliFor, Resources2.StringTable.GetString2(480), CompareMethod.Binary)
                If kPk > 0 Then
                    p1 = Trim(Mid(RaSoCliFor, 1, kPk))
                    TR1 = Trim(Mid(RaSoCliFor, kPk, Len(RaSoCliFor)))
                Else
                    p1 = RaSoCliFor
                End If
            End If
        End If


        'REPLACEMENT
        d = d.Replace(Resources2.StringTable.GetString2(773540), p1)
        ' String.Replace is literal and case-sensitive and replaces every occurrence. Each token
        ' is handled once, in this fixed order.
        d = d.Replace(Resources2.StringTable.GetString2(773562), TR1)
        d = d.Replace(Resources2.StringTable.GetString2(773578), CStr(Cognome))
        d = d.Replace(Resources2.StringTable.GetString2(773600), CStr(Ragsoc))
        ' The two name parts are joined with the filler and then trimmed, so an empty second part
        ' leaves no trailing filler when the filler is whitespace.
        d = d.Replace(Resources2.StringTable.GetString2(773616), Trim(CStr(Nome + Resources2.StringTable.GetString2(480) + SecondoNome)))
        d = d.Replace(Resources2.StringTable.GetString2(773632), CStr(Via))
        d = d.Replace(Resources2.StringTable.GetString2(773650), CStr(Prov))
        d = d.Replace(Resources2.StringTable.GetString2(773664), CStr(Citta))
        d = d.Replace(Resources2.StringTable.GetString2(773680), CStr(Scon6))
        Return d
    End Function
End Class
End Namespace
