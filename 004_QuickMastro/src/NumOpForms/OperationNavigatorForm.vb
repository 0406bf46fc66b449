' Lets the user type an operation number or step through numbers, then opens the entry form that
' matches the stored record. NavigateTo moves through the table with the Apollo sx_ calls and
' fills the number box, type label, amount and total. UpdateNavigation then derives the previous
' and next buttons from the number box and the saved total text. The OK button calls
' SearchDocument repeatedly, which asks CodeUtils.RecordLookup.QueryEntries for the entry's
' command and picks a form by matching that command against string-table values. ExitCode,
' IsNonModal, OpenedForm and SessionState.AppState.ExportPath carry state between these steps and
' the child forms, and a non-empty ExportPath after a child form becomes the next number to
' search.
Namespace NumOpForms
''' <summary>
''' The caller sets the public fields before showing the form. OperationMode picks the title and
''' whether child forms show their delete button. RefreshOnShow makes the first Shown jump to the
''' last record. A true IsNonModal stores child forms in OpenedForm instead of showing them modally.
''' ThemedStartup switches positioning and colours.
''' </summary>
Friend Class OperationNavigatorForm
	Inherits System.Windows.Forms.Form
	''' <summary>Codice per chiusura form</summary>
	Public ExitCode As Short
	''' <summary>Serve per i concreter Form del documento (elenco documenti, ndoc, TipoDoc, T_modulo)</summary>
	Public OperationMode As String
	''' <summary>Forza il posizionamento sull'ultimo documento all'apertura</summary>
	Public RefreshOnShow As Boolean
	''' <summary>Memorizza il numero da ricercare</summary>
	Private lastNumber As String
	''' <summary>Testo elenco operazioni</summary>
	Private totalOpsText As String

	''' <summary>Form aperta in modalità non modale</summary>
	Public OpenedForm As Form = Nothing
	''' <summary>Se Istanzio una form non modale bisogna ritornare alla FormChiamante un ID che verrà gestito dal OnActivated, in modo da gestire correttamente la ricerca sulle ms</summary>
	Public IsNonModal As Object = False
	''' <summary>Applica i colori del tema dell'applicazione</summary>
	Public ThemedStartup As Boolean = False

	Public Sub New()
		MyBase.New()

		'Chiamata richiesta da Progettazione Win Form.
		InitializeComponent()
	End Sub
	''' <summary>
	''' Setting 27 before hiding makes any later SearchDocument call hide and leave at once;
	''' FormClosing sets the same value when the user closes the window.
	''' </summary>
	Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
		' ANNULLA MOLLA TUTTO
		ExitCode = 27
		Hide()
	End Sub
	Private Sub cmdNextReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextReg.Click
		' The next button's caption already holds current+1, written by UpdateNavigation or
		' NavigateTo, so it becomes the starting number for NavigateTo's forward branch.
		txtNumOp.Text = CType(cmdNextReg.Text, String)
		NavigateTo(CType(txtNumOp.Text, String), Resources2.StringTable.GetString2(47186))
	End Sub
	''' <summary>
	''' The navigator stays hidden while child forms run. Each non-empty result is written back as
	''' the new number and searched again, so a child form can chain to another record through
	''' ExportPath. An empty result ends the loop and shows the navigator again.
	''' </summary>
	Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		Dim CommTrovato2 As String
		Me.Visible = False
		Do
			CommTrovato2 = SearchDocument()
			' In non-modal mode the child form sits in OpenedForm for the caller, so the first hit
			' leaves the navigator hidden and stops the chain.
			If IsNonModal And CommTrovato2 <> "" Then
				Hide()
				Exit Sub
			ElseIf CommTrovato2 = "" Then 
				Exit Do
			End If 
			
			txtNumOp.Text = CommTrovato2
			' lastNumber is what Shown puts back into the box when RefreshOnShow is off.
			lastNumber = CommTrovato2
		Loop 
		Me.Visible = True
	End Sub

	Private Sub cmdPrevReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevReg.Click
		' The previous button's caption holds current-1, so NavigateTo starts from there and walks
		' downward.
		txtNumOp.Text = CType(cmdPrevReg.Text, String)
		NavigateTo(CType(txtNumOp.Text, String), Resources2.StringTable.GetString2(47194))
	End Sub

	''' <summary>
	''' Returns "" when nothing should follow, or a number to search next (ExportPath, or the box
	''' text in non-modal mode). The number is normalised first; zero re-shows this dialog and
	''' returns "". Otherwise the number is stored in ExportPath, looked up, and dispatched to
	''' exactly one form or message.
	''' </summary>
	Public Function SearchDocument() As String
		Dim Comando As String
		Dim l_num As Short
		Dim Esito As Integer
		Dim Comando2 As String
		
		' After a cancel, the function hides and leaves before the return value is assigned.
		If ExitCode = 27 Then Hide() : Exit Function
		SearchDocument = ""
		' Val reads only the leading numeric part, so "12abc" becomes "12", and a blank or
		' non-numeric entry becomes "0" and takes the message branch below.
		txtNumOp.Text = Val(txtNumOp.Text).ToString(SessionState.AppState.NumberCulture)
		If Val(txtNumOp.Text) = 0 Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(633126), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
			SessionState.AppState.ExportPath = ""
			' ExitCode is cleared so the re-shown dialog is not treated as cancelled; ShowDialog
			' blocks until the form hides again.
			ExitCode = Nothing
			ShowDialog()
		Else 
			' Each branch below reads ExportPath after its child form returns: empty means hide
			' and stop, anything else is handed back as the next number.
			SessionState.AppState.ExportPath = txtNumOp.Text
			Dim Num_ope As Integer
			' Every path through the body ends with Exit Do or Exit Function, so the body runs at
			' most once per call.
			Do While txtNumOp.Text.Trim <> ""
				Comando = ""
				Dim ArrComm(3) As String
				' ArrComm gets four fresh slots (0 to 3) on each pass; QueryEntries fills Comando,
				' l_num and ArrComm by reference and returns the number of entries found.
				Num_ope = CodeUtils.RecordLookup.QueryEntries(txtNumOp.Text, Comando, l_num, ArrComm)
				Select Case Num_ope
					' No entry found. When ExportPath still holds the number set above, the else
					' branch clears it and sets 27, so the caller's next call ends at once; either
					' way the function returns "".
					Case 0
						If SessionState.AppState.ExportPath = "" Then
							QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(633190) & CType(txtNumOp.Text, String), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
						Else 
							QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(633190) & CType(txtNumOp.Text, String), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
							SessionState.AppState.ExportPath = ""
							ExitCode = 27
						End If 
						Exit Do
					Case Else
						' Repeats only through Continue Do. A form flag clears ArrComm(3), so the
						' next pass skips every ArrComm(3) branch, leaves at the guard further
						' down, and falls through to the DeferredVatForm check below.
						Do
							' Every comparison below uses the trimmed command with this suffix
							' appended.
							Comando2 = Trim(Comando) & Resources2.StringTable.GetString2(480)
							' Several entries with l_num zero, or this specific command, open
							' AccountForm, but only for the two listed modes; other modes fall
							' through to the Select below.
							If (Num_ope > 1 And l_num = 0) Or Comando.Trim = Resources2.StringTable.GetString2(279466) Then
								If OperationMode = Resources2.StringTable.GetString2(493574) Or OperationMode = Resources2.StringTable.GetString2(97136) Then
									' maschera movimenti contabili
									Hide()
									Dim Frm As New Accounting4.AccountForm()
									Frm.CurrentNumber = txtNumOp.Text
									Frm.DocumentType = Comando2
									Frm.SetModCancella()

									If IsNonModal = False Then
										Frm.ShowDialog()
									Else 
										OpenedForm = Frm
										SearchDocument = txtNumOp.Text
									End If 
									
									' After a modal edit, an empty ExportPath hides the navigator
									' and returns ""; otherwise the path is returned. In non-modal
									' mode a non-empty path also overrides the box text assigned
									' above.
									If SessionState.AppState.ExportPath = "" Then
										Hide()
									Else 
										Return SessionState.AppState.ExportPath
									End If 
									Exit Function
								End If 
							End If 
							Esito = 0
							Select Case Comando2
								' The three cases below follow one pattern. The form gets the
								' number, command and mode, shows its delete button in mode 97136,
								' and runs SetModCancella. A flag read afterwards (HasChanges or
								' TBCANCELLA) decides whether the form is shown at all.
								Case Resources2.StringTable.GetString2(332382)
									Hide()
									Dim Frm As New DailyReceiptsEntry.InvoiceEntryForm(Comando2)
									Frm.ProgressText = txtNumOp.Text
									Frm.DocumentType = Comando2
									Frm.ActionCode = OperationMode
									If OperationMode = Resources2.StringTable.GetString2(97136) Then
										Frm.cmdCancella.Visible = 1
									End If 
									Frm.SetModCancella()
									If Frm.HasChanges = False Then
										If IsNonModal = False Then
											Frm.ShowDialog(Me)
										Else 
											OpenedForm = Frm
											SearchDocument = txtNumOp.Text
										End If 
									End If
									If SessionState.AppState.ExportPath = "" Then
										Hide()
									Else 
										Return SessionState.AppState.ExportPath
									End If 
									Exit Function
								Case Resources2.StringTable.GetString2(332362), Resources2.StringTable.GetString2(318346), Resources2.StringTable.GetString2(318358), Resources2.StringTable.GetString2(318370)
									Hide()
									Dim Frm As New InvoiceEntry3.InvoiceEntryForm(Comando2)
									Frm.AccountCode = txtNumOp.Text
									Frm.DocumentType2 = Comando2
									Frm.DocumentType = OperationMode
									If OperationMode = Resources2.StringTable.GetString2(97136) Then
										Frm.cmdCancella.Visible = 1
									End If 
									Frm.SetModCancella()
									If Frm.TBCANCELLA = False Then
										If IsNonModal = False Then
											Frm.ShowDialog(Me)
										Else 
											OpenedForm = Frm
											SearchDocument = txtNumOp.Text
										End If 
									End If
									If SessionState.AppState.ExportPath = "" Then
										Hide()
									Else 
										Return SessionState.AppState.ExportPath
									End If 
									Exit Function
								Case Resources2.StringTable.GetString2(332372), Resources2.StringTable.GetString2(318576), Resources2.StringTable.GetString2(318588), Resources2.StringTable.GetString2(318600)
									Hide()
									Dim Frm As New InvoiceForms.InvoiceEntryForm(Comando2)
									Frm.ProgressText = txtNumOp.Text
									Frm.DocTypeCode = Comando2
									Frm.ActionCode = OperationMode
									If OperationMode = Resources2.StringTable.GetString2(97136) Then
										Frm.cmdCancella.Visible = 1
									End If 
									Frm.SetModCancella()
									If Frm.HasChanges = False Then
										If IsNonModal = False Then
											Frm.ShowDialog(Me)
										Else 
											OpenedForm = Frm
											SearchDocument = txtNumOp.Text
										End If 
									End If
									If SessionState.AppState.ExportPath = "" Then
										Hide()
									Else 
										Return SessionState.AppState.ExportPath
									End If 
									Exit Function
								Case Else
									' Only commands starting with one of these two prefixes reach
									' the ArrComm(3) groups; any other command leaves the inner
									' loop at the Exit Do at the end of this case.
									If ArrComm.Length > 3 And (Comando2.StartsWith(Resources2.StringTable.GetString2(59224)) Or Comando2.StartsWith(Resources2.StringTable.GetString2(132828))) Then
										' A null ArrComm(3) skips this group and every group
										' below.
										If ArrComm(3) IsNot Nothing Then
											If Comando2 = Resources2.StringTable.GetString2(633266) Then
												Hide()
												Dim FrmNt As New Invoicing12.InvoiceForm(Comando2)
												With FrmNt
													.ExitStatus = txtNumOp.Text
													.ContextCode = Comando2
													.ActionCode = OperationMode
													If OperationMode = Resources2.StringTable.GetString2(97136) Then .cmdCancella.Visible = 1
													.SetModCancella(ArrComm)
													If .Aborted = False Then
														If IsNonModal = False Then .ShowDialog(Me) Else OpenedForm = FrmNt : SearchDocument = txtNumOp.Text
													End If
												End With
												'al termine ricarica la form delle operazioni
												txtNumOp.Text = SessionState.AppState.ExportPath
												Esito = 1
												Comando2 = Resources2.StringTable.GetString2(684)
												Exit Function
											End If
										End If
								
										If ArrComm(3) IsNot Nothing Then
											If Comando2 = Resources2.StringTable.GetString2(282228) Or Comando2 = Resources2.StringTable.GetString2(278380) Or Comando2 = Resources2.StringTable.GetString2(278484) Or Comando2 = Resources2.StringTable.GetString2(278588) Then
												Hide()
												Dim FrmProd As New Invoicing5.InvoiceEntryForm(Comando2)
												With FrmProd
													.CurrentNumber = txtNumOp.Text
													.CurrentUser = Comando2
													.OperationMode = OperationMode
													If OperationMode = Resources2.StringTable.GetString2(97136) Then .cmdCancella.Visible = 1
													.SetModCancella(ArrComm)
													If .HasFailed = False Then
														If IsNonModal = False Then .ShowDialog(Me) Else OpenedForm = FrmProd : SearchDocument = txtNumOp.Text
													End If
													' When IsCustomerLocked is set, clearing ArrComm(3)
													' and restarting the inner loop sends control on to
													' the DeferredVatForm check instead of returning.
													If .IsCustomerLocked Then
														ArrComm(3) = Nothing
														Continue Do
													Else
														txtNumOp.Text = SessionState.AppState.ExportPath
														Esito = 1
														Comando2 = Resources2.StringTable.GetString2(684)
														Exit Function
													End If
												End With
											End If
										End If
								
										If ArrComm(3) IsNot Nothing Then
											If Comando2 = Resources2.StringTable.GetString2(277868) Or Comando2 = Resources2.StringTable.GetString2(633282) Or Comando2 = Resources2.StringTable.GetString2(633298) Or Comando2 = Resources2.StringTable.GetString2(633314) Then
												Hide()
												Dim FrmProd As New InvoiceEntry.InvoiceEntryForm(Comando2)
												With FrmProd
													.CurrentNumber = txtNumOp.Text
													.DefaultDocType = Comando2
													.OperationMode = OperationMode
													If OperationMode = Resources2.StringTable.GetString2(97136) Then .cmdCancella.Visible = 1
													.SetModCancella(ArrComm)
													If .HasErrors = False Then
														If IsNonModal = False Then .ShowDialog(Me) Else OpenedForm = FrmProd : SearchDocument = txtNumOp.Text
													End If
													' IsReadOnly plays the same role here that
													' IsCustomerLocked plays in the group above.
													If .IsReadOnly Then
														ArrComm(3) = Nothing
														Continue Do
													Else
														txtNumOp.Text = SessionState.AppState.ExportPath
														Esito = 1
														Comando2 = Resources2.StringTable.GetString2(684)
														Exit Function
													End If
												End With
											End If
										End If
								
										If ArrComm(3) IsNot Nothing Then
											If Comando2 = Resources2.StringTable.GetString2(332446) Or Comando2 = Resources2.StringTable.GetString2(277586) Or Comando2 = Resources2.StringTable.GetString2(277680) Or Comando2 = Resources2.StringTable.GetString2(277774) Then
												Hide()
												Dim FrmProd As New Invoicing6.InvoiceEntryForm(Comando2)
												With FrmProd
													.CurrentNumber = txtNumOp.Text
													.DocumentType = Comando2
													.OperationMode = OperationMode
													If OperationMode = Resources2.StringTable.GetString2(97136) Then .cmdCancella.Visible = 1
													.SetModCancella(ArrComm)
													If .HasFailed = False Then
														If IsNonModal = False Then .ShowDialog(Me) Else OpenedForm = FrmProd : SearchDocument = txtNumOp.Text
													End If
													' _isClosing plays the same role for this group.
													If ._isClosing Then
														ArrComm(3) = Nothing
														Continue Do
													Else
														txtNumOp.Text = SessionState.AppState.ExportPath
														Esito = 1
														Comando2 = Resources2.StringTable.GetString2(684)
														Exit Function
													End If
												End With
											End If
										End If

										' Last group, with the guard inverted: a null ArrComm(3)
										' or any other command leaves the inner loop.
										If ArrComm(3) Is Nothing OrElse Not (Comando2 = Resources2.StringTable.GetString2(332434) Or Comando2 = Resources2.StringTable.GetString2(277210) Or Comando2 = Resources2.StringTable.GetString2(277304) Or Comando2 = Resources2.StringTable.GetString2(277398)) Then
											Exit Do
										End If
										Hide()
										Dim FrmCont As New InvoiceEntry7.InvoiceEntryForm(Comando2)
										With FrmCont
											.CurrentNumber = txtNumOp.Text
											.ContoText = Comando2
											.OperationMode = OperationMode
											If OperationMode = Resources2.StringTable.GetString2(97136) Then .cmdCancella.Visible = 1
											.SetModCancella(ArrComm)
											If .HasDeferredRates = False Then
												If IsNonModal = False Then .ShowDialog(Me) Else OpenedForm = FrmCont : SearchDocument = txtNumOp.Text
											End If
											' HasAttachment plays the same role for this group.
											If .HasAttachment Then
												ArrComm(3) = Nothing
												Continue Do
											Else
												txtNumOp.Text = SessionState.AppState.ExportPath
												Esito = 1
												Comando2 = Resources2.StringTable.GetString2(684)
												Exit Function
											End If
										End With
									End If
									Exit Do
							End Select
						Loop 
						' Reached only when no branch above left the function. It opens
						' DeferredVatForm when the lookup gave l_num zero and the command is not
						' the value matched here.
						If l_num = 0 AndAlso Esito = 0 AndAlso Comando2 <> Resources2.StringTable.GetString2(684) Then
							Hide()
							Dim Frm As New AccountEntry.DeferredVatForm(Me)
							With Frm
								.IsAccepted = True
								.PrepareNewRecord()
								.DocumentSeries = txtNumOp.Text
								.AccountCodePrefix = Comando2
								.CustomerCode = OperationMode
								If OperationMode = Resources2.StringTable.GetString2(97136) Then
									.cmdCancella.Visible = 1
								End If 
								.SetModCancella()
								If IsNonModal = False Then
									.ShowDialog()
								Else 
									OpenedForm = Frm
									SearchDocument = txtNumOp.Text
								End If 
							
								If SessionState.AppState.ExportPath = "" Then
									Hide()
								Else 
									' Here the path is assigned rather than returned, so it
									' replaces the non-modal box text, and the Exit Do below ends
									' the function with it.
									SearchDocument = SessionState.AppState.ExportPath
								End If 
							End With
							Exit Do
						End If
						Exit Do
				End Select 
			Loop 
		End If 
	End Function
	''' <summary>
	''' An empty Numero positions on the last record. Otherwise the loop repeats sx_Seek on the
	''' formatted number until it returns non-zero, stepping the number after each zero result.
	''' Forward steps are capped at the last record's number, read once from field 134854; backward
	''' steps stop at 1. Example: going forward from 6 with a last number of 8, a zero seek moves to
	''' 7, and a zero seek at 8 or above retries 8.
	''' </summary>
	Private Sub NavigateTo(Optional ByVal Numero As String = "", Optional ByVal Direzione As String = "UP")
		Dim Coeff, StrTipo, Primo As String
		Dim Data_doc As String = ""
		Data.BatchRunner.OpenTable("", True)
		Dim rec, Data_max As String
		Dim num_documeno As Integer
		If Numero = "" Then
			Apollo.ApolloAPI.sx_GoBottom()
		Else
			Data_max = ""
			Do
				If Apollo.ApolloAPI.sx_Seek(Formatting.AmountFormatter.FormatNumberText(Numero)) <> 0 Then
					Exit Do
				End If
				If Data_max = "" Then
					Apollo.ApolloAPI.sx_GoBottom()
					If Apollo.ApolloAPI.sx_Eof() <> 0 Then
						Exit Do
					End If
					Data_max = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854)))
				End If
				num_documeno = CInt(Val(Numero))
				' The number written to txtNumOp becomes Numero at the loop end, so each retry
				' seeks the stepped value.
				If Direzione = Resources2.StringTable.GetString2(47186) Then
					If Val(Data_max) <= num_documeno Then
						cmdNextReg.Text = Val(Data_max).ToString(SessionState.AppState.NumberCulture)
						txtNumOp.Text = CType(cmdNextReg.Text, String)
					Else
						cmdNextReg.Text = (num_documeno + 1).ToString(SessionState.AppState.NumberCulture)
						txtNumOp.Text = CType(cmdNextReg.Text, String)
					End If
				Else 
					If num_documeno <= 1 Then
						Exit Do
					Else
						cmdPrevReg.Text = (num_documeno - 1).ToString(SessionState.AppState.NumberCulture)
						txtNumOp.Text = CType(cmdPrevReg.Text, String)
					End If
				End If
				Numero = txtNumOp.Text
			Loop
		End If

		' The fields are read from whichever record the seek or sx_GoBottom left current, before
		' sx_Close releases the table.
		Data_doc = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854)))
		rec = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320142))
		Primo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318612))
		StrTipo = Mid(Primo, 1, 7)
		' Characters 8 to 16 of the field, nine in all, hold the amount text decoded into Coeff.
		Coeff = Formatting.AmountFormatter.DecodeAmountText(Mid(Primo, 8, 9))
		Apollo.ApolloAPI.sx_Close()
		LabelTipoDOC.Text = Resources2.StringTable.GetString2(99642) & rec & Resources2.StringTable.GetString2(270582)
		txtNumOp.Text = CType(Data_doc, String)
		' These two record types show no amount; all others show Coeff with two decimals plus a
		' suffix.
		If rec = Resources2.StringTable.GetString2(279466) Or rec = Resources2.StringTable.GetString2(319286) Then
			lblImporto.Text = ""
		Else
			lblImporto.Text = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Coeff)), 2) & Resources2.StringTable.GetString2(232328)
		End If
		' Only the jump to the last record sets the total, so the last record's number becomes the
		' limit that hides the next button; totalOpsText keeps it for UpdateNavigation.
		If Numero = "" Then
			TotalOpsLabel.Text = CType(Data_doc, String)
		End If
		totalOpsText = TotalOpsLabel.Text
		UpdateNavigation()
	End Sub

	Private Sub OperationNavigatorForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' Cancel is copied and written back unchanged, so closing always goes ahead; only a user
		' close also marks the form as cancelled.
		Dim Cancel As Boolean = e.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
		If UnloadMode = CloseReason.UserClosing Then
			ExitCode = 27
		End If
		e.Cancel = Cancel
	End Sub
	''' <summary>
	''' Example: with total 8, current 5 shows previous "4" and next "6"; current 8 hides next, and
	''' current 1 or less hides previous. The number is then fully selected so typing replaces it.
	''' </summary>
	Private Sub UpdateNavigation()
		TotalOpsLabel.Text = CType(totalOpsText, String)
		Dim current As Integer
		' Values above 2147483647 raise an overflow in CInt.
		current = CInt(Val(txtNumOp.Text))
		If current > 1 Then
			cmdPrevReg.Visible = True
			cmdPrevReg.Text = (current - 1).ToString(SessionState.AppState.NumberCulture)
		Else
			cmdPrevReg.Visible = False
		End If
		If current >= Val(TotalOpsLabel.Text) Then
			cmdNextReg.Visible = False
		Else
			cmdNextReg.Visible = True
			cmdNextReg.Text = (current + 1).ToString(SessionState.AppState.NumberCulture)
		End If
		txtNumOp.SelectionStart = 0
		txtNumOp.SelectionLength = txtNumOp.Text.Length
	End Sub
	''' <summary>
	''' ExitCode goes back to 0 on every activation, so an earlier cancel does not abort the next
	''' search. Modes other than these three keep the current title.
	''' </summary>
	Private Sub OperationNavigatorForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		ExitCode = 0
		If OperationMode = Resources2.StringTable.GetString2(493574) Then Me.Text = Resources2.StringTable.GetString2(633330)
		If OperationMode = Resources2.StringTable.GetString2(97136) Then Me.Text = Resources2.StringTable.GetString2(633372)
		If OperationMode = Resources2.StringTable.GetString2(97196) Then Me.Text = Resources2.StringTable.GetString2(633424)
	End Sub
	
	Private Sub OperationNavigatorForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Dim thisForm As System.Windows.Forms.Form
		If ThemedStartup Then
			thisForm = Me
			ControlTheming.AppUtilities.PositionForm(thisForm, SessionState.AppState.ThemeMode, SessionState.AppState.ItemCount, False)
			Me.BackColor = SessionState.AppState.HeaderColor
			' White text is forced only when IsDarkColor judges the header colour dark with
			' threshold 175.
			If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
				ControlTheming.AppUtilities.AutoForeColorControls(CType(Me, System.Windows.Forms.Control), Color.White, SessionState.AppState.HeaderColor)
			End If
		Else
			thisForm = Me
			ControlTheming.AppUtilities.PositionForm(thisForm, 0, 0, True)
		End If
		txtNumOp.Focus()
		' The flag is cleared before navigating, so only the first Shown jumps to the last record;
		' later shows restore lastNumber.
		If RefreshOnShow Then
			RefreshOnShow = False
			NavigateTo("", Resources2.StringTable.GetString2(47186))
		Else
			txtNumOp.Text = lastNumber
			UpdateNavigation()
		End If
	End Sub

	Private Sub txtNumOp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumOp.GotFocus
		' Selecting the whole number on focus lets a new number be typed straight over it.
		txtNumOp.SelectionStart = 0
		txtNumOp.SelectionLength = txtNumOp.Text.Length
	End Sub

	Private Sub txtNumOp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumOp.Click

	End Sub

End Class
End Namespace
