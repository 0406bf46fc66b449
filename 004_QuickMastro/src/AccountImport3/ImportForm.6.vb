' Exports the rows of the FlexPrimaNota grid into a table opened through BatchRunner, with nine
' grid rows going into each appended record. For each block of nine rows it fills nine
' fixed-layout entries and nine descriptions. It then derives the next key from the last record's
' key, appends and fills a new record, and commits it. After all blocks it adds this run's record
' count to a total stored on the first record of a second table and stamps the current date-time
' there. The result is 1 on completion, and 0 when the date is invalid or the key reaches its
' limit value.
Imports Accounting
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports DataFileTools
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountImport3
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form

	Private Function ExportGrid() As Short
		Dim Contatore As Integer
		Dim OggettoGen As String = ""
		Dim Creato As String = ""
		Dim Esito As Short
		Esito = 0
		' ---------------------------------------------------
		' AVVIAMENTO GENERAZIONE
		' ---------------------------------------------------
		' Codice CAP/ART + Desc
		Dim CodiceCapArt As String = FlexPrimaNota.TextMatrix(0, 1)
		' Data di Comunicazione
		Dim DataComunicazione As String = FlexPrimaNota.TextMatrix(0, 2)
		Dim Formattatore As New DateFormatter
		DataComunicazione = Formattatore.Format(DataComunicazione, StringTable.GetString2(1114))
		' When the formatted date fails IsDate, only a message is shown and 0 is returned, without
		' opening any table.
		If Not IsDate(DataComunicazione) Then
			QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(324088), MsgBoxStyle.Information, StringTable.GetString2(1720))
		Else
			Dim DataOP20 As String = DataComunicazione
			Dim DataOGen As String = CodiceCapArt

			' Indices 0 to 9 exist, but only 1 to 9 are filled and read, matching slots 1 to 9 of
			' _movementLines.
			Dim RigaArr(9) As RecordExporter.FixedCharLayoutOne
			Dim TotDare As Decimal ' DARE
			Dim TotAvere As Decimal ' AVERE
			TotDare = 0
			TotAvere = 0
			Dim RigaIniziale As Integer = 0
			Dim DescOpeConto As String = StringTable.GetString2(360)

			Dim RegS As Integer
			Dim ContOp7 As Integer
			Dim DAV_OP1 As String
			Dim Idx As Integer
			Dim Diffe As Decimal
			Dim ValDefault As String
			Dim DataApp As String
			Dim DataOGenNum As String
			Dim Riga As Integer
			Dim Indice As Integer
			Dim ContoBase As String
			Dim ImportoRiga As String
			Dim Contr As String
			Dim ContConfr As String
			Dim ContConfr1 As String
			Dim CampoOper As String
			Dim CampoDescr As String

			With FlexPrimaNota
				' Each pass consumes grid rows RegS to RegS+8. With 20 rows, RegS takes the values
				' 0, 9 and 18, and the last block has two real rows plus seven placeholder slots.
				For RegS = 0 To .RowCount - 1 Step 9
					DAV_OP1 = Trim(.TextMatrix(RegS, 4))
					ContOp7 = 1
					Do
						If RegS + ContOp7 <= .RowCount - 1 Then
							' Creato comes from column 4 of the row after the current one and is
							' the fallback description when column 7 is blank. Past the grid end
							' it keeps its previous value.
							Creato = Trim(.TextMatrix(RegS + ContOp7, 4))
						End If
						Idx = RegS + ContOp7 - 1
						If Idx <= .RowCount - 1 Then
							Dim CodiceRiga As String = Trim(.TextMatrix(Idx, 3))
							If CodiceRiga.Length <> 7 Then
								CodiceRiga = Space(7)
							End If
							RigaArr(ContOp7).Part1 = CType(CodiceRiga, Char())
							RigaArr(ContOp7).Part5 = CType(StringTable.GetString2(360), Char())
							'--------------------------
							' Calcolo delle differenze
							'--------------------------
							If Val(.TextMatrix(Idx, 5)) >= Val(.TextMatrix(Idx, 6)) Then
								Diffe = CDec(Val(.TextMatrix(Idx, 5).Replace(StringTable.GetString2(17202), "")))
								RigaArr(ContOp7).Part6 = CType(StringTable.GetString2(64), Char())
								TotDare = TotDare + Diffe
							Else
								Diffe = CDec(Val(.TextMatrix(Idx, 6).Replace(StringTable.GetString2(17202), "")))
								RigaArr(ContOp7).Part6 = CType(StringTable.GetString2(46), Char())
								TotAvere = TotAvere + Diffe
							End If
							RigaArr(ContOp7).Part2 = CType(Str(Diffe), Char())
							RigaArr(ContOp7).Part7 = CType(Trim(.TextMatrix(Idx, 4)), Char()) ' Conto
							If Trim(Trim(.TextMatrix(Idx, 7))) = "" Then
								_movementLines(ContOp7) = Creato
							Else
								_movementLines(ContOp7) = Trim(.TextMatrix(Idx, 7))
							End If
						Else
							' Slots past the last grid row get padded placeholders, so every
							' record always receives nine entries.
							RigaArr(ContOp7).Part1 = CType(Space(7), Char())
							RigaArr(ContOp7).Part5 = CType(StringTable.GetString2(360), Char())
							RigaArr(ContOp7).Part6 = CType(StringTable.GetString2(64), Char())
							Diffe = 0
							RigaArr(ContOp7).Part2 = CType(Space(8) & StringTable.GetString2(1580), Char())
							RigaArr(ContOp7).Part7 = CType(Space(15), Char())
							_movementLines(ContOp7) = Space(15)
						End If
						ContOp7 = ContOp7 + 1
					Loop While ContOp7 <= 9

					BatchRunner.OpenTable(StringTable.GetString2(70), True)
					sx_GoBottom()
					OggettoGen = AmountFormatter.NormalizeTextSafe(sx_GetString(StringTable.GetString2(134854)))
					' If the incremented key equals the limit string, the method closes all tables
					' and the form and returns 0. Blocks committed earlier in the loop stay
					' written.
					OggettoGen = AmountFormatter.IncrementWithLimits(OggettoGen)
					If OggettoGen = StringTable.GetString2(30804) Then
						sx_CloseAll()
						Close()
						Return Esito
					End If
					sx_AppendBlank()

					ValDefault = StringTable.GetString2(106)
					sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(ValDefault))

					' Positions 1–2, 4–5 and 7–10 are concatenated, which drops the separators
					' from a two-two-four character pattern.
					DataApp = Mid(DataOP20, 1, 2) & Mid(DataOP20, 4, 2) & Mid(DataOP20, 7, 4)
					DataOGenNum = Mid(DataOGen, 1, 2) & Mid(DataOGen, 4, 2) & Mid(DataOGen, 7, 4)

					' Ogg.Gen.
					sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(OggettoGen)))
					sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(DataApp))
					sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(DataOGenNum))
					sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DAV_OP1))
					sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(88)))
					sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(DescOpeConto & Space(2)))

					Riga = 1
					Do
						Indice = Riga - 1
						ContoBase = Mid(New String(RigaArr(Riga).Part1), 1, 7)
						' The amount is trimmed, padded and cut to exactly 9 characters, so each
						' entry written below is 7+9+1+14+1 = 32 characters.
						ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(RigaArr(Riga).Part2), 9)) & Space(9), 1, 9)
						Contr = Mid(New String(RigaArr(Riga).Part6), 1, 1)
						ContConfr = Mid(New String(RigaArr(Riga).Part7) & Space(14), 1, 14)
						ContConfr1 = Mid(New String(RigaArr(Riga).Part5), 1, 1)
						'=======================================
						' Operazione n.
						'=======================================
						CampoOper = StringTable.GetString2(134930) & Trim(Str(Indice))
						sx_Replace(CampoOper, 1024, ByteConverter.ToDefaultBytes(ContoBase & ImportoRiga & Contr & ContConfr & ContConfr1))
						'=======================================
						' Descrizione della riga
						'=======================================
						CampoDescr = StringTable.GetString2(134940) & Trim(Str(Indice))
						sx_Replace(CampoDescr, 1024, ByteConverter.ToDefaultBytes(_movementLines(Riga)))
						Riga = Riga + 1
					Loop While Riga <= 9
					sx_PutDouble(StringTable.GetString2(134974), 0)
					sx_Commit()
					' Both counters grow once per committed record. Contatore is added to the
					' stored total after the loop.
					_existingCount = _existingCount + 1
					Contatore = Contatore + 1
					sx_Select(BatchRunner.LastIndexThird)
					sx_Close()
					' A journal entry keyed by the new key is queued only when AppState.IsReadOnly
					' is set.
					If AppState.IsReadOnly Then
						Dim IntegrationSend As New FileHelper.RecordEntry
						IntegrationSend.Title = OggettoGen
						IntegrationSend.Detail = StringTable.GetString2(342)
						IntegrationSend.Note = AppState.ArchiveDocumentType
						_journalEntries.Add(IntegrationSend)
					End If
				Next
			End With
			' _currentFile keeps the key of the last record appended.
			If OggettoGen <> "" Then
				_currentFile = OggettoGen
			End If
			' FINE
			BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
			sx_Go(1)
			' The stored total is read as a double, converted to an integer and increased by the
			' records appended in this run.
			Dim TotCont As Integer = CInt(sx_GetDouble(StringTable.GetString2(134990)))
			TotCont = TotCont + Contatore ' sommatoria totale record x lavoro
			sx_PutDouble(StringTable.GetString2(134990), TotCont)
			sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
			sx_Select(BatchRunner.SecondCursor2)
			sx_Close()
			Esito = 1

		End If

		Return Esito
	End Function

End Class
End Namespace
