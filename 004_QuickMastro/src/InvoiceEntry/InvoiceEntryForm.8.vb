' Validates the registration-date field when it loses focus, and rejects a bad date by setting the
' Validating event's Cancel flag. Nothing is checked while loading or printing. Otherwise the text
' is normalized to dd/MM/yyyy and then tested in turn: it must parse as a date, pass IsValidCode,
' pass the configured-dates check, pass the closed-year check and pass the provisional month-close
' check. The first failure shows a message and puts focus back on the field.
Imports QuickMastro

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub ValidateRegistrationDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataReg.Validating

        Dim myRet As Integer
        Dim bCancel As Boolean = e.Cancel
        ' Any Cancel value already on the event is dropped, and the result is written back only at
        ' L1.
        bCancel = False

        ' A runtime error in formatting or in any check jumps to L0, which resets the field and
        ' cancels.
        On Error GoTo L0
        Dim cDtChiusTest As String
        Dim strmvctrl As DateFormatter = New DateFormatter()

        If IsLoading = False And IsPrinting = False Then
            mskDataReg.Text = strmvctrl.Format(mskDataReg.Text, "dd/MM/yyyy")

            If IsDate(mskDataReg.Text) = False Then
                MsgBox("Data errata...", MsgBoxStyle.Exclamation, Tt1)
                mskDataReg.Text = SessionState.AppState.CurrentDateTimeText
                bCancel = True
                mskDataReg.Focus()
                GoTo L1
            End If

            DateText = mskDataReg.Text 'Data x controlli
            If AmountTools.AppHelpers.IsValidCode(mskDataReg.Text) = False Then
                MsgBox("Data non coerente con la data di sistema...", MsgBoxStyle.Information, Tt1)
                mskDataReg.Text = SessionState.AppState.CurrentDateTimeText
                bCancel = True
                mskDataReg.Focus()
            Else
                Calculations.DateChecks.CheckAgainstConfiguredDates(DateText, myRet)
                ' A result of 3 rejects the date, but only when neither importing nor IsLoading2
                ' is set.
                If myRet = 3 And IsImporting = False And IsLoading2 = False Then
                    MsgBox("Data uguale o inferiore a quella di CHIUSURA DEFINITIVA SCADENZE  ... Corregere il flusso della procedura",
                           MsgBoxStyle.Exclamation, Tt1)
                    mskDataReg.Text = SessionState.AppState.CurrentDateTimeText
                    bCancel = True
                    mskDataReg.Focus()
                Else
                    ' A trimmed value of length 4 gives "/12/". Any other length appends its fifth
                    ' character, so "ABCD1" gives "/12/1".
                    cDtChiusTest = Trim(DefaultDocType)
                    If Len(cDtChiusTest) = 4 Then
                        cDtChiusTest = "/12/"
                    Else
                        cDtChiusTest = "/12/" & Mid(cDtChiusTest, 5, 1)
                    End If

                    Calculations.DateChecks.CheckRemoteCode(DateText, myRet, cDtChiusTest)
                    If myRet = 3 Then
                        MsgBox("Data deve essere maggiore rispetto all'ultimo anno chiuso definitivamente... Corregere il flusso della procedura",
                               MsgBoxStyle.Exclamation, Tt1)
                        ' Unlike the earlier failures, the entered text is kept here rather than
                        ' reset.
                        bCancel = True
                        mskDataReg.Focus()
                    Else
                        ' Clears the result left by the closed-year check before the month-close
                        ' test.
                        myRet = 0
                        Calculations.DateChecks.CheckRemoteExpiry(DateText, myRet)
                        If myRet = 3 Then
                            MsgBox("Mese chiuso provvisoriamente  ... Corregere il flusso della procedura",
                                   MsgBoxStyle.Exclamation, Tt1)
                            bCancel = True
                            mskDataReg.Focus()
                        End If
                    End If
                End If
            End If
        End If
        GoTo L1
L0:
        MsgBox("Errore numero: ", MsgBoxStyle.Exclamation, Tt1)
        mskDataReg.Text = SessionState.AppState.CurrentDateTimeText
        bCancel = True
        mskDataReg.Focus()
L1:
        ' This is the single exit, so every path reports its outcome here.
        e.Cancel = bCancel
    End Sub

End Class
End Namespace
