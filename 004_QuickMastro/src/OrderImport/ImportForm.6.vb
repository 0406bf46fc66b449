' Imports each row of the flexClienti grid as a client record. For each row it first resolves a
' ledger code. It tries a query on the primary table, then a name seek on the tertiary ledger
' table. If neither finds a usable code, it creates a new ledger entry under the 3-character
' PredefinedMastro prefix. The code goes into an extra grid column added at the start. The row's
' fields are then written to the primary record with that code, appending one when none exists.
' Every sx_ call acts on whichever work area was last passed to sx_Select, which is why the method
' reselects areas before each seek, query or write. Every abort path closes all areas with
' sx_CloseAll before leaving.
Imports Apollo

Namespace OrderImport
	Partial Friend Class ImportForm
		Inherits System.Windows.Forms.Form

		''' <summary>
		''' Returns the number of primary records written. It returns -1 when it leaves early: the
		''' ledger sequence runs out, the prefix record is missing, or the prefix is not exactly 3
		''' characters. Rows are processed in grid order, and a row can add a ledger record that a
		''' later row with the same name then finds.
		''' </summary>
		Private Function SyncClients() As Integer
			' Any runtime error shows Err.Description, then Resume Next continues with the
			' statement after the failing one. A failing call therefore does not stop the row
			' loop, and the row carries on with whatever values its variables already hold.
			On Error GoTo here
			' The -1 result stays in place for every Exit Function taken before the final
			' assignment of NumSaved.
			SyncClients = -1
			'*************************************************************************************
			'salva la griglia
			'*************************************************************************************
			Dim cN As String
			Dim cSottoscrittore As String
			Dim FldRieSoc1 As String
			Dim FldRieSoc2 As String
			Dim FldDEsAs1 As String
			Dim FldDEsAs2 As String
			Dim FldDEsAs3 As String
			Dim FldDEsAs4 As String

			Dim nSottoConto As String
			Dim NSeq As String
			Dim NTrovatoAnag As Boolean
			Dim NExTrovato As Integer
			Dim t1 As Integer

			Dim FldCodFisc1 As String
			Dim FldInd1 As String
			Dim FldInd2 As String
			Dim FldInd2_3 As String
			Dim FldInd2_4 As String

			Dim FldNazione1 As String
			Dim FldNazione2 As String
			Dim FldComune1 As String
			Dim FldComune2 As String
			Dim FldProvincia1 As String
			Dim FldRegione1 As String

			Dim FilNam As String
			Dim f1 As String
			Dim CSETT As String

			Dim FldCodBanc1 As String
			Dim FldCodAgente As String
			Dim FldiBAN As String

			Dim pRagSoc As String
			Dim pCapo As String
			Dim pDesCapo As String

			Dim pNazionePiva As String
			Dim pCodUfficio As String

			Dim pNewClienteFornitoreDB As Boolean

			Dim FldCodRicavoDef As String

			Dim stmp As String

			' Counts rows that reach the write step, whether their primary record was updated or
			' appended.
			Dim NumSaved As Integer
			'
			NumSaved = 0
			'
			Call Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True)
			'
			Call ApolloAPI.sx_CloseIndexes()
			'
			Call Data.BatchRunner.OpenReportOutputTextTable("", True)
			'
			Call Data.BatchRunner.OpenReportTertiaryTable(Resources2.StringTable.GetString2(70), True)
			'
			With flexClienti
				' The added last column receives each row's resolved ledger code; its index is
				' published through ClientCodeColumn.
				.Cols += 1
				.ColDataType(2) = GetType(System.DateTime)
				' Column 0 is trimmed on all rows before any row is processed.
				For x As Integer = 0 To .RowCount - 1
					.TextMatrix(x, 0) = Trim(.TextMatrix(x, 0))
				Next
				NTrovatoAnag = True
				For xR As Integer = 0 To .RowCount - 1
					' Reset per row; it is used only when a new ledger entry must be numbered, and
					' it must then be exactly 3 characters long.
					cSottoscrittore = PredefinedMastro
					' cN is the matching key for this row. It is uppercased, trimmed and passed
					' through SanitizeText, then compared to stored names padded or cut to 50
					' characters.
					cN = SanitizeText(UCase(Trim(.TextMatrix(xR, 2))))
					FldDEsAs1 = .TextMatrix(xR, 4)
					FldDEsAs2 = .TextMatrix(xR, 5)
					' Never filled from the grid, so the field it is written to at the end is set
					' to an empty value.
					FldDEsAs3 = ""
					FldDEsAs4 = .TextMatrix(xR, 6)
					FldInd1 = .TextMatrix(xR, 7)
					FldInd2 = .TextMatrix(xR, 8)
					FldInd2_3 = .TextMatrix(xR, 9)
					FldInd2_4 = .TextMatrix(xR, 10)
					FldNazione1 = .TextMatrix(xR, 11)
					FldNazione2 = .TextMatrix(xR, 12)
					FldComune1 = .TextMatrix(xR, 13)
					FldComune2 = .TextMatrix(xR, 14)
					FldProvincia1 = .TextMatrix(xR, 15)
					FldRegione1 = .TextMatrix(xR, 16)
					FldCodFisc1 = .TextMatrix(xR, 17)
					FldCodBanc1 = .TextMatrix(xR, 19)
					' The same default from the form's text box is written to every saved record.
					FldCodRicavoDef = txtCodRicavoDefault.Text
					' Stays empty, so the field it feeds at the end is cleared on every written
					' record.
					stmp = ""

					Call ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
					'*****************************
					'cerca cod fiscale
					'*****************************
					CSETT = ""
					' Reset per row; when the code comes from the primary lookup, this flag alone
					' decides whether the primary record is rewritten later.
					NTrovatoAnag = False

					' Two lookup modes: with the box checked, the query is built from
					' PredefinedMastro and the name. Otherwise it is built from the row's column
					' 12 value.
					If chkNoCodFisc.Checked = True Then
						FilNam = Resources2.StringTable.GetString2(567546) & PredefinedMastro & Resources2.StringTable.GetString2(567586) & UCase(Trim(cN)) & Resources2.StringTable.GetString2(1978)
						' The empty query precedes each filtered query, the same pattern used for
						' every primary-table lookup in this method.
						ApolloAPI.sx_Query("")
						NExTrovato = ApolloAPI.sx_Query(FilNam)
						t1 = ApolloAPI.sx_QueryRecCount()
						' A positive record count means a match; the code and stored name are read
						' from the record the query leaves current.
						If t1 > 0 Then
							CSETT = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)))
							FldRieSoc1 = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)))
							NTrovatoAnag = True
						Else
							CSETT = ""
						End If
					Else
						' An empty column 12 value skips the lookup entirely, leaving CSETT empty
						' so the row falls through to the name search.
						If FldNazione2 <> "" Then
							' Values shorter than 11 characters are only reported, padded to 20 in
							' the message; the lookup below still runs with them.
							If Len(FldNazione2) < 11 Then
								My.Forms.frmCheckup.AddGridRow(Resources2.StringTable.GetString2(567650) & Mid(FldNazione2 & Space(20), 1, 20) & Resources2.StringTable.GetString2(567704) & cN, "", False)
							End If
							Call ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
							FilNam = Resources2.StringTable.GetString2(567736) & Trim(UCase(FldNazione2)) & Resources2.StringTable.GetString2(1978)
							ApolloAPI.sx_Query("")
							NExTrovato = ApolloAPI.sx_Query(FilNam)
							t1 = ApolloAPI.sx_QueryRecCount()
							If t1 > 0 Then
								CSETT = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
								FldRieSoc1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
								' A long value whose stored name differs from cN in the first 50
								' characters needs the user's confirmation. For example, a
								' 16-character value that finds a record named "ROSSI SRL" for row
								' name "ROSSI SPA" prompts. Answering No keeps CSETT, so the found
								' code is still used, but the primary record is not rewritten.
								If Len(FldNazione2) > 10 And Mid((FldRieSoc1 & Space(50)), 1, 50) <> Mid(cN & Space(50), 1, 50) Then
									FldRieSoc2 = Resources2.StringTable.GetString2(130724)

									If NTrovatoAnag = False Then
										If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(130742) & FldRieSoc2 & Resources2.StringTable.GetString2(1866) & cN & Resources2.StringTable.GetString2(130752) & FldRieSoc1 & Resources2.StringTable.GetString2(130886), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
											NTrovatoAnag = True
										Else
											NTrovatoAnag = False
										End If
									End If
								Else
									' Short values, or names that match in their first 50
									' characters, are accepted without a prompt.
									NTrovatoAnag = True
								End If
							Else
								CSETT = ""
							End If
						End If
					End If

					If CSETT <> "" Then
						'------------------------------------------------------
						'TROVATO esiste, non devo fare altro
						'------------------------------------------------------
						pNewClienteFornitoreDB = False
						nSottoConto = CSETT
						pNazionePiva = ""
						pCodUfficio = ""
						Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
						ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
						' A zero from sx_Seek is treated as no ledger record for the code; this is
						' reported, and pNazionePiva and pCodUfficio stay empty.
						If ApolloAPI.sx_Seek(nSottoConto) = 0 Then
							My.Forms.frmCheckup.AddGridRow(Resources2.StringTable.GetString2(131008) & nSottoConto & Resources2.StringTable.GetString2(131100), "", False)
						Else
							pNazionePiva = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131136)).Trim
							pCodUfficio = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131148)).Trim
						End If
						Call ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
						' Confirms that a primary record carries this code.
						FilNam = Resources2.StringTable.GetString2(567838) & nSottoConto & Resources2.StringTable.GetString2(1978)
						ApolloAPI.sx_Query("")
						NExTrovato = ApolloAPI.sx_Query(FilNam)
						t1 = ApolloAPI.sx_QueryRecCount()
						' The missing master record is only reported here; the write step below
						' appends it when NTrovatoAnag is True.
						If t1 <= 0 Then
							My.Forms.frmCheckup.AddGridRow(Resources2.StringTable.GetString2(131008) & nSottoConto & Resources2.StringTable.GetString2(131160), "", False)
						End If
					Else
						'----------------------------------------------------------------------------------------
						'NON è trovato: cerca per ragione sociale, altrimenti è da aggiungere
						'----------------------------------------------------------------------------------------
						pNewClienteFornitoreDB = False
						' With soft seek off, sx_Seek only lands on an exact key match rather than
						' the next higher key.
						Call ApolloAPI.sx_SetSoftSeek(0)
						Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
						ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(46454)))
						' The key is cN padded or cut to 45 characters followed by
						' PredefinedMastro. For example, "ROSSI" becomes "ROSSI" plus 40 spaces
						' and then the prefix, so only entries under the same prefix match.
						If ApolloAPI.sx_Seek(Mid(cN & Space(45), 1, 45) & PredefinedMastro) <> 0 Then
							Do
								ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
								nSottoConto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)).Trim
								FldRieSoc1 = UCase(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))).Trim
								' A name equal to cN in its first 50 characters reuses that ledger
								' code; no new entry is created for this row.
								If Mid(FldRieSoc1 & Space(50), 1, 50) = Mid(cN & Space(50), 1, 50) Then
									Call ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
									FilNam = Resources2.StringTable.GetString2(567838) & nSottoConto & Resources2.StringTable.GetString2(1978)
									ApolloAPI.sx_Query("")
									NExTrovato = ApolloAPI.sx_Query(FilNam)
									t1 = ApolloAPI.sx_QueryRecCount()
									' When a primary record exists for the reused code, the row's
									' column 11 and 12 values are compared with the stored ones.
									' Each difference is offered to the user, and answering Yes
									' replaces the row value with the stored value before it is
									' written.
									If t1 > 0 Then
										pRagSoc = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131222)).Trim
										pCapo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131230)).Trim
										If Trim(FldNazione1) <> "" And pRagSoc <> "" Then
											If Trim(FldNazione1) <> pRagSoc Then
												If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(131238) & nSottoConto & Resources2.StringTable.GetString2(480) & FldRieSoc1 & Resources2.StringTable.GetString2(131368) & FldNazione1 & Resources2.StringTable.GetString2(131388) & Space(2) & Resources2.StringTable.GetString2(480) & cN & Resources2.StringTable.GetString2(131368) & pRagSoc & Resources2.StringTable.GetString2(567856), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
													FldNazione1 = pRagSoc
												End If
											End If
										End If
										If FldNazione2 <> "" And pCapo <> "" Then
											If Trim(FldNazione2) <> pCapo Then
												If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(131558) & nSottoConto & Resources2.StringTable.GetString2(480) & FldRieSoc1 & Resources2.StringTable.GetString2(567972) & FldNazione2 & Resources2.StringTable.GetString2(131388) & Space(2) & Resources2.StringTable.GetString2(480) & cN & Resources2.StringTable.GetString2(567972) & pCapo & Resources2.StringTable.GetString2(567856), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
													FldNazione2 = pCapo
												End If
											End If
										End If
									End If
									Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
									pNewClienteFornitoreDB = False
									Exit Do
								End If
								If FldRieSoc1 <> cN Then
									pNewClienteFornitoreDB = False
									Exit Do
								End If
								' Running off the end of the ledger table without a decision marks
								' the row as needing a new entry.
								ApolloAPI.sx_Skip(1)
								If ApolloAPI.sx_Eof() <> 0 Then
									pNewClienteFornitoreDB = True
									Exit Do
								End If
							Loop
						Else
							' No ledger entry carries this name under the prefix, so one must be
							' created.
							pNewClienteFornitoreDB = True
						End If
						ApolloAPI.sx_SetSoftSeek(0)
						If pNewClienteFornitoreDB = True Then
							'-----------------------------------------------------------------------------------------------------------------------
							'QUI LEGGE CODICE sottoscrittore e prende i relativi campi
							'-----------------------------------------------------------------------------------------------------------------------
							If cSottoscrittore <> "" And Len(cSottoscrittore) = 3 Then
								Call ApolloAPI.sx_Select(Data.BatchRunner.ReportOutputTextArea)
								' The prefix record supplies the two values copied into the new
								' ledger entry.
								If ApolloAPI.sx_Seek(cSottoscrittore) <> 0 Then
									pNazionePiva = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131688)).Trim
									pCodUfficio = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131700)).Trim
									' The first candidate code is the prefix followed by a fixed
									' suffix from the string table; the loop below walks forward
									' from it.
									nSottoConto = cSottoscrittore & Resources2.StringTable.GetString2(131712)
									Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
									ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
									' Each pass seeks the candidate code. A free code gets a blank
									' record appended with the code stored. A taken code whose
									' name equals the marker string reuses that record. Any other
									' taken code moves to the sequence in characters 4 to 7
									' incremented by IncrementNumber, e.g. "0001" to whatever it
									' returns next, and tries again.
									Do
										If ApolloAPI.sx_Seek(nSottoConto) = 0 Then
											Call ApolloAPI.sx_AppendBlank()
											Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(127532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nSottoConto))
											Exit Do
										End If
										pDesCapo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
										If pDesCapo = Resources2.StringTable.GetString2(127722) Then
											Exit Do
										End If
										NSeq = Formatting.AmountFormatter.IncrementNumber(Mid(nSottoConto, 4, 4), False)
										' A sequence value of -1 is treated as exhaustion: all
										' areas are closed and the import stops.
										If Val(NSeq) = -1 Then
											Call ApolloAPI.sx_CloseAll()
											Exit Function
										End If
										nSottoConto = cSottoscrittore & NSeq
									Loop
								Else
									'===================================================================
									'errore grave, sottoscrittore definito ma non trovato su archivi 
									'===================================================================
									Call ApolloAPI.sx_CloseAll()
									QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(131724) & cSottoscrittore & Resources2.StringTable.GetString2(131766), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
									Exit Function
								End If
							Else
								Call ApolloAPI.sx_CloseAll()
								QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(131890) & cN & Resources2.StringTable.GetString2(131986), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
								Exit Function
							End If
						End If
					End If
					' The resolved code is stored even when the row is not written to the primary
					' table.
					.TextMatrix(xR, .Cols - 1) = nSottoConto
					ClientCodeColumn = .Cols - 1
					Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
					' This writes to the current ledger record. That is the appended blank or the
					' reused marker record.
					If pNewClienteFornitoreDB = True Then
						' Only new entries get initialized here: the name, the zeroed numeric
						' fields, and the two values taken from the prefix record.
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(44606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(cN)))
						Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127554), 0)
						Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127564), 0)
						Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127574), 0)
						Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127584), 0)
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(127542), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(58)))
						Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127594), 0)
						Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127614), 0)
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131136), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pNazionePiva))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131148), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pCodUfficio))
						Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(132046), 0)
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132070), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
						Call ApolloAPI.sx_Commit()
					End If
					'************************
					'scrive o reitera
					'************************
					If NTrovatoAnag Or pNewClienteFornitoreDB Then
						' Rows reach the write step only when the primary match was accepted or a
						' new ledger entry was made. A row matched only through the name search
						' keeps NTrovatoAnag False and is not written.
						Call ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
						FilNam = Resources2.StringTable.GetString2(567838) & nSottoConto & Resources2.StringTable.GetString2(1978)
						ApolloAPI.sx_Query("")
						NExTrovato = ApolloAPI.sx_Query(FilNam)
						t1 = ApolloAPI.sx_QueryRecCount()
						' With no primary record for the code a blank one is appended; otherwise
						' the replaces below overwrite the record the query left current.
						If t1 <= 0 Then
							'--------------------------------------------------
							'SE NON C'è LO AGGIUNGO
							'--------------------------------------------------
							Call ApolloAPI.sx_AppendBlank()
						End If
						' Counted before the fields are written, so an error during the replaces
						' still counts the row.
						NumSaved += 1

						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(103644), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nSottoConto))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cN))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldNazione1))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31608), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldDEsAs4))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31624), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldInd2))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldComune1))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldInd1))
						f1 = Resources2.StringTable.GetString2(16802)
						' A 16-character column 12 value selects one fixed value; any other
						' length, including empty, selects the other.
						If Len(FldNazione2) = 16 Then f1 = Resources2.StringTable.GetString2(16796)
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94174), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(f1))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31600), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldNazione2))
						If FldCodAgente <> "" Then
							Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94182), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(FldCodAgente)))
						End If
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31566), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldCodRicavoDef))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31582), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(FldComune2)))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132088), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(FldDEsAs3)))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132102), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(FldDEsAs2)))
						'----------------------------------
						'scrive solo codici non vuoti
						If FldDEsAs1.Trim <> "" Then
							' Only a non-blank column 4 value is written, so an existing stored
							' value survives a blank grid cell.
							Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132118), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldDEsAs1))
						End If
						If FldiBAN <> "" Then
							Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132132), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldiBAN))
						End If
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132142), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldInd2_3))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132162), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldInd2_4))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132184), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stmp))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldCodBanc1))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94042), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldProvincia1))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94084), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldRegione1))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94064), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FldCodFisc1))
						' Commits the primary record before moving to the next row.
						Call ApolloAPI.sx_Commit()
					End If
					' Leaves the ledger area selected at the end of each row.
					Call ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
				Next
				'
				Call ApolloAPI.sx_CloseAll()
			End With
			'
			Call Connections.LicenseVerifier.RunProcess(SessionState.AppState.WebsiteUrl, True, False, False)
			'
			SyncClients = NumSaved
			'
			Exit Function

here:
			QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.OkOnly, "")
			' Execution resumes after the failing statement. A failure late in the method still
			' reaches the final sx_CloseAll and the assignment of NumSaved.
			Resume Next
		End Function

	End Class
End Namespace
