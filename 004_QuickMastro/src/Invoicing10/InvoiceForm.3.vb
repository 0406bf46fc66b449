' Code for the invoice form's side commands: loading the VAT code table into a grid and a list,
' picking, opening and removing an attachment file, showing the address in a browser dialog,
' importing documents into the invoice, choosing a free invoice number, and launching XML
' creation. The attachment handlers share _attachmentPath and _attachmentDeleted, and branch on
' the same three flags (_attachmentLockedByPdf, SuppressInfoMessage, _attachmentLockedByRegistry).
' The sx_ cursor calls read whichever table the BatchRunner call just before them opened, so each
' open must come first and be paired with a close. ActionMode selects which of four register
' tables is opened.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2.StringTable

Namespace Invoicing10

	Partial Friend Class InvoiceForm
		Inherits Form

#Region "HELP"

		''' <summary>
		''' Fills rows of the six text columns of _cellTexts and the _vatRates list from the VAT
		''' code table, one row and one classIVA per record with a non-blank code. Columns 1 to 6
		''' hold the code, CodRit, Contrib, Rit, RevCharge and DesNatura.
		''' </summary>
		Private Sub LoadVatRecords()
			Dim I As Integer
			Dim Y As Integer
			Dim SEC_DesNatura As String
			Dim SEC_Rit As String
			Dim SEC_CodRit As String
			Dim SEC_Contrib As String
			Dim SEC_RevCharge As String
			Dim sCodIVA As String

			' Rows 1 to 100 are blanked first so a shorter table does not leave earlier texts
			' below the new rows; index 0 is never touched.
			For Y = 1 To 100
				_cellTexts(1, Y) = ""
				_cellTexts(2, Y) = ""
				_cellTexts(3, Y) = ""
				_cellTexts(4, Y) = ""
				_cellTexts(5, Y) = ""
				_cellTexts(6, Y) = ""
			Next Y

			_vatRates.Clear()

			I = 1
			Data.BatchRunner.OpenReportDateColumnTable("", True)

			sx_GoTop()
			Do While sx_Eof() = 0
				' Caps the fill at 100 rows, the same range cleared above; records beyond that are
				' not read.
				If I > 100 Then Exit Do

				sCodIVA = sx_GetString(GetString2(30350)).Trim

				' Records with a blank code are skipped without advancing I, so filled rows stay
				' contiguous from row 1.
				If sCodIVA <> "" Then

					SEC_Rit = Trim(sx_GetString(GetString2(30358)))
					SEC_RevCharge = Trim(sx_GetString(GetString2(30378)))
					SEC_CodRit = Trim(sx_GetString(GetString2(30402)))
					SEC_Contrib = Trim(sx_GetString(GetString2(30422)))
					SEC_DesNatura = Trim(sx_GetString(GetString2(88096)))

					_cellTexts(1, I) = sCodIVA
					_cellTexts(2, I) = SEC_CodRit
					_cellTexts(3, I) = SEC_Contrib
					_cellTexts(4, I) = SEC_Rit
					_cellTexts(5, I) = SEC_RevCharge
					_cellTexts(6, I) = SEC_DesNatura

					I = I + 1

					Dim IvaRecord As New classIVA

					IvaRecord.sCodIVA = sCodIVA
					IvaRecord.sRIVALSA = SEC_CodRit
					IvaRecord.sRitenuta = SEC_Contrib
					IvaRecord.sContributi = SEC_Rit
					IvaRecord.sRevCharge = SEC_RevCharge
					IvaRecord.sNatura = SEC_DesNatura

					_vatRates.Add(IvaRecord)

				End If

				sx_Skip(1)
			Loop

			' Releases the table opened above; the loop exits with it still open.
			sx_Close()

		End Sub

#End Region

#Region "COMANDI INIZIALI"

		''' <summary>
		''' With any lock flag set and a blank path, the file is opened by AttachmentName instead.
		''' With no flag set, _attachmentPath is passed even when blank.
		''' </summary>
		Private Sub OpenAttachment(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click

			If _attachmentLockedByPdf Or SuppressInfoMessage Or _attachmentLockedByRegistry Then
				If Trim(_attachmentPath) = "" Then
					AmountTools.AppHelpers.OpenFileExternally("", AttachmentName)
				Else
					AmountTools.AppHelpers.OpenFileExternally(_attachmentPath, "")
				End If
			Else
				AmountTools.AppHelpers.OpenFileExternally(_attachmentPath, "")
			End If

		End Sub

		''' <summary>
		''' Lets the user pick a new attachment file, keeping previousPath so a cancelled dialog
		''' restores the old value.
		''' </summary>
		Private Sub AttachFile(sender As Object, e As EventArgs) Handles cmdAllegaIns.Click

			Dim previousPath As String = _attachmentPath
			If _attachmentPath <> "" AndAlso System.IO.File.Exists(_attachmentPath) Then
				' Answering No keeps the current attachment file and stops here. Any other answer
				' deletes it from disk once a new one is picked.
				If MsgBoxOverrides.MsgBox(GetString2(88144), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.No Then Exit Sub
				' The blank written here is overwritten in both branches below, by the chosen file
				' or by previousPath.
				_attachmentPath = ""
			End If

			If _attachmentLockedByPdf Or SuppressInfoMessage Or _attachmentLockedByRegistry Then
				_attachmentPath = ""
				Dim sFile As String
				Dim DlgApri As New OpenFileDialog
				With DlgApri
					.FileName = ""
					.Title = GetString2(88228)
					.ShowDialog()
					sFile = Trim(.FileName)
				End With
				If sFile <> "" Then
					' The old file is deleted only when a different, existing file replaces it;
					' picking the same file keeps it.
					If previousPath <> "" AndAlso previousPath <> sFile AndAlso System.IO.File.Exists(previousPath) Then System.IO.File.Delete(previousPath)
					' Only this branch clears the deleted mark that RemoveAttachment sets.
					_attachmentDeleted = False
					_attachmentPath = sFile
					cmdEraseAllegato.Visible = True
					cmdShowAllegato.Visible = True
				Else
					_attachmentPath = previousPath
				End If
			Else
				_attachmentPath = previousPath
				Dim sFile As String
				Dim DlgApri As New OpenFileDialog
				With DlgApri
					.FileName = ""
					.Title = GetString2(88228)
					.ShowDialog()
					sFile = Trim(.FileName)
				End With
				If sFile <> "" Then
					Dim InfoFile As New System.IO.FileInfo(sFile)
					' The size limit applies only when no lock flag is set: 3788800 bytes is 3700
					' × 1024, matching the 3700 shown in the message. A larger file leaves
					' _attachmentPath at previousPath and changes nothing else.
					If InfoFile.Length > 3788800 Then
						MsgBoxOverrides.MsgBox(GetString2(88330) & CDbl(3700).ToString(GetString2(1586)) & GetString2(88528), MsgBoxStyle.Critical, GetString2(1720))
						Exit Sub
					End If
					If previousPath <> "" AndAlso previousPath <> sFile AndAlso System.IO.File.Exists(previousPath) Then System.IO.File.Delete(previousPath)
					_attachmentPath = sFile
					cmdEraseAllegato.Visible = True
					cmdShowAllegato.Visible = True
				End If
			End If

		End Sub

		Private Sub RemoveAttachment(sender As Object, e As EventArgs) Handles cmdEraseAllegato.Click
			' With a lock flag set, the file stays on disk and is only marked as deleted.
			' Otherwise the path is cleared at once, and the file also stays on disk.
			If _attachmentLockedByPdf Or SuppressInfoMessage Or _attachmentLockedByRegistry Then
				If MsgBoxOverrides.MsgBox(GetString2(88588), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.Yes Then
					_attachmentDeleted = True
					_attachmentPath = ""
					' Button visibility follows whether an attachment path is set, mirroring
					' AttachFile.
					cmdEraseAllegato.Visible = False
					cmdShowAllegato.Visible = False
				End If
			Else
				_attachmentPath = "" 'tolgo il nome del file dell'allegato nel caso cambi FT
				cmdEraseAllegato.Visible = False
				cmdShowAllegato.Visible = False
			End If
		End Sub

		''' <summary>
		''' Builds the URL from a base string plus street, number and city, each followed by the
		''' same separator; blank parts are left out entirely, so with only a city the URL is base,
		''' city, separator.
		''' </summary>
		Private Sub OpenAddressInBrowser(sender As Object, e As EventArgs) Handles cmdGoogleMapStrada.Click
			Dim sUrlGoogleMap_APERTURA_PA As String
			Dim sUrl As String = GetString2(88674)
			Dim sIvar_via As String = Trim(_txtIndirizzo_0.Text)
			Dim sIvar_civ As String = Trim(_txtIndirizzo_1.Text)
			Dim sIvar_cit As String = Trim(_txtIndirizzo_2.Text)
			If sIvar_via <> "" Then sUrl = sUrl & sIvar_via & GetString2(88796)
			If sIvar_civ <> "" Then sUrl = sUrl & sIvar_civ & GetString2(88796)
			If sIvar_cit <> "" Then sUrl = sUrl & sIvar_cit & GetString2(88796)

			sUrlGoogleMap_APERTURA_PA = sUrl

			Dim FrmWebBrowser As New frm_ShowWebBrowser
			FrmWebBrowser.SetURL(sUrlGoogleMap_APERTURA_PA)
			FrmWebBrowser.ShowDialog()
			' The dialog is modal, so it is disposed only after the user closes it.
			FrmWebBrowser.Dispose()
		End Sub

#End Region

#Region "HELP"

		''' <summary>
		''' Opens the article entry dialog modally, passing ActionMode as DecimalPlaces; grid focus
		''' is restored before the dialog is closed.
		''' </summary>
		Private Sub ShowDetailDialog(sender As Object, e As EventArgs) Handles cmdAddArticolo.Click
			Dim FrmLancioStampe As New ArticleCostEntry.ArticleEntryForm

			FrmLancioStampe.SelectedCode = GetString2(28628)
			FrmLancioStampe.DecimalPlaces = ActionMode

			FrmLancioStampe.ShowDialog()
			flexFatture.Focus()
			FrmLancioStampe.Close()

		End Sub

		''' <summary>
		''' Imports documents into the invoice. Choice 1 or 2 selects one of two document types; a
		''' result of 27 is mapped to 3, which, like any other value, skips the import and only
		''' refocuses the grid.
		''' </summary>
		Private Sub RunInvoiceImport(sender As Object, e As EventArgs) Handles cmdImportOrdini.Click
			Dim iContaDoc As Integer
			Dim J As Integer
			Dim sEscluso As String
			Dim K As Integer
			Dim sSuffisso As String
			Dim sDescrTipo As String
			Dim sTipoDoc As String
			Dim iScelta As Integer
			Dim iNumDoc As Integer

			Dim FrmScelta As New ChoiceDialog.ChoiceDialogForm
			FrmScelta.Text = GetString2(88802)
			FrmScelta.ShowMessage(GetString2(88844), 500, 2, 140, 40, GetString2(88880), GetString2(88900), "", "", "")
			FrmScelta.ShowDialog()
			iScelta = FrmScelta.Result
			If FrmScelta.Result = 27 Then iScelta = 3
			FrmScelta.Close()

			sTipoDoc = GetString2(50548)

			Dim FrmImporta As New ConversionImport.ImportForm
			With FrmImporta
				.DialogFilter = InvoiceNumberBox.Text & GetString2(330)

				If iScelta = 1 Or iScelta = 2 Then

					If iScelta = 1 Then
						.OperationType = GetString2(50548)
						sDescrTipo = GetString2(88928)
						sTipoDoc = GetString2(50548)
					Else
						.OperationType = GetString2(50566)
						sDescrTipo = GetString2(88944)
						sTipoDoc = GetString2(50566)
					End If

					._selectAllEnabled = True
					.SequenceNumber = ActionMode
					.SelectedCode = Me.Name
					.LoadCustomerGrid(Trim(txtCliente.Text))
					.Text = GetString2(59614) & sDescrTipo & Trim(txtCliente.Text) & GetString2(480) & Trim(mskDeskConto.Text)
					.ShowDialog()

					' A pending search not ended with code 27 loads the rows of the single
					' document given by InvoiceYear and DocumentNumber and returns at once,
					' leaving the slot arrays untouched.
					If .IsSearchPending And Not (.DialogResultCode = 27) Then
						_hasRecord = True
						iNumDoc = CInt(Val(.InvoiceYear))
						sSuffisso = .DocumentNumber
						LoadInvoiceRows(FrmImporta, iNumDoc, sTipoDoc, GetString2(106), sSuffisso)
						.Close()
						flexFatture.Focus()
						Exit Sub
					End If

					' Entries are parsed by position: characters 1–5 give the number and 7–8 the
					' suffix, so "00012 A1" gives 12 and "A1"; character 6 is ignored.
					For K = 0 To FrmImporta._selectedDocuments.Count - 1
						iNumDoc = CInt(Val(Mid(._selectedDocuments(K), 1, 5)))
						sSuffisso = Mid(._selectedDocuments(K), 7, 2)
						sEscluso = ._excludedDocuments(K)

						' The number goes into the first blank slot from index 1 of SelectedIds or
						' ReferenceIds, depending on type. If every slot is filled, none is taken,
						' but the records are still imported.
						If iNumDoc > 0 Then
							If sTipoDoc = GetString2(50548) Then
								For J = 1 To UBound(SelectedIds)
									If Trim(SelectedIds(J)) = "" Then
										SelectedIds(J) = iNumDoc.ToString
										SelectedSuffixes(J) = sSuffisso
										SlotsChanged2 = True
										Exit For
									End If
								Next J
							Else
								For J = 1 To UBound(ReferenceIds)
									If Trim(ReferenceIds(J)) = "" Then
										ReferenceIds(J) = iNumDoc.ToString
										ReferenceSuffixes(J) = sSuffisso
										_hasDiscountLines = True
										Exit For
									End If
								Next J
							End If

							ImportInvoiceRecords(iNumDoc, sTipoDoc, GetString2(360), sSuffisso)
						End If
					Next K

					.Close()

					' Counts the filled slots for this type. With more than one, the message is
					' shown once, and _isClosing stops later imports repeating it.
					iContaDoc = 0
					If sTipoDoc = GetString2(50548) Then
						For J = 1 To UBound(SelectedIds)
							If Trim(SelectedIds(J)) <> "" Then iContaDoc = iContaDoc + 1
						Next J
					Else
						For J = 1 To UBound(ReferenceIds)
							If Trim(ReferenceIds(J)) <> "" Then iContaDoc = iContaDoc + 1
						Next J
					End If

					If iContaDoc > 1 And Not _isClosing Then
						_isClosing = True
						MsgBoxOverrides.MsgBox(GetString2(107080), MsgBoxStyle.Information, GetString2(1720))
					End If

				End If
			End With

			flexFatture.Focus()

		End Sub

#End Region

#Region "CREA XML"

		''' <summary>
		''' Proposes the first free number, re-prompting until the user accepts one or cancels. An
		''' input that already exists, or whose predecessor is missing (for 1 the predecessor is not
		''' needed), shows a message; Cancel exits and any other answer prompts again. For example,
		''' 7 is accepted when 7 is absent and 6 exists.
		''' </summary>
		Private Sub SearchInvoiceNumber(sender As Object, e As EventArgs) Handles cmdInsFattura.Click
			_isDirty = False

			Dim NUMEROPrec As String
			Dim NUMEROInput As String
			Dim NUMERO As String = GetNextInvoiceNumber()

			If Trim(NUMERO) = "" Then

				MsgBoxOverrides.MsgBox(GetString2(89556), MsgBoxStyle.Information, GetString2(1720))
				Exit Sub

			End If

NUMERO_FATTURA_DA_ASSEGNARE:

			NUMEROInput = InputBox(GetString2(107672), GetString2(107768), NUMERO)

			If NUMEROInput = "" Then
				MsgBoxOverrides.MsgBox(GetString2(89846), MsgBoxStyle.Information, GetString2(1720))
				Exit Sub
			Else
				' Val drops trailing non-numeric text, so "12abc" becomes 12 before formatting.
				NUMEROInput = Val(NUMEROInput).ToString(GetString2(894))

				' ActionMode 1 to 4 picks the register table; any other value opens none before
				' the seeks.
				Select Case ActionMode
					Case 1
						Data.BatchRunner.OpenReportExtraColumnAETable(GetString2(70), True)
					Case 2
						Data.BatchRunner.ProcessRegister2Batch(GetString2(70), True)
					Case 3
						Data.BatchRunner.OpenReportExtraColumnASTable(GetString2(70), True)
					Case 4
						Data.BatchRunner.OpenReportExtraColumnATTable(GetString2(70), True)
				End Select

				If sx_Seek(NUMEROInput) Then
					sx_Close()
					If MsgBoxOverrides.MsgBox(GetString2(107800), MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Information, GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
				Else ' IL NUMERO IMMESSO NON ESISTE
					NUMEROPrec = (Val(NUMEROInput) - 1).ToString(GetString2(894))
					If Val(NUMEROInput) = 1 OrElse sx_Seek(NUMEROPrec) Then
						If sx_Seek(NUMEROInput) Then
							If MsgBoxOverrides.MsgBox(GetString2(107800), MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Information, GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
							sx_Close()
						Else
							sx_Close()
							GoTo CONTINUA_INSERISCI_NUOVA_FATTURA
						End If
					Else
						sx_Close()
						If MsgBoxOverrides.MsgBox(GetString2(107864) & NUMEROPrec, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Information, GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
					End If
				End If

				GoTo NUMERO_FATTURA_DA_ASSEGNARE

' The number is saved through the confirm handler with _isDirty set, then the flag and the number
' box are cleared again.
CONTINUA_INSERISCI_NUOVA_FATTURA:
				_isDirty = True
				InvoiceNumberBox.Text = NUMEROInput
				OnConfirmSaveClick(Nothing, Nothing)
				_isDirty = False
				InvoiceNumberBox.Text = ""

			End If

		End Sub

		''' <summary>
		''' Returns the number after the first gap in the register ordered by the index tag. Equal
		''' or consecutive numbers continue the scan, and the first number that is neither ends it.
		''' For example, 1, 2, 2, 3, 5 returns 4, formatted. It returns "" when no gap is found or
		''' the table is empty, and the caller then stops.
		''' </summary>
		Private Function GetNextInvoiceNumber() As String
			Dim sRet As String = ""
			Dim sCurrNum As String
			Dim sPrevNum As String

			Select Case ActionMode
				Case 1
					Data.BatchRunner.OpenReportExtraColumnAETable("", True)
				Case 2
					Data.BatchRunner.ProcessRegister2Batch("", True)
				Case 3
					Data.BatchRunner.OpenReportExtraColumnASTable("", True)
				Case 4
					Data.BatchRunner.OpenReportExtraColumnATTable("", True)
			End Select

			sx_SetOrder(sx_TagArea(GetString2(30350)))
			sx_GoTop()

			sPrevNum = GetString2(90112)

			Do While sx_Eof() = 0

				sCurrNum = Trim(sx_GetString(GetString2(29616)))

				' The initial marker, or a previous number that evaluates to 0, just takes the
				' current number, so leading zero numbers never produce a gap.
				If sPrevNum = GetString2(90112) Or Val(sPrevNum) = 0 Then

					sPrevNum = sCurrNum

				Else

					If Not (Val(sCurrNum) = Val(sPrevNum) + 1) And Not (Val(sCurrNum) = Val(sPrevNum)) Then

						sRet = (Val(sPrevNum) + 1).ToString(GetString2(894))

						Exit Do

					End If

				End If

				sPrevNum = sCurrNum

				sx_Skip(1)

			Loop

			sx_CloseAll()

			GetNextInvoiceNumber = sRet

		End Function

		''' <summary>
		''' Requires a customer, then, when ValidateGridLines returns 0, opens the XML creation form
		''' modally with the formatted number, register and date. The invoice form stays disabled
		''' until that form closes.
		''' </summary>
		Private Sub CreateXmlInvoice(sender As Object, e As EventArgs) Handles cmdSaveXML.Click
			If Trim(txtCliente.Text) = "" Then

				MsgBoxOverrides.MsgBox(GetString2(92112), vbCritical + vbOKOnly, GetString2(1720))
				Exit Sub

			End If

			ConfirmOnly = True
			FlagPending = False

			Dim sNumFattura As String

			sNumFattura = Val(InvoiceNumberBox.Text).ToString(GetString2(894))

			If ValidateGridLines() = 0 Then

				Me.Enabled = False
				_isDirty = False

				Dim FrmCreaXML_15 As New frm_FT_CREA_XML_15

				FrmCreaXML_15.PubNumFattura = sNumFattura
				FrmCreaXML_15.pubNUMREGISTRO = ActionMode
				FrmCreaXML_15.PubDataFattura = txtDataDoc.Text
				' The invoice is loaded before the form is shown, and its manual-creation button
				' is hidden.
				FrmCreaXML_15.LoadFattura(False, True)

				FrmCreaXML_15.cmdCreaXML_MANUALE.Visible = False

				FrmCreaXML_15.ShowDialog()

				Me.Enabled = True

			End If

		End Sub

#End Region

#Region "MODIFICA FUNCTIONS"

		''' <summary>
		''' Runs the customer search with False.
		''' </summary>
		Private Sub ResetInvoiceState(sender As Object, e As EventArgs) Handles cmdLastFT.Click

			SearchByCustomer(False)

		End Sub

#End Region

	End Class

End Namespace
