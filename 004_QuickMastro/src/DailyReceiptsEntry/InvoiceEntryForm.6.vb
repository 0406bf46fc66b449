' Loads a stored invoice into the entry form, keyed by the formatted progress number. Header
' fields and ten text entries come from a secondary area, and ModeRouter.ApplyMode then decides
' whether to go on. The same key is then sought in the Setting144 area to fill the VAT protocol,
' the main account, the total and nine rows of the FlexConti grid. A failed seek shows a message,
' sets HasChanges and closes the form. SoloVisualizza makes the form read-only and sets
' ImportCompleted, which turns RefreshRow into a no-op; otherwise RefreshRow hands the row to
' ExportEntries or PostJournal depending on IsBusy.
Imports CodeUtils
Imports Formatting
Imports ModeRouting
Imports SessionState

Namespace DailyReceiptsEntry
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set in LoadInvoice to the normalized VAT register field, the same value shown in lblProtIVA.
	''' </summary>
	Public IvaProtocol As String

	''' <summary>
	''' First seven characters of the main movement field, the same text placed in mskConto.
	''' </summary>
	Public MainAccount As String

	''' <summary>
	''' Everything after LoadFormData depends on OpenReportTertiaryTable succeeding; if it fails,
	''' only the ten-space defaults and the run stamps are set.
	''' </summary>
	Private Sub LoadInvoice()
		Dim cProg As String
		Dim dDataReg As String
		Dim NProt As Integer
		Dim NProtIVA As String
		Dim ProxNumDoc As String
		Dim Valore As String
		Dim StrConto As String
		Dim strConf As String
		Dim PartitaIVA As String

		Dim StrDeskCliFor As String = ""
		Dim StrTypeCliFor As String = ""

		' IsLoading is raised only while LoadFormData runs and is cleared before any stored field
		' is read.
		IsLoading = True
		LoadFormData()
		IsLoading = False
		FirstColumnValue = Space(10)
		FirstDate = Space(10)
		Dim cTipo As String
		Dim aDta As String
		Dim swStr As String = Space(7)

		Dim strYdoc As String
		Dim StrNumDoc As String
		' strYdoc is the key for both seeks below; both areas are looked up with this same
		' formatted value.
		strYdoc = AmountFormatter.FormatNumberText(ProgressText)
		StrNumDoc = ProgressText

		DocumentKey = strYdoc

		FirstColumnValue = AppState.LastRunStamp 'data registrazione
		FirstDate = AppState.LastRunStamp 'Data documento

		If (Data.BatchRunner.OpenReportTertiaryTable("", True)) Then
			' Indices 0 to 10 exist, the loop fills 0 to 9, and the grid loop reads only 1 to 9
			' for column 8.
			Dim MyMatArray(10) As String
			If (Data.BatchRunner.OpenSecondaryArea("", True)) Then
				Dim Documento As String
				Dim aArea As String
				' A zero result from sx_Seek is treated as not found: all areas are closed and
				' HasChanges and CloseRequested are set before the form closes.
				If Apollo.ApolloAPI.sx_Seek(strYdoc) = 0 Then
					Apollo.ApolloAPI.sx_CloseAll()
					QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString(498508) & ProgressText, MsgBoxStyle.Information, Resources2.StringTable.GetString(1720))
					HasChanges = True
					CloseRequested = True
					Me.Close()
					Exit Sub
				End If

				Documento = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(134900))
				DocumentType = Documento
				Me.txtTypeDoc.Text = Documento
				StrTypeCliFor = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(134866))
				StrDeskCliFor = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(134882))
				Me.mskDeskOp.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(132866))

				RegisterNumber = Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(134974)) 'ultimo numprog
				AttachmentName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(97532)).Trim
				' Example: RegisterNumber 41 with HeaderRowHeight 2 gives CurrentRow 43, and
				' lblRegIVA later shows 43 − 2 = 41 again; CShort fails on sums above 32767.
				CurrentRow = CShort(RegisterNumber + AppState.HeaderRowHeight)
				NProt = CurrentRow
				Dim str_1_conto As String
				' Fixed-width field: characters 1–7 are the VAT code, 8–16 an encoded amount, and
				' 17 the category code.
				str_1_conto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(489920))
				VatCode = Mid(str_1_conto, 1, 7)
				txtCodIVA.Text = VatCode

				strConf = Mid(str_1_conto, 8, 9)
				Dim totfatt As Decimal = CDec(Val(AmountFormatter.DecodeAmountText(strConf)))
				CategoryCode = Mid(str_1_conto, 17, 1)

				Dim xVoce As Integer
				For xVoce = 0 To 9
					Dim AppMsk As String = Resources2.StringTable.GetString(134940) & Trim(Str(xVoce))
					Dim Appo As String = Apollo.ApolloAPI.sx_GetString(AppMsk)
					MyMatArray(xVoce) = Appo
				Next

				Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
				Apollo.ApolloAPI.sx_Close()
			End If

			Dim Prog As Integer
			Prog = 0
			' Prog starts at 0 and is checked after the call; a value of 3 closes the areas and
			' the form without a message or HasChanges.
			Call ModeRouter.ApplyMode(CurrentRow, Prog, Resources2.StringTable.GetString(480))

			If (Prog = 3) Then

				Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
				Apollo.ApolloAPI.sx_Close()
				Apollo.ApolloAPI.sx_CloseAll()

				CloseRequested = True
				Me.Close()
				Exit Sub
			End If

			Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
			Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString(30080))) 'anno + numdoc
			' This second miss reports through a MessageDialog instead of MsgBox, but it closes
			' the form the same way.
			If Apollo.ApolloAPI.sx_Seek(strYdoc) = 0 Then
				Apollo.ApolloAPI.sx_CloseAll()
				Dim frmerrKey As New Dialogs.MessageDialog


				frmerrKey.lblTesto.Text = Resources2.StringTable.GetString(498508) & ProgressText
				frmerrKey.ShowDialog()

				HasChanges = True
				CloseRequested = True
				Me.Close()
				Exit Sub
			End If

			Dim c_reg_iva As String
			c_reg_iva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(135010))

			NProtIVA = AmountFormatter.NormalizeText(c_reg_iva)
			IvaProtocol = AmountFormatter.NormalizeText(c_reg_iva)
			lblProtIVA.Text = NProtIVA
			cTipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(134854)) 'codnumprog
			cProg = AmountFormatter.NormalizeTextSafe(cTipo)
			ProgressText = cProg
			Me.mskProgress.Text = cProg


			Dim dmp_DocDdoc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(134882))
			Dim dmp_DocNumero As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(135036))
			' The stored dates are read as 8 characters split 1–2, 3–4 and 5–8, e.g. "05032024"
			' becomes "05", "03", "2024" joined by table string 666. If the secondary area did not
			' open, these sources are empty and only the joiners remain.
			FirstDate = Mid$(StrTypeCliFor, 1, 2) & Resources2.StringTable.GetString(666) & Mid$(StrTypeCliFor, 3, 2) & Resources2.StringTable.GetString(666) & Mid$(StrTypeCliFor, 5, 4)
			FirstColumnValue = Mid$(StrDeskCliFor, 1, 2) & Resources2.StringTable.GetString(666) & Mid$(StrDeskCliFor, 3, 2) & Resources2.StringTable.GetString(666) & Mid$(StrDeskCliFor, 5, 4)
			Dim cDdocChk As String
			cDdocChk = Mid$(dmp_DocDdoc, 1, 2) & Resources2.StringTable.GetString(666) & Mid$(dmp_DocDdoc, 3, 2) & Resources2.StringTable.GetString(666) & Mid$(dmp_DocDdoc, 5, 4)
			Dim cAnno As String = ""
			' A period number above 12 rolls into the next year: 13 with a document year of 2023
			' gives cAnno "2024" and number 1. Reading the year at position 7 assumes each joiner
			' is one character.
			If Val(dmp_DocNumero) > 12 Then '=pr mese 13 e 14
				cAnno = Trim(Str(Val(Mid$(cDdocChk, 7, 4)) + 1))
				Dim pr_mese_num As Double = Val(dmp_DocNumero) - 12
				dmp_DocNumero = pr_mese_num.ToString(Resources2.StringTable.GetString(498))
			Else
				cAnno = Trim(Mid$(cDdocChk, 7, 4))
			End If

			Dim pr_movic_IVA As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(318612))
			Dim StrControl As String = Mid(pr_movic_IVA, 1, 7)
			mskConto.Text = StrControl
			MainAccount = StrControl
			' The flag comes from character 17, falling back to character 30 when that position is
			' blank.
			AccountFlag = Mid(pr_movic_IVA, 17, 1)

			If Trim(AccountFlag) = "" Then
				AccountFlag = Mid(pr_movic_IVA, 30, 1)
			End If
			mskTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid(pr_movic_IVA, 8, 9)))), 2)


			For nIndex As Integer = 1 To 9
				Dim LocInd As Short = nIndex - 1
				' Setting144 is reselected before each read, so the field always comes from that
				' area whatever the previous pass selected.
				Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
				pr_movic_IVA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(113250) & Trim(Str(nIndex))) 'Control_anno_docc_nrProgg_numRiga
				Dim StrControlIva As String = Mid(pr_movic_IVA, 1, 7)
				' A blank code marks an empty line, which gets the placeholder row in the Else
				' branch.
				If StrControlIva.Trim <> "" Then
					Me.FlexConti.TextMatrix(LocInd, 0) = FirstColumnValue 'Data registrazione
					Me.FlexConti.TextMatrix(LocInd, 1) = FirstDate 'Data documento

					Me.FlexConti.TextMatrix(LocInd, 9) = Mid(pr_movic_IVA, 1, 7) 'Codice
					strConf = Mid(pr_movic_IVA, 8, 9)
					Dim ImponibileIva As String = AmountFormatter.DecodeAmountText(strConf)
					Dim strtotIva As String = AmountFormatter.FormatDecimal(CDec(Val(ImponibileIva)), 2)
					Me.FlexConti.TextMatrix(LocInd, 5) = AmountFormatter.FormatDecimal(CDec(Val(ImponibileIva)), 2)

					StrConto = Resources2.StringTable.GetString(30308) & Trim(Str(nIndex))
					Valore = Apollo.ApolloAPI.sx_GetString(StrConto).Trim
					Dim Strimposta As String
					Dim VarImposteIVA As Decimal = 0
					' Only a nonzero tax value decodes characters 20–28 and adds them to the row
					' total. Otherwise the raw 9 characters go into column 6 undecoded and the tax
					' counts as zero.
					If Val(Valore) <> 0 Then
						'imposta
						Me.FlexConti.TextMatrix(LocInd, 4) = Valore

						Strimposta = Mid(pr_movic_IVA, 20, 9)
						Dim StrImpostaTot As String = AmountFormatter.DecodeAmountText(Strimposta)
						Me.FlexConti.TextMatrix(LocInd, 6) = AmountFormatter.FormatDecimal(CDec(Val(StrImpostaTot)), 2)
						VarImposteIVA = Val(StrImpostaTot)
					Else
						Me.FlexConti.TextMatrix(LocInd, 4) = Valore
						Dim str_imp_tot As String = Mid(pr_movic_IVA, 20, 9)
						Me.FlexConti.TextMatrix(LocInd, 6) = str_imp_tot
					End If

					Dim StrTotIvariga As Decimal
					' Column 3 is taxable plus tax, e.g. 100.00 + 22.00 shown as 122.00.
					StrTotIvariga = CDec(Val(ImponibileIva) + VarImposteIVA)
					Me.FlexConti.TextMatrix(LocInd, 3) = AmountFormatter.FormatDecimal(StrTotIvariga, 2)

					Dim Datadocumento As String = Mid(pr_movic_IVA, 29, 1)
					' Character 29 of the line chooses which of two table strings goes into column
					' 7.
					If Datadocumento = Resources2.StringTable.GetString(106) Then
						Me.FlexConti.TextMatrix(LocInd, 7) = Resources2.StringTable.GetString(8578)
					Else
						Me.FlexConti.TextMatrix(LocInd, 7) = Resources2.StringTable.GetString(1580)
					End If

					' If(..., "") keeps a Nothing entry from failing on TrimEnd.
					Me.FlexConti.TextMatrix(LocInd, 8) = If(MyMatArray(nIndex), "").TrimEnd


					Dim DocAnnul As String = Mid(pr_movic_IVA, 30, 1)
					Dim StrDeskCliForNew As String

					Prog = 0

					' Valore is seeded with the code and read back after LoadRecordBatch to fill
					' column 10.
					Valore = StrControlIva

					Call RecordLookup.LoadRecordBatch(StrControlIva, Valore, Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Prog, "", True)

					Me.FlexConti.TextMatrix(LocInd, 10) = Valore
				Else

					' If reading the previous row's date fails, for example on the first row or
					' with non-date text, the current date stays as the base; the row then gets
					' that date plus one day.
					Dim date_to_set As Date = AppState.CurrentDateTimeText
					Try
						'data del documento
						date_to_set = Me.FlexConti.TextMatrix(LocInd - 1, 0)
					Catch ex As Exception

					End Try
					Dim result_to_set As Date = DateAdd(DateInterval.Day, 1, date_to_set)
					' Day and month use format string 498 and the year uses 486, joined by the
					' same table string as the header dates.
					Dim new_date As String = result_to_set.Day.ToString(Resources2.StringTable.GetString(498)) + Resources2.StringTable.GetString(666) + result_to_set.Month.ToString(Resources2.StringTable.GetString(498)) + Resources2.StringTable.GetString(666) + result_to_set.Year.ToString(Resources2.StringTable.GetString(486))
					Me.FlexConti.TextMatrix(LocInd, 0) = new_date 'data doc
					Me.FlexConti.TextMatrix(LocInd, 1) = new_date

					' AccountFlag decides whether blank rows default to DefaultCode2/ExemptReason
					' or to AccountCode/DeskAccount.
					If AccountFlag = Resources2.StringTable.GetString(64) Then
						Me.FlexConti.TextMatrix(LocInd, 9) = DefaultCode2
						Me.FlexConti.TextMatrix(LocInd, 10) = ExemptReason
					Else
						Me.FlexConti.TextMatrix(LocInd, 9) = AccountCode
						Me.FlexConti.TextMatrix(LocInd, 10) = DeskAccount
					End If
					' Column 7 on blank rows follows AppState.IsAutoSave instead of a stored
					' character.
					If AppState.IsAutoSave Then
						Me.FlexConti.TextMatrix(LocInd, 7) = Resources2.StringTable.GetString(8578)
					Else
						Me.FlexConti.TextMatrix(LocInd, 7) = Resources2.StringTable.GetString(1580)
					End If

					Me.FlexConti.TextMatrix(LocInd, 2) = Resources2.StringTable.GetString(480)
					Me.FlexConti.TextMatrix(LocInd, 3) = Resources2.StringTable.GetString(480)
					Me.FlexConti.TextMatrix(LocInd, 4) = Resources2.StringTable.GetString(480)
					Me.FlexConti.TextMatrix(LocInd, 5) = Resources2.StringTable.GetString(480)
					Me.FlexConti.TextMatrix(LocInd, 6) = Resources2.StringTable.GetString(480)
					Me.FlexConti.TextMatrix(LocInd, 8) = Resources2.StringTable.GetString(480)
				End If
			Next nIndex
			Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
			Apollo.ApolloAPI.sx_Close()
			' A matching flag relabels the document type and status bar item 6.
			If (AccountFlag = Resources2.StringTable.GetString(46)) Then
				lblTipoDoc.Text = Resources2.StringTable.GetString(505466)
				StatusBar1.Items(6).Text = Resources2.StringTable.GetString(505768)
				StatusBar1.Refresh()
			End If

			Me.mskProgress.Text = cProg
			lblProt.Visible = True
			lblProtIVA.Visible = True
			lblProtIVA.Text = NProtIVA
			' Shows the register number again by removing the header offset added to CurrentRow.
			lblRegIVA.Text = CStr(NProt - AppState.HeaderRowHeight)

			' Looks up the description of the main account, with the same call pattern used for
			' each grid row.
			Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
			StrConto = Me.mskConto.Text.Trim
			Valore = StrConto
			Call RecordLookup.LoadRecordBatch(StrConto, Valore, Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Resources2.StringTable.GetString(36966), Prog, "", True)
			Me.mskDeskConto.Text = Valore


			Apollo.ApolloAPI.sx_Close()
			ArchivePath = ""
			' The attachment buttons are shown only when a stored attachment name is present.
			If Trim(AttachmentName) = "" Then
				cmdEraseAllegato.Visible = False
				cmdShowAllegato.Visible = False
			Else
				cmdEraseAllegato.Visible = True
				cmdShowAllegato.Visible = True
			End If
		End If

	End Sub

	''' <summary>
	''' Despite its name, this runs on chkScorporo.CheckedChanged and refreshes the scorporo column
	''' only while the form is visible.
	''' </summary>
	Private Sub OnFormVisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkScorporo.CheckedChanged

		If Me.Visible Then
			Call UpdateScorporoColumn()
		End If

	End Sub

	''' <summary>
	''' Disables or hides every editing frame and command so the loaded invoice can only be viewed.
	''' </summary>
	Public Sub SoloVisualizza()

		Me.frameClifornitore.Enabled = False
		Me.FrameDataIVA.Enabled = False
		Me.FrameNumProg.Enabled = False
		Me.cmdCancella.Visible = False
		Me.cmdOK.Visible = False
		Me.FlexConti.Enabled = False
		Me.cmdAnnotazioni.Visible = False

		Me.frameTotFattura.Enabled = False
		Me.cmdAllegaIns.Visible = False
		Me.cmdEraseAllegato.Visible = False

		' Setting ImportCompleted makes RefreshRow return at once, so no row is exported or posted
		' in this mode.
		ImportCompleted = True

		FrameProtIVA.Enabled = False

	End Sub

	''' <summary>
	''' Passes the row on by reference: ExportEntries when IsBusy is set, PostJournal otherwise, and
	''' nothing once ImportCompleted is set.
	''' </summary>
	Private Sub RefreshRow(ByRef row As Integer)

		If ImportCompleted Then
			Exit Sub
		End If

		If IsBusy Then
			Call ExportEntries(row)
		Else
			Call PostJournal(row)
		End If

	End Sub
End Class
End Namespace
