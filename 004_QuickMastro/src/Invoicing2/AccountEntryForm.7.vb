' Fills a nine-row grid from the first nine records of a captured table, and works out the next
' sequential code for a client. It does this by comparing the last code found in the CLIENTI.DBF
' files of two neighbouring folders (the client note value minus one and plus one) with the last
' code in the current tertiary table area. Both methods drive the shared sx_ cursor calls, so each
' call acts on whatever work area and order the preceding open, sx_Select or sx_SetOrder left
' active. AllocateNextCode also appends placeholder records to the current area for numbers
' missing from it, filling fields from form members such as ItemValue.
Imports System.IO
Imports Apollo.ApolloAPI
Imports Microsoft.VisualBasic.Compatibility

Namespace Invoicing2
Partial Friend Class AccountEntryForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Stored in PK_IMPSCA of every placeholder record AllocateNextCode appends; the value held at
	''' call time is what gets written.
	''' </summary>
	Public ItemValue As String

	''' <summary>
	''' The grid is sized, then cleared, so it starts empty at its final nine-by-three layout. Rows
	''' are then filled from record 1 onward with sx_Skip, one record per row, numbered 1 to 9 in
	''' column 0.
	''' </summary>
	Private Sub LoadSequenceGrid()
		Dim pkptr As Object = New With {.fullpage = False}
		Dim STRINGA, STRINGA0 As String
		Dim i As Integer
		Dim pknum As String = ""
		With GridConti
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.RowCount = 9
			.Cols = 3
			.Clear()
			.FixedRows = 0
			.FixedCols = 0
			.ColWidth(0) = 40
			.ColWidth(1) = 3000 / 3.75
			.ColWidth(2) = 1200 / 20
			.Font = VB6.FontChangeSize(.Font, 8)
			.HeaderTextValue(0, "N")
			.HeaderTextValue(1, "Descrizione")
			.HeaderTextValue(2, "Colonne")
			.EditMode = DataGridViewEditMode.EditProgrammatically
			.ScrollBars = ScrollBars.Vertical
			.ColumnHeadersHeight = 40 / 1.25
		End With
		Data.BatchRunner.RunOrderedCapture("", True)
		sx_Go(1)
		For i = 0 To 8
			STRINGA = sx_GetString("PK_DESCR")
			STRINGA0 = sx_GetString("PK_COLS")
			' The local fullpage flag is raised when this row's number equals the group typed in
			' mskGruppo and its column count is 3 or 4.
			If Val(mskGruppo.Text) = i + 1 Then
				If Val(STRINGA0) = 3 Or Val(STRINGA0) = 4 Then pkptr.fullpage = True
			End If
			With GridConti
				.TextMatrix(i, 0) = i + 1
				.TextMatrix(i, 1) = STRINGA
				.TextMatrix(i, 2) = STRINGA0
			End With
			sx_Skip(1)
		Next
		sx_Close()
	End Sub

	Public Function AllocateNextCode(ByVal pkcli As String) As String
		Dim O_data As String
		Dim d As Short
		Dim i As Integer
		Dim pknum As String
		Dim STRINGA As String
		Dim SUFF As String
		Dim rc As Integer
		Dim num_ser As Integer
		Dim num_c As Integer
		Dim Primo, Ultimo As Integer
		Dim msk_AFT, msk_PRE As String
		' Codes are the client prefix followed by four digits, such as "ABC0041". Every
		' Mid(...,1,3) prefix check below can match only when pkcli is three characters long;
		' otherwise the found code is discarded as empty.
		STRINGA = "PK_CLI='" & pkcli & "'"
		Dim MIOPATH As String
		Dim PathNow As String
		Dim max_num As String
		Dim PRIMA_ELAB, ULTIMA_ELAB, MIO_TOT As String
		PRIMA_ELAB = ""
		ULTIMA_ELAB = ""
		MIO_TOT = ""
		' With a note value of 12, the older folder ends in "0011" and the newer one in "0013".
		msk_AFT = (Val(SessionState.AppState.ClientNote) - 1).ToString("0000")
		msk_PRE = (Val(SessionState.AppState.ClientNote) + 1).ToString("0000")
		MIOPATH = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportTargetText & msk_AFT & "\CLIENTI.DBF"
		PathNow = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportTargetText & msk_PRE & "\CLIENTI.DBF"
		If File.Exists(MIOPATH) Then
			rc = Data.BatchRunner.TryOpenUniqueFile(MIOPATH, "", codice_Linguaggio)
			sx_SetOrder(sx_TagArea("SALDI_CLI"))
			num_ser = sx_Query(STRINGA)
			num_c = sx_QueryRecCount()
			If num_c > 0 Then
				sx_GoBottom()
				PRIMA_ELAB = sx_GetString("PK_D").Trim
				If Mid(PRIMA_ELAB, 1, 3) <> pkcli Then PRIMA_ELAB = ""
			End If
			sx_Close()
		End If
		If File.Exists(PathNow) Then
			d = Data.BatchRunner.TryOpenUniqueFile(PathNow, "", codice_Linguaggio)
			sx_SetOrder(sx_TagArea("SALDI_CLI"))
			num_ser = sx_Query(STRINGA)
			num_c = sx_QueryRecCount()
			If num_c > 0 Then
				sx_GoBottom()
				ULTIMA_ELAB = sx_GetString("PK_D").Trim
				If Mid(ULTIMA_ELAB, 1, 3) <> pkcli Then ULTIMA_ELAB = ""
			End If
			sx_Close()
		End If
		' Val of an empty code gives 0, so on a tie or when both are empty, PRIMA_ELAB is kept.
		If Val(Mid(ULTIMA_ELAB, 4, 4)) > Val(Mid(PRIMA_ELAB, 4, 4)) Then O_data = ULTIMA_ELAB Else O_data = PRIMA_ELAB
		sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
		sx_SetOrder(sx_TagArea("SALDI_CLI"))
		num_ser = sx_Query(STRINGA)
		num_c = sx_QueryRecCount()
		If num_c > 0 Then
			sx_GoBottom()
			MIO_TOT = sx_GetString("PK_D").Trim
			If Mid(MIO_TOT, 1, 3) <> pkcli Then MIO_TOT = ""
		End If
		' Clears the client filter so that the sx_Seek calls below search the whole table under
		' the SALDI_CLI order.
		sx_Query("")
		If Val(Mid(MIO_TOT, 4, 4)) >= Val(Mid(O_data, 4, 4)) Then
			O_data = MIO_TOT
		Else
			Primo = CInt(Val(Mid(MIO_TOT, 4, 4)))
			Ultimo = CInt(Val(Mid(O_data, 4, 4)))
			' When the local last code lags behind, each number in the range is sought and
			' appended if absent. For example, a local last code of ABC0003 and a folder code of
			' ABC0006 cause ABC0003 through ABC0006 to be checked.
			For i = Primo To Ultimo
				SUFF = pkcli & i.ToString("0000")
				If sx_Seek(SUFF) = False Then
					sx_AppendBlank()
					sx_Replace("PK_DESCR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SUFF))
					sx_Replace("PK_COLS", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Cronologia.ConstDataMinima))
					sx_Replace("TIPOFT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
					sx_Replace("NUM_ezCali", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
					sx_Replace("NUM_ezCgram", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
					sx_Replace("PK_DPAGFT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
					sx_Replace("PK_DPAGSC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SubjectType))
					sx_Replace("PK_IMPFT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ItemReference))
					sx_Replace("PK_IMPSCA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ItemValue))
					sx_Replace("NUM_FT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ItemOwner))
					sx_Replace("SER_FT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ItemStatus))
					sx_Commit()
				End If
			Next
		End If
		pknum = pkcli & Cronologia.ConstDataMinima
		' Only a seven-character code is incremented. For example, "ABC0041" yields "ABC0042",
		' while 9999 cannot grow in four digits.
		If Len(O_data) = 7 Then
			SUFF = Mid(O_data, 4, 4)
			If Val(SUFF) = 9999 Then
				sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
				sx_SetOrder(sx_TagArea("digit"))
				num_ser = sx_Query(STRINGA)
				num_c = sx_QueryRecCount()
				' At rollover, the starting value comes from the record keyed by ConstDataMinima
				' under the "digit" order; without that record, the result is "0".
				If sx_Seek(Cronologia.ConstDataMinima) <> False Then
					pknum = sx_GetString("PK_DESCR").Trim
					max_num = sx_GetString("PK_COLS").Trim
				Else
					Call QuickMastro.MsgBoxOverrides.MsgBox("Inserire un valore di partenza per la numerazione del protocollo.", MsgBoxStyle.Information, "Attenzione") 'non c'è ent. iniziale
					pknum = "0"
				End If
				sx_Query("") 'reset classic query
				' Restores the SALDI_CLI order that the rest of the form's cursor calls expect.
				sx_SetOrder(sx_TagArea("SALDI_CLI"))
			Else
				pknum = pkcli & (Val(SUFF) + 1).ToString("0000")
			End If
		Else
			' No usable last code was found, so the default pkcli plus ConstDataMinima is
			' returned; the warning appears only if that default is shorter than seven characters.
			If Len(pknum) < 7 Then Call QuickMastro.MsgBoxOverrides.MsgBox("Anno di applicazione della cronologia:" & O_data, MsgBoxStyle.Critical, "Attenzione")
		End If
		AllocateNextCode = pknum
	End Function
End Class
End Namespace
