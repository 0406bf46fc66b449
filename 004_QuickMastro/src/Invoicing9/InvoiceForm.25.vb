' Deletes the document whose number is in InvoiceNumberBox and cleans up after it.
' ValidateNumberInput normalises that number, loads the invoice and shows cmdOK, and
' ApplyRenumbering does nothing until cmdOK is visible. ApplyRenumbering confirms with the user
' and removes the document's rows from the table chosen by SearchMode. It passes related rows to
' CollectAndRemoveRecords, overwrites a field on matching rows in two numbered files, and finally
' rebuilds balances. SessionState.AppState.ClientNote and ArchiveKey are rewritten before each
' rll_setfile call and set back to their starting value before the last one, and _isBusy stays
' True while ApplyRenumbering works.
Imports System.IO
Imports QuickMastro

Namespace Invoicing9
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	Private Sub ApplyRenumbering()
		Dim xNumFT As String
		Dim trimmedNumber As String
		Dim nDocOriginal As String
		Dim xstringa As String
		' cmdOK only becomes visible through ValidateNumberInput, so this guard means a number has
		' already been loaded.
		If Not cmdOK.Visible Then Exit Sub
		' The default button is the second one, so pressing Enter cancels before any state
		' changes.
		If MsgBox(Resources2.StringTable.GetString2(63172), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
		_isBusy = True
		' SearchMode 1 to 4 picks which table scan opens; any other value opens nothing here.
		Select Case SearchMode
			Case 1
				Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
			Case 2
				Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
			Case 3
				Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
			Case 4
				Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
		End Select
		Dim dateText As String
		Dim periodText As String = SessionState.AppState.CurrencyCode
		' Slices CurrencyCode at characters 1-2, 4-5 and 7-10, so text shaped like DD?MM?YYYY
		' yields DD, MM and YYYY, joined by the same separator string and wrapped in the same
		' delimiter.
		dateText = Resources2.StringTable.GetString2(1978) & Mid(periodText, 1, 2) & Resources2.StringTable.GetString2(684) & Mid(periodText, 4, 2) & Resources2.StringTable.GetString2(684) & Mid(periodText, 7, 4) & Resources2.StringTable.GetString2(1978)
		Dim queryText As String = Resources2.StringTable.GetString2(54522) & dateText & Resources2.StringTable.GetString2(54702)
		Dim recordCount As Integer
		recordCount = Apollo.ApolloAPI.sx_Query(queryText)
		recordCount = Apollo.ApolloAPI.sx_QueryRecCount
		' Moves to the last row of the query result; a nonzero Eof means no rows matched, so
		' everything is closed and _isBusy is released before leaving.
		Apollo.ApolloAPI.sx_GoBottom()
		If Apollo.ApolloAPI.sx_Eof <> 0 Then
			_isBusy = False
			Apollo.ApolloAPI.sx_CloseAll()
			Exit Sub
		End If
		xNumFT = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
		xstringa = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59848)).Trim
		' Only the last row's number is compared. If it differs from the box, the user must answer
		' Yes to go on, and No stops with _isBusy released.
		If xNumFT = InvoiceNumberBox.Text Then
		Else
			Apollo.ApolloAPI.sx_Close()
			Select Case MsgBox(Resources2.StringTable.GetString2(97660), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720))
				Case MsgBoxResult.Yes
				Case MsgBoxResult.No
					_isBusy = False
					Exit Sub
			End Select
		End If
		Apollo.ApolloAPI.sx_CloseAll()
		SubtractStockLines()
		Select Case SearchMode
			Case 1
				Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
			Case 2
				Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
			Case 3
				Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
			Case 4
				Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
		End Select
		' Seeks the number again after each delete, so every row keyed by it is removed, not just
		' the first.
		Do While Apollo.ApolloAPI.sx_Seek(InvoiceNumberBox.Text) <> 0
			Apollo.ApolloAPI.sx_Delete()
			Apollo.ApolloAPI.sx_Pack()
		Loop
		Apollo.ApolloAPI.sx_Pack()
		Apollo.ApolloAPI.sx_Close()
		xNumFT = InvoiceNumberBox.Text
		CollectAndRemoveRecords(xNumFT, SessionState.AppState.ClientNote, SearchMode.ToString(Resources2.StringTable.GetString2(1580)))
		nDocOriginal = SessionState.AppState.ClientNote
		trimmedNumber = Trim(InvoiceNumberBox.Text)
		Dim docIndex As Integer
		' Covers two indexes, the previous and the current, so ClientNote "12" gives 11 then 12;
		' ClientNote must be numeric text or CInt on the upper bound throws.
		For docIndex = CInt(Val(nDocOriginal) - 1) To CInt(nDocOriginal)
			' ClientNote and ArchiveKey get the formatted index before rll_setfile, and an index
			' is skipped when the file at ReportDestinationText does not exist.
			SessionState.AppState.ClientNote = docIndex.ToString(Resources2.StringTable.GetString2(498))
			SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
			FileServices.FileSetup.rll_setfile()
			If File.Exists(SessionState.AppState.ReportDestinationText) Then
				Select Case SearchMode
					Case 1
						Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
					Case 2
						Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
					Case 3
						Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
					Case 4
						Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
				End Select
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
				If Apollo.ApolloAPI.sx_Seek(trimmedNumber) <> 0 Then
					Dim xtruovato As Boolean
					xtruovato = True
					Dim xrigdcm As String
					xrigdcm = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
					Dim tiporigdcm As String
					' Padding with six spaces keeps Mid from running short, so a field such as
					' "00042A" gives numerordcm "00042" and tiporigdcm "A".
					tiporigdcm = Mid(xrigdcm & Space(6), 6, 1)
					Dim numerordcm As String
					numerordcm = Mid(xrigdcm, 1, 5)
					If tiporigdcm = Resources2.StringTable.GetString2(330) Or tiporigdcm = Resources2.StringTable.GetString2(480) Then
						' For the earlier index, a row counts only if its whole field equals the
						' number, the separator and nDocOriginal, for example "42" & sep & "12".
						If docIndex < Val(nDocOriginal) Or Len(numerordcm) > 5 Then
							numerordcm = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
							xtruovato = False
							Dim xcerca1 As String
							xcerca1 = trimmedNumber & Resources2.StringTable.GetString2(684) & nDocOriginal
							If numerordcm = xcerca1 Then xtruovato = True
						End If
						If xtruovato Then
							' Overwrites the field with the resource string's bytes using the 1024
							' argument, then commits before the table is closed.
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
							Apollo.ApolloAPI.sx_Commit()
						End If
					End If
				End If
				Apollo.ApolloAPI.sx_Close()
			End If
		Next

		' Re-read from ClientNote, which the first loop left at its last index formatted with the
		' index format string.
		nDocOriginal = SessionState.AppState.ClientNote
		trimmedNumber = Trim(InvoiceNumberBox.Text)
		For docIndex = CInt(Val(nDocOriginal) - 1) To CInt(nDocOriginal)
			SessionState.AppState.ClientNote = docIndex.ToString(Resources2.StringTable.GetString2(498))
			SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
			FileServices.FileSetup.rll_setfile()
			If File.Exists(SessionState.AppState.ReportDestinationText) Then
				Dim qCadRef_Renamed As Short
				' The second pass opens its work area through ResolveActionCode instead of the
				' SearchMode scans.
				qCadRef_Renamed = Lookup.ScheduleHelper.ResolveActionCode(Resources2.StringTable.GetString2(50566), SearchMode, Resources2.StringTable.GetString2(390))
				' -1 means no work area was resolved. The user is told and the loop stops.
				If qCadRef_Renamed = -1 Then
					MsgBox(Resources2.StringTable.GetString2(96376), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
					Exit For
				End If
				Apollo.ApolloAPI.sx_Select(qCadRef_Renamed)

				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
				If Apollo.ApolloAPI.sx_Seek(trimmedNumber) <> 0 Then
					Dim xtruovato As Boolean
					xtruovato = True
					Dim xrigdcm As String
					xrigdcm = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
					Dim tiporigdcm As String
					tiporigdcm = Mid(xrigdcm & Space(6), 6, 1)
					Dim numerordcm As String
					numerordcm = Mid(xrigdcm, 1, 5)
					If tiporigdcm = Resources2.StringTable.GetString2(330) Or tiporigdcm = Resources2.StringTable.GetString2(480) Then
						If docIndex < Val(nDocOriginal) Or Len(numerordcm) > 5 Then
							numerordcm = xrigdcm
							xtruovato = False
							Dim xcerca1 As String
							xcerca1 = trimmedNumber & Resources2.StringTable.GetString2(684) & nDocOriginal
							If numerordcm = xcerca1 Then xtruovato = True
						End If
					End If
					' Unlike the first pass, this test sits outside the type check, so a found row
					' whose type character matches neither value is still overwritten.
					If xtruovato Then
						Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
						Apollo.ApolloAPI.sx_Commit()
					End If
				End If
				Apollo.ApolloAPI.sx_Close()
			End If
		Next

		' Restores the session keys to the value read before the second pass and sets the file up
		' again for that value.
		SessionState.AppState.ClientNote = nDocOriginal
		SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
		FileServices.FileSetup.rll_setfile()
		Dim kx As Boolean
		Dim pd As Boolean
		Dim pt As Boolean
		Dim rot As Boolean
		' At most one flag is True, matching SearchMode 1 to 4; any other value leaves all four
		' False.
		If SearchMode = 1 Then
			kx = True
		End If
		If SearchMode = 2 Then
			pd = True
		End If
		If SearchMode = 3 Then
			pt = True
		End If
		If SearchMode = 4 Then
			rot = True
		End If
		Ledger.Batch.AdjustmentBatch.RebuildBalances(False, "", "", "", kx, pd, pt, rot)
		' The document is saved only for a non-blank AttachmentName, and ArticleFilter is emptied
		' first.
		If Trim(AttachmentName) <> "" Then
			ArticleFilter = ""
			AmountTools.AppHelpers.SaveDocument(ArticleFilter, AttachmentName)
		End If
		_isBusy = False
	End Sub

	''' <summary>
	''' Deletes every row matching a filter built from the number, the client code and the mode
	''' text. While deleting, it collects the values of one field into docList and hands the list to
	''' Mondo_ImportaSaldo_sub.
	''' </summary>
	Private Sub CollectAndRemoveRecords(ByVal docNumber As String, ByVal clientCode As String, ByVal modeText As String)
		Dim xNumFT As String
		Dim xTipoPF As String
		Dim xTipoPart As String
		Dim statusB As String
		' Indexes 0 to 10000 give 10001 slots, and a 10002nd distinct run would raise
		' IndexOutOfRangeException.
		Dim docList(10000) As String
		Dim righe As Integer
		Dim id As Integer
		Dim ressx As Integer
		Dim xfiltro As String
		Data.BatchRunner.OpenNextNumeroLockFileTable(Resources2.StringTable.GetString2(70), True)
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
		xfiltro = Resources2.StringTable.GetString2(62956) & docNumber & Resources2.StringTable.GetString2(62982) & clientCode & Resources2.StringTable.GetString2(63026) & modeText & Resources2.StringTable.GetString2(97556)
		Apollo.ApolloAPI.sx_SetFilter(xfiltro)
		ressx = Apollo.ApolloAPI.sx_Query(xfiltro)
		righe = Apollo.ApolloAPI.sx_QueryRecCount
		docList(0) = ""
		If righe > 0 Then
			id = 0
			Do While Apollo.ApolloAPI.sx_Eof = 0
				xTipoPF = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61510)).Trim
				xTipoPart = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61490)).Trim
				statusB = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61528)).Trim
				xNumFT = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61448))
				' Duplicates are only dropped against the previous entry, so values A, A, B, A in
				' tag order give A, B, A.
				If docList(id) = "" Then
					docList(id) = xNumFT
				Else
					If docList(id) <> xNumFT Then
						id = id + 1
						docList(id) = xNumFT
					End If
				End If
				' Rows are marked while the cursor skips ahead, and a single Pack after the loop
				' removes them all.
				Apollo.ApolloAPI.sx_Delete()
				Apollo.ApolloAPI.sx_Skip(1)
			Loop
			Apollo.ApolloAPI.sx_Pack()
		End If
		Apollo.ApolloAPI.sx_Close()
		' Slots never filled stay Nothing and Trim treats them as empty, so the list is sent only
		' when at least one value was collected.
		If Trim(docList(0)) <> "" Then
			AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(docList)
		End If
	End Sub

	''' <summary>
	''' Returns False only for a blank box. Otherwise it returns True, even when _isBusy makes it
	''' skip all other work.
	''' </summary>
	Public Function ValidateNumberInput() As Boolean
		Dim tmpNFT As String
		ValidateNumberInput = True
		If Trim(InvoiceNumberBox.Text) = "" Then
			ValidateNumberInput = False
			MsgBox(Resources2.StringTable.GetString2(54432), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
			Exit Function
		End If
		If _isBusy = False Then
			_isBusy = True
			tmpNFT = InvoiceNumberBox.Text
			' Val keeps only the leading numeric part, so "42abc" becomes 42 and "abc" becomes 0
			' before formatting.
			InvoiceNumberBox.Text = Val(tmpNFT).ToString(Resources2.StringTable.GetString2(894))
			FormattedNumber = InvoiceNumberBox.Text
			_isBusy = False
			cmdOK.Visible = True
			' Locking the box keeps the loaded number fixed for ApplyRenumbering, which cmdOK now
			' enables.
			InvoiceNumberBox.Enabled = False
			' IsClosing is True only while LoadInvoice runs and is reset right after it.
			IsClosing = True
			LoadInvoice()
			frameAllegati.Visible = True
			IsClosing = False
			Exit Function
		Else
		End If
	End Function


End Class
End Namespace
