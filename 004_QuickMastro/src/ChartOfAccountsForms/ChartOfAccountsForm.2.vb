' Drives a form that collects three seven-character account codes, five descriptions and a
' date-like text in txtDataReg, then runs a chain of batch and report steps from them. Form events
' set the order: Load clears _closeConfirmed and prefills txtDataReg, the first Activated asks for
' confirmation and calls SaveEntries, and key presses open the code lookup or start
' ConfirmAndSave. Much of the data moves through shared AppState properties rather than
' parameters, including the lookup form's results and the date the batch routines read.
Imports Apollo
Imports Resources2
Imports SessionState

Namespace ChartOfAccountsForms
Partial Friend Class ChartOfAccountsForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Checks run in order: an optional Yes/No prompt when expired records exist, then all three
	''' code fields must trim to exactly 7 characters, then txtDataReg must pass IsValidCode; any
	''' failure leaves the form open.
	''' </summary>
	Private Sub ConfirmAndSave()
		If AppState.ReportOwnerText = StringTable.GetString2(106) Then
            If RecordMaintenance.LedgerUtilities.HasExpiredRecords() = True Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(376082), MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then Exit Sub
            End If
		End If
		
		
		Dim x_cod As String
		
		x_cod = txtDataReg.Text
		If Len(Trim(_txtCodice_0.Text)) = 7 And Len(Trim(_txtCodice_1.Text)) = 7 And Len(Trim(_txtCodice_2.Text)) = 7 Then
			
			If AmountTools.AppHelpers.IsValidCode(x_cod) = False Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(28514), MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, StringTable.GetString2(1720))
				Exit Sub
			End If
			
			' The form is hidden and DoEvents is pumped so it disappears before the long
			' processing starts.
			Me.Hide()
			Me.Visible = False
			System.Windows.Forms.Application.DoEvents()
			
			Call ProcessRegistration()
			
			Call CheckDuplicateCodes()
			Close()
		Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(376410), MsgBoxStyle.Critical + MsgBoxStyle.ApplicationModal, StringTable.GetString2(265690))
		End If
		
	End Sub
	
	
	Private Sub OnFormKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Keys 116 (F5), 121 (F10), 38 (Up), 40 (Down), 13 (Enter) and 27 (Escape) are
		' Windows.Forms key codes; F10 saves only when CheckAccountBalances returns True.
		If KeyCode = 116 Then SaveEntries() 'F5
		
		If KeyCode = 121 Then
			If CheckAccountBalances() = True Then
				ConfirmAndSave()
				
			End If
			KeyCode = 0
		End If
		
		If KeyCode = 38 Or KeyCode = 8 Or KeyCode = 16 Then
			' On the first control in the tab order, Up moves focus backward with wrap-around.
			If Me.ActiveControl.TabIndex <= 0 Then
				If KeyCode = 38 Then Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
				KeyCode = 0
			End If
		Else
			' Down or Enter opens the lookup for whichever code field has focus;
			' LookupActiveTabCode does nothing for other tab indexes.
			If KeyCode = 40 Or KeyCode = 13 Then
				LookupActiveTabCode()
			Else
				If KeyCode = 27 Then
					Close()
					Exit Sub
				End If
			End If
		End If
		
	End Sub
	
	
	Private Sub HandleArrowKeys(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Up and Down are turned into another keystroke with SendKeys, and only when focus is on
		' an mrTextbox.
		If KeyCode = 38 Then
			If TypeOf Me.ActiveControl Is mrTextbox.mrTextbox Then
                System.Windows.Forms.SendKeys.Send(StringTable.GetString2(265704))
				KeyCode = 0
			End If
		ElseIf KeyCode = 40 Then 
			If TypeOf Me.ActiveControl Is mrTextbox.mrTextbox Then
                System.Windows.Forms.SendKeys.Send(StringTable.GetString2(265720))
				KeyCode = 0
			End If
		End If
		
	End Sub
	
	
	''' <summary>
	''' AppState.CurrentDateTimeText is replaced by txtDataReg.Text for the whole run, because the
	''' batch routines read it; it is restored on the early exit and again before the final message.
	''' </summary>
	Private Sub ProcessRegistration()
		Dim x_Modo As Integer
		Dim x_Stato As Integer
		Dim x_data As String
		Dim x_Pag As Integer
		Dim x_risultato As String
		Dim x_Testo As String
		Dim x_Valore As String
		Dim x_databack As String
		Dim x_File As String
		
		x_databack = AppState.CurrentDateTimeText
		AppState.CurrentDateTimeText = txtDataReg.Text
		
		Call ReportProcessing.RecordProcessor.FinalizeBatch()
		
		x_Valore = AppState.CurrencySymbol
		x_Testo = txtDataReg.Text
		x_risultato = ReportProcessing.RecordProcessor.ApplyBatchUpdates(x_Valore, x_Testo)
		
		Call RecordMaintenance2.RecordProcessor.FinalizeCounters()
		
		x_Valore = AppState.CurrencySymbol
		x_Testo = txtDataReg.Text
		x_risultato = RecordMaintenance2.RecordProcessor.SynchronizeRecords(x_Valore, x_Testo)
		
		' IsDirty stays True while ConfigureReportGrid runs and is cleared only if that step does
		' not return -1; on -1 the date is restored, all Apollo tables are closed and the form
		' closes.
		AppState.IsDirty = True
		
		Dim x_grid As UC_FLEXGRID.UC_DataGridView = workGrid
		Dim x_indici As UC_FLEXGRID.UC_DataGridView = workIndici
		Dim x_riclassi As UC_FLEXGRID.UC_DataGridView = workRiclassi
		If ReportGrid2.ReportGridBuilder.ConfigureReportGrid(x_grid, x_indici, x_riclassi) = -1 Then
			AppState.CurrentDateTimeText = x_databack
			Call ApolloAPI.sx_CloseAll()
			Close()
			Exit Sub
		End If
		
		AppState.IsDirty = False
		
		Call Data.BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
		
		' Goes to record 1 of the table just opened and writes the five description boxes into it,
		' each converted to bytes with a length argument of 1024.
		ApolloAPI.sx_Go(1)

		ApolloAPI.sx_Replace(StringTable.GetString2(374988), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDescrizione_0.Text))
		ApolloAPI.sx_Replace(StringTable.GetString2(375008), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDescrizione_1.Text))
		ApolloAPI.sx_Replace(StringTable.GetString2(375028), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDescrizione_2.Text))
		ApolloAPI.sx_Replace(StringTable.GetString2(375048), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDescrizione_3.Text))
		ApolloAPI.sx_Replace(StringTable.GetString2(375068), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDescrizione_4.Text))
		
		ApolloAPI.sx_Replace(StringTable.GetString2(265202), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
		
		Call ApolloAPI.sx_CloseAll()
		
		AppState.DefaultTimeText = StringTable.GetString2(106)
		
		x_Pag = 0
		x_data = txtDataReg.Text
		' x_Pag starts at 0 and is checked after the call; any value other than 3 runs the daily
		' import with txtDataReg.Text as both range arguments.
		Call ProcessRunner.BalanceReports5.BuildBalanceSheet(x_Pag, x_data, StringTable.GetString2(58), False, False, False, False)
		
		If x_Pag <> 3 Then
			x_data = txtDataReg.Text
			Call DataImport.ImportModule.RunDailyImport(x_data, x_data)
		End If
		
		Call ApolloAPI.sx_CloseAll()
		
		x_Stato = 0
		x_Modo = 3
		' Called with state 0 and mode 3; the completion message appears only if x_Stato is still
		' 0 afterwards.
		Call LedgerBatch.BatchProcessor.ProcessBatch(x_Stato, x_Modo)
		
		AppState.CurrentDateTimeText = x_databack
		
		If x_Stato = 0 Then
			' Mid takes characters 7 to 10 of the restored CurrentDateTimeText.
			x_File = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(376526) & Mid(AppState.CurrentDateTimeText, 7, 4)
			
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(376546), MsgBoxStyle.Information, StringTable.GetString2(1720))
		End If
		
	End Sub
	
	''' <summary>
	''' Passes the code and description to AccountLookupForm through AppState, not through
	''' parameters, and reads the result back the same way, so both ByRef arguments receive whatever
	''' AppState holds after the lookup.
	''' </summary>
	Private Sub ShowCodeLookupDialog(ByRef x_codice As Object, ByRef x_descrizione As Object)
		Dim xc2 As String
		
		xc2 = x_codice
		If Trim(xc2) = "" Then
			
			xc2 = x_codice
		End If
		
		' Replaces every occurrence of one string-table text with another before the code goes
		' into AppState.CurrentCode.
		xc2 = Replace(xc2, StringTable.GetString2(1308), StringTable.GetString2(480))
		
		Dim lookup As New AccountLookup.AccountLookupForm
		
		AppState.CurrentCode = xc2
		AppState.CurrentDescription = StringTable.GetString2(30560)
		AppState.LookupOptionEnabled = False
		AppState.LookupFilter1 = StringTable.GetString2(14904)
		AppState.LookupFilter2 = StringTable.GetString2(14904)
		AppState.LookupFilter3 = StringTable.GetString2(14904)
		AppState.LookupFilter4 = StringTable.GetString2(14904)
		AppState.LookupFilter5 = StringTable.GetString2(14904)
		AppState.LookupFilter6 = StringTable.GetString2(14904)
		AppState.LookupFilter7 = StringTable.GetString2(14904)
		AppState.LookupFilter8 = StringTable.GetString2(14904)
		
		With lookup
			.ActionCode = ""
			' The dialog opens only when LookupItemCode returns an empty string and
			' CurrentDescription still equals the placeholder set above.
			If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
				If AppState.CurrentDescription = StringTable.GetString2(30560) Then .ShowDialog(Me)
			End If
			.Close()
			.Dispose()
		End With
		
        x_codice = AppState.CurrentCode
        x_descrizione = AppState.CurrentDescription

    End Sub
	
	''' <summary>
	''' Tab indexes 1, 2 and 3 map to the code and description pairs 0, 1 and 2; each pair is
	''' written back from the lookup result.
	''' </summary>
	Public Sub LookupActiveTabCode()
		Dim x_codice As Object
		Dim x_descrizione As Object
		
		
		If Me.ActiveControl.TabIndex = 1 Then
			x_codice = _txtCodice_0.Text
			x_descrizione = _txtDeskConto_0.Text
			
			Call ShowCodeLookupDialog(x_codice, x_descrizione)
			
			_txtCodice_0.Text = x_codice
			_txtDeskConto_0.Text = x_descrizione
			
		End If
		If Me.ActiveControl.TabIndex = 2 Then
			x_codice = _txtCodice_1.Text
			x_descrizione = _txtDeskConto_1.Text
			Call ShowCodeLookupDialog(x_codice, x_descrizione)
			
			_txtCodice_1.Text = x_codice
			_txtDeskConto_1.Text = x_descrizione
			
		End If
		
		If Me.ActiveControl.TabIndex = 3 Then
			x_codice = _txtCodice_2.Text
			x_descrizione = _txtDeskConto_2.Text
			
			Call ShowCodeLookupDialog(x_codice, x_descrizione)
			
			_txtCodice_2.Text = x_codice
			_txtDeskConto_2.Text = x_descrizione
		End If
		
		
	End Sub
	
	''' <summary>
	''' Resets _closeConfirmed so the next Activated event asks for confirmation again.
	''' </summary>
	Private Sub ResetDataRegText(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		_closeConfirmed = False
		txtDataReg.Text = AppState.CurrencySymbol
	End Sub
	
	''' <summary>
	''' Loads the semicolon-separated work file into workGrid and checks each row's column 0 for two
	''' marker texts with a case-sensitive search.
	''' </summary>
	Private Sub CheckDuplicateCodes()
		On Error GoTo usc
		Dim POS, Pos2 As Integer
		Dim RagSoc, Appo1, Appo As String
		Dim i As Integer
		
        With workGrid
            .Clear()
            .RowCount = 0
            Call CsvSupport.ExcelExport.LoadFileIntoGrid(AppState.WorkFilePath, workGrid, True, ";"c)
            ' The scan runs only when the grid holds at least two rows; a single loaded row is
            ' skipped.
            If .RowCount - 1 > 0 Then
                Appo = Trim(StringTable.GetString2(376610))
                Appo1 = Trim(StringTable.GetString2(376682))
                For i = 0 To .RowCount - 1
                    ' Column 0 gets ten trailing spaces before the search; each message quotes
                    ' columns 3, 0 and 2 of the matching row.
                    RagSoc = .TextMatrix(i, 0) & Space(10)
                    POS = InStr(1, RagSoc, Appo, CompareMethod.Binary)
                    Pos2 = InStr(1, RagSoc, Appo1, CompareMethod.Binary)
                    If POS > 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(376756) & .TextMatrix(i, 3) & StringTable.GetString2(45662) & Trim(.TextMatrix(i, 0)) & StringTable.GetString2(376914) & .TextMatrix(i, 2), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    End If
                    If Pos2 > 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(376942) & .TextMatrix(i, 3) & StringTable.GetString2(45662) & Trim(.TextMatrix(i, 0)) & StringTable.GetString2(376914) & .TextMatrix(i, 2), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    End If
				
				    ' Stops at the first row that matches either marker, so at most two messages
				    ' appear, both from the same row.
				    If POS > 0 Or Pos2 > 0 Then Exit For
			    Next 
		    End If
		End With
		Exit Sub
' Any runtime error in the load or scan ends here and shows Err.Description instead of being
' raised.
usc: 
		QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(377102) & Err.Description, MsgBoxStyle.Information, StringTable.GetString2(1720))
	End Sub
	
	''' <summary>
	''' Activated fires each time the form gets focus, so _closeConfirmed limits the prompt, session
	''' check and SaveEntries to the first activation after Load.
	''' </summary>
	Private Sub ConfirmOnClose(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		If _closeConfirmed = False Then
			If _closeConfirmed = False Then
				If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(377138), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
					Close()
					Exit Sub
				End If
			End If
			
			' The flag is set before the session check, so a failed ValidateApolloSession closes
			' the form without asking again.
			_closeConfirmed = True
			
			If ApolloChecks.ApolloValidator.ValidateApolloSession() = -1 Then
				Close()
				Exit Sub
			End If
			
			SaveEntries()
		End If
	End Sub
	
End Class
End Namespace
