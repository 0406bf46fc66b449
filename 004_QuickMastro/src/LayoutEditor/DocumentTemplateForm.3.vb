Imports System.ComponentModel
Imports System.IO
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Connections
Imports CsvSupport
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace LayoutEditor
	Partial Friend Class DocumentTemplateForm
		Inherits Form

		Private Sub WriteLayoutRecords(ByRef layoutIndex As Short)

			Dim tipo_tag As String
			Dim rif_macrocat As String
			Dim tipo_codice As String
			Dim codice_colonna As String

			Dim i As Integer
			Dim confronto As Integer
			Dim ordine As Integer

			Dim riga_trovata As Boolean
			Dim riga_da As Integer

			Dim W_RIF As String
			' W_RIF is the layout key. For index 0 it is _companyName alone, otherwise
			' _companyName plus index+1 (for example "CF" and index 2 give "CF3"). With chkXLS_FT
			' checked it becomes "SC" plus index+1 for every index, including "SC1" for index 0.
			W_RIF = _companyName & Trim(CStr(layoutIndex + 1))
			If layoutIndex = 0 Then W_RIF = _companyName
			If chkXLS_FT.Checked Then
				W_RIF = "SC" & Trim(CStr(layoutIndex + 1))
			End If

			BatchRunner.OpenTable(StringTable.GetString2(70), True)
			sx_SetOrder(sx_TagArea("1L"))
			If sx_Seek(W_RIF & "   ") <> 0 Then
				'Carica di riga...
				riga_da = sx_RecNo - 1
				riga_trovata = True
			Else
				' With no rows for W_RIF, 200 blank rows are appended and numbered 1 to 200. These
				' numbers are what column 0 of the grid is later compared against.
				riga_trovata = False
				'Carica le righe vuote
				For i = 1 To 200
					sx_AppendBlank()
					sx_Replace(StringTable.GetString2(173900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(W_RIF))
					sx_PutDouble(StringTable.GetString2(172992), Val(i))
					sx_Replace(StringTable.GetString2(173004), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
				Next i

				'Ricerca a questo punto
				If sx_Seek(W_RIF & "   ") <> 0 Then
					riga_da = sx_RecNo - 1
				Else
					Call sx_CloseAll()
					Call MsgBoxOverrides.MsgBox("Creazione Tariffario non riuscita.Inizio Caricamento", MsgBoxStyle.Information, StringTable.GetString2(1720))
					Exit Sub
				End If
			End If

			'
			Try
			If riga_trovata = False Then
				'Salvataggio Coordinate
				confronto = 1
				' Grid row 0 is skipped. Writing starts at row 1.
				i = 1
				' This walks at most 200 records, starting at the first record of W_RIF. Grid row
				' i moves on only when its column 0 equals the record's sequence number, and the
				' walk then starts again from the first record for the next row.
				Do While True
					sx_Go(riga_da + confronto)
					If sx_Eof() Or (confronto > 200) Then Exit Do

					' With only one row or none, no record is written.
					If flexLayout.RowCount - 1 > 0 Then

						With flexLayout

							tipo_tag = sx_GetString(StringTable.GetString2(173900)).Trim()
							rif_macrocat = sx_GetString(StringTable.GetString2(172992)).Trim()
							If tipo_tag = W_RIF Then
								ordine = Val(.TextMatrix(i, 0)) 'Ordinamento
								'
								If ordine = Val(rif_macrocat) Then
									sx_Replace(StringTable.GetString2(173004), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(i, 2)))
									sx_Replace("CODICE1", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(i, 3)))
									sx_Replace("CODICE2", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(i, 4)))
									sx_Replace("CODICE3", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(i, 5)))
									sx_Replace(StringTable.GetString2(173154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(i, 12)))

									tipo_codice = .TextMatrix(i, 6)
									' Any type in column 6 that is not listed falls back to the
									' default code.
									Select Case tipo_codice
										Case StringTable.GetString2(26250) : codice_colonna = StringTable.GetString2(16796)
										Case StringTable.GetString2(26478) : codice_colonna = StringTable.GetString2(16802)
										Case StringTable.GetString2(63874) : codice_colonna = StringTable.GetString2(46092)
										Case StringTable.GetString2(76868) : codice_colonna = StringTable.GetString2(44972)
										Case StringTable.GetString2(76888) : codice_colonna = StringTable.GetString2(45954)
										Case StringTable.GetString2(14926) : codice_colonna = StringTable.GetString2(46104)
										Case StringTable.GetString2(76904) : codice_colonna = StringTable.GetString2(46098)
										Case StringTable.GetString2(16392) : codice_colonna = StringTable.GetString2(45960)
										Case StringTable.GetString2(76922) : codice_colonna = StringTable.GetString2(14904)
										Case StringTable.GetString2(76956) : codice_colonna = StringTable.GetString2(173948)
										Case StringTable.GetString2(63258) : codice_colonna = StringTable.GetString2(173956)
										Case Else : codice_colonna = StringTable.GetString2(1580)
									End Select

									sx_Replace("CODCOL", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codice_colonna))

									sx_Replace("COLFORM", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(i, 7)))
									' Only an exact "*" selects the first value. Any other text,
									' including empty, selects the default.
									If .TextMatrix(i, 8) = "*" Then
										sx_Replace("NUMCOL", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
									Else
										sx_Replace("NUMCOL", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
									End If

									sx_Replace("COLALMIN", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(i, 9)))
									If .TextMatrix(i, 10) = "*" Then
										sx_Replace("COLALMAX", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
									Else
										sx_Replace("COLALMAX", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
									End If

									sx_Commit()

									i = i + 1
									If i > .RowCount - 1 Then
										Exit Do
									End If
									confronto = 0
								End If
							End If

							confronto = confronto + 1

						End With
					Else
						Exit Do
					End If
				Loop
			End If

			Finally
				sx_Close()
			End Try
			Call LicenseVerifier.RunProcess(AppState.ButtonZoomText, False, False, False)

		End Sub

		Private Sub OnPreviewClicked(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnteprima2.Click
			Call Anteprima()
		End Sub

		Private Sub OnCloseClicked(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
			Close()
		End Sub

		Public Sub SetPendingLayout(ByVal layoutType As Short)
			_alignment = layoutType
		End Sub

		Public Sub LoadLayoutFile(ByVal templateFile As String, ByVal coordinatesFile As String, Optional ByVal reloadAfter As Boolean = True, Optional ByVal layoutType As Integer = -1)

			Dim Codice As String

			Try

				Dim wintipo As Short
				' _alignment and layoutType are 1-based, and wintipo is 0-based. A layoutType
				' above -1 overrides _alignment, and layoutType 0 gives wintipo -1.
				wintipo = _alignment - 1
				If layoutType > -1 Then wintipo = layoutType - 1
				flexLayout.Visible = False
				' For wintipo outside 0 to 3, Codice stays Nothing, so File.Copy throws and the
				' Catch shows the message.
				Select Case wintipo
					Case 0
						Codice = AppState.KindLabel
					Case 1
						Codice = AppState.ViewLabel
					Case 2
						Codice = AppState.FilterLabel
					Case 3
						Codice = AppState.ExportLabel
				End Select

				If File.Exists(Codice) Then System.IO.File.Delete(Codice)
				File.Copy(templateFile, Codice, True)
				Call ExportLayoutRecords(200, wintipo)

				' The second file for the same wintipo is deleted so no stale settings remain
				' after the new template is copied.
				Codice = AppState.ModeLabel
				Select Case wintipo
					Case 0
						Codice = AppState.ModeLabel
					Case 1
						Codice = AppState.SortLabel
					Case 2
						Codice = AppState.SearchLabel
					Case 3
						Codice = AppState.ImportLabel
				End Select
				'
				If File.Exists(Codice) Then System.IO.File.Delete(Codice)

				SelectedLayoutIndex = cmbLayout.SelectedIndex
				' RecentFiles is indexed from 1, so the layout type is shifted by one.
				AppState.RecentFiles(wintipo + 1) = cmbLayout.SelectedIndex
				'
				If SaveSettings() Then
					'Carica le coordinate
					If coordinatesFile <> "" Then
						' WriteLayoutRecords builds W_RIF from _companyName, so these fields must
						' be set before it runs.
						_activeLayoutIndex = wintipo
						_companyName = "CF"
						flexLayout.Clear()
						' RowCount is reset to 0 so the loaded file does not add to rows from a
						' previous load.
						flexLayout.RowCount = 0
						' Chr(59) is the semicolon separator of the coordinates file.
						Call ExcelExport.LoadFileIntoGrid(coordinatesFile, flexLayout, True, Chr(59))
						flexLayout.Visible = True
						' The grid is sorted by output column before the records are written.
						Call SortGridByCode()

						_activeLayoutIndex = wintipo
						_companyName = "CF"
						Call WriteLayoutRecords(wintipo)

						cmdImportCoord.BackColor = Color.White

						Call cmdSalva()

						If reloadAfter Then Call ShowLoadedLayout(cmdLoad, New EventArgs)
					End If
				End If

			Catch exc As Exception
				Call MsgBoxOverrides.MsgBox(exc.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))

			End Try

		End Sub

		''' <summary>
		''' Maps each field code in column 0 to an output column, stores it in column 12 and sorts
		''' ascending on it. For example, code 48 gets 1 and code 1 gets 2, so the code 48 row comes
		''' first. Codes with no case get 900 and sort last.
		''' </summary>
		Private Sub SortGridByCode()

			With flexLayout
				Dim i As Integer
				For i = 0 To .RowCount - 1
					Dim tipcol As Integer = Val(.TextMatrix(i, 0))
					Dim col As Integer = 900
					Select Case tipcol
						Case 1 ' = "Cod.Invio Trasmissione"
							col = 2
						Case 2 ' = "Cliente Fatturazione"
							col = 5
						Case 3 ' = "Numero Prot/Rif"
							col = 4
						Case 4 ' = "Data Fattura attuale"
							col = 3
						Case 5 ' = "P.Iva cliente"
							col = 31
						Case 6 ' = "C.F. cliente"
							col = 32
						Case 7 ' = "Cf Fornitore"
							col = 36
						Case 8 ' = "Piva Fornitore"
							col = 37
						Case 9 ' = "Nazione Fornitore"
							col = 38
						Case 10 ' = "Codice Cliente"
							col = 39
						Case 11 ' = "Data Nascita Cliente"
							col = 162
						Case 12 ' = "Localita Nascita Cliente"
							col = 163
						Case 13 ' = "Nome Cliente"
							col = 26
						Case 14 ' = "Indirizzo Cliente"
							col = 27
						Case 15 ' = "Localita Cliente"
							col = 28
						Case 16 ' = "CAP Cliente"
							col = 29
						Case 17 ' = "Provincia Cliente"
							col = 30
						Case 18 ' = "Naz.Cliente"
							col = 70
						Case 19 ' = "Tipo di documento"
							col = 71
						Case 20 ' = "Natura"
							col = 72
						Case 21 ' = "Causale"
							col = 73
						Case 22 ' = "Data Documento a rif."
							col = 74
						Case 23 ' = "Numero Protoc. a rif."
							col = 75
						Case 24 ' = "Codice Ipa Cliente"
							col = 76
						Case 25 ' = "Codice Ipa Fornitore"
							col = 77
						Case 26 ' = "Pagamento Ft"
							col = 78
						Case 27 ' = "Tipo Detraz. Doc"
							col = 80
						Case 28 ' = "Perc. Detraz.Doc"
							col = 81
						Case 29 ' = "Imp. Detraz.Doc"
							col = 82
						Case 30 ' = "Data Detraz. Doc"
							col = 83
						Case 31 ' = "Evento Importo Doc"
							col = 84
						Case 32 ' = "Data Evento Imp.Doc"
							col = 85
						Case 33 ' = "Tipo Ritenuta FT"
							col = 90
						Case 34 ' = "Causale Ritenuta FT"
							col = 91
						Case 35
							col = 92
						Case 36 ' = "Imponib. Ritenute FT"
							col = 93
						Case 37 ' = "Aliq. Ritenute FT"
							col = 94
						Case 38 ' = "Valuta di Fattura"
							col = 60
						Case 39 ' = "Data Cambio Valut."
							col = 61
						Case 40 ' = "Cambio FT"
							col = 62
						Case 41 ' = "Tot.in Valuta FT"
							col = 63
						Case 42 ' = "Tot.in Euro FT"
							col = 64
						Case 43 '= "Iva in Valuta"
							col = 65
						Case 44 ' = "Iva in Lira"
							col = 79
						Case 45 ' = "Cod. Modalita Doc"
							col = 89
						Case 46
							col = 160
						Case 47
							col = 161
						Case 48 ' = "Codice Articolo"
							col = 1
						Case 49 ' = "Data Bolla"
							col = 20
						Case 50 ' = "RIFERIMENTO"
							col = 21
						Case 51 ' = "Cod.IVA"
							col = 22
						Case 52 ' = "Sconti"
							col = 23
						Case 53 ' = "Prezzo"
							col = 24
						Case 54 ' = "Quantita"
							col = 25
						Case 55 ' = "Importo"
							col = 40
						Case 56 ' = "N.Bolla"
							col = 41
						Case 57 ' = "Codice Cliente"
							col = 43
						Case 58 'ANCHE A RIFERIMENTO"	"Cliente"
							col = 46
						Case 59 ' = "Magazzino"
							col = 45
						Case 60 ' = "Cod Unita Misura"
							col = 47
						Case 61 ' = "Lotto"
							col = 44
						Case 62 ' = "Num.colli"
							col = 48
						Case 63 ' = "Totale Colli"
							col = 42
						Case 64 ' = "Numero_Prot_Riga"
							col = 49
						Case 65 ' = "Prezzo Listino"
							col = 50
						Case 66 ' = "Perc Sc.Listino"
							col = 51
						Case 67 ' = "Importo Lordo"
							col = 52
						Case 68 ' = "Cod. Articolo Cliente"
							col = 53
						Case 69 ' = "Pratica"
							col = 54
						Case 71 ' = "Note Movimento"
							col = 55
						Case 70 ' = "CodFamiglia Art"
							col = 97
						Case 72 ' = "Desc.Famiglia Prod"
							col = 56

						Case 73 ' = "Cod Tipo Pratica"
							col = 95
						Case 74 ' = "Cod Stato Pratica"
							col = 96
						Case 75 ' = "Cod.Responsabile"
							col = 98

						Case 77 ' = "Tipo Documento Doc.rif"
							col = 110
						Case 78 ' = "Doc.Trasporto Doc.rif"
							col = 112
						Case 79 ' = "Tipo_Trasporto"
							col = 113
						Case 80 ' = "Aspetto Esteriore Beni"
							col = 114
						Case 81 ', "Aspetto Esteriore Beni 2"
							col = 115
						Case 82 ' = "Num.Colli Causale"
							col = 111
						Case 83 ' = "Cod.Spedizione"
							col = 150

						Case 84 ' = "Vettore 1"
							col = 120
						Case 85 ' = "Vettore 2"
							col = 121
						Case 86 ' = "Vettore 3"
							col = 122
						Case 87 ' = "Data Ora Trasporto"
							col = 123
						Case 88 ' = "Riferimento Veicolo"
							col = 124
						Case 89 ' = "N. Packages"
							col = 125
						Case 90 ' = "Num Righe Creaz Ft Immediata"
							col = 126
						Case 91 ' = "Tipo Numeraz Oggetto"
							col = 127
						Case 92
							col = 14
						Case 93 ' = "Tipo Sconto"
							col = 15
						Case 94 ' = "Valore % Sconto"
							col = 16
						Case 95 ' = "Prezzo Scontato"
							col = 17
						Case 96 ' = "Pr Netto/Lordo"
							col = 18
						Case 97 ' = "Importo Sconto"
							col = 19
						Case 98 ' = "Natura Uscita/Entrata"
							col = 130
						Case 99 ' = "Codice Reso Usc/Entr"
							col = 131
						Case 100 ' = "Codice Iva/Inclusa"
							col = 132
						Case 101 ' = "DtaEseAperturaL"
							col = 133
						Case 102 ' = "PerRipAperturaL"
							col = 134
						Case 103 ' = "TipoBloccoRicAnni"
							col = 135
						Case 104 ' = "TipoAnniversario"
							col = 136
						Case 105 ' = "DtaNascita"
							col = 137
						Case 106 ' = "LocNascita"
							col = 138
						Case 107 '(Articolo-Riga)
							col = 102
						Case 108 '(Articolo-Riga)
							col = 103
						Case 109 '(Articolo-Riga)
							col = 104
						Case 110 '(Articolo-Riga)
							col = 99
						Case 111 '(Articolo-Riga)
							col = 100
						Case 112 '(Articolo-Riga)
							col = 101
						Case 113 ' = "Data Rif. Doc"
							col = 87
						Case 114 '= "Numero Canone Manut."
							col = 140
						Case 115 '= "Data Decorr. Canone"
							col = 141
						Case 116 '= "Data Scadenza C.1"
							col = 142
						Case 117 '= "Data Scadenza C.2"
							col = 143
						Case 118 '= "Periodicita Canone"
							col = 144
					End Select
					' Column 12 is also written to the layout table in WriteLayoutRecords.
					' Changing its format changes the stored value.
					.TextMatrix(i, 12) = col.ToString(StringTable.GetString2(486))
				Next
				.Sort_Manuale(New Integer() {12}, ListSortDirection.Ascending, 0)

			End With
		End Sub

		Private Sub OnDefaultLayoutClicked(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCommerciale5.Click
			Dim parUno As String
			Dim parDue As String
			parUno = _outputFolder & "\SCHEMADATI.CTRL"
			parDue = _outputFolder & "\SCHEMADATI.CFG"
			Call LoadLayoutFile(parUno, parDue)
			Call Anteprima()
		End Sub

		Private Sub OnFilterTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFiltro.Click
			Dim Codice As String
			Dim i As Integer
			Dim filtro As String
			' When the grid is hidden, the filter does nothing.
			If flexLayout.Visible Then
				With flexLayout
					' Both sides are upper-cased, so the match on column 2 ignores case. An empty
					' filter shows every row.
					filtro = UCase(Trim(txtFiltroCampo.Text))
					For i = 0 To .RowCount - 1
						Codice = UCase(.TextMatrix(i, 2))
						If (InStr(1, Codice, filtro) > 0) Or filtro = "" Then
							.RowHidden(i) = False
						Else
							.RowHidden(i) = True
						End If
					Next
				End With
			End If
		End Sub

	End Class
End Namespace
