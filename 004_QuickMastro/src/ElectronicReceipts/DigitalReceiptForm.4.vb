' Implements the digital receipt dialog: on load it shows the sale total, can email a copy of the
' receipt, and in return mode sends a refund or a cancellation for an earlier receipt. Both return
' handlers run the same gate of checks (receipt number length, attempt counter, VAT number match,
' confirmation text) before calling ReceiptSubmitter. They then walk each returned result:
' failures are shown, and each success is appended to a periodic log file and shown.
' ShowReturnMode sets IsRefund, which RefreshTotal reads on Load, so it needs to run before the
' form first loads.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports QuickMastro
Imports QuickMastro.DocCommercialeAdE

Namespace ElectronicReceipts
Partial Friend Class DigitalReceiptForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides rather than closes, so the caller can still read IsConfirmed as False from the live
    ''' form.
    ''' </summary>
    Private Sub HandleCancelClick(sender As Object, e As MouseEventArgs) Handles btnAnnulla.ClickButtonArea
        IsConfirmed = False
        Me.Hide()
    End Sub

    Public Sub ApplyMessage(sDENOMINAZIONE As String)
    End Sub

    ''' <summary>
    ''' Runs on Load; in return mode the total box is left untouched, and with no Sale it stays as
    ''' designed.
    ''' </summary>
    Private Sub RefreshTotal(sender As Object, e As EventArgs) Handles Me.Load
        If IsRefund = False Then
            If Sale IsNot Nothing Then txtTotale.Text = Sale.TotalAmount.ToString("0.00")
        End If
    End Sub


    Private Sub HandleCloseClick(sender As Object, e As MouseEventArgs) Handles cmdClose.ClickButtonArea
        Me.Hide()
    End Sub

    Private Sub SendEmailClick(sender As Object, e As MouseEventArgs) Handles btnInviaCopia.ClickButtonArea

        If IsValidEmail(txtEmailCliente.Text) Then
            ' Declares five slots (0 to 4), but only 0 to 3 get the sender's name, VAT, street and
            ' city lines; slot 4 stays Nothing.
            Dim zmitt(4) As String
            zmitt(0) = txtDenominazione_Emi.Text.Trim
            zmitt(1) = "PIVA: " & txtPIVA_Emi.Text.Trim
            zmitt(2) = txtIndirizzo_Emi.Text.Trim & ", " & txtNumCivico_Emi.Text.Trim
            zmitt(3) = txtCAP_Emi.Text.Trim & ", " & txtComune_Emi.Text.Trim & ", " & txtProv_Emi.Text.Trim

            Dim w As New EmailSender.EmailSenderForm

            w.IsComposing = True
            w.ComposeEmail(txtEmailCliente.Text, _loginName, _receiptFilter, Recipients, MaxAmount, DiscountAmount2, TaxAmount2, PaidAmount, DiscountAmount, zmitt)
            ' A positive _maxRecipients on the email form is the only sign read here that the mail
            ' went out.
            If w._maxRecipients > 0 Then lblEmailInviata.Text = "E-mail inviata."
        Else
            MessageBox.Show("Indirizzo e-mail non valido.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Function IsValidEmail(ByVal eml As String) As Boolean
        Dim x As New Regex("^[A-Z0-9_'%=+!`#~$*?^{}&|-]+([\.][A-Z0-9_'%=+!`#~$*?^{}&|-]+)*@[A-Z0-9-]+(\.[A-Z0-9-]+)+$", RegexOptions.IgnoreCase)
        IsValidEmail = x.IsMatch(eml)
    End Function

    Private Sub HandleNoOpClick(sender As Object, e As MouseEventArgs) Handles btnConfiguraModelli.ClickButtonArea

    End Sub

    Private Sub HandleResetClick(sender As Object, e As MouseEventArgs) Handles btnLogs.ClickButtonArea, btnLog2.ClickButtonArea
        ReturnReceiptSubmission.ReceiptSubmitter.ShowShellError()
    End Sub

    Private Sub HandleDismissClick(sender As Object, e As MouseEventArgs) Handles cmdClose2.ClickButtonArea
        Me.Hide()
    End Sub

    Private Sub SubmitReturnClick(sender As Object, e As MouseEventArgs) Handles cmdReso.ClickButtonArea

        ' Val reads leading digits only, so blank or non-numeric text gives 0 and is refused here.
        If Val(txtImportoReso.Text) <= 0 Then
            MsgBox("Devi indicare un importo maggiore di 0.", MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)
            Exit Sub
        End If

        ' After trimming, the original receipt number must be at least 17 characters; shorter
        ' input stops before any counter or credential check.
        If Trim(txtNumScontrinoPrec.Text).Length < 17 Then
            MsgBox("Devi indicare il numero dello scontrino d'origine.", MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            Exit Sub
        End If


        ' The counter goes up before the later checks run, so a failed VAT or confirmation check
        ' still uses an attempt. With a limit of 3, counts 0 to 3 pass and the next click is
        ' refused.
        If ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount > Val(txtTentativi.Text) Then
            MsgBox("Numero di tentativi di inserimento credenziali superati.", MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            Exit Sub
        Else
            ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount += 1
        End If


        If txtPIVA_Emi.Text.Trim <> txtPIVA_EMI_SCODIG.Text.Trim Then
            MsgBox("La partita IVA sulle credenziali non corrisponde.  " & txtPIVA_Emi.Text & " <> " & txtPIVA_EMI_SCODIG.Text, MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)

            IsConfirmed = False
            Exit Sub
        End If


        ' On a mismatch the confirmation box is cleared and focused, so the user retypes it before
        ' the next try.
        If _expectedPassword <> txtPSW_INVIO_SCODIG2.Text.Trim Then
            MsgBox("Il testo indicato per la conferma di invio dello scontrino elettronico non corrisponde al nome del negoziante registrato.", MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)

            txtPSW_INVIO_SCODIG2.Text = ""
            txtPSW_INVIO_SCODIG2.Focus()

            IsConfirmed = False
            Exit Sub
        End If

        ' Every occurrence of _espTotale is removed first, then each dot becomes _espTotale, and
        ' Val parses the result.
        Dim w As Double = Val(txtTotale.Text.Replace(_espTotale, "").Replace(".", _espTotale))
        ' Dots are stripped as thousand separators, so "1.500" reads as 1500, and a total of 1600
        ' is refused.
        Dim z As Double = Val(txtImportoMax.Text.Replace(".", ""))
        If z < w Then
            MsgBox("L'importo dello scontrino non può superare il valore inserito in Parametri generali.", MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)

            IsConfirmed = False
            Exit Sub
        End If

        Dim dc As Object = New RootObject()
        Dim pivaCedente As String = txtPIVA_EMI_SCODIG.Text
        ' When _lastError contains "IT", the VAT number goes out as typed; otherwise "IT" is
        ' appended, so "12345" becomes "12345IT".
        If _lastError.Contains("IT") Then
            pivaCedente = txtPIVA_EMI_SCODIG.Text
        Else
            pivaCedente = txtPIVA_EMI_SCODIG.Text & "IT"
        End If

        ' Day and month are zero-padded to two digits and the year to four, so day 5 of month 3
        ' gives "05/03/" followed by the year.
        Dim dataEmi As String = Date.Now.Day.ToString("00") & "/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("0000")

        ' The box's decimal sign is "." and Val always reads "." as the decimal point, so "5.50"
        ' is 5.50. Val ignores the locale and stops at the first character it can't parse.
        Dim importoReso As Decimal = Val(txtImportoReso.Text)
        Dim numScontrinoPrec As String = txtNumScontrinoPrec.Text.Trim
        Dim numTraPrec As String = ""
        ' Each element of the returned list is one outcome, handled on its own in the loop below.
        Dim dscs As List(Of Esiti.Esito) = ReturnReceiptSubmission.ReceiptSubmitter.SubmitResoDocument(dc, txtLOGIN_SCODIG.Text, txtPASSWORD_SCODIG.Text, txtPIN_SCODIG.Text, pivaCedente, importoReso, numScontrinoPrec, dataEmi)

        Dim w5 As List(Of Esiti.Esito) = dscs

        Dim msg2 As String = ""
        ' msg2 is not cleared between results, so each failure box repeats the errors of the
        ' earlier failed results.
        For Each esito As Esiti.Esito In w5
            If esito.esito = False Then
                For i As Integer = 0 To esito.errori.Count - 1
                    msg2 &= esito.errori(i).codice & ", " & esito.errori(i).descrizione & vbNewLine
                Next
                MsgBox(msg2, MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)
                ' StartedAt is stamped only on a failed result here; the cancellation handler does
                ' not stamp it.
                ReturnReceiptSubmission.ReceiptSubmitter.StartedAt = DateTime.Now
            Else
                ' The file name is the approver name plus the current year and month, so each
                ' month gets its own log.
                Dim fileLOG As String = SessionState.AppState.ApproverName & Support.Format(DateAndTime.Now, "YYMM") & ".txt"
                Dim msg As String = ""
                Dim idTrx As String = esito.idtrx
                Dim progressivo As String = esito.progressivo
                ' With several successful results the last one wins, because each pass overwrites
                ' these fields.
                LastTransactionId = esito.idtrx
                LastProgressiveNumber = esito.progressivo
                ' Padding with 30 spaces and taking 30 characters fixes the field width. The
                ' 18-character prefix plus a 17-character number makes 35, so only the first 12
                ' characters of the number are kept.
                msg &= Support.Format(DateAndTime.Now, "DD/MM/YY HH:MM:SS") & SEP & idTrx & SEP & progressivo & SEP & Mid("RESO DSCD NR.SINS " & txtNumScontrinoPrec.Text.Trim & Space(30), 1, 30) & SEP
                msg &= Space(8) & SEP
                Try
                    ' The old log text goes in front of the new line and the whole file is
                    ' rewritten, so entries stay in time order. A file error is only shown, and
                    ' the success message below still appears.
                    If File.Exists(fileLOG) Then
                        Dim _mvalueText As String = File.ReadAllText(fileLOG)
                        msg = _mvalueText & msg
                    End If
                    DataFileTools.FileHelper.LOG_WRITEALL(fileLOG, msg)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)
                End Try

                msg2 = "Esito ricezione: OK " & "IDPA: " & esito.idtrx & ", PROGRESSIVO: " & esito.progressivo
                MsgBox(msg2, MsgBoxStyle.Information, Activation.LicenseChecks.AppName & " - RICEVUTA OPERAZIONE")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the amount box, so by the time a return is sent the text already
    ''' holds Val's reading. Non-numeric text becomes "0".
    ''' </summary>
    Private Sub FormatAmountOnValidated(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtImportoReso.Validating
        Dim importoReso As Decimal = Val(txtImportoReso.Text)
        ' Str always writes "." as the decimal point and puts a leading space before positive
        ' numbers, which Trim removes. For example, "5.50" becomes "5.5".
        txtImportoReso.Text = Str(importoReso).Trim
    End Sub

    ''' <summary>
    ''' Hides the OK and Cancel buttons and the copy section, shows the digital receipt and return
    ''' sections, and resizes the form for return work.
    ''' </summary>
    Public Sub ShowReturnMode()
        IsRefund = True
        btnOK.Visible = False
        btnAnnulla.Visible = False

        GroupBoxCopia.Visible = False
        gbScontrinoDigitale.Visible = True
        ' Places the return box 110 pixels above the bottom edge of the digital receipt box,
        ' overlapping its lower part.
        GroupBoxReso.Top = gbScontrinoDigitale.Top + gbScontrinoDigitale.Height - 110
        GroupBoxReso.Visible = True
        Me.Height = 550
    End Sub

    ''' <summary>
    ''' Same gate and submission flow as SubmitReturnClick, but with no amount or maximum-total
    ''' check, and it calls SubmitResoDocumentAlt.
    ''' </summary>
    Private Sub SubmitReturnWithoutAmountClick(sender As Object, e As MouseEventArgs) Handles cmdAnnulla.ClickButtonArea
        If Trim(txtNumScontrinoPrec.Text).Length < 17 Then
            MsgBox("Devi indicare il numero dello scontrino d'origine.", MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            Exit Sub
        End If

        If ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount > Val(txtTentativi.Text) Then
            MsgBox("Numero di tentativi di inserimento credenziali superati.", MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            Exit Sub
        Else
            ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount += 1
        End If

        If txtPIVA_Emi.Text.Trim <> txtPIVA_EMI_SCODIG.Text.Trim Then
            MsgBox("La partita IVA sulle credenziali non corrisponde.  " & txtPIVA_Emi.Text & " <> " & txtPIVA_EMI_SCODIG.Text, MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)

            IsConfirmed = False
            Exit Sub
        End If


        If _expectedPassword <> txtPSW_INVIO_SCODIG2.Text.Trim Then
            MsgBox("Il testo indicato per la conferma di invio dello scontrino elettronico non corrisponde al nome del negoziante registrato.", MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)

            txtPSW_INVIO_SCODIG2.Text = ""
            txtPSW_INVIO_SCODIG2.Focus()

            IsConfirmed = False
            Exit Sub
        End If

        Dim dc As Object = New RootObject()
        Dim pivaCedente As String = txtPIVA_EMI_SCODIG.Text
        If _lastError.Contains("IT") Then
            pivaCedente = txtPIVA_EMI_SCODIG.Text
        Else
            pivaCedente = txtPIVA_EMI_SCODIG.Text & "IT"
        End If

        Dim dataEmi As String = Date.Now.Day.ToString("00") & "/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("0000")

        ' Not checked in this handler, so whatever Val reads from the amount box, 0 included, is
        ' sent.
        Dim importoReso As Decimal = Val(txtImportoReso.Text)
        Dim numScontrinoPrec As String = txtNumScontrinoPrec.Text.Trim
        Dim numTraPrec As String = ""
        Dim dscs As List(Of Esiti.Esito) = ReturnReceiptSubmission.ReceiptSubmitter.SubmitResoDocumentAlt(dc, txtLOGIN_SCODIG.Text, txtPASSWORD_SCODIG.Text, txtPIN_SCODIG.Text, pivaCedente, importoReso, numScontrinoPrec, dataEmi)

        Dim w5 As List(Of Esiti.Esito) = dscs

        Dim msg2 As String = ""
        For Each esito As Esiti.Esito In w5
            If esito.esito = False Then
                For i As Integer = 0 To esito.errori.Count - 1
                    msg2 &= esito.errori(i).codice & ", " & esito.errori(i).descrizione & vbNewLine
                Next
                MsgBox(msg2, MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)
            Else
                Dim fileLOG As String = SessionState.AppState.ApproverName & Support.Format(DateAndTime.Now, "YYMM") & ".txt"
                Dim msg As String = ""
                Dim idTrx As String = esito.idtrx
                Dim progressivo As String = esito.progressivo
                LastTransactionId = esito.idtrx
                LastProgressiveNumber = esito.progressivo
                msg &= Support.Format(DateAndTime.Now, "DD/MM/YY HH:MM:SS") & SEP & idTrx & SEP & progressivo & SEP & Mid("RESO DSCD NR.SINS " & txtNumScontrinoPrec.Text.Trim & Space(30), 1, 30) & SEP
                msg &= Space(8) & SEP
                Try
                    If File.Exists(fileLOG) Then
                        Dim _mvalueText As String = File.ReadAllText(fileLOG)
                        msg = _mvalueText & msg
                    End If
                    DataFileTools.FileHelper.LOG_WRITEALL(fileLOG, msg)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)
                End Try


                msg2 = "Esito ricezione: OK " & "IDPA: " & esito.idtrx & ", PROGRESSIVO: " & esito.progressivo
                MsgBox(msg2, MsgBoxStyle.Information, Activation.LicenseChecks.AppName & " - RICEVUTA OPERAZIONE")
                ' Cleared only after a success, so a repeat submission needs the original receipt
                ' number typed again.
                txtNumScontrinoPrec.Text = ""
            End If
        Next


    End Sub
End Class
End Namespace
