' Builds the text shown in a print preview form and manages the form's life cycle. ReplaceTokens
' loads one record's fields into form state through the Apollo calls, then rewrites a template by
' swapping delimited tokens for those fields and for other values the form already holds. On load,
' the preview picture box is centred and the title is set. On close, the preview image and each
' image held by _printableDocument are disposed.
Imports Apollo
Imports Data
Imports QuickMastro
Imports Resources2

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the template unchanged if RunOrderedPageBatch reports failure. Otherwise it returns
    ''' the template with each recognised token replaced. Record fields are written to shared form
    ''' fields as a side effect, so later readers see the values of the last key sought.
    ''' </summary>
    Private Function ReplaceTokens(ByVal recordKey As String, ByVal template As String) As String
        Dim startPos As Integer
        Dim textLength As Integer
        Dim tokenStart As Integer
        Dim tokenEnd As Integer
        Dim tokenLength As Integer
        Dim token As String
        Dim replacement As String
        Dim replacementLength As Integer
        Dim afterToken As Integer
        Dim newText As String
        ' Everything below runs only when the batch call returns True; a False result skips both
        ' the record load and the substitution.
        If BatchRunner.RunOrderedPageBatch("", True) = True Then
            ' A nonzero result from sx_Seek counts as a hit for recordKey. On a miss, every field
            ' loaded here is cleared so values from an earlier record cannot leak into this
            ' template.
            If ApolloAPI.sx_Seek(recordKey) <> 0 Then
                CustomerName = Trim$(ApolloAPI.sx_GetString(StringTable.GetString2(31592)))
                ShipName = Trim$(ApolloAPI.sx_GetString(StringTable.GetString2(31608)))
                Street = Trim$(ApolloAPI.sx_GetString(StringTable.GetString2(31624)))
                ZipCode = Trim$(ApolloAPI.sx_GetString(StringTable.GetString2(31632)))
                State = Trim$(ApolloAPI.sx_GetString(StringTable.GetString2(31616)))
                Logo = ApolloAPI.sx_GetString(StringTable.GetString2(94174))
                Reference = Trim$(ApolloAPI.sx_GetString(StringTable.GetString2(31600)))
                Footnote = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
                [Date] = ApolloAPI.sx_GetString(StringTable.GetString2(31566))
                Time = ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim
                Item1 = ApolloAPI.sx_GetString(StringTable.GetString2(132088)).Trim
                Item2 = ApolloAPI.sx_GetString(StringTable.GetString2(132102)).Trim
                Item3 = ApolloAPI.sx_GetString(StringTable.GetString2(132118)).Trim
                Item4 = ApolloAPI.sx_GetString(StringTable.GetString2(132132)).Trim
                Item5 = ApolloAPI.sx_GetString(StringTable.GetString2(132142)).Trim
                Item6 = ApolloAPI.sx_GetString(StringTable.GetString2(132162)).Trim
                Item7 = ApolloAPI.sx_GetString(StringTable.GetString2(132184)).Trim
                Item8 = ApolloAPI.sx_GetString(StringTable.GetString2(94138)).Trim
            Else
                CustomerName = ""
                ShipName = ""
                Street = ""
                ZipCode = ""
                State = ""
                Logo = ""
                Reference = ""
                Footnote = ""
                [Date] = ""
                Time = ""
                Item1 = ""
                Item2 = ""
                Item3 = ""
                Item4 = ""
                Item5 = ""
                Item6 = ""
                Item7 = ""
                Item8 = ""
            End If
            ' sx_Close runs after either seek outcome but only inside the batch-success branch.
            ApolloAPI.sx_Close()
            ' startPos is 1-based, as InStr and Mid$ require. It only moves forward, so the loop
            ' ends once no opening marker remains past it.
            startPos = 1
            Do
                textLength = Len(template)
                ' CompareMethod.Text makes the search for the opening and closing markers
                ' case-insensitive.
                tokenStart = InStr(startPos, template, StringTable.GetString2(772864), CompareMethod.Text)
                If tokenStart <= 0 Then Exit Do
                ' The closing marker is searched from tokenStart. If an opening marker has no
                ' closing marker after it, the scan stops and the rest of the template is left as
                ' it is.
                tokenEnd = InStr(tokenStart, template, StringTable.GetString2(772874), CompareMethod.Text)
                If tokenEnd <= 0 Then Exit Do
                tokenLength = tokenEnd - tokenStart + 1
                ' The token runs from the opening marker's start through two characters past
                ' tokenEnd. With tokenStart 5 and tokenEnd 12, tokenLength is 8 and the token
                ' covers positions 5 to 14.
                token = Mid$(template, tokenStart, tokenLength + 2)
                Dim matched As Boolean = True
                ' Each label is a string-table lookup. Several labels can map to one value, as
                ' with BaseAddress and Email. Values other than the record fields, such as Code,
                ' City, Aliases, Lines, Columns, Rows and Footer, are not set in this method.
                Select Case token
                    Case StringTable.GetString2(772884)
                        replacement = Trim$(Code)
                    Case StringTable.GetString2(772914)
                        replacement = Trim$(Description)
                    Case StringTable.GetString2(772954)
                        replacement = Trim$(Reference)
                    Case StringTable.GetString2(772996)
                        replacement = Trim$(CustomerName)
                    Case StringTable.GetString2(773032)
                        replacement = Trim$(ShipName)
                    Case StringTable.GetString2(773066)
                        replacement = Trim$(Street)
                    Case StringTable.GetString2(773092)
                        replacement = Trim$(ZipCode)
                    Case StringTable.GetString2(773126)
                        replacement = Trim$(State)
                    Case StringTable.GetString2(773148)
                        replacement = Trim$(Item1)
                    Case StringTable.GetString2(773174)
                        replacement = Trim$(Item2)
                    Case StringTable.GetString2(773202)
                        replacement = Trim$(Item3)
                    Case StringTable.GetString2(773228)
                        replacement = Trim$(Item4)
                    Case StringTable.GetString2(773250)
                        replacement = Trim$(Item5)
                    Case StringTable.GetString2(773282)
                        replacement = Trim$(Item6)
                    Case StringTable.GetString2(931634)
                        replacement = Trim$(City)
                    Case StringTable.GetString2(931672)
                        replacement = Trim$(Owner)
                    Case StringTable.GetString2(931712)
                        replacement = Trim$(Region)
                    Case StringTable.GetString2(931752)
                        replacement = Trim$(Address)
                    Case StringTable.GetString2(931794), StringTable.GetString2(931836)
                        replacement = Trim$(BaseAddress)
                    Case StringTable.GetString2(931876)
                        replacement = Trim$(FirstSource)
                    Case StringTable.GetString2(931916)
                        replacement = Trim$(Notes)
                    Case StringTable.GetString2(931950)
                        replacement = Trim$(BankName)
                    Case StringTable.GetString2(931992), StringTable.GetString2(932028), StringTable.GetString2(932070)
                        replacement = Trim$(Email)
                    Case StringTable.GetString2(932110)
                        replacement = Trim$(Website)
                    Case StringTable.GetString2(932148)
                        replacement = Trim$(PostalCode)
                    Case StringTable.GetString2(932190)
                        replacement = Trim$(Phone)
                    Case StringTable.GetString2(932238)
                        replacement = Trim$(Fax)
                    Case StringTable.GetString2(932266)
                        replacement = Trim$(VatNumber)
                    Case StringTable.GetString2(932310)
                        replacement = Trim$(Country)
                    Case StringTable.GetString2(932352)
                        replacement = Trim$(Aliases(0))
                    Case StringTable.GetString2(932394)
                        replacement = Trim$(Aliases(1))
                    Case StringTable.GetString2(932436)
                        replacement = Trim$(Lines(0))
                    Case StringTable.GetString2(932490)
                        replacement = Trim$(Lines(1))
                    Case StringTable.GetString2(932544)
                        replacement = Trim$(Columns(0))
                    Case StringTable.GetString2(932586)
                        replacement = Trim$(Columns(1))
                    Case StringTable.GetString2(932628)
                        replacement = Trim$(Columns(2))
                    Case StringTable.GetString2(932670)
                        replacement = Trim$(Columns(3))
                    Case StringTable.GetString2(932712)
                        replacement = Trim$(Rows(0))
                    Case StringTable.GetString2(932752)
                        replacement = Trim$(Rows(1))
                    Case StringTable.GetString2(932792)
                        replacement = Trim$(Rows(2))
                    Case StringTable.GetString2(932832)
                        replacement = Trim$(Rows(3))
                    Case StringTable.GetString2(932872)
                        replacement = Trim$(Footer)
                    ' An unknown token is left in the text, and the loop only moves the scan
                    ' position forward.
                    Case Else
                        matched = False
                End Select
                If matched Then
                    replacementLength = Len(replacement)
                    ' An empty replacement is swapped for a fixed string-table entry and counted
                    ' as length 1, so startPos still moves past the spot.
                    If replacementLength = 0 Then
                        replacement = StringTable.GetString2(480)
                        replacementLength = 1
                    End If
                    ' afterToken matches the token span taken above. With tokenEnd 12 it is 15, so
                    ' the text kept after the replacement starts at position 15.
                    afterToken = tokenEnd + 3
                    newText = Mid$(template, 1, tokenStart - 1) & replacement & Mid$(template, afterToken, textLength - afterToken + 1)
                    template = newText
                    ' Scanning resumes just after the inserted text, so a replacement that
                    ' contains a marker is never expanded again. With tokenStart 5 and a
                    ' 6-character replacement, startPos becomes 11.
                    startPos = tokenStart + replacementLength
                Else
                    ' Moving to tokenEnd + 1 guarantees progress past this opening marker, so an
                    ' unknown token cannot cause an endless loop.
                    startPos = tokenEnd + 1
                End If
            Loop
        End If
        Return template
    End Function

    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim offset As Integer
        ' Centres the picture box horizontally. With a form width of 800 and a box width of 500,
        ' offset is 150. The result of / is converted to Integer when assigned.
        offset = ((Me.Width - PB_Stampa.Width) / 2)
        ' When the box is as wide as the form or wider, offset is 0 or less and the box keeps its
        ' designer position.
        If offset > 0 Then PB_Stampa.Left = offset
        Me.Text = Department
        ' Focus goes to the print button so that it receives keyboard input.
        cmdPrint.Focus()
    End Sub

    Private Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The preview image is disposed and then set to Nothing, so the control no longer refers
        ' to a disposed bitmap.
        If PB_Stampa.Image Is Nothing = False Then
            PB_Stampa.Image.Dispose()
            PB_Stampa.Image = Nothing
        End If
        Try
            Dim x As Integer

            ' The image array is read as 1-based, from 1 through pubTotImages. Each slot is set to
            ' Nothing after Dispose so it cannot be disposed a second time.
            For x = 1 To _printableDocument.pubTotImages
                If _printableDocument.pubImages(x) Is Nothing = False Then
                    _printableDocument.pubImages(x).Dispose()
                    _printableDocument.pubImages(x) = Nothing
                End If
            Next
        Catch ex As Exception
            ' Any error while disposing is shown in a critical message box. e.Cancel is never set,
            ' so the form still closes.
            MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(932904))
        End Try
    End Sub
End Class
End Namespace
