' Validates the registration date typed into mskDataReg when the control loses focus. It first
' reformats the text and checks that it is a date and a valid code, then runs the configured-date
' check, the remote code check and the remote expiry check in that order, stopping at the first
' rejection. RegistrationDate is set once the text parses as a date, and the DateChecks calls
' receive it. Every failure shows a message, refocuses the control and cancels the event; some
' also reset the text to AppState.CurrentDateTimeText.
Imports AmountTools
Imports Calculations
Imports QuickMastro
Imports SessionState

Namespace Invoicing5
    Partial Friend Class InvoiceEntryForm
        Inherits Form


        Private Sub ValidateBeforeClose(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskDataReg.Validating

            ' The incoming value is discarded at once; the local result is written back to
            ' e.Cancel at EventExitSub on every path.
            Dim Cancel As Boolean = e.Cancel

            ' Filled in by the DateChecks calls, and a value of 3 is treated as a rejection.
            Dim ritornoTM As Integer = 0


            Cancel = False

            ' Any runtime error while formatting or checking lands in ErrorHandler, which reports
            ' it as an invalid date.
            On Error GoTo ErrorHandler

            Dim libVb As New DateFormatter

            ' When the form is locked or closing, no check runs and the event is never cancelled.
            If Not IsLocked And Not IsClosing Then
                mskDataReg.Text = libVb.Format(mskDataReg.Text, "dd/mm/yyyy")

                If Not IsDate(mskDataReg.Text) Then
                    MsgBoxOverrides.MsgBox("Data Non Valida", MsgBoxStyle.Exclamation, strNomeOspedale)

                    mskDataReg.Text = AppState.CurrentDateTimeText

                    Cancel = True
                    mskDataReg.Focus()
                    GoTo EventExitSub
                Else
                    RegistrationDate = mskDataReg.Text
                End If

                If Not AppHelpers.IsValidCode(mskDataReg.Text) Then
                    MsgBoxOverrides.MsgBox(ErroreDurantePrenotazione, MsgBoxStyle.Information, strNomeOspedale)

                    mskDataReg.Text = AppState.CurrentDateTimeText

                    Cancel = True
                    mskDataReg.Focus()
                Else

                    Call DateChecks.CheckAgainstConfiguredDates(RegistrationDate, ritornoTM)
                    ' If HideOnClose or AbortOnFailure is set, this rejection is ignored and the
                    ' remote checks still run.
                    If ritornoTM = 3 And Not HideOnClose And Not AbortOnFailure Then
                        MsgBoxOverrides.MsgBox("La data selezionata è inferiore alla data di consegna" & vbCrLf & "Selezionare una data successiva", MsgBoxStyle.Exclamation, strNomeOspedale)

                        Cancel = True
                        mskDataReg.Focus()
                    Else

                        Dim tmpIdentSessTrim As String
                        tmpIdentSessTrim = Trim(CurrentUser)
                        ' A four-character trimmed user gives PS & "0", and a longer one appends
                        ' its fifth character, so user "ABCD7" gives PS & "07".
                        If Len(tmpIdentSessTrim) = 4 Then
                            tmpIdentSessTrim = PS & "0"
                        Else
                            tmpIdentSessTrim = PS & "0" & Mid(tmpIdentSessTrim, 5, 1)
                        End If
                        Call DateChecks.CheckRemoteCode(RegistrationDate, ritornoTM, tmpIdentSessTrim)
                        If ritornoTM = 3 Then
                            MsgBoxOverrides.MsgBox("Attenzione, non è possibile generare il referto in data precedente a quella odierna", MsgBoxStyle.Exclamation, strNomeOspedale)

                            Cancel = True
                            mskDataReg.Focus()
                        Else

                            ' Cleared so that a value left by CheckRemoteCode is not read as an
                            ' expiry rejection.
                            ritornoTM = 0
                            Call DateChecks.CheckRemoteExpiry(RegistrationDate, ritornoTM)
                            If ritornoTM = 3 Then
                                MsgBoxOverrides.MsgBox("Attenzione, non è possibile generare il referto in data futura", MsgBoxStyle.Exclamation, strNomeOspedale)

                                Cancel = True
                                mskDataReg.Focus()
                            End If
                        End If
                    End If

                End If
            End If

            ' Skips ErrorHandler on the normal path.
            GoTo EventExitSub

ErrorHandler:
            MsgBoxOverrides.MsgBox("Data non valida", MsgBoxStyle.Exclamation, strNomeOspedale)
            mskDataReg.Text = AppState.CurrentDateTimeText

            Cancel = True
            mskDataReg.Focus()

EventExitSub:
            e.Cancel = Cancel
        End Sub


    End Class
End Namespace
