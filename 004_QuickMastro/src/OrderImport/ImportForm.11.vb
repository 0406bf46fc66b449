' Checks the two date-filter text boxes on the import form and turns control characters in a
' string into spaces. Each validator compares characters 9–10 of its box's text with
' SessionState.AppState.ClientNote. On a mismatch it shows a critical message and overwrites the
' text with an AppState value. It never sets e.Cancel, so focus still leaves the box.
Namespace OrderImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form


    Private Sub Filter1Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataFiltro1.Validating

        If Mid(txtDataFiltro1.Text, 9, 2) = SessionState.AppState.ClientNote Then
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Valore non ammesso: " + Resources2.StringTable.GetString2(2238) + txtDataFiltro1.Text, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            txtDataFiltro1.Text = SessionState.AppState.CurrencyCode

        End If

    End Sub

    Private Sub Filter2Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataFiltro2.Validating
        If Mid(txtDataFiltro2.Text, 9, 2) = SessionState.AppState.ClientNote Then
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Valore non ammesso: " + Resources2.StringTable.GetString2(2238) + txtDataFiltro2.Text, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            txtDataFiltro2.Text = SessionState.AppState.CurrencySymbol
        End If
    End Sub


    Private Function BlankControlCharacters(Stringa As String) As String
        BlankControlCharacters = Stringa
        Dim sRitorno
        Dim Carattere As String
        ' The result starts as spaces of the input's length and is filled one position at a time,
        ' so the output is always as long as the input.
        Dim BID = Space(Len(Stringa))
        If Stringa <> vbNullString Then
            For n = 1 To Len(Stringa)
                Carattere = Mid(Stringa, n, 1)
                ' Any character with a code below 32 becomes a space, so "a" & vbTab & "b" gives
                ' "a b".
                If Asc(Carattere) < 32 Then
                    Mid(BID, n, 1) = " "
                    sRitorno = Asc(Carattere)
                Else
                    Mid(BID, n, 1) = Carattere
                End If
            Next
        End If
        ' For empty input the loop is skipped and Space(0) returns an empty string.
        BlankControlCharacters = BID
    End Function
End Class
End Namespace
