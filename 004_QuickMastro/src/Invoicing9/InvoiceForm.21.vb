' Gathers up to 30 archived documents for one client and date range and feeds them into the
' invoice form, either all in one pass or one per pass. LoadInvoiceRows fills two parallel arrays,
' document numbers and archive keys, by walking each yearly archive from oldest to newest; it
' switches the shared SessionState archive settings per year and puts them back afterwards.
' ImportInvoices then reloads the form for each pass, places each number in the first free slot of
' QuantityList and DiscountList, calls ProcessInvoice, may ask for confirmation, and calls
' ValidateRows. The text-change handlers recompute totals, and ValidateCustomer loads the customer
' when the client field is left.
Imports Apollo.ApolloAPI

Namespace Invoicing9
Partial Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to False before each ValidateRows call, and set True only when the caller passes
    ''' automatic = True.
    ''' </summary>
    Private IsAutomatic As Boolean

    ''' <summary>
    ''' Returns the first found document number, 0 when the client code is blank or nothing is
    ''' found, or -99 when the user declines. lastValue gets the number in slot 30, which is
    ''' non-zero only when all 30 slots were filled. importedCount counts the passes that processed
    ''' at least one document.
    ''' </summary>
    Public Function ImportInvoices(allAtOnce As Boolean, docType As String, askConfirm As Boolean, automatic As Boolean, clientCode As String, fromDate As String, toDate As String, docDate As String, ByRef lastValue As Object, ByRef importedCount As Short) As Short

        Dim result As Short
		Dim slot As Integer
		Dim docYear As String
        Dim j As Integer
		Dim lastIndex As Integer
        Dim index As Integer
		Dim docKind As String
		docKind = Resources2.StringTable.GetString2(50548)
		' docKind keeps its default unless docType equals the second string-table value.
		If docType = Resources2.StringTable.GetString2(50566) Then docKind = Resources2.StringTable.GetString2(50566)
		importedCount = 0
		lastValue = 0
		result = 0
		' A blank client returns 0 before any lookup, with both ByRef outputs already zeroed.
		If Trim(clientCode) = "" Then Exit Function
		Dim docNumber As Integer

        ' Slots 1 to 30 are used and slot 0 is never read; LoadInvoiceRows fills them from 1
        ' upward and leaves the rest as "".
        Dim docNumbers(30) As Object
		Dim docYears(30) As String
		LoadInvoiceRows(docType, clientCode, fromDate, toDate, docNumbers, docYears)
		
		' Slot 1 is filled first, so a zero here means nothing matched.
		If Val(docNumbers(1)) > 0 Then
			index = 1
			' With allAtOnce, lastIndex stays 30, so the inner For covers slots 1 to 30 and the Do
			' loop ends after one pass. Otherwise each pass handles one slot: with 3 found
			' documents, passes 4 to 30 are skipped because Val("") is 0.
			lastIndex = 30
			Do
				Dim skip As Boolean
				skip = False
				If Not allAtOnce Then
					lastIndex = index
					If Val(docNumbers(index)) < 1 Or Val(docYears(index)) = 0 Then skip = True
				End If
				
				If Not skip Then
					LoadInvoiceData()
					txtCliente.Text = clientCode
					Me.Refresh()
					LoadCustomerData()
					Dim imported As Boolean
					imported = False


					optFattura.Checked = True
					
					For j = index To lastIndex
						docNumber = Val(docNumbers(j))
						docYear = docYears(j)
						If docNumber > 0 And Val(docYear) <> 0 Then 
							' Uses the first blank QuantityList entry among 1 to 300. If none is
							' blank, nothing is stored, but ProcessInvoice is still called.
							For slot = 1 To 300
								If Trim(QuantityList(slot)) = "" Then
									QuantityList(slot) = docNumber.ToString
									DiscountList(slot) = docYear
									IsTaxExempt = True
									Exit For
								End If
							Next 
							ProcessInvoice(docNumber, docKind, Resources2.StringTable.GetString2(360), docYear)
							imported = True
						End If
					Next 
					If imported Then
						txtCliente.Text = clientCode
						Me.Refresh()
						LoadCustomerData()
						IsAutomatic = False
						IsBusy = False
                        txtDataDoc.Text = docDate
                        DocumentDate = docDate
                        Me.Refresh()
                        IsAutomatic = False
                        If automatic = True Then IsAutomatic = True
						If askConfirm Then
							
							' Answering No returns -99 at once; lastValue stays 0 and later passes
							' are not run.
							If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(96236), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
								lastValue = 0
								result = -99
								GoTo L0
							End If
						End If
						
						ValidateRows()
						importedCount += 1
					End If
				End If

				index += 1
			Loop While lastIndex < 30
		End If
		' Also reached after a normal finish, so an import with nothing found returns 0 here too.
		lastValue = Val(docNumbers(30))
		result = Val(docNumbers(1))

L0: 
        ImportInvoices = result

    End Function
    Public Sub LoadInvoiceRows(docType As String, clientCode As String, fromDate As String, toDate As String, ByRef docNumbers As Object, ByRef docYears As Object)
        ' Any error jumps to L1, which reports it, closes all tables and restores the session
        ' archive.
        On Error GoTo L1
        Dim rowValue As String
		Dim rowClient As String
		Dim inRange As Integer
        Dim rowYear As Integer
		Dim rowMonth As Integer
        Dim rowDay As Integer
		Dim endYear As Integer
        Dim endMonth As Integer
		Dim endDay As Integer
        Dim startYear As Integer
		Dim startMonth As Integer
        Dim startDay As Integer
        Dim docDate As String
		Dim status As String
        Dim rowClientCode As String
		Dim docNumber As String
        Dim prevNumber As String
		Dim recCount As Integer
		Dim queryResult As Integer
		
		Dim endDate As String
		Dim startDate As String
		Dim yearOffset As Integer
		Dim savedNote As String
		Dim recordCountValue As Integer
		Dim extraCode As String
		Dim recordNumber As Integer
		' Blank slots make Val return 0 in ImportInvoices, which is how it tells an empty slot.
		For idx As Integer = 1 To 30
			docNumbers(idx) = ""
			docYears(idx) = ""
		Next
		' For the two invoice document types the record is read at SearchMode + 8 instead of
		' SearchMode. VatCode and RecordCount are set before the table is closed.
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		sx_Go(SearchMode)
		If docType = Resources2.StringTable.GetString2(50548) Or docType = Resources2.StringTable.GetString2(50566) Then
			recordNumber = SearchMode + 8
			sx_Go(recordNumber)
			VatCode = sx_GetString(Resources2.StringTable.GetString2(90972)).Trim
			extraCode = sx_GetString(Resources2.StringTable.GetString2(77052)).Trim
		End If
		recordCountValue = sx_GetInteger(Resources2.StringTable.GetString2(60746))
		RecordCount = recordCountValue
		sx_Close()
		Dim yearSpan As Object
		
		' Dates are read as dd/mm/yyyy by position. For example, "01/01/2020" to "31/12/2022"
		' gives yearSpan 2. A range that runs backwards gives 0, so only the current archive is
		' scanned.
		Dim firstYear As Object = Val(Mid(fromDate, 7, 4))
		Dim lastYear As Short = Val(Mid(toDate, 7, 4))
		yearSpan = 0
		If lastYear >= firstYear Then yearSpan = lastYear - firstYear
		
		savedNote = SessionState.AppState.ClientNote

		Dim foundCount As Short = 0
		Dim found As Boolean = False
		' With yearSpan 2 and ClientNote 2022, the archive keys used are 2020, 2021 and then 2022,
		' oldest first.
		For yearOffset = yearSpan To 0 Step -1
			Dim query As String

			SessionState.AppState.ClientNote = (Val(savedNote) - yearOffset).ToString(Resources2.StringTable.GetString2(498))
			SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
			
			FileServices.FileSetup.rll_setfile()
			' Years whose ReportDestinationText names no existing file are skipped.
			If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
				If docType = Resources2.StringTable.GetString2(50548) Then
					' Only SearchMode values 1 to 4 open a table; any other value opens none.
					Select Case SearchMode
						Case 1
							Data.BatchRunner.RunOrderFive("", True)
						Case 2
							Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
						Case 3
							Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
						Case 4
							Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
					End Select
				Else
					Select Case SearchMode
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
				startDate = fromDate
				endDate = toDate
				
				query = Resources2.StringTable.GetString2(96322)
				queryResult = sx_Query(query)
				recCount = sx_QueryRecCount()
				sx_GoTop()
				' Only an empty result in the current archive, or SearchMode 0, ends the scan
				' here, and the scan is left early only when nothing has been found yet.
				If (sx_Eof() And SessionState.AppState.ClientNote = savedNote) Or SearchMode = 0 Then
					sx_CloseAll()
					If foundCount = 0 Then Exit For
				Else

					prevNumber = ""

                    ' Takes the number from the query's first row, so that row matches the check
                    ' below.
                    LastDocumentNumber = sx_GetString(Resources2.StringTable.GetString2(29616))

					' The work area is selected again on every iteration. The loop ends at end of
					' file or once 30 documents are held.
					Do While True
						
						If docType = Resources2.StringTable.GetString2(50548) Then
							Select Case SearchMode
								Case 1
									sx_Select(Data.BatchRunner.ScanCursorFive)
								Case 2
									sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
								Case 3
									sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)
								Case 4
									sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)
							End Select
						Else
							Select Case SearchMode
								Case 1
									sx_Select(Data.BatchRunner.Setting112)
								Case 2
									sx_Select(Data.BatchRunner.FourthPassCursor)
								Case 3
									sx_Select(Data.BatchRunner.FifthPassCursor)
								Case 4
									sx_Select(Data.BatchRunner.Setting110)
							End Select
						End If
						If sx_Eof() Or foundCount = 30 Then Exit Do
                        docNumber = sx_GetString(Resources2.StringTable.GetString2(29616))
                        rowClientCode = sx_GetString(Resources2.StringTable.GetString2(29648))
                        status = sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
                        docDate = sx_GetString(Resources2.StringTable.GetString2(29676))
						' The start and end dates are parsed again on every row, using the same
						' dd/mm/yyyy positions as the row date.
						startDay = Val(Mid(startDate, 1, 2))
						startMonth = Val(Mid(startDate, 4, 2))
						startYear = Val(Mid(startDate, 7, 4))
						endDay = Val(Mid(endDate, 1, 2))
						endMonth = Val(Mid(endDate, 4, 2))
						endYear = Val(Mid(endDate, 7, 4))
						
						rowDay = Val(Mid(docDate, 1, 2))
						rowMonth = Val(Mid(docDate, 4, 2))
						rowYear = Val(Mid(docDate, 7, 4))
						
						inRange = 0
						' inRange is passed ByRef, and only the value 1 counts as a match.
						Calculations.DateChecks.IsDatePartsInRange(inRange, rowYear, rowMonth, rowDay, startYear, startMonth, startDay, endYear, endMonth, endDay)
                        If inRange = 1 And status = Resources2.StringTable.GetString2(94598) Then
							If Trim(clientCode) = rowClientCode Then
								rowClient = rowClientCode
	                            ' Each distinct number in a run of matching rows is recorded once.
	                            ' For rows A, A, B: the first A is recorded; the second A equals
	                            ' prevNumber and is skipped; B differs from LastDocumentNumber,
	                            ' which then becomes B, and Continue Do re-reads that same row
	                            ' without skipping, so B is recorded.
	                            If docNumber = LastDocumentNumber And prevNumber <> docNumber Then
									prevNumber = docNumber
									found = True
	                                rowClientCode = sx_GetString(Resources2.StringTable.GetString2(29648))
									
									Dim docKind As String
	                                docKind = sx_GetString(Resources2.StringTable.GetString2(61138))
									' The option buttons are set per matching row, so the last row
									' found decides which one stays checked.
									If docKind = Resources2.StringTable.GetString2(50566) Or docKind = Resources2.StringTable.GetString2(50548) Then
										optFattura.Checked = True
										optNota.Checked = False
									Else
										optFattura.Checked = False
										optNota.Checked = True
									End If

	                                txtDataDoc.Text = sx_GetString(Resources2.StringTable.GetString2(29676))
	                                rowValue = sx_GetString(Resources2.StringTable.GetString2(59848))

	                                foundCount += 1
									docNumbers(foundCount) = docNumber
									' The archive key is stored here, not the document date's
									' year. ImportInvoices passes it on as docYear.
									docYears(foundCount) = SessionState.AppState.ClientNote

	                            ElseIf docNumber <> LastDocumentNumber Then
	                                LastDocumentNumber = sx_GetString(Resources2.StringTable.GetString2(29616))
	                                Continue Do
	                            Else
	                                sx_Skip(1)
	                                Continue Do
								End If
							End If
						End If
						sx_Skip(1)
						If sx_Eof() Then Exit Do
                    Loop
                End If
                sx_CloseAll()
            End If
		Next 
		' Restores the archive that was current before the scan, so later calls read the same
		' files as before.
		SessionState.AppState.ClientNote = savedNote
		SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
		
		FileServices.FileSetup.rll_setfile()
		
         Exit Sub
L1:
		
		QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, Resources2.StringTable.GetString2(1720), Resources2.StringTable.GetString2(0))
		sx_CloseAll()
		' savedNote is still Nothing if the error came before the session value was saved, and
		' then the archive settings are left as they were.
		If savedNote IsNot Nothing Then
			SessionState.AppState.ClientNote = savedNote
			SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
			FileServices.FileSetup.rll_setfile()
		End If
    End Sub


    Private Sub ResetOnChangeOne(sender As Object, e As EventArgs) Handles txtAliqIVA.TextChanged
        ' Totals are only recomputed while the form is visible.
        If Me.Visible Then RecalculateTotals(False)
    End Sub
    Private Sub ResetOnChangeTwo(sender As Object, e As EventArgs) Handles txtAliqRifContrib.TextChanged
        If Me.Visible Then RecalculateTotals(False)
    End Sub
    Private Sub ResetOnChangeThree(sender As Object, e As EventArgs) Handles txtAliqRifRitenuta.TextChanged
        If Me.Visible Then RecalculateTotals(False)
    End Sub
    Private Sub ResetOnChangeFour(sender As Object, e As EventArgs) Handles txtAliqRifRivalsa.TextChanged
        If Me.Visible Then RecalculateTotals(False)
    End Sub
    Private Sub UpdateWithholdingLabel(sender As Object, e As EventArgs) Handles txtAliqRitAcc.TextChanged
        ' In a one-line If, the statements after the colon belong to Then, so RecalculateTotals
        ' also runs only while the form is visible.
        If Me.Visible Then lblRitAcc.Text = Resources2.StringTable.GetString2(672) & txtAliqRitAcc.Text & Resources2.StringTable.GetString2(93468) : RecalculateTotals(False)
    End Sub
    Private Sub UpdateRecoveryLabel(sender As Object, e As EventArgs) Handles txtAliqRivalsa.TextChanged
        If Me.Visible Then lblRivalsa.Text = Resources2.StringTable.GetString2(672) & txtAliqRivalsa.Text & Resources2.StringTable.GetString2(93468) : RecalculateTotals(False)
    End Sub
    Private Sub UpdateContributionLabel(sender As Object, e As EventArgs) Handles txtAliqContrib.TextChanged
        If Me.Visible Then lblContributi.Text = Resources2.StringTable.GetString2(672) & txtAliqContrib.Text & Resources2.StringTable.GetString2(93468) : RecalculateTotals(False)
    End Sub
    ''' <summary>
    ''' Does nothing during loading or while _isBusy is set.
    ''' </summary>
    Private Sub ValidateCustomer(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        If IsLoading Then Exit Sub
        If _isBusy = False Then
            If Trim(txtCliente.Text) <> "" Then
                SelectOrAddGridRow()
                ' With the checkbox set, the customer's invoices are loaded; otherwise matching
                ' ClientName values tick the two checkboxes. Neither box is ever unticked here.
                If chkRiprendeLastFT.Checked Then
                    LoadCustomerInvoices(True)
                Else
                    If ClientName = Resources2.StringTable.GetString2(16796) Then chkIVAEsigDiff.Checked = True
                    If ClientName = Resources2.StringTable.GetString2(106) Then chkSplitPayment.Checked = True
                End If
                ' Waits 250 ms and then gives focus to the invoice grid.
                Threading.Thread.Sleep(250)
                flexFatture.Focus()
            Else
                ' A blank client code clears the account, address and tax-code fields.
                mskDeskConto.Text = ""
                mskDeskContoExtra.Text = ""
                _txtIndirizzo_0.Text = ""
                _txtIndirizzo_1.Text = ""
                _txtIndirizzo_2.Text = ""
                txtCodFiscale.Text = ""
                txtPIVA.Text = ""
            End If
        End If
    End Sub
End Class
End Namespace
