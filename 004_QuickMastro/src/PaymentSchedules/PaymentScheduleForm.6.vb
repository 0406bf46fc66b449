' Handles part of the payment schedule form's input: choosing a cash or account code through a
' lookup dialog, reading the total when the field is validated, and F10 as a shortcut for OK.
' ApplySelection works through the shared SessionState.AppState fields. It sets the code, a marker
' description, the lookup table and eight filters before the lookup, and afterwards reads the code
' and description back into the text boxes. In the cash branch the filters come from records of a
' table read with the Apollo sx_ calls, which open the table, walk it from the top and close it,
' in that order.
Imports System.ComponentModel
Imports Apollo

Namespace PaymentSchedules
Partial Friend Class PaymentScheduleForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tipo picks one of two branches by string comparison. Any other value leaves AppState as it
    ''' was, but the lookup still runs and its result is copied into no control.
    ''' </summary>
    Private Sub ApplySelection(codice As String, tipo As String)
        Dim Riga As Integer
        Dim varContenuto As String
        Dim varValore As String
        Dim wRiga As Integer

        Dim fPersona As New AccountLookup.AccountLookupForm

        If tipo = Resources2.StringTable.GetString2(682204) Then
            codice = txtCodCassa.Text
            SessionState.AppState.CurrentCode = codice
            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
            SessionState.AppState.MultiSelect = False

            ' Every filter slot is first reset to the same value, so slots that no matching record
            ' fills keep it.
            SessionState.AppState.Filter1 = Resources2.StringTable.GetString2(682218)
            SessionState.AppState.Filter2 = Resources2.StringTable.GetString2(682218)
            SessionState.AppState.Filter3 = Resources2.StringTable.GetString2(682218)
            SessionState.AppState.Filter4 = Resources2.StringTable.GetString2(682218)
            SessionState.AppState.Filter5 = Resources2.StringTable.GetString2(682218)
            SessionState.AppState.Filter6 = Resources2.StringTable.GetString2(682218)
            SessionState.AppState.Filter7 = Resources2.StringTable.GetString2(682218)
            SessionState.AppState.Filter8 = Resources2.StringTable.GetString2(682218)

            SessionState.AppState.LookupTable = Resources2.StringTable.GetString2(82)

            Call Data.BatchRunner.OpenReportOutputTextTable("", True)

            ApolloAPI.sx_GoTop()
            Riga = 1

            ' Each record whose upper-cased field matches fills the next filter slot in order.
            ' Riga counts only matches, so with ten matches the 9th and 10th still increment Riga
            ' but fall through the Select and set nothing.
            Do Until ApolloAPI.sx_Eof() <> 0

                varValore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256366)).Trim
                varContenuto = UCase(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(586474)).Trim)

                If varContenuto = Resources2.StringTable.GetString2(82) Then
                    Select Case Riga
                        Case 1
                            SessionState.AppState.Filter1 = varValore
                        Case 2
                            SessionState.AppState.Filter2 = varValore
                        Case 3
                            SessionState.AppState.Filter3 = varValore
                        Case 4
                            SessionState.AppState.Filter4 = varValore
                        Case 5
                            SessionState.AppState.Filter5 = varValore
                        Case 6
                            SessionState.AppState.Filter6 = varValore
                        Case 7
                            SessionState.AppState.Filter7 = varValore
                        Case 8
                            SessionState.AppState.Filter8 = varValore
                    End Select

                    Riga = Riga + 1

                End If
                ApolloAPI.sx_Skip(1)
            Loop

            ApolloAPI.sx_Close()

        End If

        If tipo = Resources2.StringTable.GetString2(682232) Then
            codice = txtCodCliForni.Text

            SessionState.AppState.Filter1 = ""
            SessionState.AppState.Filter2 = ""
            SessionState.AppState.Filter3 = ""
            SessionState.AppState.Filter4 = ""
            SessionState.AppState.Filter5 = ""
            SessionState.AppState.Filter6 = ""
            SessionState.AppState.Filter7 = ""
            SessionState.AppState.Filter8 = ""
            SessionState.AppState.MultiSelect = False

            ' Only the first two characters of CodePrefix decide which lookup table is used; both
            ' arms set the same code and description.
            If Mid(CodePrefix, 1, 2) = Resources2.StringTable.GetString2(59224) Then
                SessionState.AppState.CurrentCode = codice
                SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
                SessionState.AppState.LookupTable = Resources2.StringTable.GetString2(330)
            Else
                SessionState.AppState.CurrentCode = codice
                SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
                SessionState.AppState.MultiSelect = False
                SessionState.AppState.LookupTable = Resources2.StringTable.GetString2(58)
            End If
        End If
        codice = Replace(codice, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
        ' The dialog is shown only when LookupItemCode returns an empty string and the description
        ' still holds the marker value written earlier in this method.
        If fPersona.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then fPersona.ShowDialog(Me)
        End If
        ' fPersona is disposed right after use; everything read afterwards comes from AppState,
        ' not from the form.
        fPersona.Dispose()

        Dim varCodCliFor As String

        varCodCliFor = SessionState.AppState.CurrentCode

        If tipo = Resources2.StringTable.GetString2(682204) Then
            txtCodCassa.Text = SessionState.AppState.CurrentCode
            txtDeskCassa.Text = SessionState.AppState.CurrentDescription

            ' The chosen cash code is written into column 4 of every schedule row; with zero rows
            ' the loop does nothing.
            For wRiga = 0 To (flexScadenze.RowCount - 1)

                flexScadenze.TextMatrix(wRiga, 4) = txtCodCassa.Text

            Next wRiga
        End If

        If tipo = Resources2.StringTable.GetString2(682232) Then
            txtCodCliForni.Text = SessionState.AppState.CurrentCode
            txtDeskCliForni.Text = SessionState.AppState.CurrentDescription
        End If

    End Sub

    ''' <summary>
    ''' Val reads only the leading numeric part of the normalized text, with '.' as the decimal
    ''' point, so text that does not start with a number gives a TotalAmount of 0. e.Cancel keeps
    ''' its incoming value, so this handler never blocks focus from leaving the field.
    ''' </summary>
    Private Sub ValidateTotal(sender As Object, e As CancelEventArgs) Handles txtTotale.Validating
        Dim Cancel As Boolean = e.Cancel
        Dim testo As String = txtTotale.Text
        Dim valore As String = Formatting.AmountFormatter.NormalizeDecimalText(testo)
        txtTotale.Text = testo
        TotalAmount = CDec(Val(valore))
        e.Cancel = Cancel
    End Sub

    Private Sub HandleDueDateCellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexScadenze.CellContentClick

    End Sub

    Private Sub HandleFormKeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' F10 is marked handled and its keypress suppressed, so the key does not also reach the
        ' focused control. PerformClick then raises cmdOK's Click as a mouse click would.
        If e.KeyCode = Keys.F10 Then

            e.Handled = True
            e.SuppressKeyPress = True
            cmdOK.PerformClick()

        Else


        End If

    End Sub


End Class
End Namespace
