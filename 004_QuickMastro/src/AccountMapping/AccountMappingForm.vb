Imports QuickMastro.ModGlobalFunctions
Imports QuickMastro.ModGlobalConst
Imports QuickMastro
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace AccountMapping
Partial Friend Class AccountMappingForm
	Inherits System.Windows.Forms.Form
	'*******************************************************************************
	'SUB FORM PER LA GENERAZIONE/VARIAZIONE DEL PIANO DI CONTI
	' DESCRIZIONE CONTO,GRUPPO, MASTRO, CATEGORIA, CONTI CEE
	'*******************************************************************************
	
#Region "Codice generato da Progettazione Windows Form "
	Public Sub New()
		MyBase.New()
		'Chiamata richiesta da Progettazione Windows Form.
		
		InitializeComponent()
		'Imposto lo Start-up del Form
		Me.Top = (VB6.TwipsToPixelsY(Screen.PrimaryScreen.Bounds.Height * 15) - Me.Height) / 4
		' At 96 DPI one pixel is 15 twips, so this yields the screen size in pixels; the form sits
		' a quarter of the free height down and a third of the free width across. For example,
		' (1920 - 600) / 3 = 440.
		Me.Left = (VB6.TwipsToPixelsX(Screen.PrimaryScreen.Bounds.Width * 15) - Me.Width) / 3
		
		'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
		
		'Inizializzazione STATUS_BAR
		
		Me.StatusBar1.ShowItemToolTips = True
		Call AmountTools.AppHelpers.StyleStatusBar(Me.StatusBar1)
		' For these two CacheMinutes values the second pair of CEE codes and its help label are
		' hidden.
		If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then
			frameAbbCEEAbb.Visible = False
			LabelHelpAbbina.Visible = False
		End If
		'imposto il form non visibile nello startup
		Me.Visible = False
		
		'I CONTROLLI LOAD NON SONO VALIDI E VERIFICATI
		_isInitialized = True
		' Defaults are written while _isInitialized is True, so the Enter and Leave handlers skip
		' their refresh and reload until the first Activated event clears the flag.
		CType(mskGruppo, TextBox).Text = ConstGRUPPO
		CType(mskMastro, TextBox).Text = ConstMASTRO
		frameCespiti.Visible = False
		LoadDefaults()
		Frame4.Visible = False
		frameAbbCEEAbb.Visible = False
		
	End Sub
#End Region 
	
	Private Sub OpenAvereAbbDialog(sender As Object, e As EventArgs) Handles btnAvere_CEE_ABB.Click
		'****************************************************************
		'FUNZIONE: PER LA RICERCA DEL CODICE DI COLLEGAMENTO CEE
		'          RICHIAMANDO LA SUBFORM CEE
		'****************************************************************
		
		'DICHIARAZIONE DELLE OPERATIVE
		Dim sAree_CEE As String
		Dim sCodice_CEE As String
		Dim sDesc_CEE_Conto As String
		Dim frmAskCEE As New CodeDialogs.GridSelectionForm
		
		
		'Imposto l'area di ricerca CEE;
		'es. AA o AP
		sAree_CEE = Mid$(CType(mskGruppo, TextBox).Text, 1, 1) & Mid$(CType(mskMastro, TextBox).Text, 1, 2)
		
		With frmAskCEE
			'ASSEGNAZIONE DEI VALORI DI SELEZIONE IN CAMPI DELLA SUBFORM
			._filterMode = _pendingCategory
			._selectedCode = txtCEE_AVERE_COD_ABB.Text 'CODICE CEE DEL CONTO SELEZIONATO
			sCodice_CEE = txtCEE_AVERE_COD_ABB.Text
			sDesc_CEE_Conto = CType(txtCEE_AVERE_ABB, TextBox).Text 'DESC DEL CONTO NEL PIANO CEE
			' The debit-side dialogs below also pass CC_CEE_AVERE and the CodiceCEE_Avere prefix,
			' so all four searches open the dialog in the same mode.
			._viewMode = CC_CEE_AVERE
			'CREO LA DESCRIZIONE DA INSERIRE SU JXCONTI
			._selectedName = CodiceCEE_Avere & sCodice_CEE & ConstVALORE_DEF_STR & sDesc_CEE_Conto
			
			'L'INTEGRAZIONE CON SU JXCONTI E CON IL PIANO DI CONTI
			._statusFlag = ConstVOCE
			' The search area is the first character of the group plus the first two of the
			' master; for example, group "2" and master "14" give "214".
			._recordType = sAree_CEE
			
			'Visualizzo la subform di ricerca
			.ShowDialog()
			
			'Se in _selectedCode è ritornato un codice valido,
			'assegno le variabili ai controlli della form chiamante
			If ._selectedCode <> gcCmd_InsUpdCONTO And ._selectedCode <> "" Then
				' The code is applied only when it is non-empty and differs from
				' gcCmd_InsUpdCONTO; otherwise both boxes keep their previous values.
				txtCEE_AVERE_COD_ABB.Text = ._selectedCode
				' A name that still starts with the seven-character CodiceCEE_Avere prefix seeded
				' before the dialog opened is not copied back, so the description box keeps its
				' current text.
				If Mid(._selectedName, 1, 7) <> CodiceCEE_Avere Then
					CType(txtCEE_AVERE_ABB, TextBox).Text = Trim(._selectedName)
				End If
			End If
		End With
		' A new dialog instance is created on every click, so none of its fields carry over from a
		' previous search.
		frmAskCEE.Dispose()
	End Sub
	
	
	Private Sub OpenAvereDialog(sender As Object, e As EventArgs) Handles btnAvere_CEE_ORD.Click
		'****************************************************************
		'FUNZIONE: PER LA RICERCA DEL CODICE DI COLLEGAMENTO CEE
		'          RICHIAMANDO LA SUBFORM CEE
		'****************************************************************
		
		'DICHIARAZIONE DELLE OPERATIVE
		Dim sAree_CEE As String
		Dim sCodice_CEE As String
		Dim sDesc_CEE_Conto As String
		Dim frmAskCEE As New CodeDialogs.GridSelectionForm
		
		
		'Imposto l'area di ricerca CEE;
		'es. AA o AP
		sAree_CEE = Mid$(CType(mskGruppo, TextBox).Text, 1, 1) & Mid$(CType(mskMastro, TextBox).Text, 1, 2)
		
		With frmAskCEE
			'ASSEGNAZIONE DEI VALORI DI SELEZIONE IN CAMPI DELLA SUBFORM
			._filterMode = _pendingCategory
			._selectedCode = txtCEE_AVERE_COD.Text 'CODICE CEE DEL CONTO SELEZIONATO
			sCodice_CEE = txtCEE_AVERE_COD.Text
			sDesc_CEE_Conto = CType(txtCEE_AVERE, TextBox).Text 'DESC DEL CONTO NEL PIANO CEE
			._viewMode = CC_CEE_AVERE
			'CREO LA DESCRIZIONE DA INSERIRE SU JXCONTI
			
			._selectedName = CodiceCEE_Avere & sCodice_CEE & ConstVALORE_DEF_STR & sDesc_CEE_Conto
			
			'L'INTEGRAZIONE CON SU JXCONTI E CON IL PIANO DI CONTI
			._statusFlag = ConstVOCE
			._recordType = sAree_CEE
			
			'Visualizzo la subform di ricerca
			.ShowDialog()
			
			'Se in _selectedCode è ritornato un codice valido,
			'assegno le variabili ai controlli della form chiamante
			If ._selectedCode <> gcCmd_InsUpdCONTO And ._selectedCode <> "" Then
				txtCEE_AVERE_COD.Text = ._selectedCode
				If Mid(._selectedName, 1, 7) <> CodiceCEE_Avere Then
					CType(txtCEE_AVERE, TextBox).Text = Trim(._selectedName)
				End If
			End If
		End With
		frmAskCEE.Dispose()
	End Sub
	
	Private Sub OpenDareAbbDialog(sender As Object, e As EventArgs) Handles btnDare_CEE_ABB.Click
		'****************************************************************
		'FUNZIONE: PER LA RICERCA DEL CODICE DI COLLEGAMENTO CEE
		'          RICHIAMANDO LA SUBFORM CEE
		'****************************************************************
		
		'DICHIARAZIONE DELLE OPERATIVE
		Dim sAree_CEE As String
		Dim sCodice_CEE As String
		Dim sDesc_CEE_Conto As String
		Dim frmAskCEE As New CodeDialogs.GridSelectionForm
		
		
		'Imposto l'area di ricerca CEE;
		'es. AA o AP
		sAree_CEE = Mid$(CType(mskGruppo, TextBox).Text, 1, 1) & Mid$(CType(mskMastro, TextBox).Text, 1, 2)
		
		With frmAskCEE
			'ASSEGNAZIONE DEI VALORI DI SELEZIONE IN CAMPI DELLA SUBFORM
			._filterMode = _pendingCategory
			._selectedCode = txtCEE_DARE_COD_ABB.Text 'CODICE CEE DEL CONTO SELEZIONATO
			sCodice_CEE = txtCEE_DARE_COD_ABB.Text
			sDesc_CEE_Conto = CType(txtCEE_DARE_ABB, TextBox).Text 'DESC DEL CONTO NEL PIANO CEE
			._viewMode = CC_CEE_AVERE
			'CREO LA DESCRIZIONE DA INSERIRE SU JXCONTI
			._selectedName = CodiceCEE_Avere & sCodice_CEE & ConstVALORE_DEF_STR & sDesc_CEE_Conto
			
			'L'INTEGRAZIONE CON SU JXCONTI E CON IL PIANO DI CONTI
			._statusFlag = ConstVOCE
			._recordType = sAree_CEE
			
			'Visualizzo la subform di ricerca
			.ShowDialog()
			
			'Se in _selectedCode è ritornato un codice valido,
			'assegno le variabili ai controlli della form chiamante
			If ._selectedCode <> gcCmd_InsUpdCONTO And ._selectedCode <> "" Then
				txtCEE_DARE_COD_ABB.Text = ._selectedCode
				If Mid(._selectedName, 1, 7) <> CodiceCEE_Avere Then
					CType(txtCEE_DARE_ABB, TextBox).Text = Trim(._selectedName)
				End If
			End If
		End With
		frmAskCEE.Dispose()
	End Sub
	
	Private Sub OpenDareDialog(sender As Object, e As EventArgs) Handles btnDare_CEE_ORD.Click
		'****************************************************************
		'FUNZIONE: PER LA RICERCA DEL CODICE DI COLLEGAMENTO CEE
		'          RICHIAMANDO LA SUBFORM CEE
		'****************************************************************
		
		'DICHIARAZIONE DELLE OPERATIVE
		Dim sAree_CEE As String
		Dim sCodice_CEE As String
		Dim sDesc_CEE_Conto As String
		Dim frmAskCEE As New CodeDialogs.GridSelectionForm
		
		
		'Imposto l'area di ricerca CEE;
		'es. AA o AP
		sAree_CEE = Mid$(CType(mskGruppo, TextBox).Text, 1, 1) & Mid$(CType(mskMastro, TextBox).Text, 1, 2)
		
		With frmAskCEE
			'ASSEGNAZIONE DEI VALORI DI SELEZIONE IN CAMPI DELLA SUBFORM
			._filterMode = _pendingCategory
			._selectedCode = txtCEE_DARE_COD.Text 'CODICE CEE DEL CONTO SELEZIONATO
			sCodice_CEE = txtCEE_DARE_COD.Text
			sDesc_CEE_Conto = CType(txtCEE_DARE, TextBox).Text 'DESC DEL CONTO NEL PIANO CEE
			._viewMode = CC_CEE_AVERE
			'CREO LA DESCRIZIONE DA INSERIRE SU JXCONTI
			._selectedName = CodiceCEE_Avere & sCodice_CEE & ConstVALORE_DEF_STR & sDesc_CEE_Conto
			
			'L'INTEGRAZIONE CON SU JXCONTI E CON IL PIANO DI CONTI
			._statusFlag = ConstVOCE
			._recordType = sAree_CEE
			
			'Visualizzo la subform di ricerca
			.ShowDialog()
			
			'Se in _selectedCode è ritornato un codice valido,
			'assegno le variabili ai controlli della form chiamante
			If ._selectedCode <> gcCmd_InsUpdCONTO And ._selectedCode <> "" Then
				txtCEE_DARE_COD.Text = ._selectedCode
				If Mid(._selectedName, 1, 7) <> CodiceCEE_Avere Then
					CType(txtCEE_DARE, TextBox).Text = Trim(._selectedName)
				End If
			End If
		End With
		frmAskCEE.Dispose()
	End Sub
	
	Private Sub HandleCloseClick(sender As Object, e As EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub HandleSaveClick(sender As Object, e As EventArgs) Handles cmdOK.Click
		'*******************************************************************
		'FUNZIONE DI SALVATAGGIO SU DB
		'*******************************************************************
		
		ValidateAndSave()
	End Sub
	
	Private Sub HandleActivated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' From the first activation on, entering the group or master box refreshes the visible
		' fields and leaving the master reloads the account.
		If _isInitialized Then _isInitialized = False
		If SessionState.AppState.CacheMinutes = 6 Or SessionState.AppState.CacheMinutes = 7 Then
			Frame4.Text = ConstMENS
		End If
	End Sub
	
	''' <summary>
	''' The checks run in this order: description, fund code, CEE codes. Each failure shows a
	''' message and saves nothing.
	''' </summary>
	Private Sub ValidateAndSave()
		If Trim(CType(txtDescriMastro, TextBox).Text) = "" Then
			MsgBoxOverrides.MsgBox("Inserire la descrizione del mastro.", MsgBoxStyle.Exclamation, "Piano dei conti")
		Else
			' The trimmed group and master are concatenated before comparing, so group "1" with
			' master "05" rejects a fund code of "105".
			If Trim(CType(txtCodFondo, TextBox).Text) <> "" And Trim(CType(txtCodFondo, TextBox).Text) = Trim(CType(mskGruppo, TextBox).Text) & Trim(CType(mskMastro, TextBox).Text) Then
				MsgBoxOverrides.MsgBox("Il codice del fondo non può coincidere con il mastro.", MsgBoxStyle.Exclamation, "Piano dei conti")
			Else
				' This is a text comparison, so only the exact string "9" takes the branch that
				' needs the debit code alone.
				If CType(mskGruppo, TextBox).Text <> "9" Then
					If txtCEE_AVERE_COD.Text = "" Or txtCEE_DARE_COD.Text = "" Then
						MsgBoxOverrides.MsgBox("Specificare i codici CEE dare e avere.", MsgBoxStyle.Exclamation, "Piano dei conti")
						Exit Sub
					End If
					' The paired codes are required only while their frame is visible, and the
					' frame is hidden again after every save or reset.
					If frameAbbCEEAbb.Visible Then
						If txtCEE_AVERE_COD_ABB.Text = "" Or txtCEE_DARE_COD_ABB.Text = "" Then
							MsgBoxOverrides.MsgBox("Specificare i codici CEE dare e avere di abbinamento.", MsgBoxStyle.Exclamation, "Piano dei conti")
							Exit Sub
						End If
					End If
				Else
					If txtCEE_DARE_COD.Text = "" Then
						MsgBoxOverrides.MsgBox("Specificare il codice CEE dare.", MsgBoxStyle.Exclamation, "Piano dei conti")
						Exit Sub
					End If
				End If
				' The save must come before ResetFields, which overwrites every input box with its
				' default.
				UpdateAccount()
				ResetFields()
				LoadMastroAccount()
				Frame4.Visible = False
				frameAbbCEEAbb.Visible = False
				CType(mskGruppo, Control).Focus()
			End If
		End If
	End Sub
	
	Private Sub HandleKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
		If KeyAscii = 27 Then
			If MsgBoxOverrides.MsgBox("Ripulire i campi? Premere Annulla per chiudere.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Piano dei conti") = MsgBoxResult.Cancel Then
				Me.Close()
			Else
				ResetFields()
				LoadMastroAccount()
				CType(mskGruppo, Control).Focus()
				' Setting the key to 0 marks Esc as handled once the fields are cleared. Choosing
				' Cancel closes the form instead.
				KeyAscii = 0
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub HandleKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = CShort(eventArgs.KeyCode)
		Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
		' F7 acts only when the focused control has a TabIndex of 1 or more; afterwards the form
		' is cleared and the master reloaded.
		If KeyCode = Keys.F7 And Me.ActiveControl.TabIndex >= 1 Then
			ExecuteF7Command()
			ResetFields()
			LoadMastroAccount()
			CType(mskGruppo, Control).Focus()
		End If
		If KeyCode = Keys.F10 Then ValidateAndSave()
		If KeyCode = Keys.Down Or KeyCode = Keys.Return Then
			RefreshFieldVisibility()
			If Me.ActiveControl.Name = "cmdOK" Then KeyCode = 0
		End If
	End Sub
	
	Private Sub HandleKeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
		Dim KeyCode As Short = CShort(eventArgs.KeyCode)
		Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
		UpdateStatusBarHelp()
	End Sub
	
	Private Sub HandleLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
	End Sub
	
	Private Sub ResetFields()
		'***************************************************************
		'RIPULISCE LE VARIABILI PRIMA DI UNA NUOVA CREAZIONE
		'***************************************************************
		
		CType(mskGruppo, TextBox).Text = ConstGRUPPO
		CType(mskMastro, TextBox).Text = ConstMASTRO
		' The description is reset to 50 spaces, not to empty; validation trims it, so an
		' untouched description still fails the check.
		CType(txtDescriMastro, TextBox).Text = Space(50)
		CType(txtCategoria, TextBox).Text = "."
		txtCEE_DARE_COD.Text = ConstVALORE_DEF_STR
		CType(txtCEE_DARE, TextBox).Text = ""
		txtCEE_AVERE_COD.Text = ConstVALORE_DEF_STR
		CType(txtCEE_AVERE, TextBox).Text = ""
		txtCEE_DARE_COD_ABB.Text = ConstVALORE_DEF_STR
		CType(txtCEE_DARE_ABB, TextBox).Text = ""
		txtCEE_AVERE_COD_ABB.Text = ConstVALORE_DEF_STR
		CType(txtCEE_AVERE_ABB, TextBox).Text = ""
		' Both rates go back to "0" so that the boxes hold a number rather than empty text.
		CType(txtAliqAmm, TextBox).Text = "0"
		CType(txtAliqInd, TextBox).Text = "0"
		
		'ABILITO TUTTI I CONTROLLI
		mskGruppo.CtlEnabled = True
		mskMastro.CtlEnabled = True
		txtCategoria.CtlEnabled = True
		Frame4.Visible = False
		frameAbbCEEAbb.Visible = False
	End Sub
	
	Private Sub HandleGruppoEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskGruppo.Enter
		If _isInitialized = False Then
			RefreshFieldVisibility()
		End If
	End Sub
	
	''' <summary>
	''' Val returns 0 for non-numeric text, so any group other than 1 or 2, including an empty one,
	''' disables the category box.
	''' </summary>
	Private Sub HandleGruppoValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskGruppo.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		'RENDO NAVIGABILI I CONTROLLI SUI CODICI DI CATEGORIA
		'SOLO PER I CONTI DEI GRUPPI 1 E 2 (ATTIVO E PASSIVO)
		'*********************************************************************
		If Val(CType(mskGruppo, TextBox).Text) = 1 Or Val(CType(mskGruppo, TextBox).Text) = 2 Then
			'ABILITO IL CONTROLLO ALLA NAVIGAZIONE
			txtCategoria.CtlEnabled = True
		Else
			'DISABILITO IL CONTROLLO PER LA NAVIGAZIONE
			txtCategoria.CtlEnabled = False
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub HandleMastroEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskMastro.Enter
		If _isInitialized = False Then
			RefreshFieldVisibility()
		End If
	End Sub
	
	Private Sub HandleMastroLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskMastro.Leave
		'********************************************************************
		'30/01/2008
		'RINUNCIARIO A QUESTO TIPO DI CONTROLLO PER LIBERA SCELTA.
		'L'UTENTE POTREBBE  DIMENTICAARSI APERTI VALORI PER I MASTRI.
		'SEMPLIFICO E DIMINUISCO I ERRORI CHE NASCONO A VALANGA TRA LE FUNZ..
		'GIRO' DIRETTAMENTE IL VALORE INTRODOTTO ANCHE SE INCONGRUENTE COL MASTRO
		'FINCHE' NON CI SONO FUNZIONI GRAVI CHE NE SUBISCONO LE CONSEGUENZE.
		'********************************************************************
		If _isInitialized = False Then
			
			'SE L'UTENTE DIMENTICA ANCORA IL CONTO ALLORA LUI PER PRIMO NE PAGHERA' LE
			'CONSEGUENZE.
			If Len(Trim(CType(mskMastro, TextBox).Text)) < 2 Then
				'VALORE DI DEFAULT
				If Len(Trim(CType(mskMastro, TextBox).Text)) = 0 Then CType(mskMastro, TextBox).Text = ConstGRUPPO
				' A master shorter than two characters is passed through Val and formatted with
				' ConstMASTRO. An empty master is first set to ConstGRUPPO, and non-numeric text
				' becomes 0 before formatting.
				CType(mskMastro, TextBox).Text = Val(CType(mskMastro, TextBox).Text).ToString(ConstMASTRO)
			End If
			
			'VISUALIZZO IL MASTRO RICERCATO
			
			LoadMastroAccount()
		End If
	End Sub
End Class
End Namespace
