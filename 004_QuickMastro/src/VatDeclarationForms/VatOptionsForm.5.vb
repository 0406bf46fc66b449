' Reacts to user actions on the VAT options form. The grid cell-entry handler builds three table
' paths from the entered cell's text, the client code and region, and two characters of the
' current date-time text. It then opens each table in turn, reads parameter fields from it and
' closes it before opening the next, so every sx_ read applies to the table opened just before it.
' The other handlers clear VAT regime options that clash with flat-rate VAT, run the export when
' OK is pressed, show or hide the advanced options, and ask the user to confirm free numbering.
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports AmountTools
Imports Resources2
Imports SessionState

Namespace VatDeclarationForms
Partial Friend Class VatOptionsForm
	Inherits System.Windows.Forms.Form
	
	Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexGrid.CellEnter
		
		Dim openResult As Integer
		
		' Declared locally with no value assigned before the test below, so its value is the
		' Integer default at that test.
		Dim ActivateValidationFunctions As Integer
		
		Dim Prm_CausaleTrasferta, Prm_IntestaTrasferta As String
		
		Dim Prm_NoteTrasferta As String
		
		Dim Prm_INTESTATARIO, Prm_MatricolaIniziale As String
		
		Dim Prm_IntestaAzienda, Prm_IDAzienda As String
		
		Dim Prm_PosizioneINPSAzienda, Prm_MassimaleINPSAzienda As String
		
		Dim Prm_NomePCFE_Compl34_1_2, Prm_MotivoPagamento, Prm_CodUnivocoUfficio As String
		
		Dim Prm_MatricolaFinale, Prm_StampaIstInAnticipo, Prm_StampaBozzaInFatturazione As String
		
		Dim Prm_AnnoIniziale, Prm_AnnoFinale As Object
		
		Dim percorso As String
		
		Dim MaxOptionalCom As Integer
		
		Dim RigaCorrente, ColonnaCorrente As Integer
		
		If ActivateValidationFunctions = 0 Then
			Exit Sub
		End If
		
		' An empty cell puts the grid back at the position held in ColonnaCorrente and
		' RigaCorrente. A non-empty cell stores the current Row and Col in them first, so the
		' selection stays on that single cell.
		If Trim(FlexGrid.Text) = "" Then
			With FlexGrid
				.Row = ColonnaCorrente
				.Col = RigaCorrente
				.RowSel = ColonnaCorrente
				.ColSel = RigaCorrente
			End With
		Else
			ColonnaCorrente = FlexGrid.Row
			RigaCorrente = FlexGrid.Col
			With FlexGrid
				.Row = ColonnaCorrente
				.Col = RigaCorrente
				.RowSel = ColonnaCorrente
				.ColSel = RigaCorrente
			End With
		End If
		
		Dim AppoggioD2 As String = FlexGrid.Text
		Dim LunghezzaD2 As Integer = Len(AppoggioD2)
		' Drops the last character of the cell text, so "ABC1" becomes "ABC"; the result is the
		' middle part of all three table paths.
		AppoggioD2 = Mid(AppoggioD2, 1, LunghezzaD2 - 1)
		' Takes characters 9 and 10 of the current date-time text and appends them to each path,
		' so the date-time text picks which set of tables is opened.
		Dim WRec As String = Mid(AppState.CurrentDateTimeText, 9, 2)
		Dim percorsoD As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppoggioD2) & StringTable.GetString2(313882) & AppState.ReportSourceText & WRec & StringTable.GetString2(90252)
		Dim percorsoD2 As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppoggioD2) & StringTable.GetString2(313882) & AppState.ReportBodyText & WRec & StringTable.GetString2(90252)
		
		If File.Exists(percorsoD) Then
			' A zero result shows a message that includes the path. A non-zero result goes on
			' quietly, and the reads below then come from this table.
			openResult = sx_Use(percorsoD, StringTable.GetString2(426702), 0, 3)
			If openResult <> 0 Then
			Else
				MsgBox(StringTable.GetString2(265868) & percorsoD, vbExclamation, StringTable.GetString2(314510))
			End If
		End If
		
		Prm_INTESTATARIO = sx_GetString(StringTable.GetString2(79034))
		
		Prm_NomePCFE_Compl34_1_2 = sx_GetString(StringTable.GetString2(79042))
		Prm_CodUnivocoUfficio = sx_GetString(StringTable.GetString2(79050)).Trim
		
		Prm_MassimaleINPSAzienda = sx_GetString(StringTable.GetString2(104080))
		Prm_PosizioneINPSAzienda = sx_GetString(StringTable.GetString2(104088))
		
		Prm_CausaleTrasferta = sx_GetString(StringTable.GetString2(314540))
		Prm_MotivoPagamento = sx_GetString(StringTable.GetString2(251538))
		Prm_IntestaTrasferta = sx_GetString(StringTable.GetString2(314550))
		Prm_IntestaAzienda = sx_GetString(StringTable.GetString2(314560))
		Prm_NoteTrasferta = sx_GetString(StringTable.GetString2(314570))
		
		' The Double result is stored in an Integer, so VB rounds it to the nearest even number on
		' a tie: 2.5 gives 2 and 3.5 gives 4.
		MaxOptionalCom = sx_GetDouble(StringTable.GetString2(134990))
		
		Prm_StampaIstInAnticipo = sx_GetString(StringTable.GetString2(251364))
		
		' Val reads only the leading number of the text, so "15x" sets 15 and non-numeric text
		' sets 0.
		AppState.CacheMinutes = Val(Prm_StampaIstInAnticipo)
		
		' Moves to record 2, so this field is read from a different record than the fields above.
		sx_Go(2)
		Prm_StampaBozzaInFatturazione = sx_GetString(StringTable.GetString2(308544))
		sx_Close()
		
		Prm_IDAzienda = ""
		
		' Built like the first path, but with the browse text in place of the report source text.
		percorso = AppState.ClientCode & AppState.ClientRegion & Trim(AppoggioD2) & StringTable.GetString2(313882) & AppState.ButtonBrowseText & WRec & StringTable.GetString2(90252)
		
		If File.Exists(percorso) Then
			openResult = sx_Use(percorso, StringTable.GetString2(314580), 0, 3)
			If openResult <> 0 Then
			Else
				MsgBox(StringTable.GetString2(265868) & percorso, MsgBoxStyle.OkOnly, "")
			End If
		End If
		
		'leggo solo l'ultimo record
		sx_GoBottom()
		Prm_IDAzienda = sx_GetString(StringTable.GetString2(135010))
		sx_Close()
		
		If File.Exists(percorsoD2) Then
			openResult = sx_Use(percorsoD2, StringTable.GetString2(314590), 0, 3)
			If openResult <> 0 Then
			Else
				MsgBox(StringTable.GetString2(265868) & percorsoD2, vbExclamation, StringTable.GetString2(314510))
			End If
		End If
		
		' Only record 1 of the report body table supplies the start and end values.
		sx_Go(1)
		
		Prm_MatricolaIniziale = sx_GetString(StringTable.GetString2(265202))
		Prm_MatricolaFinale = sx_GetString(StringTable.GetString2(265218))
		Prm_AnnoIniziale = sx_GetString(StringTable.GetString2(314600))
		Prm_AnnoFinale = sx_GetString(StringTable.GetString2(314616))
		
		' Closes every open table, including any still open from the last sx_Use.
		sx_CloseAll()
		
		
	End Sub
	
	Private Sub OnIvaForfettariaChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIVAFORFETTARIA.CheckedChanged
		
		' While the form is hidden, such as during setup, a changed check state leaves the other
		' options as they are.
		If Me.Visible = False Then
			Exit Sub
		End If
		
		' Only checking the box acts on the others; unchecking it changes nothing. Each box
		' cleared here raises its own change event only if its state really changes.
		If chkIVAFORFETTARIA.CheckState = System.Windows.Forms.CheckState.Checked Then
			If chkVentilazione.CheckState = System.Windows.Forms.CheckState.Checked Then
				chkVentilazione.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Checked Then
				chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If chkRegAgricoltori_1.CheckState = System.Windows.Forms.CheckState.Checked Then
				chkRegAgricoltori_1.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If chkPlafondMobile.CheckState = System.Windows.Forms.CheckState.Checked Then
				chkPlafondMobile.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			If chkPlafondFisso.CheckState = System.Windows.Forms.CheckState.Checked Then
				chkPlafondFisso.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			
			chkRegMargAnalit.CheckState = System.Windows.Forms.CheckState.Unchecked
			
			chkRegMargForf.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegMargGlob.CheckState = System.Windows.Forms.CheckState.Unchecked
			
			chkPlafondFisso.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkPlafondMobile.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegAgricoltori_1.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Unchecked
			
			' Sets the prorata field to zero under flat-rate VAT.
			txtProrata.Text = "0"
		End If
		
	End Sub
	
	Private Sub OnEmptyEventOne(ByVal sender As Object, ByVal e As EventArgs) Handles txtAnno.TextChanged
		
		
	End Sub
	
	Private Sub OnEmptyEventTwo(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescriAZD.TextChanged
		
		
	End Sub
	
	''' <summary>
	''' The export is tried only after the period passes validation. A zero return from RunVatExport
	''' counts as success.
	''' </summary>
	Private Sub OnStartupCheck(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
		
		Try
			If IsPeriodValid() = True Then
				If RunVatExport() = 0 Then
					
					' With access code "F", the handler shows a message and exits the application,
					' and End then stops the process, so the code below does not run.
					If AccessCode = "F" Then
						MsgBox("OK Agg. false to INVOICE", vbInformation, "")
						Call AppHelpers.ExitApplication(False, "")
						End
					End If
					
					If Not Me.MdiParent Is Nothing Then
						' Under an MDI parent, the main menu returns to its home area before this
						' form closes.
						Call CType(Me.MdiParent, frm__MainMenu).btnHome_ClickButtonArea(Nothing, Nothing)
						Me.Close()
					Else
						Me.Close()
					End If
				Else
					' A non-zero export result leaves the form shown so the user can change the
					' options.
					MyBase.Show()
				End If
			End If
		Catch ex As Exception
			MsgBox(ex.Message, vbCritical, "")
		End Try
		
	End Sub
	
	Private Sub OnAdvancedOptionsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAvanzate.CheckedChanged
		
		If chkAvanzate.Checked = True Then
			
			' The options frame is hidden only when advanced is unchecked and the simplified box
			' is checked. Otherwise it keeps its current visibility.
			FrameOpzioni.Visible = True
		ElseIf chkSemplificata.Checked Then
			FrameOpzioni.Visible = False
		End If
		
	End Sub
	
	Private Sub OnEmptyEventThree(ByVal sender As Object, ByVal e As EventArgs) Handles chkLargeProgNum.CheckedChanged
		
		
		
	End Sub
	
	Private Sub OnEmptyEventFour(ByVal sender As Object, ByVal e As EventArgs) Handles chkLargeProgNum.CausesValidationChanged
		
		
	End Sub
	
	Private Sub OnLargeProgNumPrompt(ByVal sender As Object, ByVal e As EventArgs) Handles chkLargeProgNum.Click
		
		' The answer is trimmed and upper-cased, so " si " is accepted. Any other answer,
		' including Cancel, which returns an empty string, unchecks the box.
		If InputBox("Sei sicuro di voler impostare la numerazione libera?" & vbCrLf & "Confermare il valore scrivendo SI nella casella ", "Conferma").ToUpper.Trim = "SI" Then
			Exit Sub
		End If
		
		chkLargeProgNum.Checked = False
		
	End Sub
	
End Class
End Namespace
