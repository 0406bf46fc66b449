' Handles the invoice grid form's row export, reset, supplier lookup and document-number check.
' ExportInvoiceRows finds the group of grid rows around the selected row and writes one record per
' coded row into a table through the sx_ record calls, then runs a report for that document.
' LookUpSupplier passes the typed code through shared SessionState fields to a lookup form and
' reads the result back from the same fields. The document-number check looks up document kind
' plus number and, if that key exists, swaps in NextDocumentNumber. _isBusy keeps the supplier
' lookup from starting again while one is running.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry2
Partial Friend Class InvoiceEntryForm
	Inherits Form

	''' <summary>
	''' Walks up from the selected row to the nearest row whose column 0 is non-empty and not one of
	''' two marker strings (the group head). It then walks down while rows carry a marker. Example:
	''' selected row 7, head at row 5, markers on rows 6 to 8 and not row 9 gives rowStart 5 and
	''' rowEnd 8.
	''' </summary>
	Private Sub ExportInvoiceRows()
		
		Dim i As Integer
		Dim nq As Integer
		Dim strMagazz As String
		' Each used entry holds the item code in column 0 and the quantity text in column 1; nMov
		' counts the used entries.
		Dim aMov(1000, 4) As String
		Dim nMov As Integer
		Dim strCod As String
		Dim quant As Decimal
		Dim strStr As String
		Dim rowStart As Integer
		Dim strRow As String
		Dim rowEnd As Integer
		Dim strICod As String
		Dim nQuant As Integer

		With flexFatture
			
			nq = .Row
			If nq > 0 Then
				
				i = nq
				rowStart = 0
				Do
					strRow = .TextMatrix(i, 0)
					If strRow <> "" And strRow <> Resources2.StringTable.GetString2(30530) And strRow <> Resources2.StringTable.GetString2(31160) Then
						rowStart = i
						Exit Do
					End If
					
					i = i - 1
					' Stops at row 1, so if no head row is found rowStart stays 0 and nothing is
					' exported.
					If i < 1 Then Exit Do
				Loop 
				
				If rowStart > 0 Then
					
					i = rowStart + 1
					rowEnd = 0

					Do
						strRow = .TextMatrix(i, 0)
						If strRow <> Resources2.StringTable.GetString2(30530) And strRow <> Resources2.StringTable.GetString2(31160) Then
							rowEnd = i - 1
							Exit Do
						End If
						
						i = i + 1
					Loop 

					nMov = 0

                    For i = rowStart To rowEnd
                        strICod = .TextMatrix(i, 1)
                        ' Only rows whose column 1 contains this resource substring are collected;
                        ' the code is the up to 15 characters that follow it.
                        nQuant = InStr(1, strICod, Resources2.StringTable.GetString2(59996))
                        If nQuant > 0 Then
                            aMov(nMov, 0) = Mid(strICod, nQuant + Len(Resources2.StringTable.GetString2(59996)), 15)
                            aMov(nMov, 1) = .TextMatrix(i, 2)
                            nMov = nMov + 1
                        End If
                    Next i
					' strStr picks the record type from the invoice option; it is part of the seek
					' key and also picks which quantity field is written.
					If optFattura.Checked = True Then
						strStr = Resources2.StringTable.GetString2(61156)
					Else
						strStr = Resources2.StringTable.GetString2(61164)
					End If

					strMagazz = Me.InvoiceNumberBox.Text
					
					' The table is opened and its order set once before the loop and closed only
					' after every collected row is processed.
					Data.BatchRunner.OpenNextNumeroLockFileTable(Resources2.StringTable.GetString2(70), True)
					sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(61350)))

					For i = 0 To nMov - 1

						' Pads or cuts the code to exactly 15 characters, e.g. "AB1" becomes "AB1"
						' plus 12 spaces, so the seek keys line up.
						strCod = (Mid((Trim(aMov(i, 0)) & Space(15)), 1, 15))
						quant = Val(Formatting.AmountFormatter.NormalizeDecimalText(aMov(i, 1)))
                        ' A code not found under the first key only shows an error and is skipped;
                        ' other rows still go on.
                        If sx_Seek(strCod & Resources2.StringTable.GetString2(1194)) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61358) & strCod, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Else
                            DatabaseAccess.LedgerDatabase.TransferRecord(Resources2.StringTable.GetString2(61422))
                            ' An existing record for this code and type is overwritten; if there
                            ' is none, a blank record is appended and filled.
                            If sx_Seek(strCod & strStr) = 0 Then
                                sx_AppendBlank()
                            End If
                            DatabaseAccess.LedgerDatabase.TransferRecord(Resources2.StringTable.GetString2(61434))
                            sx_Replace(Resources2.StringTable.GetString2(61448), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strCod))
                            sx_Replace(Resources2.StringTable.GetString2(61470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strStr))
                            sx_Replace(Resources2.StringTable.GetString2(61490), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                            sx_Replace(Resources2.StringTable.GetString2(61510), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strMagazz))
                            sx_Replace(Resources2.StringTable.GetString2(61528), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(CInt(DocumentKind))))
                            ' The same option as strStr decides which of two fields gets the
                            ' quantity.
                            If optFattura.Checked = True Then
                                sx_PutDouble(Resources2.StringTable.GetString2(61546), quant)
                            Else
                                sx_PutDouble(Resources2.StringTable.GetString2(61562), quant)
                            End If

                            sx_Commit()

                        End If
                    Next i
                    sx_Close()
					
					' Runs after the table is closed, with the same type, client note, formatted
					' document kind and number.
					AmountReconciliation.DistinctValueReports.RunDistinctReport(strStr, SessionState.AppState.ClientNote, DocumentKind.ToString(Resources2.StringTable.GetString2(1580)), strMagazz)
				End If
			End If
		End With
	End Sub

    Private Sub OnResetClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAzzera.Click

        ' DefaultButton2 makes No the default, so the form is cleared only on an explicit Yes.
        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(28640), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
            ClearInvoiceForm()
            With flexFatture
                ' Setting zero rows first drops all existing rows, then 999 empty rows are
                ' created.
                .RowCount = 0
                .RowCount = 999
            End With
        End If

    End Sub

	Private Sub ClearInvoiceForm()
		
		_hasAssignments = False
		optNota.Enabled = True
		
		Dim i As Integer
		
		' Clears from index 1 up; index 0 of both arrays is left as it is.
		For i = 1 To UBound(DocumentNumbers)
			
			DocumentNumbers(i) = ""
			DocumentSeries(i) = ""
		Next i
		chkVariazNumDoc.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtCodCausale.Text = Resources2.StringTable.GetString2(60816)
		optFattura.Checked = True
        optNota.Checked = False
        
		txtDataDoc.Text = SessionState.AppState.LastRunStamp
		txtTotFattura.Text = 0
		txtTotQuantita.Text = 0
		txtFornitore.Text = ""
		txtDeskFornitore.Text = ""
		
	End Sub

	Private Sub OnSupplierFieldValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFornitore.Validating
		' The original Cancel value is written back at the end, so this handler never blocks
		' leaving the field.
		Dim Cancel As Boolean = e.Cancel
		
        ' Skips the lookup while one is already running, so a Validating event raised during the
        ' dialog does not start a second one.
        If _isBusy = True Then Exit Sub
		Call LookUpSupplier()
        Me.txtNOTE.Focus()
		e.Cancel = Cancel
	End Sub

	Private Sub LookUpSupplier()
		
		Dim txtCliente As String
		Dim ClientDesk As String
		Dim Supplier_cod As String
		
		If _isBusy = True Then Exit Sub
		_isBusy = True
		
		txtCliente = txtFornitore.Text
		
		txtCliente = Replace(txtCliente, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480), 1, - 1, CompareMethod.Binary)
        Dim client2Find As New AccountLookup.AccountLookupForm

        ' The lookup form reads its input from these shared fields and writes its result back into
        ' them.
        SessionState.AppState.CurrentCode = txtCliente
		' This description acts as a marker; if it is still in place after LookupItemCode, no
		' match was found and the dialog is shown.
		SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
		SessionState.AppState.Year_Client_Searched = False
		SessionState.AppState.ProgrCli_Searched = ""
		SessionState.AppState.cod_Piva_Searched = ""
		SessionState.AppState.desk_Naz_Searched = ""
		SessionState.AppState.desk_Prov_Searched = ""
		SessionState.AppState.desk_Loc_Searched = ""
		SessionState.AppState.desk_Cap_Searched = ""
		SessionState.AppState.desk_Ind_Searched = ""
		SessionState.AppState.desk_Tel_Searched = ""

        client2Find.ActionCode = Resources2.StringTable.GetString2(330)
		' The checkbox switches which action code the lookup form is given.
		If chkClientiForni.Checked = True Then
            client2Find.ActionCode = Resources2.StringTable.GetString2(61580)
		End If
		
		If client2Find.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
			
			If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
				
                client2Find.ShowDialog()
			End If
		End If
		
		' Reads the code and the first 50 characters of the description after the lookup, whether
		' or not the dialog was shown.
		txtFornitore.Text = SessionState.AppState.CurrentCode
		
		ClientDesk = Mid(SessionState.AppState.CurrentDescription, 1, 50)
		ClientDesk = ClientDesk.TrimEnd()
		
		Supplier_cod = SessionState.AppState.CurrentReference
		
		' The lookup form is closed and disposed only after its shared results have been read.
		client2Find.Close()
		client2Find.Dispose()
		
		txtDeskFornitore.Text = ClientDesk
		
		_isBusy = False
	End Sub

	Private Sub OnDocumentNumberValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles InvoiceNumberBox.Validating
		Dim Cancel As Boolean = e.Cancel
		Dim nKey As String
		
		Dim strNumFT As String
		
		strNumFT = Trim(InvoiceNumberBox.Text)
		
		' Val turns text like "  12" into 12 before formatting, so spacing and leading zeros typed
		' by the user do not change the key.
		strNumFT = Val(strNumFT).ToString(Resources2.StringTable.GetString2(894))
		
        If Data.BatchRunner.SelectTable(Resources2.StringTable.GetString2(70), True) Then
            sx_GoTop()
            ' Looks up the document kind alone first; the kind plus number is checked only when
            ' that seek succeeds.
            If sx_Seek(Trim(Str(DocumentKind))) Then
                nKey = Trim(Str(DocumentKind)) & strNumFT
				If sx_Seek(nKey) Then
                    sx_Close()
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61588) & strNumFT & Resources2.StringTable.GetString2(61626), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    ' If the number already exists, the user is told and the next free number from
                    ' NextDocumentNumber is used instead.
                    strNumFT = NextDocumentNumber()
				End If
			End If
            sx_Select(Data.BatchRunner.ScanCursorOne)
            sx_Close()
        End If
		
		InvoiceNumberBox.Text = strNumFT
		
		e.Cancel = Cancel
	End Sub
	
End Class
End Namespace
