' Lets the user pick one numbered record or a range of them, checks that each exists in the Apollo
' table and opens a print preview for it. The public fields _reportCode and _reportKind must be
' set before the form loads: together they choose which Data.BatchRunner routine opens the table
' before each seek, and both are handed on to the preview form. StampaSingola, StampaMulti and
' CaricaUltimaOperazione repeat the same four-by-four selection. Record numbers are padded to 12
' digits before use, so the padded string is both the seek key and the preview's BaseAddress. The
' text-change handlers keep single and range entry mutually exclusive, and the attachment checkbox
' fills the model list from another table.
Imports QuickMastro

Namespace OperationSelection
Friend Class OperationSelectionForm
	Inherits System.Windows.Forms.Form

	Public _processState As Short
	''' <summary>
	''' Values 1 to 4 pick the table variant within a report code; the value is also shown in
	''' lblNumReg and passed to the preview as Category.
	''' </summary>
	Public _reportKind As Short
	''' <summary>
	''' Compared against four fixed codes; any other value opens no table and leaves the window
	''' title unchanged.
	''' </summary>
	Public _reportCode As String

	Private Sub chkAllegatoDoc_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAllegatoDoc.CheckStateChanged
		
		' Checking the box enables the combo and reloads its list each time; unchecking only
		' disables it and keeps the old items.
		If chkAllegatoDoc.CheckState = System.Windows.Forms.CheckState.Checked Then
			cmbModello.Enabled = True
			CaricaModelli()
		Else
			cmbModello.Enabled = False
		End If
		
	End Sub
	
	Private Sub CaricaModelli()
		
		Dim Codice As String
		Dim Appoggio As String
		Dim rec As Integer
		Dim Rec_Count As Integer
		Dim d0 As Boolean
		
		' When this returns False, the loop below stops after the first record: rec goes from 1 to
		' 2 on the first pass, so the exit condition holds at once.
		d0 = Activation.LicenseChecks.IsFieldEditable("FILTRO_MODELLI", True)
		rec = 1
		
		With cmbModello
			.Items.Clear()
			
			Codice = ""
			
			Data.BatchRunner.RunOrderThree("", True)
			Rec_Count = Apollo.ApolloAPI.sx_RecCount()
			
			Apollo.ApolloAPI.sx_GoTop()
			Do While Apollo.ApolloAPI.sx_Eof() = 0
				
				Appoggio = Apollo.ApolloAPI.sx_GetString("MODEL").Trim
				' Only consecutive repeats are skipped, so the list has no duplicates only when
				' equal MODEL values are adjacent in the table's order. For example, A, A, B gives
				' A, B, but A, B, A gives all three.
				If Codice = "" Or Codice <> Appoggio Then
					.Items.Add(Appoggio)
					Codice = Appoggio
				End If
				
				Apollo.ApolloAPI.sx_Skip(1)
				rec = rec + 1
				If d0 = False And rec > 1 Then
					MsgBox("Apollo non fornisce il numero di record! " _
					& Chr(13) & "Proporre contratto aggiuntivo di assistenza per poter eseguire questo controllo!", MsgBoxStyle.Information, DGSistema)
					Exit Do
				End If
			Loop
			
			' The table is closed after the scan, so each reload opens it again through
			' RunOrderThree.
			Apollo.ApolloAPI.sx_Close()
		End With
		
	End Sub
	
	Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub
	
	Private Sub cmdGestioneAllegato_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGestioneAllegato.Click
		
		Dim FormMance As New ModelRegistration.ModelRegistrationForm
		
		FormMance.ShowDialog()
		FormMance.Dispose()
		
		' Calling the handler directly reloads the model list after the registration dialog
		' closes, but only while the attachment box is checked.
		chkAllegatoDoc_CheckStateChanged(chkAllegatoDoc, New System.EventArgs())
		
	End Sub
	
	Private Sub cmdMultiNoStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMultiNoStop.Click
		' Stampa con modello in multinumerazione
		Dim ConteggioTot As Integer
		
		' The message shows only when both ends are zero, so 0 to 5 passes this check. The reverse
		' case, 5 to 0, is stopped by the next test.
		If Val(txtNumMulti1.Text) = 0 And Val(txtNumMulti2.Text) = 0 Then
			MsgBox("La stampa non può essere elaborata." & Chr(13) & "Selezionare prima il numero del rapporto!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, DGSistema)
			Exit Sub
		End If
		
		If Val(txtNumMulti1.Text) > Val(txtNumMulti2.Text) Then
			MsgBox("Errore nell'inserimento dei dati." & Chr(13) & "Controllare i valori del contratto da stampare." & Chr(13) & "Il numero iniziale non può essere maggiore del numero finale!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ATTENZIONE")
			Exit Sub
		End If
		Dim ClasseStr As New DateFormatter
		' Both ends are counted, so 1 to 30 gives exactly 30 and asks for no confirmation.
		ConteggioTot = Val(txtNumMulti2.Text) - Val(txtNumMulti1.Text) + 1
		If ConteggioTot > 30 Then
			If MsgBox("Vuoi procedere con la stampa multipla di " & ClasseStr.Format(ConteggioTot, "###,###,##0") & " Contratti?" _
						& Chr(13) & "La stampa di numerosi contratti può richiedere piu' TEMPO! Devi attendere il messaggio finale!", _
						MsgBoxStyle.Question + MsgBoxStyle.YesNo, DGSistema) = MsgBoxResult.No Then Exit Sub
		End If
		' The model-required check from cmdSel_Click is not repeated here, so an empty model name
		' can reach the preview.
		StampaMulti("MultiNoStop")
		Me.Close()
		
	End Sub
	
	Private Sub PdfButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PdfButton.Click
		' Stampa con modello in multinumerazione
		
		If Val(txtNumMulti1.Text) = 0 And Val(txtNumMulti2.Text) = 0 Then
			MsgBox("La stampa non può essere elaborata." & Chr(13) & "Selezionare prima il numero del rapporto!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, DGSistema)
			Exit Sub
		End If
		If Val(txtNumMulti1.Text) > Val(txtNumMulti2.Text) Then
			MsgBox("Errore nell'inserimento dei dati." & Chr(13) & "Controllare i valori del contratto da stampare." & Chr(13) & "Il numero iniziale non può essere maggiore del numero finale!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ATTENZIONE")
			Exit Sub
		End If
		' This path has no confirmation for large ranges; only the two range checks run.
		StampaMulti("MultiPDF")
		Me.Close()
		
	End Sub
	
	Private Sub cmdSel_Click(sender As Object, e As EventArgs) Handles cmdSel.Click
		
		Dim figurine As Integer
		
		' When an attachment is requested, a model must be chosen, whichever mode is active.
		If chkAllegatoDoc.CheckState = System.Windows.Forms.CheckState.Checked And Trim(cmbModello.Text) = "" Then
			MsgBox("La stampa non può essere elaborata." & Chr(13) & "E' stato richiesto l'allegato ma non' e' stato selezionato alcun modello!", MsgBoxStyle.Information, DGSistema)
			Exit Sub
		End If
		If OptionSingle.Checked = True Then
			If Val(txtNumOp.Text) = 0 Then
				MsgBox("La stampa non può essere elaborata." & Chr(13) & "Selezionare prima il numero del rapporto!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, DGSistema)
				Exit Sub
			End If
			StampaSingola()
		Else
			If Val(txtNumMulti1.Text) = 0 And Val(txtNumMulti2.Text) = 0 Then
				MsgBox("La stampa non può essere elaborata." & Chr(13) & "Selezionare prima il numero del rapporto!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, DGSistema)
				Exit Sub
			End If
			If Val(txtNumMulti1.Text) > Val(txtNumMulti2.Text) Then
				MsgBox("Errore nell'inserimento dei dati." & Chr(13) & "Controllare i valori del contratto da stampare." & Chr(13) & "Il numero iniziale non può essere maggiore del numero finale!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ATTENZIONE")
				Exit Sub
			End If
			' The count includes both ends, so 5 to 40 gives 36. The prompt appears
			' from 31 records upward.
			figurine = Val(txtNumMulti2.Text) - Val(txtNumMulti1.Text) + 1
			
			Dim ClasseStr As New DateFormatter
			
			If figurine > 30 Then
				If MsgBox("Vuoi procedere con la stampa multipla di " & ClasseStr.Format(figurine, "###,###,##0") & " Contratti?" _
							& Chr(13) & "La stampa di numerosi contratti può richiedere piu' TEMPO! Devi attendere il messaggio finale!", _
							MsgBoxStyle.Question + MsgBoxStyle.YesNo, DGSistema) = MsgBoxResult.No Then Exit Sub
			End If
			StampaMulti("Multi")
			Me.Close()
		End If
		
	End Sub
	'''''''''''''''''''''''''''''''''''''''
	'               MULTI                 '
	'''''''''''''''''''''''''''''''''''''''

	Private Sub StampaMulti(ByVal cTipo As String)
		Dim DxRc As Integer
		Dim cPath As String

		' Any runtime error in the loop ends the whole batch with one generic message; records
		' already previewed stay done.
		On Error GoTo ErrSub
		' Rewriting both boxes with 12-digit padding (42 becomes 000000000042) fires their
		' TextChanged handlers, which select the range option and clear txtNumOp.
		txtNumMulti1.Text = Val(txtNumMulti1.Text).ToString("000000000000")
		txtNumMulti2.Text = Val(txtNumMulti2.Text).ToString("000000000000")

		cPath = ""

		If cTipo = "MultiPDF" Then
			Dim diagfile As New System.Windows.Forms.FolderBrowserDialog
			With diagfile
				.Description = "Selezionare la cartella di salvataggio (Cartella QualeTo/Contratti/)"
				' Cancelling the folder choice abandons the batch before any record is opened.
				If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
				cPath = .SelectedPath
			End With
			If cPath = StringaCUnità Then Exit Sub
			If cPath <> "" Then
				' A trailing backslash is added only when it is missing, so OutputPrefix always
				' ends in a separator for a non-empty path.
				If DateFormatter.Right(cPath, 1) <> "\" Then cPath = cPath + "\"
			End If
		End If

		' Each number in the inclusive range is looked up on its own; gaps in the numbering are
		' reported one at a time.
		For DxRc = Val(txtNumMulti1.Text) To Val(txtNumMulti2.Text)

			' The table is opened again on every pass because each branch below closes it after
			' the seek.
			If _reportCode = "CONTRATTI_PREVENTIVI" Then
				Select Case _reportKind
					Case 1
						Data.BatchRunner.OpenReportExtraColumnAETable("", True)
					Case 2
						Data.BatchRunner.OpenReportExtraColumnAATable("", True)
					Case 3
						Data.BatchRunner.OpenReportExtraColumnASTable("", True)
					Case 4
						Data.BatchRunner.OpenReportExtraColumnATTable("", True)
				End Select
			End If
			If _reportCode = "MANDATO_DI_OPERAZIONE_DIVERSO" Then
				Select Case _reportKind
					Case 1
						Data.BatchRunner.OpenReportExtraColumnADTable("", True)
					Case 2
						Data.BatchRunner.AcquireOrderLock("")
					Case 3
						Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
					Case 4
						Data.BatchRunner.RunScanSequence("", True)
				End Select
			End If
			If _reportCode = "MANDATO_DI_RINNOVO" Then
				Select Case _reportKind
					Case 1
						Data.BatchRunner.RunOrderFive("", True)
					Case 2
						Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
					Case 3
						Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
					Case 4
						Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
				End Select
			End If
			If _reportCode = "PATTO_DI_AUTOCERTIFICAZIONE" Then
				Select Case _reportKind
					Case 1
						Data.BatchRunner.RunTertiaryScanWithRetry("", True)
					Case 2
						Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
					Case 3
						Data.BatchRunner.RunQuinaryScanWithRetry("", True)
					Case 4
						Data.BatchRunner.RunSenaryScanWithRetry("", True)
				End Select
			End If

			' The seek key must use the same 12-digit padding as the record numbers; a result of 0
			' means not found.
			If Apollo.ApolloAPI.sx_Seek(DxRc.ToString("000000000000")) = 0 Then
				Apollo.ApolloAPI.sx_Close()
				' OK moves on to the next number; Cancel ends the batch, skipping every remaining
				' number.
				If MsgBox("Il contratto " & DxRc.ToString("000000000000") & " non esiste. Tentare con il successivo?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "ATTENZIONE") = _
							MsgBoxResult.Cancel Then Exit Sub
			Else
				Apollo.ApolloAPI.sx_Close()
				' The form is hidden while each preview is open and shown again after the modal
				' dialog returns, then refreshed before the next number.
				Visible = False
				With New ReportPrinting2.PrintPreviewForm
					.Category = _reportKind
					If chkCodFiscale.Checked = True Then
						.AppendSuffix = True
					Else
						.AppendSuffix = False
					End If
					If chkRagioneSociale.Checked = True Then
						.ApplyReplacements = True
					Else
						.ApplyReplacements = False
					End If
					If chkAllegatoDoc.Checked = True Then
						.SearchText = Trim(cmbModello.Text)
					Else
						.SearchText = ""
					End If
					.BaseAddress = DxRc.ToString("000000000000")
					.DocumentType = _reportCode
					.ActionCode = cTipo
					' For the PDF action this is the chosen folder; for the other actions it stays
					' empty.
					.OutputPrefix = cPath
					.ShowDialog()
					.Dispose()
				End With
				Visible = True
				Me.Refresh()
			End If

		Next

		Exit Sub
ErrSub:
		MsgBox("Errore del programma durante la lettura dei dati!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, DGSistema)
	End Sub

	''''''''''''''''''''''''''''''''''''''''''''''
	'  Anteprima e stampa del singolo contratto  '
	''''''''''''''''''''''''''''''''''''''''''''''
	Private Sub StampaSingola()

		Dim DxCS As String

		DxCS = txtNumOp.Text
		DxCS = Val(DxCS).ToString("000000000000")
		' Writing the padded value back fires txtNumOp_TextChanged, which selects the single
		' option and clears both range boxes.
		txtNumOp.Text = DxCS

		If _reportCode = "CONTRATTI_PREVENTIVI" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.OpenReportExtraColumnAETable("", True)
				Case 2
					Data.BatchRunner.OpenReportExtraColumnAATable("", True)
				Case 3
					Data.BatchRunner.OpenReportExtraColumnASTable("", True)
				Case 4
					Data.BatchRunner.OpenReportExtraColumnATTable("", True)
			End Select
		End If
		If _reportCode = "MANDATO_DI_OPERAZIONE_DIVERSO" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.OpenReportExtraColumnADTable("", True)
				Case 2
					Data.BatchRunner.AcquireOrderLock("")
				Case 3
					Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
				Case 4
					Data.BatchRunner.RunScanSequence("", True)
			End Select
		End If
		If _reportCode = "MANDATO_DI_RINNOVO" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.RunOrderFive("", True)
				Case 2
					Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
				Case 3
					Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
				Case 4
					Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
			End Select
		End If
		If _reportCode = "PATTO_DI_AUTOCERTIFICAZIONE" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.RunTertiaryScanWithRetry("", True)
				Case 2
					Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
				Case 3
					Data.BatchRunner.RunQuinaryScanWithRetry("", True)
				Case 4
					Data.BatchRunner.RunSenaryScanWithRetry("", True)
			End Select
		End If
		' The padded text is the seek key, so input such as 7 is searched as 000000000007.
		If Apollo.ApolloAPI.sx_Seek(txtNumOp.Text) = 0 Then
			Apollo.ApolloAPI.sx_Close()
			MsgBox("Il contratto selezionato non esiste." & Chr(13) & "Ripetere la selezione!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, DGSistema)
		Else
			Apollo.ApolloAPI.sx_Close()
			Visible = False
			With New ReportPrinting2.PrintPreviewForm
				.SearchText = ""
				.BaseAddress = DxCS
				.DocumentType = _reportCode
				.Category = _reportKind
				If chkCodFiscale.Checked = True Then
					.AppendSuffix = True
				Else
					.AppendSuffix = False
				End If
				If chkRagioneSociale.Checked = True Then
					.ApplyReplacements = True
				Else
					.ApplyReplacements = False
				End If
				If chkAllegatoDoc.Checked = True Then
					.SearchText = Trim(cmbModello.Text)
				Else
					.SearchText = ""
				End If
				.ShowDialog()
				' Clearing the number after the preview leaves the form ready for a new entry. The
				' form itself stays open, unlike in the range paths.
				txtNumOp.Text = ""
			End With
			Visible = True
			Me.Refresh()
		End If

	End Sub

	Private Sub OperationSelectionForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = e.KeyCode
		Dim Shift As Short = e.KeyData \ &H10000
		' 27 is the Escape key code; the form closes.
		If KeyCode = 27 Then
			KeyCode = 0
			Me.Close()
		End If
		' F10 calls StampaSingola directly, so the checks made in cmdSel_Click are not run first.
		If KeyCode = System.Windows.Forms.Keys.F10 Then
			StampaSingola()
		End If
	End Sub

	''' <summary>
	''' Reads the number of the last record whose MOW_ULTIMA date matches the date in
	''' SessionState.AppState.ClientNote and shows it in TotalOperationsLabel.
	''' </summary>
	Private Sub CaricaUltimaOperazione()

		If _reportCode = "CONTRATTI_PREVENTIVI" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.OpenReportExtraColumnAETable("", True)
				Case 2
					Data.BatchRunner.OpenReportExtraColumnAATable("", True)
				Case 3
					Data.BatchRunner.OpenReportExtraColumnASTable("", True)
				Case 4
					Data.BatchRunner.OpenReportExtraColumnATTable("", True)
			End Select
		End If
		If _reportCode = "MANDATO_DI_OPERAZIONE_DIVERSO" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.OpenReportExtraColumnADTable("", True)
				Case 2
					Data.BatchRunner.AcquireOrderLock("")
				Case 3
					Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
				Case 4
					Data.BatchRunner.RunScanSequence("", True)
			End Select
		End If
		If _reportCode = "MANDATO_DI_RINNOVO" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.RunOrderFive("", True)
				Case 2
					Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
				Case 3
					Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
				Case 4
					Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
			End Select
		End If
		If _reportCode = "PATTO_DI_AUTOCERTIFICAZIONE" Then
			Select Case _reportKind
				Case 1
					Data.BatchRunner.RunTertiaryScanWithRetry("", True)
				Case 2
					Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
				Case 3
					Data.BatchRunner.RunQuinaryScanWithRetry("", True)
				Case 4
					Data.BatchRunner.RunSenaryScanWithRetry("", True)
			End Select
		End If

		' Two leading spaces shift the offsets by two, so Mid positions 3, 6 and 9 take ClientNote
		' characters 1–2, 4–5 and 7–10, which are then joined with slashes.
		Dim DxCar As String = "  " + SessionState.AppState.ClientNote
		Dim DataString As String = Mid(DxCar, 3, 2) + "/" + Mid(DxCar, 6, 2) + "/" + Mid(DxCar, 9, 4)

		Dim Stringa As String
		Dim UltimoNumero As String
		Dim Ris As Integer

		' DTOC turns the MOW_ULTIMA field into text, so the match depends on DataString having the
		' same layout as that text.
		Stringa = "(DTOC( MOW_ULTIMA ) = '" + DataString + "')"

		Apollo.ApolloAPI.sx_SetFilter(Stringa)

		Ris = Apollo.ApolloAPI.sx_Query(Stringa)
		Dim Rec_Count As Integer = Apollo.ApolloAPI.sx_QueryRecCount()

		' The number is read from the bottom record after filtering, so this assumes the last
		' matching record in table order carries the wanted number.
		Apollo.ApolloAPI.sx_GoBottom()
		If Rec_Count > 0 Then
			UltimoNumero = Trim(Apollo.ApolloAPI.sx_GetString("MOW_NUMERO"))
		Else
			' With no matching record, the label shows twelve zeros.
			UltimoNumero = "000000000000"
		End If
		Apollo.ApolloAPI.sx_Close()

		' Val drops any non-numeric tail and the result is padded again, so the label always shows
		' 12 digits.
		TotalOperationsLabel.Text = Val(UltimoNumero).ToString("000000000000")

	End Sub

	Private Sub OperationSelectionForm_Load(sender As Object, e As EventArgs) Handles Me.Load
		' This runs before anything else on load and uses _reportCode and _reportKind, so the
		' caller must set both fields before showing the form.
		CaricaUltimaOperazione()
		_processState = 0
		
		' When the code matches none of the four values, the title set in the designer stays.
		If Me._reportCode = "CONTRATTI_PREVENTIVI" Then
			Me.Text = " CONTRATTO PREVENTIVO"
		End If
		If Me._reportCode = "MANDATO_DI_OPERAZIONE_DIVERSO" Then
			Me.Text = " MANDATO DI OPERAZIONE DIVERSO"
		End If
		If Me._reportCode = "MANDATO_DI_RINNOVO" Then
			Me.Text = " MANDATO DI RINNOVO"
		End If
		If Me._reportCode = "PATTO_DI_AUTOCERTIFICAZIONE" Then
			Me.Text = " PATTO DI AUTOCERTIFICAZIONE"
		End If
		
		lblNumReg.Text = Me._reportKind.ToString
	End Sub

	Private Sub txtNumMulti1_TextChanged(sender As Object, e As EventArgs) Handles txtNumMulti1.TextChanged
		' Any non-blank start number switches to range mode and shows the PDF and no-stop buttons.
		' Clearing txtNumOp re-enters its handler, but the empty text means nothing more happens
		' there.
		If Trim(txtNumMulti1.Text) <> "" Then
			OptMultipla.Checked = True
			txtNumOp.Text = ""
			PdfButton.Visible = True
			cmdMultiNoStop.Visible = True
		Else
			' Clearing this box hides both range-only buttons, even if the other range box still
			' has text.
			PdfButton.Visible = False
			cmdMultiNoStop.Visible = False
		End If
	End Sub

	Private Sub txtNumMulti2_TextChanged(sender As Object, e As EventArgs) Handles txtNumMulti2.TextChanged
		If Trim(txtNumMulti2.Text) <> "" Then
			OptMultipla.Checked = True
			txtNumOp.Text = ""
			PdfButton.Visible = True
			cmdMultiNoStop.Visible = True
		Else
			PdfButton.Visible = False
			cmdMultiNoStop.Visible = False
		End If
	End Sub

	Private Sub txtNumOp_TextChanged(sender As Object, e As EventArgs) Handles txtNumOp.TextChanged
		' The blank check stops the handlers from bouncing back and forth. Clearing the range
		' boxes fires their handlers, which only hide the range-only buttons because the text is
		' empty.
		If Trim(txtNumOp.Text) <> "" Then
			OptionSingle.Checked = True
			txtNumMulti1.Text = ""
			txtNumMulti2.Text = ""
		End If
	End Sub

End Class
End Namespace
