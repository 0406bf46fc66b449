' Loads the header of a new invoice entry. It reads the last progress record for the current
' document type to get the next progress value and a date code, then reads the register chosen by
' the mode code to fill the protocol number and the previous reference. RefreshDisplay sets the
' order: ReadProgressCode first, stopping on a marker result, then LoadRegisterData. The account
' and invoice-number validation handlers open a lookup dialog, rebuild the fixed-width desk text,
' toggle the withholding fields and fill the first row of the accounts grid. After the dialog
' closes, the code reads its results from AppState.
Imports AccountLookup
Imports Data
Imports Formatting
Imports ModeRouting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set while the lookup dialog is open, so that Validating events raised during it do not start
	''' a second lookup.
	''' </summary>
	Dim IsValidating As Boolean
	Public WithEvents CeeLabel2 As System.Windows.Forms.Label
	
	''' <summary>
	''' Fills DateCode and ProgressText for the current document type; a marker result hides and
	''' closes the form with ClosedWithEscape set.
	''' </summary>
	Private Sub ReadProgressCode()
		
		Dim Reg As Integer
		Dim Indice As Integer
		Dim NomeTabella As String
		Dim StrApp As String
		Dim wsAppoggio As String
		Dim Msg As String
		
		NomeTabella = StringTable.GetString2(894)
		
		BatchRunner.OpenProgressTable("", True)
		
		' The base value is read from the last row before any order is set; the query below only
		' supplies DateCode.
		Apollo.ApolloAPI.sx_GoBottom()
		wsAppoggio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
		NomeTabella = AmountFormatter.NormalizeTextSafe(wsAppoggio)
		
		' ricerca ultimo progressivo x tabella
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
		
		' Pads and cuts DocTypeCode to exactly five characters so the query key has a fixed width;
		' e.g. "FA" becomes "FA" plus three spaces.
		Msg = Mid(DocTypeCode & Space(5), 1, 5)
		Indice = Apollo.ApolloAPI.sx_Query(StringTable.GetString2(485142) & Msg & StringTable.GetString2(1978))
		Reg = Apollo.ApolloAPI.sx_QueryRecCount()
		
		' Cleared first so that when no record matches, DateCode stays empty instead of keeping an
		' older value.
		DateCode = ""
		If Reg > 0 Then
			Apollo.ApolloAPI.sx_GoBottom()
			StrApp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
			' Splits the stored field into parts of two, two and four characters joined by a
			' separator; e.g. "12345678" gives "12", "34", "5678" with the separator between them.
			DateCode = Mid(StrApp, 1, 2) & StringTable.GetString2(666) & Mid(StrApp, 3, 2) & StringTable.GetString2(666) & Mid(StrApp, 5, 4)
		End If
		
		Apollo.ApolloAPI.sx_Close()
		
		ProgressText = AmountFormatter.IncrementWithLimits(NomeTabella)
		
		' RefreshDisplay checks the same marker to skip the rest of its work.
		If ProgressText = StringTable.GetString2(30804) Then
			Me.Visible = False
			ClosedWithEscape = True
			Me.Close()
		End If
		
	End Sub
	
	
	''' <summary>
	''' Resets the withholding and list controls, maps DocTypeCode to RecordIndex through ModeRouter
	''' and, for a recognised mode, reads the register to set the next protocol number, the previous
	''' reference and ReferenceCode.
	''' </summary>
	Private Sub LoadRegisterData()
		
		Dim direSerSF As String
		Dim DBRef As String
		
		Dim NReg As Integer
		
		Call ConfigureFlexGrids()
		Dim wsAppoggio As String
		direSerSF = ""
		DeskCodeValue = ""
		
		lblPartitaIVA.Text = StringTable.GetString2(116178)
		
		lblRitAcconto.Visible = False
		txtRitAcconto.Visible = False
		txtImpSoggRitenuta.Visible = False
		lblImpSoggRit.Visible = False
		lblAltreRitenute.Visible = False
		txtAltreRitenute.Visible = False
		txtAltreRitenute.Text = StringTable.GetString2(31134)
		txtRitAcconto.Text = StringTable.GetString2(31134)
		
		' The box starts checked only when ReportOwnerText equals this flag.
		Dim enableIVADiCassa As Boolean = AppState.ReportOwnerText = StringTable.GetString2(106)
		If enableIVADiCassa Then
			chkIVADiCassa.Checked = True
		Else
			chkIVADiCassa.Checked = False
		End If
		
		txtAnnoFatRif.Text = ""
		frameElenchi.Visible = False
		DBRef = ""
		ReferenceCode = ""
		Dim wmsk As String
		wmsk = Trim(DocTypeCode)
		' Zeroed before parsing, so a mode code the parser does not recognise leaves it zero and
		' the Else branch shows a message.
		RecordIndex = 0
		Call ModeRouter.ParseModeCode(wmsk, RecordIndex)
		
		If RecordIndex Then
			Call ShowInvoiceFields()
			Dim CodErr As Integer
			Call ModeRouter.ApplyMode(RecordIndex, CodErr, "")
			' An error code of 3 closes every open area and leaves before any label is filled.
			If CodErr = 3 Then
				NReg = CInt(StringTable.GetString2(88))
				Apollo.ApolloAPI.sx_CloseAll()
				Exit Sub
			End If
			Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
			Apollo.ApolloAPI.sx_GoBottom()
			' An empty register triggers the batch, then modes 17 to 20 read their own field from
			' record 1, minus one, so the shared plus one below gives back the stored value; e.g.
			' stored 12 gives "11" and a label of 12.
			If Apollo.ApolloAPI.sx_Eof() Then
				BatchRunner.RunUnorderedBatch("", True)
				Apollo.ApolloAPI.sx_Go(1)
				'valorizza numero pagina
				Select Case RecordIndex
					
					Case 17
						
						direSerSF = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
						
					Case 18
						
						direSerSF = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
						
					Case 19
						
						direSerSF = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
						
					Case 20
						
						direSerSF = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
						
				End Select
				Apollo.ApolloAPI.sx_Close()
				Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
				Apollo.ApolloAPI.sx_Close()
				' Shows the same number, direSerSF plus one, that goes into lblProtIVA.
				MsgBoxOverrides.MsgBox(StringTable.GetString2(485164) & Trim(Str(Val(direSerSF) + 1)) & StringTable.GetString2(485266), MsgBoxStyle.Information, StringTable.GetString2(1720))
				
			Else
				
				wsAppoggio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
				direSerSF = AmountFormatter.NormalizeText(wsAppoggio)
				DBRef = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
				
				Dim wrkSqr As String
				wrkSqr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
				' Keeps only the first seven characters of the field.
				ReferenceCode = Mid(wrkSqr, 1, 7)
				Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
				Apollo.ApolloAPI.sx_Close()
				
			End If
			
			' E.g. direSerSF "41" shows 42 in AppState.NumberFormat; Val of an empty string is 0,
			' so a mode outside 17 to 20 on an empty register shows 1.
			lblProtIVA.Text = (Val(direSerSF) + 1).ToString(AppState.NumberFormat)
			lblProt.Visible = (AppState.UnitOfMeasure <> StringTable.GetString2(360))
			lblProtIVA.Visible = (AppState.UnitOfMeasure <> StringTable.GetString2(360))
		Else
			MsgBoxOverrides.MsgBox(StringTable.GetString2(485528), MsgBoxStyle.Information, StringTable.GetString2(1720))
		End If
		lblPrecFT.Text = StringTable.GetString2(485578) & DBRef
		' Runs even when RecordIndex is zero, so the label then shows minus HeaderRowHeight.
		lblRegIVA.Text = CStr(RecordIndex - AppState.HeaderRowHeight)
		SSTabExtra.SelectedIndex = 0
		
	End Sub
	
	
	Public Sub RefreshDisplay()
	
		DateCode = ""
		Call ReadProgressCode()
		If ProgressText = StringTable.GetString2(30804) Then Exit Sub
		Call LoadRegisterData()
		
		' These writes come after LoadRegisterData, whose ShowInvoiceFields call blanks mskDeskOp;
		' the desk text then starts with the marker that LookupContoDialog later checks.
		mskProgress.Text = ProgressText
		
		'riempimento1
		'eg RECORD DI LAVORO
		mskDeskOp.Text = StringTable.GetString2(483188) & Space(90)
		
	End Sub
	
	''' <summary>
	''' Skips the lookup while loading, while a lookup is running, or when focus moved to a button,
	''' so clicking a button does not open the dialog; afterwards focus moves on to the invoice
	''' number.
	''' </summary>
	Private Sub ValidateConto(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
		
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsLoading = False And IsValidating = False Then
			
			If Me.ActiveControl.GetType Is GetType(System.Windows.Forms.Button) Or Me.ActiveControl.GetType Is GetType(CButtonLib.CButton) Then Exit Sub
			
			IsValidating = True
			Call LookupContoDialog()
			IsValidating = False
			mskNumFT.Focus()
			
		End If
		eventArgs.Cancel = Cancel
		
	End Sub
	
	''' <summary>
	''' The Cancel value is copied back unchanged, so the length warning never holds focus in the
	''' field.
	''' </summary>
	Private Sub ValidateInvoiceNumber(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskNumFT.Validating
		
		Dim Cancel As Boolean = eventArgs.Cancel
		If IsLoading = True Then Exit Sub
		
		mskNumFT.Text = UCase(mskNumFT.Text)
		
		UpdateDeskCode()
		
		If txtRitAcconto.Visible = True And Len(Trim(mskNumFT.Text)) > 8 Then
			MsgBoxOverrides.MsgBox(StringTable.GetString2(485604), MsgBoxStyle.Information, StringTable.GetString2(1720))
		End If
		
		eventArgs.Cancel = Cancel
		
	End Sub
	
	
	''' <summary>
	''' Rebuilds the fixed desk layout: characters 1 to 3 kept, then the last ten characters of the
	''' invoice number padded to ten plus a separator, then everything from character 15 on; e.g.
	''' number "123" becomes "123" and seven spaces.
	''' </summary>
	Private Sub UpdateDeskCode()
		
		Dim wbns As String
		Dim zdv As String
		
		wbns = mskDeskOp.Text & Space(30)
		zdv = Trim(mskNumFT.Text)
		zdv = DateFormatter.Right(zdv, 10) & Space(10)
		zdv = Mid(zdv, 1, 10) & StringTable.GetString2(480)
		mskDeskOp.Text = Mid(wbns, 1, 3) & zdv & Mid(wbns, 15, Len(wbns) - 14)
		'x permettere dopo eventuale contropartita
		
		If CanDeleteRow = False Then
			' Looks up the document only when CanDeleteRow is false.
			Call TrySeekDocument(mskConto.Text, DocTypeCode, mskNumFT.Text)
		End If
		
	End Sub
	
	
	''' <summary>
	''' Starts from the typed account code. The dialog opens only when LookupItemCode returns empty
	''' and the description still holds the placeholder, then code, description, reference and type
	''' are read back from AppState.
	''' </summary>
	Private Sub LookupContoDialog()
		
		Dim ea2 As String
		Dim pnc As String
		Dim WDescr As String
		Dim contab As String
		Dim dwa As String
		Dim h As String
		Dim strapp As String
		
		dwa = ""
		ea2 = Trim(mskConto.Text)
		ea2 = Replace(ea2, StringTable.GetString2(1308), StringTable.GetString2(480))
		
		Dim frmConto As New AccountLookupForm
		With frmConto
			.ClearFilters()
			.ActionCode = StringTable.GetString2(330)
			' Clearing SelectionMade and setting the placeholder description lets the check below
			' tell whether LookupItemCode already resolved the code.
			AppState.SelectionMade = False
			AppState.CurrentCode = ea2
			AppState.CurrentDescription = StringTable.GetString2(30560)
			._allowEdit = True
			._showColumn10 = True
			._showColumn9 = True
			._showColumn11 = True
			If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
				If AppState.CurrentDescription = StringTable.GetString2(30560) Then .ShowDialog(Me)
			End If
			pnc = Trim(AppState.CurrentType)
			.Close()
			.Dispose()
		End With
		
		mskConto.Text = AppState.CurrentCode
		' The description is capped at 30 characters and written after the first 14 desk
		' characters.
		WDescr = Mid(AppState.CurrentDescription, 1, 30)
		contab = AppState.CurrentReference
		DeskCodeValue = AppState.CurrentReference
		
		strapp = mskDeskOp.Text & Space(100)
		mskDeskOp.Text = Mid(strapp, 1, 3 + 11) & WDescr
		mskDeskConto.Text = WDescr
		
		lblPartitaIVA.Text = StringTable.GetString2(485872) & AppState.CurrentAccount & StringTable.GetString2(485902) & pnc & StringTable.GetString2(480) & AppState.CurrentVat
		IsRitenutaEnabled = False
		' The withholding fields appear only for this unit flag and a desk text starting with the
		' RefreshDisplay marker; a blank TempPath or SignatureText clears the account and closes
		' all areas before the grid is touched.
		If AppState.CurrentUnit = StringTable.GetString2(106) And Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(483188) Then
			IsRitenutaEnabled = True
			'sono fatture con ritenuta d'acconto
			txtRitAcconto.Visible = True
			lblRitAcconto.Visible = True
			txtImpSoggRitenuta.Visible = True
			lblImpSoggRit.Visible = True
			lblAltreRitenute.Visible = True
			txtAltreRitenute.Visible = True
			If Trim(AppState.TempPath) = "" Or Trim(AppState.SignatureText) = "" Then
				MsgBoxOverrides.MsgBox(StringTable.GetString2(485936), MsgBoxStyle.Information, StringTable.GetString2(1720))
				Apollo.ApolloAPI.sx_CloseAll()
				mskConto.Text = ""
				Exit Sub
			End If
			
		Else
			lblRitAcconto.Visible = False
			txtRitAcconto.Visible = False
			lblAltreRitenute.Visible = False
			txtAltreRitenute.Visible = False
			
			txtImpSoggRitenuta.Visible = False
			lblImpSoggRit.Visible = False
			
			txtRitAcconto.Text = StringTable.GetString2(31134)
			txtAltreRitenute.Text = StringTable.GetString2(31134)
		End If
		
		h = FlexConti.TextMatrix(0, 0)
		
		' The first grid row is filled only while its first cell is blank, so a later lookup keeps
		' the earlier account; a blank or unknown reference falls back to a default key.
		If Trim(h) = "" Then
			BatchRunner.OpenReportTertiaryTable("", True)
			If contab.Trim() <> "" AndAlso Apollo.ApolloAPI.sx_Seek(contab) Then
				dwa = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
			Else
				contab = StringTable.GetString2(44588)
				If Apollo.ApolloAPI.sx_Seek(contab) Then dwa = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
			End If
			Apollo.ApolloAPI.sx_Close()
			FlexConti.TextMatrix(0, 0) = contab
			FlexConti.TextMatrix(0, 1) = dwa
		End If
		
		' Any non-empty type other than the accepted one asks Yes/No with No as default; No clears
		' the account.
		If pnc <> "" And UCase(pnc) <> StringTable.GetString2(8586) Then
			If MsgBoxOverrides.MsgBox(StringTable.GetString2(486302), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.No Then
				mskConto.Text = ""
				Exit Sub
			End If
		End If
		
		' Column 5 is reset from the marker, then set again when the company code matches the
		' account's VAT number or the server flag is set; an empty company code never matches.
		If Trim(FlexConti.TextMatrix(0, 5)) = StringTable.GetString2(386938) Then
			FlexConti.TextMatrix(0, 5) = StringTable.GetString2(480)
		End If
		If Trim(CompanyFiscalCode) = Trim(AppState.CurrentVat) And Trim(CompanyFiscalCode) <> "" Then
			FlexConti.TextMatrix(0, 5) = StringTable.GetString2(386938)
		End If
		
		If AppState.ServerAddress = StringTable.GetString2(106) Then
			FlexConti.TextMatrix(0, 5) = StringTable.GetString2(386938)
		End If
		
	End Sub
	
	''' <summary>
	''' Shows the invoice header controls, fills them with fixed-width blanks and puts the last run
	''' stamp in both dates; the protocol labels hide when UnitOfMeasure equals the value put in
	''' AmountBox.
	''' </summary>
	Private Sub ShowInvoiceFields()
		
		AmountBox.Visible = True
		CeeLabel2.Visible = True
		lblReg.Visible = False
		lblRegIVA.Visible = False
		lblProt.Visible = True
		lblProtIVA.Visible = True
		lblConto.Visible = True
		mskConto.Visible = True
		mskDeskConto.Visible = True
		lblTotale.Visible = True
		mskTotFattura.Visible = True
		lblNFat.Visible = True
		mskNumFT.Visible = True
		
		'riempimento0
		mskProgress.Text = ProgressText
		AmountBox.Text = StringTable.GetString2(360)
		lblProtIVA.Text = Space(5)
		lblRegIVA.Text = Space(1)
		mskDataReg.Text = AppState.LastRunStamp
		mskDataDoc.Text = AppState.LastRunStamp
		mskNumFT.Text = Space(5)
		mskDeskOp.Text = Space(30)
		
		mskConto.Text = Space(7)
		mskDeskConto.Text = Space(30)
		If AppState.UnitOfMeasure = StringTable.GetString2(360) Then lblProtIVA.Visible = False : lblProt.Visible = False
		
	End Sub
End Class
End Namespace
