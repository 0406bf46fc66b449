' Clears an invoice's entries from a lock or series table and stamps a fixed value onto the
' matching records in the current and previous archives. It also checks and pads a typed invoice
' number, and loads the invoice rows when that number is found. ValidateNumber runs first: on
' success it reveals cmdOK and locks the number box, and ApplyRenumbering acts only while cmdOK is
' visible. Both methods build the same seek key: the branch id padded to four digits, then a year,
' then the invoice number. The _isBusy flag is set and cleared around the work.
' AppState.ArchiveKey is changed while the archives are walked and is put back at the end.
Imports System.IO
Imports ApolloFormatting
Imports Data
Imports FileServices
Imports Lookup
Imports Resources2
Imports SessionState

Namespace Invoicing7
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	Private Sub ApplyRenumbering()
		Dim NumRif As String
		Dim DataAl As String
		Dim NumFT_Rif As String
		Dim AREC As String
		Dim Trovato As Boolean
		Dim i As Integer
		Dim NumDoc As String
		Dim AREE As String
		Dim NumFT As String
		Dim Stato As String
		Dim NumTrovato As String
		Dim NumartFT As Integer
		Dim Esito As Integer
		Dim DataSql As String
		Dim Area As Short

		' cmdOK becomes visible only after ValidateNumber has found the invoice, so the work below
		' always runs on a number that has been checked.
		If cmdOK.Visible = True Then
			If QuickMastro.MsgBoxOverrides.MsgBox("ATTENZIONE: Dopo aver cambiato la data, occorre rigenerare l'XML!" & vbCrLf & vbCrLf & "Dopo la modifica ritornare sulla disponibilità dello stampatore fatture e ristamapare la fattura." & vbCrLf & vbCrLf & "Confermi il cambio data Doc?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Attenzione") = MsgBoxResult.Cancel Then
				Exit Sub
			End If

			_isBusy = True
			BatchRunner.OpenTabSerieLockFileTable(StringTable.GetString2(70), True)
			Dim DataRif As String = AppState.CurrencyCode
			' AppState.CurrencyCode is read as a dd/mm/yyyy text: characters 1–2, 4–5 and 7–10 are
			' joined with slashes and wrapped in the same delimiter string on both sides.
			DataSql = StringTable.GetString2(1978) & Mid(DataRif, 1, 2) & "/" & Mid(DataRif, 4, 2) & "/" & Mid(DataRif, 7, 4) & StringTable.GetString2(1978)
			Dim Condizione As String = StringTable.GetString2(54522) & DataSql & StringTable.GetString2(54702)
			Esito = Apollo.ApolloAPI.sx_Query(Condizione)
			NumartFT = Apollo.ApolloAPI.sx_QueryRecCount()
			' The query can match several records, and only the last of them is looked at. A
			' non-zero Eof means nothing matched, so the method closes everything and stops.
			Apollo.ApolloAPI.sx_GoBottom()
			If Apollo.ApolloAPI.sx_Eof() <> 0 Then
				_isBusy = False
				Apollo.ApolloAPI.sx_CloseAll()
			Else
				NumTrovato = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
				Stato = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59848)).Trim()
				' The work goes ahead only when that last record carries the number in the text
				' box. Otherwise a warning is shown and nothing is changed.
				If NumTrovato <> InvoiceNumberTextBox.Text Then
					Apollo.ApolloAPI.sx_Close()
					QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(100124), MsgBoxStyle.Exclamation, "Attenzione")
					_isBusy = False
				Else
					Apollo.ApolloAPI.sx_CloseAll()
					Dim AnnoDoc As String = Mid(txtDataDoc.Text, 7, 4)
					BatchRunner.OpenTabSerieLockFileTable(StringTable.GetString2(70), True)
					' The table is packed after each delete and the seek is repeated, so every
					' record with this key is removed before the loop ends.
					Do While Apollo.ApolloAPI.sx_Seek(BranchId.ToString("0000") & AnnoDoc & InvoiceNumberTextBox.Text) <> 0
						Apollo.ApolloAPI.sx_Delete()
						Apollo.ApolloAPI.sx_Pack()
					Loop
					Apollo.ApolloAPI.sx_Pack()
					Apollo.ApolloAPI.sx_Close()
					NumFT = InvoiceNumberTextBox.Text
					AREE = AppState.ArchiveKey
					NumDoc = Trim(InvoiceNumberTextBox.Text)
					' With an archive key of 25 this visits 24 and then 25. For each one,
					' rll_setfile points the file paths at that archive, and an archive whose file
					' does not exist is skipped.
					For i = CInt(Val(AREE) - 1) To CInt(AREE)
						AppState.ClientNote = i.ToString(StringTable.GetString2(498))
						AppState.ArchiveKey = AppState.ClientNote
						FileSetup.rll_setfile()
						If File.Exists(AppState.ReportDestinationText) Then
							AnnoDoc = StringTable.GetString2(59736) & AppState.ArchiveKey
							BatchRunner.OpenTabSerieLockFileTable(StringTable.GetString2(70), True)
							Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
							If Apollo.ApolloAPI.sx_Seek(BranchId.ToString("0000") & AnnoDoc & NumDoc) <> 0 Then
								Trovato = True
								AREC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()
								' Padding to six characters makes sure that Mid returns a
								' character even when the stored field is shorter.
								NumFT_Rif = Mid(AREC + Space(6), 6, 1)
								DataAl = Mid(AREC, 1, 5)
								If NumFT_Rif = "R" Or NumFT_Rif = "S" Then
									' For the previous archive, an R or S record is changed only
									' when the whole field equals number/archive key, for example
									' 00042/25.
									If i < Val(AREE) Or Len(DataAl) > 5 Then
										DataAl = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()
										Trovato = False
										NumRif = NumDoc & "/" & AREE
										If DataAl = NumRif Then Trovato = True
									End If
									If Trovato Then
										Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
										Apollo.ApolloAPI.sx_Commit()
									End If
								End If
							End If
							Apollo.ApolloAPI.sx_Close()
						End If
					Next
					' The first loop changed ArchiveKey, so the second loop starts again from that
					' value.
					AREE = AppState.ArchiveKey
					NumDoc = Trim(InvoiceNumberTextBox.Text)
					For i = CInt(Val(AREE) - 1) To CInt(AREE)
						AppState.ClientNote = i.ToString(StringTable.GetString2(498))
						AppState.ArchiveKey = AppState.ClientNote
						FileSetup.rll_setfile()
						If File.Exists(AppState.ReportDestinationText) Then
							' An area of -1 means the table could not be resolved. The user is
							' told, and the loop stops.
							Area = ScheduleHelper.ResolveActionCode(StringTable.GetString2(50548), BranchId, StringTable.GetString2(390))
							If Area = -1 Then
								QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(96376), MsgBoxStyle.Critical, StringTable.GetString2(2244))
								Exit For
							End If
							Apollo.ApolloAPI.sx_Select(Area)
							Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
							AnnoDoc = StringTable.GetString2(59736) & AppState.ArchiveKey
							If Apollo.ApolloAPI.sx_Seek(BranchId.ToString("0000") & AnnoDoc & NumDoc) <> 0 Then
								Trovato = True
								AREC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()
								NumFT_Rif = Mid(AREC + Space(6), 6, 1)
								DataAl = Mid(AREC, 1, 5)
								If NumFT_Rif = "R" Or NumFT_Rif = "S" Then
									If i < Val(AREE) Or Len(DataAl) > 5 Then
										DataAl = AREC
										Trovato = False
										NumRif = NumDoc & "/" & AREE
										If DataAl = NumRif Then Trovato = True
									End If
								End If
								' In this loop the check sits outside the R/S test, so a record
								' found without an R or S marker is still overwritten.
								If Trovato Then
									Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
									Apollo.ApolloAPI.sx_Commit()
								End If
							End If
							Apollo.ApolloAPI.sx_Close()
						End If
					Next
					' The session's archive key and file paths are put back to the archive that
					' was open before the loops.
					AppState.ClientNote = AREE
					AppState.ArchiveKey = AppState.ClientNote
					FileSetup.rll_setfile()
					_isBusy = False
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Returns False for an empty number or for a number that is not found for this branch and
	''' year. A found number reveals cmdOK, locks the text box and loads the invoice rows.
	''' </summary>
	Public Function ValidateNumber() As Boolean
		ValidateNumber = True
		If Trim(InvoiceNumberTextBox.Text) = "" Then
			ValidateNumber = False
			QuickMastro.MsgBoxOverrides.MsgBox("Numero fattura non valido!", MsgBoxStyle.Critical, "Attenzione")
		Else
			If _isBusy = False Then
				_isBusy = True
				Dim NumInput As String
				NumInput = InvoiceNumberTextBox.Text
				' The number is padded to five digits, so 42 becomes 00042. Text that is not
				' numeric becomes 00000.
				InvoiceNumberTextBox.Text = Val(NumInput).ToString("00000")

				InvoiceNumber = InvoiceNumberTextBox.Text

				_isBusy = False
				Dim AnnoDoc As String
				Dim AREC As String

				' The year is taken from characters 7–10 of the document date, which is laid out
				' as dd/mm/yyyy.
				AnnoDoc = Mid(txtDataDoc.Text, 7, 4)

				BatchRunner.OpenTabSerieLockFileTable("", True)

				' A seek result of 0 means no record has this branch, year and number, so
				' InvoiceNumber is cleared.
				If InvoiceNumberTextBox.Text.Trim = "" OrElse Apollo.ApolloAPI.sx_Seek(BranchId.ToString("0000") & AnnoDoc & InvoiceNumberTextBox.Text) = 0 Then
					Apollo.ApolloAPI.sx_Close()
					InvoiceNumber = ""
					If _isBusy = False Then
						QuickMastro.MsgBoxOverrides.MsgBox("Il numero documento " & InvoiceNumberTextBox.Text & " non è stato trovato del cliente n° " & BranchId.ToString, MsgBoxStyle.Critical, "Attenzione")
					End If
					ValidateNumber = False
				Else
					AREC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))
					Apollo.ApolloAPI.sx_Close()

					If _isBusy = False Then
						cmdOK.Visible = True
						InvoiceNumberTextBox.Enabled = False
						' _isInitialized is held True only while LoadInvoiceRows runs.
						_isInitialized = True
						LoadInvoiceRows()
						_isInitialized = False
					End If
				End If

			End If
		End If

	End Function

End Class
End Namespace
