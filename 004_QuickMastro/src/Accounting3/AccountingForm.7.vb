' Handles the accounting form: on load it decides whether a resume button can be shown, a grid
' click copies the cell text into a text box, and the send command emails one invoice as a PDF. To
' send, the method scans the grid rows that are marked and checks that they share one invoice
' number and a valid address. It then exports a temporary PDF and reads mail settings through the
' sx_ calls, which run between sx_Go and a close call. Finally it fills a locked EmailSenderForm
' and deletes the PDF once the dialog closes.
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports SessionState
Imports Resources2
Imports EmailSender
Imports CodeValues

Namespace Accounting3
Partial Class AccountingForm
    Inherits System.Windows.Forms.Form

#Region "Funzioni"

    ''' <summary>
    ''' The sx_Go and sx_Close calls bracket the two sx_GetString reads, so settings are read only
    ''' while that context is open.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BatchRunner.OpenReportAmountColumnTable("", True)
        sx_Go(1)
        Dim NomeFileCheckPaypal As String

        Dim NomeMese_Paypal As String = sx_GetString(StringTable.GetString2(264736))
        NomeFileCheckPaypal = sx_GetString(StringTable.GetString2(264750))

        sx_Close()

        ' Characters 3–4 of the value are compared with ClientNote, and on a match the whole
        ' number is lowered by one. For example, "1205" with ClientNote "05" becomes "1204", which
        ' gives a resume code of "04".
        If Val(Mid(NomeFileCheckPaypal, 3, 2)) = Val(AppState.ClientNote) Then
            NomeFileCheckPaypal = Str(Val(NomeFileCheckPaypal) - 1).Trim
        End If

        ' The two-character code is appended to the AppState parts to build the folder path of
        ' PApstr.mdb. If that file is missing, the code is cleared and the resume button is
        ' hidden, although its caption is still set.
        _lastResumeCode = Mid(NomeFileCheckPaypal, 3, 2)
        Dim FrPath As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty &
                AppState.ButtonSelectText & _lastResumeCode & "\PApstr.mdb"
        If Not File.Exists(FrPath) Then
            _lastResumeCode = ""
        End If
        If _lastResumeCode = "" Then
            btnRipresaScad.Visible = False
        End If

        btnRipresaScad.Text = "Ripresa invio email da mese di " & _lastResumeCode

    End Sub

    Private Sub OnGridCellClick(ByVal sender As System.Object,
                               ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellClick
        ' Clicks that raise an exception, such as a header cell with a negative row index, are
        ' ignored and the text box is left unchanged.
        Try

            Dim NomeFunzione = FlexConti.TextMatrix(e.RowIndex, e.ColumnIndex).TrimEnd
            txtSelezioneClick.Text = NomeFunzione
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnSendInvoicesClick(ByVal sender As System.Object,
                                               ByVal e As System.EventArgs) Handles cmdSendEmail.Click
        Dim nfattura, numcliente As String
        Dim progr As Integer
        ' An empty grid stops the send before anything is exported or read.
        If FlexConti.RowCount < 1 Then
            MsgBox("Nessun dato presente", vbInformation, StringTable.GetString2(1720))
            Exit Sub
        End If
        progr = 0
        Dim v_subject As String = StringTable.GetString2(8578)
        Dim subject As String = StringTable.GetString2(8578)
        Dim nRow As String = StringTable.GetString2(8578)
        Dim nTarga As String = StringTable.GetString2(8578)
        Dim Ncliente As String = StringTable.GetString2(8578)
        For row As Integer = 0 To FlexConti.RowCount - 1
            ' Only rows whose column 0 evaluates to -1 take part in the send.
            If Val(FlexConti.TextMatrix(row, 0)) = -1 Then
                ' While v_subject still evaluates to -1, the invoice number, address, row number
                ' and customer are taken from the current marked row. Each later marked row is
                ' checked against those values.
                If Val(v_subject) = -1 Then
                    v_subject = FlexConti.TextMatrix(row, 5).Trim
                    subject = FlexConti.TextMatrix(row, 26).TrimEnd
                    nRow = FlexConti.TextMatrix(row, 2).TrimEnd
                    Ncliente = FlexConti.TextMatrix(row, 14).TrimEnd
                    ' Substring(7) needs an invoice number of at least seven characters, or it
                    ' throws.
                    nTarga = v_subject.Substring(7).TrimEnd
                End If
                nfattura = FlexConti.TextMatrix(row, 5).Trim
                ' The address tested is always the one captured from column 26 of the first marked
                ' row. If it is invalid, the method aborts and shows that row's details.
                If Not Mod_VARIE_ETS.isEmail(subject) Then
                    nfattura = FlexConti.TextMatrix(row, 5)
                    numcliente = FlexConti.TextMatrix(row, 3)
                    nRow = FlexConti.TextMatrix(row, 2)
                    Dim nomeCliente = FlexConti.TextMatrix(row, 17)
                    Dim Rag1 = FlexConti.TextMatrix(row, 13)
                    MsgBox("Indirizzo email " & subject & " non valido" & Rag1 & StringTable.GetString2(480) + nRow + StringTable.GetString2(689116) + nomeCliente + " - " + nfattura + StringTable.GetString2(480) + numcliente, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                    Exit Sub
                Else
                    ' A differing invoice number asks the user what to do: No cancels, and Yes
                    ' stops the scan and sends using the rows counted so far.
                    If v_subject <> nfattura Then
                        If MsgBox("La fattura doveva essere la stessa " & subject, vbCritical + vbYesNo + vbQuestion, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            Exit Sub
                        Else
                            Exit For
                        End If
                    Else
                        progr += 1
                    End If
                End If
            End If
        Next
        ' progr counts marked rows that matched, so zero means nothing was marked.
        If progr = 0 Then
            MsgBox("Nessun dato presente", vbInformation, StringTable.GetString2(1720))
            Exit Sub

        End If
        ' GetTempFileName creates the file, so it is deleted first, and only its unique name is
        ' reused.
        Dim tempCreated As String = IO.Path.GetTempFileName
        Try
            IO.File.Delete(tempCreated)
        Catch ex As Exception

        End Try
        ' The name is lowercased and its extension changed to pdf, then the base name is replaced.
        ' For example, tmp3f.tmp becomes Fatt_Port_ followed by the invoice number without quotes,
        ' with a .pdf extension.
        Dim tempFileName As String = tempCreated.ToLower.Replace(".tmp", ".pdf")
        Dim tempNoExt As String = IO.Path.GetFileNameWithoutExtension(tempFileName)
        tempFileName = tempFileName.Replace(tempNoExt & ".", "Fatt_Port_" & v_subject.Trim.Replace(Chr(34), "") & ".")
        ExportToFile(tempFileName)
        ' The export result is judged only by whether the file exists. If it does not, the user is
        ' told the invoice is missing or still being processed.
        If IO.File.Exists(tempFileName) Then
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)
            Dim varSMTPUsername As String = sx_GetString(StringTable.GetString2(79050)).Trim
            Dim varSMTPPort As String = sx_GetString(StringTable.GetString2(154096)).Trim
            Dim varSMTPReplyTo As String = sx_GetString(StringTable.GetString2(426042)).Trim
            Dim varSenderEmail As String = sx_GetString(StringTable.GetString2(127638)).Trim
            Dim varSMTPServer As String = sx_GetString(StringTable.GetString2(426052)).Trim
            Dim varSMTPPassword As String = sx_GetString(StringTable.GetString2(426090)).Trim
            Dim varSMTPCiphered As String = sx_GetString(StringTable.GetString2(426070)).Trim
            Dim varSMTPDecoded As String = Trim(DataHelper.DecodeFiscalCode(varSMTPCiphered, False))
            sx_CloseAll()

            ' The form is given fixed values, and the subject, recipient, attachment, Bcc and SMTP
            ' server are disabled so the user cannot change them.
            Dim sf As New EmailSenderForm
            sf.SetData()
            sf.MakeFoto = True
            Dim SHOWFORM = True
            With sf
                .txtCC.Text = ""
                .textSenderEmail.Text = varSenderEmail
                .textSenderName.Text = varSenderEmail
                .txtReplyTo.Text = varSenderEmail
                ' An invoice number starting with a double quote selects the payment-applied
                ' wording; any other number gets the plain invoice subject and body.
                If Mid(v_subject, 1, 1) = Chr(34) Then

                    .textBody.Text = "Incasso: " & nTarga & vbCrLf & vbCrLf
                    .textBody.Text = .textBody.Text & "Abbiamo applicato il vostro pagamento della fattura numero "
                    .textBody.Text = .textBody.Text & " " & vbCrLf & vbCrLf
                    .textBody.Text = .textBody.Text & "ante data " & varSenderEmail & StringTable.GetString2(13780) & StringTable.GetString2(691020)
                    .textSubject.Text = "Applicazione pagamento fattura num. " & nRow & StringTable.GetString2(59834) & Ncliente
                Else
                    .textBody.Text = "Incasso: " & nTarga & StringTable.GetString2(691182)
                    .textSubject.Text = "Fattura Num. " & nRow & StringTable.GetString2(59834) & Ncliente
                End If

                .textSubject.Enabled = False
                .listAttachments.Items.Add(tempFileName)
                .listAttachments.Enabled = False
                .textToEmail.Text = subject
                .textToEmail.Enabled = False
                .txtBcc.Text = ""
                .txtBcc.Enabled = False
                .textSMTPServer.Text = varSMTPServer
                .textSMTPServer.Enabled = False
                .MakeFoto = True
                .helpFatturazione.Visible = True
                .cmdAllegato.Enabled = False
                .cmdReset.Enabled = False
                If Not SHOWFORM Then
                    .cmdSend.Visible = False
                End If

            End With
            If SHOWFORM Then
                sf.CurrentCode = v_subject
                sf.Text = "Invio nuova Fattura Elettronica"
                sf.ShowDialog()
                ' On ExitCode 27 the form is disposed and the method returns before the temporary
                ' PDF is deleted.
                If sf.ExitCode = 27 Then
                    sf.Dispose()
                    Exit Sub
                End If
            End If
            sf.Dispose()
            ' Failure to delete the temporary PDF is ignored, so the send result does not depend
            ' on cleanup.
            If IO.File.Exists(tempFileName) Then
                Try
                    IO.File.Delete(tempFileName)
                Catch ex As Exception

                End Try
            End If
        Else
            MsgBox("La fattura non esiste o e' in corso fatturazione", vbInformation, StringTable.GetString2(1720))
            Exit Sub
        End If

    End Sub
#End Region
End Class
End Namespace
