' Fills the form's _gridCells table with order lines read through the Apollo API from the "ORD"
' tagged index. Each of the three loaders runs its own BatchRunner routine, then builds a seek key
' from Category and a filter field. It positions on the first record matching that key followed by
' Chr(3) and copies eight trimmed fields per row, walking forward by record number. If the seek
' fails, the table is closed, an error box is shown and the form closes. Otherwise _copyCount is
' taken from row 55, column 3, once reading ends.
Imports Data

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Loads lines under the ONR_ key prefix, or ZON_ when _batchNote is set.
	''' </summary>
	Private Sub LoadByCode()
		Dim docType As String
		Dim status As Integer
		Dim stateCode As Integer
		Dim row As Integer
		Dim baseRecord As Integer
		Dim orderKey As String
		Dim i As Integer
		docType = DocumentType
		' Only columns 1 to 4 are blanked; columns 5 to 8 of rows the loop below does not reach
		' keep whatever a previous load left there.
		For i = 1 To 200
			_gridCells(i, 1) = ""
			_gridCells(i, 2) = ""
			_gridCells(i, 3) = ""
			_gridCells(i, 4) = ""
		Next 
		' With Category 3 and no batch note the key is "ONR_3", and Category 1 gives a bare
		' "ONR_". A non-empty _batchNote is checked last, so it wins even for Category 1, giving
		' "ZON_1".
		orderKey = "ONR_" & Trim(CStr(Category))
		If Category = 1 Then orderKey = "ONR_"
		If _batchNote <> "" Then orderKey = "ZON_" & Trim(CStr(Category))
		baseRecord = 0
		_copyCount = 1
		BatchRunner.OpenReportExtraColumnAKTable("", True)
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("ORD"))
		If Apollo.ApolloAPI.sx_Seek(orderKey & Chr(3)) Then
			' baseRecord is one less than the found record so that baseRecord + row hits it at row
			' 1: if the seek lands on record 41, rows 1, 2, 3 read records 41, 42, 43.
			baseRecord = Apollo.ApolloAPI.sx_RecNo() - 1
		Else
			Apollo.ApolloAPI.sx_Close()
			QuickMastro.MsgBoxOverrides.MsgBox("Errore nella ricerca automatica dell'ordinamento impostato: " & orderKey, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore su Gestione Programmazione.")
			Me.Close()
			Exit Sub
		End If
		row = 1
		Apollo.ApolloAPI.sx_Go(baseRecord + row)
		If Not Apollo.ApolloAPI.sx_Eof() Then
			Do
				' Rows are reached by absolute record number with sx_Go, not by skipping along the
				' index order, so the read follows physical record order after the match.
				Apollo.ApolloAPI.sx_Go(baseRecord + row)
				' Stops at end of file or once row passes 200, so at most 200 rows are filled.
				If Apollo.ApolloAPI.sx_Eof() Or row > 200 Then
					Exit Do
				End If
				' stateCode is an Integer, so the trimmed text is converted to a number on
				' assignment.
				stateCode = Trim(Apollo.ApolloAPI.sx_GetString("ORDVDJ_STD"))
				If (stateCode >= 56 And stateCode <= 69) Or (stateCode >= 38 And stateCode <= 43) Then
					_gridCells(row, 1) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_APS"))
					_gridCells(row, 2) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_ACV"))
				Else
					_gridCells(row, 1) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_APS"))
					_gridCells(row, 2) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_ACV"))
				End If
				_gridCells(row, 3) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_UTE"))
				_gridCells(row, 4) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_NTE"))
				_gridCells(row, 5) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_FEM"))
				_gridCells(row, 6) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_PRE"))
				_gridCells(row, 7) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_DES"))
				_gridCells(row, 8) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_CAM"))
				row = row + 1
			Loop
			' Val reads the leading number of the text: "3 copie" gives 3, and an empty or
			' non-numeric cell gives 0.
			_copyCount = Val(_gridCells(55, 3))
		End If
		Apollo.ApolloAPI.sx_Close()
		status = 0
	End Sub

	''' <summary>
	''' Same flow as LoadByCode, with the CAM_ prefix, or FOR_ when _nameFilter is set, prepared by
	''' RunLaneSequence.
	''' </summary>
	Private Sub LoadByName()
		_copyCount = 1
		Dim docType As String
		Dim status As Integer
		Dim lineValue As String
		Dim stateCode As Integer
		Dim row As Integer
		Dim baseRecord As Integer
		Dim orderKey As String
		Dim i As Integer
		docType = DocumentType
		For i = 1 To 200
			_gridCells(i, 1) = ""
			_gridCells(i, 2) = ""
			_gridCells(i, 3) = ""
			_gridCells(i, 4) = ""
		Next 
		' Category 2 gives "CAM_2", and Category 1 gives "CAM_". A non-empty _nameFilter overrides
		' both, giving "FOR_" plus the category.
		orderKey = "CAM_" & Trim(CStr(Category))
		If Category = 1 Then orderKey = "CAM_"
		If _nameFilter <> "" Then orderKey = "FOR_" & Trim(CStr(Category))
		baseRecord = 0
		BatchRunner.RunLaneSequence("", True)
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("ORD"))
		If Apollo.ApolloAPI.sx_Seek(orderKey & Chr(3)) Then
			baseRecord = Apollo.ApolloAPI.sx_RecNo() - 1
		Else
			Apollo.ApolloAPI.sx_Close()
			QuickMastro.MsgBoxOverrides.MsgBox("Errore nella ricerca automatica dell'ordinamento impostato: " & orderKey, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore su Gestione Programmazione.")
			Me.Close()
			Exit Sub
		End If
		row = 1
		Apollo.ApolloAPI.sx_Go(baseRecord + row)
		If Not Apollo.ApolloAPI.sx_Eof() Then
			Do
				Apollo.ApolloAPI.sx_Go(baseRecord + row)
				If Apollo.ApolloAPI.sx_Eof() Or row > 200 Then
					Exit Do
				End If
				stateCode = Trim(Apollo.ApolloAPI.sx_GetString("ORDVDJ_STD"))
				lineValue = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_CAM"))
				If (stateCode >= 56 And stateCode <= 69) Or (stateCode >= 38 And stateCode <= 43) Then
					_gridCells(row, 1) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_APS"))
					_gridCells(row, 2) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_ACV"))
				Else
					_gridCells(row, 1) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_APS"))
					_gridCells(row, 2) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_ACV"))
				End If
				_gridCells(row, 3) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_UTE"))
				_gridCells(row, 4) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_NTE"))
				_gridCells(row, 5) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_FEM"))
				_gridCells(row, 6) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_PRE"))
				_gridCells(row, 7) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_DES"))
				_gridCells(row, 8) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_CAM"))
				row = row + 1
				' This extra check exits once row reaches 200 after the increment, so here at most
				' rows 1 to 199 are filled.
				If row >= 200 Then
					Exit Do
				End If
			Loop
			' Row 55 is only filled when at least 55 records followed the match; otherwise its
			' column 3 was blanked above and Val gives 0.
			_copyCount = Val(_gridCells(55, 3))
		End If
		Apollo.ApolloAPI.sx_Close()
		status = 0
	End Sub

	''' <summary>
	''' Same flow again, with the PRO_ prefix, or CPR_ when _descriptionFilter is set, prepared by
	''' RunDescriptionScan.
	''' </summary>
	Private Sub LoadByDescription()
		_copyCount = 1
		Dim docType As String
		Dim status As Integer
		' stateCode is a String here, so the range checks below convert it to a number for each
		' comparison.
		Dim lineValue, stateCode As String
		Dim row As Integer
		Dim baseRecord As Integer
		Dim orderKey As String
		Dim i As Integer
		docType = DocumentType
		For i = 1 To 200
			_gridCells(i, 1) = ""
			_gridCells(i, 2) = ""
			_gridCells(i, 3) = ""
			_gridCells(i, 4) = ""
		Next 
		orderKey = "PRO_" & Trim(CStr(Category))
		' Here a bare "PRO_" comes from Category 0, not 1, so Category 1 seeks "PRO_1".
		If Category = 0 Then orderKey = "PRO_"
		If _descriptionFilter <> "" Then orderKey = "CPR_" & Trim(CStr(Category))
		baseRecord = 0
		BatchRunner.RunDescriptionScan("", True)
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("ORD"))
		If Apollo.ApolloAPI.sx_Seek(orderKey & Chr(3)) Then
			baseRecord = Apollo.ApolloAPI.sx_RecNo() - 1
		Else
			Apollo.ApolloAPI.sx_Close()
			QuickMastro.MsgBoxOverrides.MsgBox("Errore nella ricerca automatica dell'ordinamento impostato: " & orderKey, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Errore su Gestione Programmazione.")
			Me.Close()
			Exit Sub
		End If
		row = 1
		Apollo.ApolloAPI.sx_Go(baseRecord + row)
		If Not Apollo.ApolloAPI.sx_Eof() Then
			Do
				Apollo.ApolloAPI.sx_Go(baseRecord + row)
				If Apollo.ApolloAPI.sx_Eof() Or row > 200 Then
					Exit Do
				End If
				stateCode = Trim(Apollo.ApolloAPI.sx_GetString("ORDVDJ_STD"))
				lineValue = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_CAM"))
				If (stateCode >= 56 And stateCode <= 69) Or (stateCode >= 38 And stateCode <= 43) Then
					_gridCells(row, 1) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_APS"))
					_gridCells(row, 2) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_ACV"))
				Else
					_gridCells(row, 1) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_APS"))
					_gridCells(row, 2) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_ACV"))
				End If
				_gridCells(row, 3) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_UTE"))
				_gridCells(row, 4) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_NTE"))
				_gridCells(row, 5) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_FEM"))
				_gridCells(row, 6) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_PRE"))
				_gridCells(row, 7) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_DES"))
				_gridCells(row, 8) = Trim(Apollo.ApolloAPI.sx_GetString("ORDLIN_CAM"))
				row = row + 1
				' As in LoadByName, the loop ends once row reaches 200, leaving at most 199 rows
				' filled.
				If row >= 200 Then
					Exit Do
				End If
			Loop
			_copyCount = Val(_gridCells(55, 3))
		End If
		' Closed only on the path where the seek succeeded; the failure path closed the table
		' before showing its message.
		Apollo.ApolloAPI.sx_Close()
		status = 0
	End Sub
End Class
End Namespace
