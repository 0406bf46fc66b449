' Handles the account entry form's interactive work: resetting per-record state, filling and
' applying the mastro picker, switching dependent controls from checkboxes, opening lookup and
' attachment dialogs, and saving or cancelling. Lookup tables are opened through Data.BatchRunner,
' read or appended with sx_ calls and closed with sx_Close before each handler returns, so each
' handler uses the cursor only while it runs. Picker entries are read back by position:
' SelectMatchingMastro and OnMastroSelected both use their first three characters. Saving branches
' on IsNewEntry and EditMode to decide whether the form resets, reloads or only hides.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports VB = Microsoft.VisualBasic
Imports Apollo.ApolloAPI
Imports Resources2.StringTable


Namespace Invoicing2
Partial Friend Class AccountEntryForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Clears per-record state, flags duplicates from one table, hides the form and rebuilds the
	''' mastro picker; IsLoading is set to False only after all of this.
	''' </summary>
	Private Sub ResetForm2()

		lblDeskCat.Text = GetString2(480)
		If SessionState.AppState.CacheMinutes = 6 Or SessionState.AppState.CacheMinutes = 7 Then

		End If

		IsModified = False
		IsDuplicateFound = False
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		' Only records 1 through 9 are visited; one matching record among them is enough to set
		' IsDuplicateFound, and later matches change nothing.
		For xIndex As Short = 1 To 9
			sx_Go(xIndex)
			If sx_GetString(GetString2(77336)) = GetString2(106) Then
				IsDuplicateFound = True
			End If
		Next
		' The table is closed before the next one is opened, because both are read through the
		' same sx_ cursor.
		sx_Close()

		AttachmentPath2 = ""
		TempText = ""
		AttachmentLabel = ""
		PreviousDescription = ""
		PreviousCode = ""
		CurrentCode = ""
		CurrentDescription = ""

		EditMode = GetString2(63552)

		Me.Visible = False

		CType(mskGruppo, System.Windows.Forms.TextBox).Text = GetString2(16796)
		CType(mskMastro, System.Windows.Forms.TextBox).Text = GetString2(118928)

		'----- Scrive le combo ----------
		Call LoadSequenceGrid()

		comboMastro.Items.Clear()

		Call Data.BatchRunner.OpenReportOutputTextTable("", True)

		Dim descr As String
		Dim gruppo As String
		Dim mastro As String

		' Walks the whole table from the top until sx_Eof reports the end, adding one picker entry
		' per record.
		sx_GoTop()
		Do While sx_Eof() = 0
			gruppo = sx_GetString(GetString2(79034))
			mastro = sx_GetString(GetString2(79042)).Trim()
			descr = sx_GetString(GetString2(79050)).Trim()

			' gruppo is added untrimmed, while mastro is trimmed, cut to at most 50 characters and
			' trimmed again; for gruppo "1", mastro "02" and descr "Cash" the entry is "1 02
			' Cash".
			comboMastro.Items.Add(gruppo & Space(1) & Trim(Mid(mastro & Space(50), 1, 50)) & Space(1) & descr)
			sx_Skip(1)
		Loop
		sx_Close()

		' On an empty table the picker stays without a selection.
		If comboMastro.Items.Count > 0 Then
			comboMastro.SelectedIndex = 0
		End If
		If comboMastro.Items.Count > 0 Then
			comboMastro.SelectedIndex = 0
		End If

		IsLoading = False

	End Sub


	''' <summary>
	''' Joins the trimmed group and mastro texts and searches only when the result is exactly three
	''' characters; the first entry whose first three characters equal it is selected, and with no
	''' match the current selection is left alone.
	''' </summary>
	Public Sub SelectMatchingMastro()
		Dim w As Integer
		Dim WWcodice As Integer
		Dim cod As String

		Dim Gruppo As String = CType(mskGruppo, System.Windows.Forms.TextBox).Text
		Dim Mastro As String = CType(mskMastro, System.Windows.Forms.TextBox).Text

		cod = Trim(Gruppo) & Trim(Mastro)
		If cod <> "" And Len(cod) = 3 Then
			w = comboMastro.Items.Count
			For WWcodice = 0 To w - 1
				' Three spaces are appended so Mid always has three characters to compare, even
				' for a short entry.
				Dim data As String = comboMastro.Items.Item(WWcodice).ToString() & Space(3)
				If Mid(data, 1, 3) = cod Then
					comboMastro.SelectedIndex = WWcodice
					comboMastro.Refresh()
					Exit For
				End If
			Next WWcodice
		End If

	End Sub

	Private Sub OnAgentCheckChanged(sender As Object, e As EventArgs) Handles chkAgente.CheckStateChanged
		' Checking chkAgente also checks chkRitenuta; unchecking chkAgente leaves chkRitenuta as
		' it is.
		If chkAgente.CheckState = CheckState.Checked Then chkRitenuta.Checked = True
	End Sub

	Private Sub OnAllBlacksCheckChanged(sender As Object, e As EventArgs) Handles chkAllBlacks.CheckStateChanged
		' The list is reloaded for txtSTATO.Text on every change, whether the box was checked or
		' unchecked.
		LoadBlackList(txtSTATO.Text)
	End Sub

	Private Sub OnDuplicateCheckChanged(sender As Object, e As EventArgs) Handles chkDuplica.CheckStateChanged
		If chkDuplica.CheckState = CheckState.Checked Then
			cmbMastroDuplicazione.Visible = True
		Else
			cmbMastroDuplicazione.Visible = False
		End If
	End Sub

	Private Sub OnDefaultVatCheckChanged(sender As Object, e As EventArgs) Handles chkIVAPredefinita.CheckStateChanged
		If chkIVAPredefinita.CheckState = CheckState.Checked Then
			txtCodIVAPredf.CtlEnabled = True
		Else
			' Unchecking also empties txtCodIVAPredf, so no old code remains in the disabled
			' field.
			txtCodIVAPredf.CtlEnabled = False
			txtCodIVAPredf.Text = ""
		End If
	End Sub

	Private Sub OnPriceListCheckChanged(sender As Object, e As EventArgs) Handles chkListino.CheckStateChanged
		' Only Unchecked disables cmbListino, so the Indeterminate state leaves it enabled.
		If chkListino.CheckState = CheckState.Unchecked Then
			cmbListino.Enabled = False
		Else
			cmbListino.Enabled = True
		End If
	End Sub

	''' <summary>
	''' Case-insensitive substring search: both sides are upper-cased and the typed text trimmed;
	''' the first item containing it replaces the typed text, and no match beeps. e.Cancel is
	''' written back unchanged, so validation never holds focus. An empty search matches at position
	''' 1, so it picks the first item when there is one.
	''' </summary>
	Private Sub OnBlackListValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbBlackList.Validating
		Dim Cancel As Boolean = e.Cancel
		Dim i As Integer
		Dim found As String
		Dim search As String = UCase(Trim(cmbBlackList.Text))
		found = GetString2(360)
		For i = 0 To cmbBlackList.Items.Count - 1
			If InStr(1, UCase(cmbBlackList.Items(i).ToString()), search, CompareMethod.Binary) > 0 Then
				cmbBlackList.Text = cmbBlackList.Items(i).ToString()
				found = GetString2(106)
				Exit For
			End If
		Next
		If found = GetString2(360) Then Beep()
		e.Cancel = Cancel
	End Sub

	Private Sub OnCarrierTextChanged(sender As Object, e As EventArgs) Handles cmbVettore.TextChanged
		If Len(Trim(cmbVettore.Text)) > 50 Then
			Dim keyCode As Object = 0
		End If
	End Sub

	Private Sub OnAttachFileClick(sender As Object, e As EventArgs) Handles cmdAllegaIns.Click
		' The path is cleared first; a cancelled dialog restores an earlier pick.
		Dim previousPath As String = AttachmentPath2
		AttachmentPath2 = ""
		Dim fileName As String
		Dim dlg As New OpenFileDialog()
		With dlg
			.DefaultExt = GetString2(103966)
			.Title = GetString2(646658)
			' On Error Resume Next stays in force for the rest of the method; error 2 is the only
			' code that ends it early.
			On Error Resume Next
			.ShowDialog()
			If Err.Number = 2 Then Exit Sub
			fileName = Trim(.FileName)
			If fileName <> "" Then
				AttachmentPath2 = fileName
				' The show and erase buttons are made visible only when a new file is picked.
				cmdEraseAllegato.Visible = True
				cmdShowAllegato.Visible = True
			Else
				AttachmentPath2 = previousPath
			End If
		End With
	End Sub

	''' <summary>
	''' Needs the first three characters of the picker text to be non-blank, then takes character 1
	''' as the group and characters 2 and 3 as the mastro. A visible form also runs
	''' OnActiveControlChanged and moves focus to txtConto. Afterwards the picker, its label and the
	''' apply button are hidden. OnMastroFormClosing also calls this method.
	''' </summary>
	Public Sub OnMastroSelected(sender As Object, e As EventArgs) Handles cmdApplicaMastro.Click
		If Trim(Mid(comboMastro.Text, 1, 3)) <> "" Then
			mskGruppo.Text = Mid(comboMastro.Text, 1, 1)
			mskMastro.Text = Mid(comboMastro.Text, 2, 2)
			If Me.Visible Then
				OnActiveControlChanged()
				LoadAccountView()
				txtConto.Focus()
			Else
				LoadAccountView()
			End If
			cmdApplicaMastro.Visible = False
			comboMastro.Visible = False
			LabelMastro.Visible = False
		Else
			QuickMastro.MsgBoxOverrides.MsgBox(GetString2(646740), MsgBoxStyle.Information, GetString2(1720))
		End If
	End Sub

	Private Sub OnTaxCodeSearchClick(sender As Object, e As EventArgs) Handles cmdCheckCodFiscale.Click
		Dim url As String
		Dim address As String
		' The code is upper-cased before it is copied and handed over.
		Dim taxCode As String = Trim(txtCodFiscale.Text).ToUpper()
		If taxCode = "" Then
			QuickMastro.MsgBoxOverrides.MsgBox(GetString2(646806), MsgBoxStyle.Information, GetString2(1720))
		Else
			Dim browser As QuickMastro.frm_ShowWebBrowser
			' A clipboard failure is swallowed, so the browser still opens without the copied
			' text.
			Try
				My.Computer.Clipboard.Clear()
				My.Computer.Clipboard.SetText(taxCode)
			Catch ex As Exception
			End Try
			address = GetString2(646908)
			url = GetString2(646908)
			browser = New QuickMastro.frm_ShowWebBrowser()
			browser.SetURL(url)
			browser.pubIsVerificaCF = taxCode
			' The browser is modal, so Dispose runs only after the user closes it.
			browser.ShowDialog()
			browser.Dispose()
		End If
	End Sub

	Private Sub OnVatSearchClick(sender As Object, e As EventArgs) Handles cmdCheckIVAAnagrTrib.Click
		Dim url As String
		Dim address As String
		' Same steps as the tax code search, except that the VAT number is not upper-cased.
		Dim vatNumber As String = Trim(txtPIVA.Text)
		If vatNumber = "" Then
			QuickMastro.MsgBoxOverrides.MsgBox(GetString2(647076), MsgBoxStyle.Information, GetString2(1720))
		Else
			Dim browser As QuickMastro.frm_ShowWebBrowser
			Try
				My.Computer.Clipboard.Clear()
				My.Computer.Clipboard.SetText(vatNumber)
			Catch ex As Exception
			End Try
			address = GetString2(647172)
			url = GetString2(647172)
			browser = New QuickMastro.frm_ShowWebBrowser()
			browser.SetURL(url)
			browser.pubIsVerificaPIVA = vatNumber
			browser.ShowDialog()
			browser.Dispose()
		End If
	End Sub

	Private Sub OnEraseAttachmentClick(sender As Object, e As EventArgs) Handles cmdEraseAllegato.Click
		' DefaultButton2 makes No the default answer; on Yes, AttachmentErased records the removal
		' and both attachment buttons are hidden.
		If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(88588), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.Yes Then
			AttachmentErased = True
			AttachmentPath2 = ""
			cmdEraseAllegato.Visible = False
			cmdShowAllegato.Visible = False
			txtRagione.Focus()
		End If
	End Sub

	Private Sub OnShowAddressMapClick(sender As Object, e As EventArgs) Handles cmdGoogleMapStrada.Click
		Dim url As Object
		Dim address As String = GetString2(88674)
		Dim street As Object = Trim(txtIndirizzo.Text)
		Dim city As Object = Trim(txtCitta.Text)
		Dim zip As String = Trim(txtCap.Text)
		' Each non-empty field is added with the same separator after it, and empty fields are
		' skipped; street "Via Roma 1", empty city and zip "00100" give the base text, then "Via
		' Roma 1", separator, "00100", separator.
		If street <> "" Then address = address & street & GetString2(88796)
		If city <> "" Then address = address & city & GetString2(88796)
		If zip <> "" Then address = address & zip & GetString2(88796)
		url = address
		Dim area As Rectangle
		Dim mapHeight, mapWidth As Integer
		Dim browser As QuickMastro.frm_ShowWebBrowser
		area = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
		mapHeight = area.Height - 30
		mapWidth = area.Width - 10
		browser = New QuickMastro.frm_ShowWebBrowser()
		browser.SetURL(url)
		browser.ShowDialog()
		browser.Dispose()
	End Sub

	Private Sub OnPrintClick2(sender As Object, e As EventArgs) Handles cmdPrint.Click
		' Printing runs only while SSTab is visible; otherwise a message is shown.
		If SSTab.Visible Then
			STAMPA("")
		Else
			QuickMastro.MsgBoxOverrides.MsgBox(GetString2(647348), MsgBoxStyle.Information, GetString2(1720))
		End If
	End Sub

	''' <summary>
	''' Stores the typed payment text as a typed record unless one with the same trimmed text
	''' already exists. The scan starts at the first record with the seek key and walks forward
	''' while the type field still matches. Running past that group appends a new record, while a
	''' text match (case-sensitive) closes the table unchanged. Only an appended record adds the
	''' text to cmbPagamento.
	''' </summary>
	Private Sub OnPaymentDropDown(sender As Object, e As EventArgs) Handles cmdRegModPag.Click
		Data.BatchRunner.OpenReportExtraColumnAMTable(GetString2(70), True)
		' When the seek finds no record of this type, the first one is appended after this block.
		If sx_Seek(GetString2(79058)) <> 0 Then
			Do
				If sx_Eof() Or sx_GetString(GetString2(31266)).Trim() <> GetString2(79058) Then
					sx_AppendBlank()
					sx_Replace(GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(79058)))
					sx_Replace(GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cmbPagamento.Text)))
					sx_Replace(GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(GetString2(557228))))
					sx_Close()
					Dim newItem As String = cmbPagamento.Text
					cmbPagamento.Items.Add(newItem)
					Exit Sub
				End If
				If sx_GetString(GetString2(79066)).Trim() = Trim(cmbPagamento.Text) Then
					sx_Close()
					Exit Sub
				End If
				sx_Skip(1)
			Loop
		End If
		' Writes the same three fields as the in-loop append, so both paths store identical
		' records.
		sx_AppendBlank()
		sx_Replace(GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(79058)))
		sx_Replace(GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cmbPagamento.Text)))
		sx_Replace(GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(GetString2(557228))))
		sx_Close()
		cmbPagamento.Items.Add(cmbPagamento.Text)
	End Sub

	Private Sub OnPaymentKeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbPagamento.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		' Once the trimmed text is longer than 50 characters, every further key press, Backspace
		' included, is discarded.
		If Len(Trim(cmbPagamento.Text)) > 50 Then KeyAscii = 0
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then e.Handled = True
	End Sub

	Private Sub OnCancelClick(sender As Object, e As EventArgs) Handles cmdCancel.Click
		' Only a new entry asks for confirmation; answering No keeps the form open.
		If IsNewEntry Then
			If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(97992), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.No Then Exit Sub
		End If
		' IsCloseConfirmed is set before Close() runs.
		IsCloseConfirmed = True
		Close()
	End Sub

	Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles cmdOK.Click
		SaveRecord()
	End Sub

	''' <summary>
	''' Does nothing unless ValidateInput passes. A new entry is exported, then the form is reset
	''' and prepared for another new account. An existing entry is saved with SaveJournalEntries,
	''' then the form is either hidden or reset and reloaded.
	''' </summary>
	Private Sub SaveRecord()
		If ValidateInput() Then
			If IsNewEntry Then
				ExportInvoiceToLedger()
				ResetForm()
				PrepareNewAccount("")
				txtDescriConto.Focus()
			Else
				SaveJournalEntries()
				' In this mode the current code and description become the previous ones, and the
				' form is hidden without a reset, so its fields keep their values.
				If EditMode = GetString2(30576) Then
					PreviousCode = CurrentCode
					PreviousDescription = CurrentDescription
					Me.Visible = False
					Exit Sub
				End If
				ResetForm()
				LoadAccountView()
				mskGruppo.Focus()
			End If
		End If
	End Sub

	Private Sub OnCopyCodeClick(sender As Object, e As EventArgs) Handles cmdRicopia.Click
		Dim code As String = Trim(txtCodRicopiare.Text)
		' The code must be exactly seven characters after trimming before CopyFromAccount runs.
		If code = "" Or Not (Len(code) = 7) Then
			QuickMastro.MsgBoxOverrides.MsgBox(GetString2(264014), MsgBoxStyle.Information, GetString2(1720))
		Else
			CopyFromAccount()
		End If
	End Sub

	Private Sub OnShowAttachmentClick(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click
		' Without a path picked in this form, the older AttachmentPath is opened; note that the
		' two calls pass their arguments in a different order.
		If Trim(AttachmentPath2) = "" Then
			AmountTools.AppHelpers.ShellOpen("", AttachmentPath)
		Else
			AmountTools.AppHelpers.ShellOpen(AttachmentPath2, AttachmentLabel)
		End If
	End Sub

	''' <summary>
	''' Follows the same scan as OnPaymentDropDown, but uses a flag, so one write block serves both
	''' the no-seek case and the end-of-group case; only the type and text fields are written.
	''' </summary>
	Private Sub SaveCarrier(sender As Object, e As EventArgs) Handles cmdVettore.Click
		Dim newItem As String
		Dim isNew As Boolean = False
		Data.BatchRunner.OpenReportExtraColumnAMTable(GetString2(70), True)
		If sx_Seek(GetString2(93348)) <> 0 Then
			Do
				If sx_Eof() Or sx_GetString(GetString2(31266)).Trim() <> GetString2(93348) Then
					sx_AppendBlank()
					isNew = True
					Exit Do
				End If
				If sx_GetString(GetString2(79066)).Trim() = Trim(cmbVettore.Text) Then
					Exit Do
				End If
				sx_Skip(1)
			Loop
		Else
			sx_AppendBlank()
			isNew = True
		End If
		If isNew Then
			sx_Replace(GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(93348)))
			sx_Replace(GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cmbVettore.Text)))
			sx_Close()
			newItem = cmbVettore.Text
			cmbVettore.Items.Add(newItem)
		Else
			sx_Close()
		End If
	End Sub

	Private Sub OnMastroFormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles comboMastro.Validating
		Dim Cancel As Boolean = e.Cancel
		' Leaving the picker applies its selection unless IsLookupRunning is set; e.Cancel is
		' restored, so focus is never held.
		If Not IsLookupRunning Then OnMastroSelected(cmdApplicaMastro, New EventArgs())
		e.Cancel = Cancel
	End Sub

End Class
End Namespace
