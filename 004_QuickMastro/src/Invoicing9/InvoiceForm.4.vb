' Handlers and helpers on the invoice form: one opens a browser form on a URL built from the
' destination address lines, one blanks price rows, one opens a file externally, and three look up
' invoice numbers. The lookups share one pattern: SearchMode (1 to 4) picks which BatchRunner scan
' opens the data and which BatchRunner cursor is reselected inside loops, then sx_ calls set an
' order, seek and step through records, and sx_CloseAll ends the work. LoadCustomerInvoices finds
' a customer's last invoice and passes it to LoadPaymentTerms or ProcessInvoice.
' SelectInvoiceNumber takes a free number from FindNextInvoiceNumber, lets the user confirm or
' change it, then runs PrepareForm with it.
Imports Apollo.ApolloAPI
Imports Data
Imports Resources2
Imports SessionState

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "OpenAddressInBrowser"
    ''' <summary>
    ''' Each non-blank trimmed destination line is appended to a fixed string-table prefix, followed
    ''' by a separator, so blank lines leave no empty segment. For example, lines "A", "" and "C"
    ''' give prefix &amp; "A" &amp; sep &amp; "C" &amp; sep, with a trailing separator.
    ''' </summary>
    Private Sub OpenAddressInBrowser(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMappaSpedizione.Click

        Dim strPar1 As String
        Dim strIndirizzo As String
        Dim strIndirizzo1 As String
        Dim strIndirizzo2 As String
        Dim strIndirizzo3 As String

        strIndirizzo = StringTable.GetString2(88674)

        strIndirizzo1 = Trim(txtIndirizzoDesti0.Text)
        strIndirizzo2 = Trim(txtIndirizzoDesti1.Text)
        strIndirizzo3 = Trim(txtIndirizzoDesti2.Text)

        If strIndirizzo1 <> "" Then strIndirizzo = strIndirizzo & strIndirizzo1 & StringTable.GetString2(88796)
        If strIndirizzo2 <> "" Then strIndirizzo = strIndirizzo & strIndirizzo2 & StringTable.GetString2(88796)
        If strIndirizzo3 <> "" Then strIndirizzo = strIndirizzo & strIndirizzo3 & StringTable.GetString2(88796)

        strPar1 = strIndirizzo

        Dim browserForm As QuickMastro.frm_ShowWebBrowser

        browserForm = New QuickMastro.frm_ShowWebBrowser()
        browserForm.SetURL(strPar1)
        browserForm.ShowDialog()
        ' A form shown with ShowDialog is only hidden when it closes, so it is disposed here
        ' explicitly.
        browserForm.Dispose()


    End Sub
#End Region


#Region "ClearGridRows"
    ''' <summary>
    ''' Blanks columns 1 to 3 of rows 0 through 1480 in PriceRows, leaving column 0 untouched, then
    ''' calls RecalculateTotals(False) so the totals match the emptied rows.
    ''' </summary>
    Private Sub ClearGridRows(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Object
        For i = 0 To 1480
            Me.PriceRows(i, 1) = ""
            Me.PriceRows(i, 2) = ""
            Me.PriceRows(i, 3) = ""
        Next i
        RecalculateTotals(False)
    End Sub
#End Region


#Region "ApplyFilter"
    ''' <summary>
    ''' In cancel, loading or dirty state, AttachmentName is opened only when ArticleFilter is
    ''' blank. In every other case ArticleFilter is passed as the first argument with an empty
    ''' second one.
    ''' </summary>
    Private Sub ApplyFilter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAllegato.Click

        If Me.IsCancelMode Or Me.IsLoading Or Me.IsDirty Then
            If Trim(Me.ArticleFilter) = "" Then
                AmountTools.AppHelpers.OpenFileExternally("", Me.AttachmentName)
            Else
                AmountTools.AppHelpers.OpenFileExternally(Me.ArticleFilter, "")
            End If
        Else
            AmountTools.AppHelpers.OpenFileExternally(Me.ArticleFilter, "")
        End If
    End Sub
#End Region


#Region "OnCustomerSearchClick"
    ''' <summary>
    ''' bNoPrompt keeps its default of False here, so the not-found message can show and the result
    ''' goes to ProcessInvoice.
    ''' </summary>
    Private Sub OnCustomerSearchClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLastDoc.Click
        LoadCustomerInvoices()
    End Sub
#End Region


#Region "LoadCustomerInvoices"
    ''' <summary>
    ''' The lookup first seeks the customer code in the current archive. If the code is missing, it
    ''' sets ClientNote back by one, searches that archive, and then restores ClientNote. In both
    ''' cases it walks forward while the account field equals the code, keeping the number of the
    ''' last matching record. iLastID stays 0 when nothing is found.
    ''' </summary>
    Private Sub LoadCustomerInvoices(Optional ByVal bNoPrompt As Boolean = False)

        Dim rsConto As String
        Dim strID As String
        Dim strIDCorrente As String
        Dim strCodice As String
        Dim strIDContoFatture As String
        Dim strID2 As String
        Dim strCodice2 As String

        ' The trimmed customer code must be exactly seven characters long, or the method warns and
        ' stops before any data is opened.
        If Trim(Me.txtCliente.Text) = "" Or Len(Trim(Me.txtCliente.Text)) <> 7 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90126), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' A SearchMode outside 1 to 4 opens nothing here.
        Select Case Me.SearchMode
            Case 1
                BatchRunner.RunTertiaryScanWithRetry("", True)
            Case 2
                BatchRunner.RunQuaternaryScanWithRetry("", True)
            Case 3
                BatchRunner.RunQuinaryScanWithRetry("", True)
            Case 4
                BatchRunner.RunSenaryScanWithRetry("", True)
        End Select

        Call sx_GoTop()
        ' The order is set before sx_Seek, so the seek below looks up the customer code under this
        ' tag.
        Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

        Dim iLastID As Integer
        Dim strLAstID As String

        strLAstID = ""
        iLastID = 0

        strID2 = Trim(Me.txtCliente.Text)
        ' strCodice2 records the ClientNote in effect where the chosen record was found, and it is
        ' passed on at the end.
        strCodice2 = AppState.ClientNote

        If Not sx_Seek(strID2) Then

            ' For example, a ClientNote of 15 becomes 14, formatted with a string-table format.
            ' ArchiveKey follows it, and rll_setfile runs so that the scans below open the archive
            ' for that value.
            Call sx_CloseAll()
            strCodice = AppState.ClientNote
            AppState.ClientNote = (Val(strCodice) - 1).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote
            Call FileServices.FileSetup.rll_setfile()

            ' The previous archive is searched only if Dir finds the file at ReportDestinationText
            ' with the Archive attribute. Otherwise iLastID stays 0.
            If Dir(AppState.ReportDestinationText, FileAttribute.Archive) <> "" Then

                Select Case Me.SearchMode
                    Case 1
                        Call BatchRunner.RunTertiaryScanWithRetry("", True)
                    Case 2
                        Call BatchRunner.RunQuaternaryScanWithRetry("", True)
                    Case 3
                        Call BatchRunner.RunQuinaryScanWithRetry("", True)
                    Case 4
                        Call BatchRunner.RunSenaryScanWithRetry("", True)
                End Select

                Call sx_GoTop()


                If sx_Eof() Then

                    Call sx_CloseAll()

                Else

                    Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

                    If sx_Seek(strID2) Then

                        strID = Trim(sx_GetString(StringTable.GetString2(29616)))

                        iLastID = Val(strID)
                        strIDContoFatture = sx_GetString(StringTable.GetString2(77356))
                        strCodice2 = AppState.ClientNote

                        ' The loop stops at end of data or at the first record whose account field
                        ' differs from the customer code. It therefore relies on the seek landing
                        ' on the first of a contiguous run of that customer's records.
                        Do While True

                            Select Case Me.SearchMode
                                Case 1
                                    ' The mode's cursor is reselected before each record is read
                                    ' and again before sx_Skip, so both act on the same cursor.
                                    Call sx_Select(BatchRunner.Setting112)
                                Case 2
                                    Call sx_Select(BatchRunner.FourthPassCursor)
                                Case 3
                                    Call sx_Select(BatchRunner.FifthPassCursor)
                                Case 4
                                    Call sx_Select(BatchRunner.Setting110)
                            End Select


                            If sx_Eof() Then Exit Do

                            strIDCorrente = Trim(sx_GetString(StringTable.GetString2(29616)))
                            rsConto = sx_GetString(StringTable.GetString2(29648))

                            If Trim(strID2) = rsConto Then

                                ' A record is taken only when its number differs from
                                ' LastDocumentNumber. Taking it updates iLastID, strCodice2 and
                                ' strIDContoFatture.
                                If strIDCorrente <> LastDocumentNumber Then

                                    strID = Trim(sx_GetString(StringTable.GetString2(29616)))
                                    iLastID = Val(strID)
                                    strCodice2 = AppState.ClientNote
                                    strIDContoFatture = sx_GetString(StringTable.GetString2(77356))

                                End If

                            Else

                                Exit Do

                            End If

                            Select Case Me.SearchMode
                                Case 1
                                    Call sx_Select(BatchRunner.Setting112)
                                Case 2
                                    Call sx_Select(BatchRunner.FourthPassCursor)
                                Case 3
                                    Call sx_Select(BatchRunner.FifthPassCursor)
                                Case 4
                                    Call sx_Select(BatchRunner.Setting110)
                            End Select

                            Call sx_Skip(1)

                            If sx_Eof() Then Exit Do

                        Loop

                    End If

                End If

            End If


            ' This runs whether or not the search succeeded. It restores ClientNote and ArchiveKey
            ' from strCodice and reruns rll_setfile before any exit below.
            Call sx_CloseAll()
            AppState.ClientNote = strCodice
            AppState.ArchiveKey = AppState.ClientNote
            Call FileServices.FileSetup.rll_setfile()


            ' When neither archive produced a number, the method stops without touching the check
            ' boxes or calling the next step. The message is shown only when bNoPrompt is False.
            If iLastID = 0 Then

                If bNoPrompt = False Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90196), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub

            End If

        Else

            ' The customer was found in the current archive. Its first record seeds the result,
            ' and the same walk follows.
            strID = Trim(sx_GetString(StringTable.GetString2(29616)))
            iLastID = Val(strID)
            strIDContoFatture = sx_GetString(StringTable.GetString2(77356))


            Do While True

                Select Case Me.SearchMode
                    Case 1
                        Call sx_Select(BatchRunner.Setting112)
                    Case 2
                        Call sx_Select(BatchRunner.FourthPassCursor)
                    Case 3
                        Call sx_Select(BatchRunner.FifthPassCursor)
                    Case 4
                        Call sx_Select(BatchRunner.Setting110)
                End Select

                If sx_Eof() Then Exit Do

                strIDCorrente = Trim(sx_GetString(StringTable.GetString2(29616)))
                rsConto = sx_GetString(StringTable.GetString2(29648))

                If Trim(strID2) = rsConto Then

                    ' The result changes only when the number differs from the last one taken, so
                    ' repeated numbers keep the first values read for them.
                    If strIDCorrente <> strID Then

                        strID = Trim(sx_GetString(StringTable.GetString2(29616)))
                        iLastID = Val(strID)

                        strCodice2 = AppState.ClientNote
                        strIDContoFatture = sx_GetString(StringTable.GetString2(77356))


                    End If

                Else

                    Exit Do

                End If


                Select Case Me.SearchMode
                    Case 1
                        Call sx_Select(BatchRunner.Setting112)
                    Case 2
                        Call sx_Select(BatchRunner.FourthPassCursor)
                    Case 3
                        Call sx_Select(BatchRunner.FifthPassCursor)
                    Case 4
                        Call sx_Select(BatchRunner.Setting110)
                End Select

                Call sx_Skip(1)

                If sx_Eof() Then Exit Do

            Loop

        End If

        Call sx_CloseAll()

        If iLastID > 0 Then


            ' Both boxes are cleared, then at most one is checked. This depends on whether the
            ' stored field matches one of two string-table values, and any other value leaves both
            ' unchecked.
            chkSplitPayment.CheckState = CheckState.Unchecked
            chkIVAEsigDiff.CheckState = CheckState.Unchecked

            If strIDContoFatture = StringTable.GetString2(16796) Then
                chkIVAEsigDiff.CheckState = CheckState.Checked
            Else
                If strIDContoFatture = StringTable.GetString2(106) Then
                    chkSplitPayment.CheckState = CheckState.Checked
                End If
            End If

        End If


        ' Both paths receive iLastID. It can still be 0 on the found-in-current path when the
        ' stored number parses as 0.
        If bNoPrompt Then

            LoadPaymentTerms(iLastID, StringTable.GetString2(50566), StringTable.GetString2(360), strCodice2)

        Else

            Call flexFatture.Focus()
            ProcessInvoice(iLastID, StringTable.GetString2(50566), StringTable.GetString2(360), strCodice2)

        End If

    End Sub
#End Region


#Region "SelectInvoiceNumber"
    ''' <summary>
    ''' Clearing IsGridFilled first means every early exit below leaves the flag False.
    ''' </summary>
    Private Sub SelectInvoiceNumber(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsFattura.Click

        Dim strID As String
        Dim strNum As String
        Dim strTxt As String


        strID = FindNextInvoiceNumber()

        Me.IsGridFilled = False


        ' A blank result from FindNextInvoiceNumber means no candidate was found, so the user is
        ' told and nothing is prepared.
        If Trim(strID) = "" Then

            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(89556), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub

        End If

        Do While True

            strTxt = InputBox(StringTable.GetString2(89714), StringTable.GetString2(89810), strID)

            ' InputBox returns an empty string both on Cancel and on empty input, and either one
            ' ends the method.
            If strTxt = "" Then

                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(89846), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub

            Else

                ' Val keeps only the leading number, so " 12abc" becomes 12 before formatting with
                ' the string-table format.
                strTxt = Val(strTxt).ToString(StringTable.GetString2(894))

                Select Case Me.SearchMode
                    Case 1
                        Call BatchRunner.RunTertiaryScanWithRetry(StringTable.GetString2(70), True)
                    Case 2
                        Call BatchRunner.RunQuaternaryScanWithRetry(StringTable.GetString2(70), True)
                    Case 3
                        Call BatchRunner.RunQuinaryScanWithRetry(StringTable.GetString2(70), True)
                    Case 4
                        Call BatchRunner.RunSenaryScanWithRetry(StringTable.GetString2(70), True)
                End Select

                ' A number that already exists triggers a prompt. Answering Cancel exits, and any
                ' other answer loops back to ask again.
                If sx_Seek(strTxt) Then

                    Call sx_Close()

                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(89894), MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If


                Else


                    ' The number just below the entered one is checked next. If it is missing, the
                    ' user is warned with that number, then either exits or is asked again.
                    strNum = (Val(strTxt) - 1).ToString(StringTable.GetString2(894))
                    If sx_Seek(strNum) = False Then

                        Call sx_Close()

                        If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(89962) & strNum, MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                            Exit Sub
                        End If

                    Else

                        If sx_Seek(strTxt) Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(89894), MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Exit Sub
                            End If
                            Call sx_Close()

                        Else

                            Call sx_Close()
                            ' The entered number is accepted only when it does not exist and its
                            ' predecessor does.
                            Exit Do

                        End If

                    End If


                End If

            End If

        Loop

        ' IsGridFilled and InvoiceNumberBox are set only for the duration of the PrepareForm call,
        ' then reset.
        Me.IsGridFilled = True
        InvoiceNumberBox.Text = strTxt
        Call PrepareForm(Me.cmdOK, New System.EventArgs())
        Me.IsGridFilled = False
        InvoiceNumberBox.Text = ""

    End Sub
#End Region


#Region "FindNextInvoiceNumber"
    ''' <summary>
    ''' Walks the numbers in tag order and returns the first gap as previous + 1. For example, 1, 2,
    ''' 2, 3, 5 yields 4, because an equal number or a step of one keeps walking. Reaching the end
    ''' without a gap returns "".
    ''' </summary>
    Private Function FindNextInvoiceNumber() As String
        FindNextInvoiceNumber = ""

        Dim strID As String
        Dim strID1 As String
        Dim strTemp As String

        Select Case Me.SearchMode
            Case 1
                BatchRunner.RunTertiaryScanWithRetry("", True)
            Case 2
                BatchRunner.RunQuaternaryScanWithRetry("", True)
            Case 3
                BatchRunner.RunQuinaryScanWithRetry("", True)
            Case 4
                BatchRunner.RunSenaryScanWithRetry("", True)
        End Select

        Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Call sx_GoTop()

        strTemp = ""

        strID = StringTable.GetString2(90112)

        Do While True

            If sx_Eof() Then Exit Do

            strID1 = Trim(sx_GetString(StringTable.GetString2(29616)))

            ' While strID still holds its starting string-table value or parses to 0, the current
            ' number is adopted without a gap test.
            If strID = StringTable.GetString2(90112) Or Val(strID) = 0 Then
                strID = strID1
            ElseIf Val(strID1) <> Val(strID) + 1 And Val(strID1) <> Val(strID) Then

                strTemp = (Val(strID) + 1).ToString(StringTable.GetString2(894))
                Exit Do

            End If

            strID = strID1
            Call sx_Skip(1)

        Loop

        ' The data is closed on every path before the result is returned.
        Call sx_CloseAll()

        FindNextInvoiceNumber = strTemp

    End Function
#End Region


#Region "Fields"

#End Region

End Class
End Namespace
