' Deletes product records by serial number (matricola) after checking that they exist and are not
' blocked. The delete button first calls CercoRecCoincide. It opens the table, counts the records
' matching the typed matricola with and without an extra @066 condition, and closes the table
' again. Deletion goes ahead only if both counts agree and the user confirms. ContEliminoRec then
' reopens the table with a similar filter, deletes every matching record, packs the table and
' closes it. Each routine opens and closes the table itself, so no open state passes between them.
Option Strict Off
Option Explicit On

Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports ControlTheming
Imports Data
Imports QuickMastro
Imports SessionState

Namespace MatricolaManager
Friend Class MatricolaDeleteForm
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdCancella_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
		If Trim(txtCodMatricola.Text) = "" Then
			Exit Sub
		End If
		If CercoRecCoincide = True Then
			' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
			If MsgBox("Confermi la CANCELLAZIONE De prodotto avente Matricola  " & CStr(txtCodMatricola.Text), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				ContEliminoRec()
				MsgBox("Prodotto Cancellato nuovamente", MsgBoxStyle.Information)
			End If
		End If
	End Sub
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub
	
	Private Sub ContEliminoRec()
		Dim tx1 As String
		Dim i As Integer
		Dim tx, tx_codice, tx_descr, tx_matricola As String
		Dim tx_len As String
		tx = ""
		tx_matricola = Trim(txtCodMatricola.Text)

		BatchRunner.OpenNextNumeroLockFileTable("ROOT", True)
		Call sx_SetOrder(sx_TagArea("TAG_MATRICOLA"))
		' Str keeps a leading space for positive numbers, so a 5-character matricola puts " 5"
		' into the filter text.
		tx_len = Str(Len(tx_matricola))
		tx1 = "$001 + %gtag%kif.len($001_F),%gtag%limit($001_F)=" & tx_len & ";" & _
			 "=%gtag%kif.equ($001_F,%gtag%limit(" & Chr(34) & tx_matricola & Chr(34) & ",$001_F)) .AND. " & _
			 "%gtag%kif.len($001_F),1,1#=+%gtag%set.val(%gtag%str(%gtag%kif.len($001_F),5,0))" & ";"

		Call sx_SetFilter(tx1)

		' The return value of sx_Query is overwritten at once. Only the count from
		' sx_QueryRecCount decides whether the loop runs.
		i = sx_Query(tx1)
		i = sx_QueryRecCount
		If (i > 0) Then
			Dim j As Integer
			j = 0
			' Each pass deletes the current record and steps forward one record until end of file.
			' sx_Pack runs only when at least one record matched.
			Do While sx_Eof() = 0
				sx_Replace("$001", 1024, ByteConverter.ToDefaultBytes(tx))

				tx_codice = sx_GetString("$001").Trim()
				tx_descr = sx_GetString("@002").Trim()
				tx_matricola = sx_GetString("@431").Trim()

				sx_Delete()
				Call sx_Skip(1)

			Loop
			sx_Pack()
		End If
		sx_Close()
	End Sub
	
	Private Sub FCanPagamenti_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		' toglie il beep se viene premuto ESC
		If eventArgs.KeyChar = Chr(27) Then
			eventArgs.Handled = True
			' ESC hides the form rather than closing it, so the instance is not disposed.
			Me.Visible = False
		End If
	End Sub
	
	Private Function CercoRecCoincide() As Boolean
		Dim tx, tx_matricola As String
		Dim i As Integer
		Dim tx_len As String
		Dim i2, i3 As Integer

		tx_matricola = Trim(txtCodMatricola.Text)
		' A double quote would end the quoted literal inside the filter expression, so such input
		' is refused before the table is opened.
		If InStr(tx_matricola, Chr(34)) > 0 Then
			CercoRecCoincide = False
			MsgBox("Prodotto non esistente in archivio", MsgBoxStyle.Critical)
			Exit Function
		End If
		BatchRunner.OpenNextNumeroLockFileTable("ROOT", True)
		Call sx_SetOrder(sx_TagArea("TAG_MATRICOLA"))
		tx_len = Str(Len(tx_matricola))
		tx = "$001 + %gtag%kif.len($001_F),%gtag%limit($001_F)=" & tx_len & ";" & _
			 "=%gtag%kif.equ($001_F,%gtag%limit(" & Chr(34) & tx_matricola & Chr(34) & ",$001_F))"
		Call sx_SetFilter(tx)

		' The two queries differ only in the trailing ".AND. @066" condition. i2 counts all
		' matches and i3 counts those that also pass @066.
		i = sx_Query(tx)
		i2 = sx_QueryRecCount()
		tx = "$001 + %gtag%kif.len($001_F),%gtag%limit($001_F)=" & tx_len & ";" & _
			 "=%gtag%kif.equ($001_F,%gtag%limit(" & Chr(34) & tx_matricola & Chr(34) & ",$001_F)) .AND. @066"
		Call sx_SetFilter(tx)
		i = sx_Query(tx)
		i3 = sx_QueryRecCount()
		Call sx_Close()

		' True needs every match of the first query to match the second too; records that exist but
		' fail the extra @066 condition block deletion.
		If i2 > 0 Then
			If i3 = i2 Then
				CercoRecCoincide = True
			Else
				MsgBox("Prodotto colegato a documenti. Eliminazione non consentita", MsgBoxStyle.Critical)
				CercoRecCoincide = False
			End If
		Else
			CercoRecCoincide = False
			MsgBox("Prodotto non esistente in archivio", MsgBoxStyle.Critical)
		End If
	End Function

	Public Sub New()

		MyBase.New()

		'Chiamata richiesta da Progettazione Windows Form.
		'Chiamata richiesta da Progettazione Windows Form.
		InitializeComponent()

		' On a 1920x1080 screen this gives a height of 1020 and a width of 1880, which the next
		' check caps at 1200.
		Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
		Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40

		If Me.Width > 1200 Then Me.Width = 1200

		Dim rcMaschera As Rectangle
		rcMaschera = AppUtilities.PositionForm(Me, 0, 0, True)

	End Sub
End Class
End Namespace
