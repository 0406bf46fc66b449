' Fills in the description fields next to code boxes on the VAT form. Four Validating handlers
' share one pattern. Each is guarded by the form's _isBusy flag and turns the typed text into a
' three-character key. It then opens a table through Data.BatchRunner, seeks the key with the
' Apollo API, writes the read description into a paired text box and closes the table.
' OpenIvaDialog instead exchanges the code and description with AccountLookupForm through the
' shared SessionState.AppState, so those values must be set before the lookup runs and read after
' it finishes.
Imports GemBox.Spreadsheet
Imports Newtonsoft.Json
Imports RestSharp
Imports Resources2

Namespace VatDesk
Partial Friend Class VatDeskForm
    Inherits Form

    ''' <summary>
    ''' Passes the current code in through SessionState.AppState with MainVen set, then tries a
    ''' direct LookupItemCode and shows the dialog only when that returns an empty string. Either
    ''' way the result is read back from AppState after the form is disposed, so it does not depend
    ''' on the form instance.
    ''' </summary>
    Private Sub OpenIvaDialog()
        Dim FE As New AccountLookup.AccountLookupForm
        SessionState.AppState.CurrentCode = DirectCast(txtIVAVEN, TextBox).Text
        SessionState.AppState.MainVen = True
        FE.ActionCode = ""
        If FE.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            FE.ShowDialog()
        End If
        FE.Close()
        FE.Dispose()
        lblIVAVEN.Text = SessionState.AppState.CurrentDescription
        DirectCast(txtIVAVEN, TextBox).Text = SessionState.AppState.CurrentCode
    End Sub

    Private Sub LookupRiscPassword(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtMastroRiscPass.Validating
        ' The _isBusy flag keeps a Validating event raised while a lookup is running, for example
        ' by the message box, from starting a second lookup; every exit path below resets it.
        If (Not _isBusy) Then
            _isBusy = True
            Dim codice As Object
            Dim descr As Object
            ' Text is padded with three spaces and cut to three characters, so "12" becomes "12 "
            ' and "ABCD" becomes "ABC". An empty box gives three spaces, which trim to empty and
            ' leave before any table is opened.
            codice = Mid(DirectCast(txtMastroRiscPass, TextBox).Text & Space(3), 1, 3)
            If Trim(codice) = "" Then
                _isBusy = False
                Exit Sub
            End If
            Data.BatchRunner.OpenReportOutputTextTable(DirectCast(StringTable.GetString2(1124), String), True)
            ' A zero result from sx_Seek takes the rejection path: the user is told, the code box
            ' is cleared and the description blanked. e.Cancel is never set, so focus still moves
            ' on.
            If Apollo.ApolloAPI.sx_Seek(CStr(codice)) = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(410078) + codice + StringTable.GetString2(54352) + StringTable.GetString2(2238) + StringTable.GetString2(2238) + StringTable.GetString2(410912), MsgBoxStyle.Information, StringTable.GetString2(1720))
                DirectCast(txtMastroRiscPass, TextBox).Text = ""
                descr = ""
            Else
                descr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
            End If
            ' The table opened above is closed on both branches before the description is shown.
            Apollo.ApolloAPI.sx_Close()

            txtdeskRiscPass.Text = descr
            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same steps as LookupRiscPassword, for the txtMastroRateiAtt code and the txtdeskRateiAtt
    ''' description.
    ''' </summary>
    Private Sub LookupRateiAtt(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtMastroRateiAtt.Validating
		If (Not _isBusy) Then
			_isBusy = True
			Dim codice As Object
			Dim descr As Object
			codice = Mid(DirectCast(txtMastroRateiAtt, TextBox).Text & Space(3), 1, 3)
			If Trim(codice) = "" Then
				_isBusy = False
				Exit Sub
			End If
			Data.BatchRunner.OpenReportOutputTextTable(DirectCast(StringTable.GetString2(1124), String), True)
			If Apollo.ApolloAPI.sx_Seek(CStr(codice)) = 0 Then
				QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(410078) + codice + StringTable.GetString2(54352) + StringTable.GetString2(2238) + StringTable.GetString2(2238) + StringTable.GetString2(410912), MsgBoxStyle.Information, StringTable.GetString2(1720))
				DirectCast(txtMastroRateiAtt, TextBox).Text = ""
				descr = ""
			Else
				descr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
			End If
			Apollo.ApolloAPI.sx_Close()
			txtdeskRateiAtt.Text = descr
			_isBusy = False
		End If
	End Sub

	''' <summary>
	''' Same steps as LookupRiscPassword, for the txtMastroRateiPass code and the txtdeskRateiPass
	''' description.
	''' </summary>
	Private Sub LookupRateiPass(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtMastroRateiPass.Validating
		If (Not _isBusy) Then
			_isBusy = True
			Dim codice As Object
			Dim descr As Object
			codice = Mid(DirectCast(txtMastroRateiPass, TextBox).Text & Space(3), 1, 3)
			If Trim(codice) = "" Then
				_isBusy = False
				Exit Sub
			End If
			Data.BatchRunner.OpenReportOutputTextTable(DirectCast(StringTable.GetString2(1124), String), True)
			If Apollo.ApolloAPI.sx_Seek(CStr(codice)) = 0 Then
				QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(410078) + codice + StringTable.GetString2(54352) + StringTable.GetString2(2238) + StringTable.GetString2(2238) + StringTable.GetString2(410912), MsgBoxStyle.Information, StringTable.GetString2(1720))
				DirectCast(txtMastroRateiPass, TextBox).Text = ""
				descr = ""
			Else
				descr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
			End If
			Apollo.ApolloAPI.sx_Close()

			txtdeskRateiPass.Text = descr
			_isBusy = False
		End If
	End Sub

	''' <summary>
	''' Same steps as LookupRiscPassword, for the txtMastroRiscAtt code and the txtdeskRiscAtt
	''' description.
	''' </summary>
	Private Sub LookupRiscAtt(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtMastroRiscAtt.Validating
		If (Not _isBusy) Then
			_isBusy = True
			Dim codice As Object
			Dim descr As Object
			codice = Mid(DirectCast(txtMastroRiscAtt, TextBox).Text & Space(3), 1, 3)
			If Trim(codice) = "" Then
				_isBusy = False
				Exit Sub
			End If
			Data.BatchRunner.OpenReportOutputTextTable(DirectCast(StringTable.GetString2(1124), String), True)
			If Apollo.ApolloAPI.sx_Seek(CStr(codice)) = 0 Then
				QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(410078) + codice + StringTable.GetString2(54352) + StringTable.GetString2(2238) + StringTable.GetString2(2238) + StringTable.GetString2(410912), MsgBoxStyle.Information, StringTable.GetString2(1720))
				DirectCast(txtMastroRiscAtt, TextBox).Text = ""
				descr = ""
			Else
				descr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
			End If
			Apollo.ApolloAPI.sx_Close()

			txtdeskRiscAtt.Text = descr
			_isBusy = False
		End If
	End Sub


	''' <summary>
	''' Moves input focus to the txtIVACQ box; it carries no Handles clause, so it runs only when
	''' attached with AddHandler.
	''' </summary>
	Private Sub FocusIvaCq(sender As Object, e As EventArgs)
		DirectCast(txtIVACQ, Control).Focus()
	End Sub


	Private Sub HandleBlankClick(sender As Object, e As EventArgs) Handles txtIVACQ.TextChanged
	End Sub

End Class
End Namespace
