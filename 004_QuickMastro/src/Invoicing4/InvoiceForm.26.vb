' Reassigns an invoice number from the invoice form. ValidateNumber normalises the typed number
' and looks it up in the table that ModeIndex selects: values 1–4 each open their own table
' through Data.BatchRunner, and any other value opens none. On success it reveals the confirm
' button and the attachment frame. ConfirmAndSave runs only while that button is visible: it
' deletes the number's records, clears related RC_MPHEAD rows through RemoveDuplicateRecords,
' rewrites matching CF references in the previous and current archive files and rebuilds balances.
' ClientNote and ArchiveKey are switched for each archive file and restored to the original
' document before balances are rebuilt.
Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set by ValidateNumber to the formatted number on a successful lookup, and cleared to "" when
	''' the number is not found.
	''' </summary>
	Public SelectedInvoiceNumber As String
	
	'- Variabili locali allinterno del Form
	
	
	Private Sub ConfirmAndSave()
		
		Dim SQL As String
		Dim NF As String
		Dim IND As Integer
		Dim CF As String
		Dim FT As String
		Dim NC As String
		Dim RifPag As String
		Dim IntStr As String
		Dim ISostituire As Boolean
		Dim ChiaveNota As String
		Dim IDOC As String
		Dim QueryResult As Integer
		Dim RecCount As Integer
		Dim N As Short
		
		
		'- Se la maschera non è visibile non devo operare
		If Me.cmdOK.Visible = False Then Exit Sub
		
		If QuickMastro.MsgBoxOverrides.MsgBox("Sicuro di voler modificare il numero fattura?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "mag") = MsgBoxResult.Cancel Then
			Exit Sub
		End If
		
		
		' Raised for the whole save so that ValidateNumber, if triggered meanwhile, skips its
		' lookup; each exit below resets it.
		_suppressValidation = True
		
		Select Case ModeIndex
			Case 1
				Data.BatchRunner.OpenReportExtraColumnADTable("", True)
			Case 2
				Data.BatchRunner.AcquireOrderLock("")
			Case 3
				Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
			Case 4
				Data.BatchRunner.RunScanSequence("", True)
		End Select
		
		
		' Builds the date key from CurrencyCode characters 1–2, 4–5 and 7–10 joined with "/", so
		' "12.05.2023" gives "12/05/2023", wrapped on both sides by string-table entry 1978.
		ChiaveNota = Resources2.StringTable.GetString2(1978) & Mid(SessionState.AppState.CurrencyCode, 1, 2) & "/" & Mid(SessionState.AppState.CurrencyCode, 4, 2) & "/" & Mid(SessionState.AppState.CurrencyCode, 7, 4) & Resources2.StringTable.GetString2(1978)
		
		
		SQL = "SELECT numFT, cs, anno FROM ELENCOFT " & "WHERE datafatt='" & ChiaveNota & "'"
		QueryResult = Apollo.ApolloAPI.sx_Query(SQL)
		RecCount = Apollo.ApolloAPI.sx_QueryRecCount()
		' The last record returned is taken as the latest invoice for that date; an empty result
		' ends the save with no changes made.
		Apollo.ApolloAPI.sx_GoBottom()
		If Apollo.ApolloAPI.sx_Eof Then
			_suppressValidation = False
			Apollo.ApolloAPI.sx_CloseAll()
			Exit Sub
		End If
		NF = Trim(Apollo.ApolloAPI.sx_GetString("numFT"))
		CF = Apollo.ApolloAPI.sx_GetString("cs").Trim
		' A mismatch only warns, and answering Yes carries on with the typed number.
		If NF <> _txtNumFT.Text Then
			Apollo.ApolloAPI.sx_Close()
			If QuickMastro.MsgBoxOverrides.MsgBox("Il numero scelto non è l'ultimo inserito" & vbCrLf & "Vuoi modificare comunque il numero fattura?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "mag") = MsgBoxResult.No Then
				_suppressValidation = False
				Exit Sub
			End If
		End If
		Apollo.ApolloAPI.sx_CloseAll()
		' DeductInvoiceAmounts runs before any record of the number is deleted.
		Call DeductInvoiceAmounts()
		
		Select Case ModeIndex
			Case 1
				Data.BatchRunner.OpenReportExtraColumnADTable("", True)
			Case 2
				Data.BatchRunner.AcquireOrderLock("")
			Case 3
				Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
			Case 4
				Data.BatchRunner.RunScanSequence("", True)
		End Select
		
		'- Cancello il numero trovato fino a quando trovo
		'- l'ultimo record
		
		Do
			' Seeks repeatedly because the number can occur in several records; each hit is
			' deleted and packed, and the first failed seek ends the loop.
			If Apollo.ApolloAPI.sx_Seek(_txtNumFT.Text) Then
				Apollo.ApolloAPI.sx_Delete()
				Apollo.ApolloAPI.sx_Pack()
			Else
				Exit Do
			End If
		Loop 
		
		Apollo.ApolloAPI.sx_Pack()
		Apollo.ApolloAPI.sx_Close()
		
		
		IntStr = _txtNumFT.Text
		
		
		' The mode is passed as two digits, e.g. ModeIndex 3 becomes "03".
		RemoveDuplicateRecords(IntStr, SessionState.AppState.ClientNote, ModeIndex.ToString("00"))
		
		
		'- Inserisco il numero fattura per documenti
		IDOC = SessionState.AppState.ClientNote
		NC = Trim(_txtNumFT.Text)
		' Visits the previous and then the current archive file: with ClientNote "7", IND takes 6
		' then 7. Each value, formatted with entry 498, becomes ClientNote and ArchiveKey before
		' rll_setfile, and a file whose ReportDestinationText does not exist is skipped.
		For IND = Val(IDOC) - 1 To CInt(IDOC)
			'- file corretto
			SessionState.AppState.ClientNote = IND.ToString(Resources2.StringTable.GetString2(498))
			SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
			FileServices.FileSetup.rll_setfile()
			
			
			
			If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
				Select Case ModeIndex
					Case 1
						Data.BatchRunner.OpenReportExtraColumnADTable("", True)
					Case 2
						Data.BatchRunner.AcquireOrderLock("")
					Case 3
						Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
					Case 4
						Data.BatchRunner.RunScanSequence("", True)
				End Select
				
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("TAG_CF_ARCHIVIO"))
				If Apollo.ApolloAPI.sx_Seek(NC) Then
					ISostituire = True
					'- Controllo la corrispondenza con il CF
					FT = Apollo.ApolloAPI.sx_GetString("CF").Trim
					' Padding to six characters lets the sixth character be read even from a short
					' CF; FT keeps only the first five.
					CF = Mid(FT & Space(6), 6, 1)
					FT = Mid(FT, 1, 5)
					If CF = "-" Or CF = "/" Then
						' In the previous file, CF is replaced only when it equals NC & "/" & IDOC
						' in full (NC "12345", IDOC "7" needs "12345/7"). In the current file, any
						' CF whose sixth character is "-" or "/" is replaced.
						If IND < Val(IDOC) Or Len(FT) > 5 Then
							FT = Apollo.ApolloAPI.sx_GetString("CF").Trim
							'- Controllo rimasto a false non sostituisco
							ISostituire = False
							RifPag = NC & "/" & IDOC
							If FT = RifPag Then ISostituire = True
						End If
						If ISostituire Then
							Apollo.ApolloAPI.sx_Replace("CF", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NC))
							Apollo.ApolloAPI.sx_Commit()
						End If
						
					End If
				End If
				Apollo.ApolloAPI.sx_Close()
			End If
		Next 
		
		IDOC = SessionState.AppState.ClientNote
		NC = Trim(_txtNumFT.Text)
		' A second pass over the same two files, this time selecting the work area returned by
		' ResolveActionCode instead of opening the mode table.
		For IND = Val(IDOC) - 1 To CInt(IDOC)
			'- file corretto
			SessionState.AppState.ClientNote = IND.ToString(Resources2.StringTable.GetString2(498))
			SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
			FileServices.FileSetup.rll_setfile()
			
			
			
			If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
				N = Lookup.ScheduleHelper.ResolveActionCode("NumFT", ModeIndex, Resources2.StringTable.GetString2(390))
				' -1 means no area was resolved, so ClientNote, ArchiveKey and the file setup are
				' put back to the original document before leaving.
				If N = -1 Then
					QuickMastro.MsgBoxOverrides.MsgBox("..numero fattura..", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore generazione numero fattura")
					SessionState.AppState.ClientNote = IDOC
					SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
					FileServices.FileSetup.rll_setfile()
					_suppressValidation = False
					Exit Sub
				End If
				Apollo.ApolloAPI.sx_Select(N)
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("TAG_CF_ARCHIVIO"))
				If Apollo.ApolloAPI.sx_Seek(NC) Then
					ISostituire = True
					'- Controllo la corrispondenza con il CF
					FT = Apollo.ApolloAPI.sx_GetString("CF").Trim
					CF = Mid(FT & Space(6), 6, 1)
					FT = Mid(FT, 1, 5)
					If CF = "-" Or CF = "/" Then
						If IND < Val(IDOC) Or Len(FT) > 5 Then
							FT = Apollo.ApolloAPI.sx_GetString("CF").Trim
							'- Controllo rimasto a false non sostituisco
							ISostituire = False
							RifPag = NC & "/" & IDOC
							If FT = RifPag Then ISostituire = True
						End If
					End If
					' Unlike the first pass, this test sits outside the "-" / "/" check, so a CF
					' with any other sixth character is also replaced with NC.
					If ISostituire Then
						Apollo.ApolloAPI.sx_Replace("CF", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NC))
						Apollo.ApolloAPI.sx_Commit()
					End If
				End If
				Apollo.ApolloAPI.sx_Close()
			End If
		Next 
		
		
		'- File principale
		SessionState.AppState.ClientNote = IDOC
		SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
		' Points the file setup back at the original document, since the loops left ClientNote at
		' the last file visited.
		FileServices.FileSetup.rll_setfile()
		
		Dim EC As Boolean
		Dim EU As Boolean
		Dim SE As Boolean
		Dim NO As Boolean
		EU = False
		EC = False
		SE = False
		NO = False
		' Exactly one flag is set for ModeIndex 1–4; any other value passes all four as False to
		' RebuildBalances.
		If ModeIndex = 1 Then EU = True
		If ModeIndex = 2 Then EC = True
		If ModeIndex = 3 Then SE = True
		If ModeIndex = 4 Then NO = True
		
		Ledger.Batch.AdjustmentBatch.RebuildBalances(False, "", "", "", EU, EC, SE, NO)
		' The attachment is saved only when AttachmentFile is non-blank, starting from an emptied
		' _attachmentPath.
		If Trim(AttachmentFile) <> "" Then
			_attachmentPath = ""
			AmountTools.AppHelpers.SaveDocument(_attachmentPath, AttachmentFile)
		End If
		
		_suppressValidation = False
	End Sub
	
	''' <summary>
	''' Deletes every RC_MPHEAD record whose cs matches CH, entry 62982, IDOC, entry 63026 and d
	''' joined together, using the same expression as both filter and query. The cs values found are
	''' then handed to Mondo_ImportaSaldo_sub.
	''' </summary>
	Private Sub RemoveDuplicateRecords(CH As String, IDOC As String, d As String)
		
		Dim C As String
		Dim D1 As String
		Dim F As String
		Dim IND As Integer
		Dim SQL As String
		Dim TextString As String
		Dim Tot As Integer
		' Holds cs values in the order they were read, at indexes 0 to 10000; AZT(0) stays "" when
		' nothing matches.
		Dim AZT(10000) As String
		Data.BatchRunner.OpenNextNumeroLockFileTable("", True)
		
		
		
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("TAG_CF_ARCHIVIO"))
		SQL = "SELECT cs, nslmember,  datafa, numfa " & "FROM RC_MPHEAD " & "WHERE cs== '" & CH & Resources2.StringTable.GetString2(62982) & IDOC & Resources2.StringTable.GetString2(63026) & d & "'"
		
		Apollo.ApolloAPI.sx_SetFilter(SQL)
		
		Tot = Apollo.ApolloAPI.sx_Query(SQL)
		
		Tot = Apollo.ApolloAPI.sx_QueryRecCount()
		AZT(0) = ""
		If Tot > 0 Then
			
			' Inserisco i livello in un array per avere i livelli in ordine.
			IND = 0
			
			Do While Apollo.ApolloAPI.sx_Eof = 0
				
				F = Apollo.ApolloAPI.sx_GetString("numfa").Trim
				TextString = Apollo.ApolloAPI.sx_GetString("datafa").Trim
				D1 = Apollo.ApolloAPI.sx_GetString("nslmember").Trim
				C = Apollo.ApolloAPI.sx_GetString("cs")
				
				
				' A new slot is used only when cs differs from the previous record, so reading A,
				' A, B, A yields A, B, A.
				If AZT(IND) = "" Then
					AZT(IND) = C
				Else
					If AZT(IND) <> C Then IND += 1 : AZT(IND) = C
				End If
				' Each record is marked deleted before skipping, and the single pack after the
				' loop removes them all.
				Apollo.ApolloAPI.sx_Delete()
				Apollo.ApolloAPI.sx_Skip(1)
				
			Loop 
			
			Apollo.ApolloAPI.sx_Pack()
		End If
		Apollo.ApolloAPI.sx_Close()
		
		
		
		' Mondo_ImportaSaldo_sub is called only when at least one record was found.
		If Trim(AZT(0)) <> "" Then
			AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(AZT)
		End If
		
		
	End Sub
	
	
	
	
	
	''' <summary>
	''' Returns False for a blank entry or for a number absent from the mode table. On success it
	''' shows cmdOK, locks the text box and loads invoice data and attachments, or recomputes due
	''' days 0–3 when validation is suppressed.
	''' </summary>
	Public Function ValidateNumber() As Boolean
		
		Dim ch As String
		Dim CF As String
		Dim IND As Integer
		
		ValidateNumber = True
		If Trim(_txtNumFT.Text) = "" Then
			ValidateNumber = False
			QuickMastro.MsgBoxOverrides.MsgBox("Attenzione inserire il numero fattura", MsgBoxStyle.Critical, "mag")
		Else
			If Not _suppressValidation Then
				' Raising the flag while Text is rewritten makes any nested call caused by that
				' change skip this block.
				_suppressValidation = True
				
				ch = _txtNumFT.Text
				' Val keeps only the leading numeric part, so "  42" formats as 42 and a
				' non-numeric entry as 0, both using entry 894 as the format.
				_txtNumFT.Text = Val(ch).ToString(Resources2.StringTable.GetString2(894))
				
				SelectedInvoiceNumber = _txtNumFT.Text
				_suppressValidation = False
				
				
				Select Case ModeIndex
					Case 1
						Data.BatchRunner.OpenReportExtraColumnADTable("", True)
					Case 2
						Data.BatchRunner.AcquireOrderLock("")
					Case 3
						Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
					Case 4
						Data.BatchRunner.RunScanSequence("", True)
				End Select
				
				' A zero seek result counts as not found, and SelectedInvoiceNumber is cleared so
				' that no selection remains.
				If _txtNumFT.Text.Trim = "" OrElse Apollo.ApolloAPI.sx_Seek(_txtNumFT.Text) = 0 Then
					Apollo.ApolloAPI.sx_Close()
					SelectedInvoiceNumber = ""
					If Not _suppressValidation Then QuickMastro.MsgBoxOverrides.MsgBox("Impossibile trovare il numero fattura " & _txtNumFT.Text & vbCrLf & "Operazione sullo stato cliente " & ModeIndex.ToString, MsgBoxStyle.Critical, "mag")
					ValidateNumber = False
				Else
					CF = Apollo.ApolloAPI.sx_GetString("datafatt")
					Apollo.ApolloAPI.sx_Close()
					If Not _suppressValidation Then
						cmdOK.Visible = True
						_txtNumFT.Enabled = False
						' _isLoadingAttachments stays True only while LoadInvoiceData2 runs.
						_isLoadingAttachments = True
						LoadInvoiceData2()
						frameAllegati.Visible = True
						_isLoadingAttachments = False
					Else
						For IND = 0 To 3
							UpdateDueDays(IND)
						Next 
					End If
				End If
				
			End If
		End If
		
	End Function
	
	
End Class
End Namespace
