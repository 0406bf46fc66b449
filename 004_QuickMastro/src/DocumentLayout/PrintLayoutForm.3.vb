' Imports a semicolon-separated layout file into the grid and writes its rows into a record table.
' The form also has preview, close and filter handlers. ApplyLayoutFile drives the import: it
' picks a zero-based slot from BaseIndex or its slot argument, replaces that slot's files, loads
' the grid, runs AssignSortCodes to fill and sort column 12, then calls SaveLayoutRows for the
' same slot. SaveLayoutRows builds its table key from ExportStatus, so that shared value must be
' set before the call. FilterGridRows acts only while the grid is visible, which ApplyLayoutFile
' controls.
Imports System.ComponentModel
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data.BatchRunner
Imports Connections.LicenseVerifier
Imports SessionState.AppState
Imports ApolloFormatting.ByteConverter
Imports CsvSupport.ExcelExport

Namespace DocumentLayout
	Partial Friend Class PrintLayoutForm
		Inherits Form

		''' <summary>
		''' Writes grid rows into the 200 records stored under this slot's key, first creating those
		''' records when the key is missing. index is the zero-based slot from ApplyLayoutFile.
		''' Exceptions propagate to that caller, which reports them with its stage number.
		''' </summary>
		Private Sub SaveLayoutRows(ByRef index As Short)
			' The key is ExportStatus plus the one-based slot, so index 2 gives ExportStatus &
			' "3". Slot 0 uses ExportStatus alone. When the checkbox is checked, a different
			' prefix plus the number is used for every slot, slot 0 included.
			Dim strKey As String = ExportStatus & Trim(CStr(index + 1))
			If index = 0 Then strKey = ExportStatus
			If (chkXLS_FT.Checked = True) Then strKey = Resources2.StringTable.GetString2(180964) & Trim(CStr(index + 1))

			'Search for last key
			'Seek the last record from Key
			' Variables locales.
			Dim desc_c As String
			Dim grp As Integer
			Dim mykey As String
			Dim l_grp As String
			Dim i As Integer
			Dim j As Integer
			Dim sRec As Integer
			Dim l_modify As Boolean
			Dim rec_c As Integer
			Dim rec_base As Integer
			OpenReportExtraColumnAKTable(Resources2.StringTable.GetString2(70), True)
			Sx_SetOrder(Sx_TagArea(Resources2.StringTable.GetString2(30080)))
			' A nonzero result is treated as finding the key's first record. rec_base is set one
			' below it, so rec_base + n reaches record n of the block.
			rec_c = Sx_Seek(strKey & Resources2.StringTable.GetString2(67118))

			If rec_c <> 0 Then
				rec_base = Sx_RecNo - 1
				l_modify = True
			Else 'Add/Modify NEW CAT
				' With the key absent, 200 records are appended carrying the key, group numbers 1
				' to 200 and a default description, then the seek is repeated to get the block's
				' base.
				l_modify = False

				sRec = 1
				Do
					Sx_AppendBlank()
					Sx_Replace(Resources2.StringTable.GetString2(173900), 1024, ToDefaultBytes(strKey))
					Sx_PutDouble(Resources2.StringTable.GetString2(172992), Val(sRec))
					Sx_Replace(Resources2.StringTable.GetString2(173004), 1024, ToDefaultBytes(Resources2.StringTable.GetString2(173914))) 'Descrizione
					sRec += 1
				Loop While sRec <= 200

				rec_c = Sx_Seek(strKey & Resources2.StringTable.GetString2(67118))

				If rec_c <> 0 Then
					rec_base = Sx_RecNo - 1
				Else
					' If the second seek also fails, everything is closed, the user is told, and
					' RunProcess is not reached.
					Sx_CloseAll()
					MsgBox(Resources2.StringTable.GetString2(173928), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
					Exit Sub
				End If
			End If

			' The Finally closes the table even when a write throws; the exception still reaches
			' the caller and RunProcess is skipped.
			Try
			' Rows are written only into a block created just above; for an existing key this loop
			' is skipped and only the close and RunProcess run.
			If l_modify = False Then
				sRec = 1
				j = 1
				' Grid row j, starting at 1 so row 0 is never written, is matched to the record
				' whose group equals the row's column 0. For example, a row with category 5 lands
				' in record rec_base + 5. A row whose category matches no record, such as 0 or
				' 250, lets sRec pass 200 and ends the walk, leaving that row and every later row
				' unwritten.
				Do
					Sx_Go(rec_base + sRec)

					If Sx_Eof() Or sRec > 200 Then Exit Do
					' A grid holding only row 0 has nothing to write.
					If flexLayout.RowCount - 1 > 0 Then
						With flexLayout
							mykey = Sx_GetString(Resources2.StringTable.GetString2(173900)).Trim
							l_grp = Sx_GetString(Resources2.StringTable.GetString2(172992)).Trim

							If mykey = strKey Then
								grp = Val(.get_TextMatrix((j), 0))
								If grp = Val(l_grp) Then
									Sx_Replace(Resources2.StringTable.GetString2(173004), 1024, ToDefaultBytes(.get_TextMatrix((j), 2))) 'Descrizione
									Sx_Replace(Resources2.StringTable.GetString2(173014), 1024, ToDefaultBytes(.get_TextMatrix((j), 3))) 'RW
									Sx_Replace(Resources2.StringTable.GetString2(173024), 1024, ToDefaultBytes(.get_TextMatrix((j), 4))) 'LS
									Sx_Replace(Resources2.StringTable.GetString2(173034), 1024, ToDefaultBytes(.get_TextMatrix((j), 5))) 'LW
									Sx_Replace(Resources2.StringTable.GetString2(173154), 1024, ToDefaultBytes(.get_TextMatrix((j), 12))) 'Tariffa TE
									' Column 6 is mapped onto one of eleven fixed values; any
									' other text is stored as the default value.
									Select Case (.get_TextMatrix((j), 6))
										Case Resources2.StringTable.GetString2(26250)
											desc_c = Resources2.StringTable.GetString2(16796)
										Case Resources2.StringTable.GetString2(26478)
											desc_c = Resources2.StringTable.GetString2(16802)
										Case Resources2.StringTable.GetString2(63874)
											desc_c = Resources2.StringTable.GetString2(46092)
										Case Resources2.StringTable.GetString2(76868)
											desc_c = Resources2.StringTable.GetString2(44972)
										Case Resources2.StringTable.GetString2(76888)
											desc_c = Resources2.StringTable.GetString2(45954)
										Case Resources2.StringTable.GetString2(14926)
											desc_c = Resources2.StringTable.GetString2(46104)
										Case Resources2.StringTable.GetString2(76904)
											desc_c = Resources2.StringTable.GetString2(46098)
										Case Resources2.StringTable.GetString2(16392)
											desc_c = Resources2.StringTable.GetString2(45960)
										Case Resources2.StringTable.GetString2(76922)
											desc_c = Resources2.StringTable.GetString2(14904)
										Case Resources2.StringTable.GetString2(76956)
											desc_c = Resources2.StringTable.GetString2(173948)
										Case Resources2.StringTable.GetString2(63258)
											desc_c = Resources2.StringTable.GetString2(173956)
										Case Else
											desc_c = Resources2.StringTable.GetString2(1580)
									End Select

									Sx_Replace(Resources2.StringTable.GetString2(173110), 1024, ToDefaultBytes(desc_c))
									Sx_Replace(Resources2.StringTable.GetString2(173050), 1024, ToDefaultBytes(.get_TextMatrix((j), 7))) 'RL
									' Columns 8 and 10 are each stored as one of two fixed values,
									' depending on whether the cell equals one given string.
									If .get_TextMatrix((j), 8) = Resources2.StringTable.GetString2(8578) Then
										Sx_Replace(Resources2.StringTable.GetString2(173094), 1024, ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
									Else
										Sx_Replace(Resources2.StringTable.GetString2(173094), 1024, ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
									End If

									Sx_Replace(Resources2.StringTable.GetString2(173194), 1024, ToDefaultBytes(.get_TextMatrix((j), 9)))

									If .get_TextMatrix((j), 10) = Resources2.StringTable.GetString2(8578) Then
										Sx_Replace(Resources2.StringTable.GetString2(173074), 1024, ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
									Else
										Sx_Replace(Resources2.StringTable.GetString2(173074), 1024, ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
									End If

									Sx_Commit()

									' After a write, j moves to the next grid row, and the walk
									' ends once rows 1 to RowCount - 1 are all done.
									j += 1
									If j > .RowCount - 1 Then Exit Do
									' The next row may have a lower category, so the walk starts
									' again from record 1.
									sRec = 0
								End If
							End If
						End With
					Else
						Exit Do
					End If
					sRec += 1
				Loop
			End If

			Finally
				Sx_Close()
			End Try
			' Reached only after the table is closed and no exception was raised.
			RunProcess(ButtonDetailsText, False, False, False)
		End Sub

		Private Sub OnPreviewClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnteprima2.Click
			Anteprima()
		End Sub

		Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
			Me.Close()
		End Sub

		''' <summary>
		''' The BaseIndex set here chooses the slot ApplyLayoutFile uses when its slot argument is
		''' left at -1; a value of 3 gives slot index 2.
		''' </summary>
		Public Sub SetStepNumber(ByVal value As Short)
			Me.BaseIndex = value
		End Sub

		''' <summary>
		''' Replaces a slot's files with sourceFile and, when layoutFile exists, imports it into the
		''' grid and the table. stage records progress, so the error message shows how far the steps
		''' got before an exception.
		''' </summary>
		Public Sub ApplyLayoutFile(ByVal sourceFile As String, ByVal layoutFile As String, Optional ByVal reload As Boolean = True, Optional ByVal slot As Integer = -1)
			Dim destPath As String

			Dim stage As Integer = 1
			Try ' COPY TO ROOT PATH
				' slot and BaseIndex are both one-based. ngp is the zero-based slot passed to
				' CopyLayoutBlock, RecentFiles and SaveLayoutRows; for example, slot 4 gives ngp
				' 3.
				Dim ngp As Short = BaseIndex - 1
				If slot > -1 Then
					ngp = slot - 1
				End If
				' The grid becomes visible again only on the import path below, so after a copy
				' without a layout file FilterGridRows does nothing.
				flexLayout.Visible = False
				Select Case ngp
					Case 0
						destPath = RegionLabel
					Case 1
						destPath = DivisionLabel
					Case 2
						destPath = CategoryLabel
					Case 3
						destPath = RowLabel
				End Select

				' The existing destination is removed first, and Copy is also told to overwrite.
				If File.Exists(destPath) Then File.Delete(destPath)
				stage = 2
				File.Copy(sourceFile, destPath, True)
				stage = 3

				CopyLayoutBlock(200, ngp)
				stage = 4
				' A second file for the same slot, chosen by ngp, is deleted if it exists.
				destPath = BranchLabel
				Select Case ngp
					Case 0
						destPath = BranchLabel
					Case 1
						destPath = GroupLabel
					Case 2
						destPath = SectionLabel
					Case 3
						destPath = ColumnLabel
				End Select
				If File.Exists(destPath) Then
					stage = 4
					File.Delete(destPath)
					stage = 5
				End If
				stage = 6
				LayoutIndex = cmbLayout.SelectedIndex

				' RecentFiles is indexed by the one-based slot.
				RecentFiles(ngp + 1) = cmbLayout.SelectedIndex
				' The import runs only when SaveLayout returns True and layoutFile names an
				' existing file; otherwise the method ends after the copy and delete steps.
				If SaveLayout() Then
					stage = 7
					If layoutFile <> "" Then
						If File.Exists(layoutFile) Then
							ExportMode = ngp
							ExportStatus = Resources2.StringTable.GetString2(54278)
							flexLayout.Clear()
							flexLayout.RowCount = 0
							stage = 8
							' The layout file is read as semicolon-separated rows into the grid,
							' which was cleared just above.
							LoadFileIntoGrid(layoutFile, flexLayout, True, ";"c)
							flexLayout.Visible = True
							' Column 12 must be filled before SaveLayoutRows, which writes that
							' column into each record.
							Call AssignSortCodes()
							stage = 9
							' ExportStatus is set again right before SaveLayoutRows because it
							' forms the table key there.
							ExportMode = ngp
							ExportStatus = Resources2.StringTable.GetString2(54278)
							SaveLayoutRows(ngp)
							stage = 10
							cmdImportCoord.BackColor = Color.White
							Call cmdSalva()
							stage = 11
							If reload Then LoadButtonClick(cmdLoad, New EventArgs)
						End If
					End If
				End If
			Catch ex As Exception
				' The message carries the exception text, the stage reached, the source file and
				' the last destination path.
				MsgBox(ex.Message & Resources2.StringTable.GetString2(181288) & stage.ToString & Resources2.StringTable.GetString2(1866) & sourceFile & Resources2.StringTable.GetString2(1866) & destPath, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(181312))
			End Try
		End Sub

		''' <summary>
		''' Fills column 12 of every row with a code looked up from the category in column 0, then
		''' sorts the grid on that column. Categories with no case, such as 0, 76 or anything above
		''' 118, get 900; non-numeric text reads as 0 through Val and so also gets 900. For example,
		''' category 5 gives 31 and category 48 gives 1. Since the sort follows these codes rather
		''' than the category numbers, rows end up out of category order, which SaveLayoutRows
		''' handles by restarting its record walk.
		''' </summary>
		Private Sub AssignSortCodes()
			With flexLayout
				For row As Integer = 0 To .RowCount - 1
					Dim cat As Integer = Val(.get_TextMatrix((row), 0))
					Dim cod_EN As Integer = 900
					Select Case cat
						Case 1 'Trattamento Conservativo
							cod_EN = 2
						Case 2 'Endo
							cod_EN = 5
						Case 3 'protesica
							cod_EN = 4
						Case 4 'Piccola Chirurgia
							cod_EN = 3
						Case 5 'Devitalizzazione
							cod_EN = 31
						Case 6 'ritrattamento endo
							cod_EN = 32
						Case 7 'pulpotomia
							cod_EN = 36
						Case 8 'perno moncone in endo
							cod_EN = 37
						Case 9 'otturazione in endo
							cod_EN = 38
						Case 10 'intarsio su endo
							cod_EN = 39
						Case 11 'estrazione endo
							cod_EN = 162
						Case 12 'estrazioni post endo
							cod_EN = 163
						Case 13 'Barra rigida
							cod_EN = 26
						Case 14 'attacchi di precisione
							cod_EN = 27
						Case 15 'attacchi calssici
							cod_EN = 28
						Case 16 'fresaggio
							cod_EN = 29
						Case 17 'barra attacco
							cod_EN = 30
						Case 18 'corona definitiva
							cod_EN = 70
						Case 19 'corona definitiva su impianto
							cod_EN = 71
						Case 20 'onlay
							cod_EN = 72
						Case 21 'intarsio dentale in ceramica
							cod_EN = 73
						Case 22 'corona provvisoria
							cod_EN = 74
						Case 23
							cod_EN = 75
						Case 24
							cod_EN = 76
						Case 25 'arch. ortodont
							cod_EN = 77
						Case 26 'protesi parziale scheletrata(per arcate)
							cod_EN = 78
						Case 27
							cod_EN = 80
						Case 28
							cod_EN = 81
						Case 29
							cod_EN = 82
						Case 30
							cod_EN = 83
						Case 31
							cod_EN = 84
						Case 32
							cod_EN = 85
						Case 33
							cod_EN = 90
						Case 34
							cod_EN = 91
						Case 35
							cod_EN = 92
						Case 36
							cod_EN = 93
						Case 37
							cod_EN = 94
						Case 38
							cod_EN = 60
						Case 39
							cod_EN = 61
						Case 40
							cod_EN = 62
						Case 41
							cod_EN = 63
						Case 42
							cod_EN = 64
						Case 43
							cod_EN = 65
						Case 44
							cod_EN = 79
							'disimplantologia
						Case 45
							cod_EN = 89
							'impron.con tecn.di nolla
						Case 46
							cod_EN = 160
							'protesico 2 0 prestazione
						Case 47
							cod_EN = 161
							'protesico 2 x prestazione
						Case 48
							cod_EN = 1
							'ablazion del tartaro
						Case 49
							cod_EN = 20
						Case 50
							cod_EN = 21
						Case 51
							cod_EN = 22
						Case 52
							cod_EN = 23
						Case 53
							cod_EN = 24
						Case 54
							cod_EN = 25
						Case 55
							cod_EN = 40
						Case 56
							cod_EN = 41
						Case 57
							cod_EN = 43
						Case 58
							cod_EN = 46
						Case 59
							cod_EN = 45
						Case 60
							cod_EN = 47
						Case 61
							cod_EN = 44
						Case 62
							cod_EN = 48
						Case 63
							cod_EN = 42
						Case 64
							cod_EN = 49
						Case 65
							cod_EN = 50
						Case 66
							cod_EN = 51
						Case 67
							cod_EN = 52
						Case 68
							cod_EN = 53
						Case 69
							cod_EN = 54
						Case 70
							cod_EN = 97
						Case 71
							cod_EN = 55
						Case 72
							cod_EN = 56
						Case 73
							cod_EN = 95
						Case 74
							cod_EN = 96
						Case 75
							cod_EN = 98
						Case 77
							cod_EN = 110
						Case 78
							cod_EN = 112
						Case 79
							cod_EN = 113
						Case 80
							cod_EN = 114
						Case 81
							cod_EN = 115
						Case 82
							cod_EN = 111
						Case 83
							cod_EN = 150
						Case 84
							cod_EN = 120
						Case 85
							cod_EN = 121
						Case 86
							cod_EN = 122
						Case 87
							cod_EN = 123
						Case 88
							cod_EN = 124
						Case 89
							cod_EN = 125
						Case 90
							cod_EN = 126
						Case 91
							cod_EN = 127
						Case 92
							cod_EN = 14
						Case 93
							cod_EN = 15
						Case 94
							cod_EN = 16
						Case 95
							cod_EN = 17
						Case 96
							cod_EN = 18
						Case 97
							cod_EN = 19
						Case 98
							cod_EN = 130
						Case 99
							cod_EN = 131
						Case 100
							cod_EN = 132
						Case 101
							cod_EN = 133
						Case 102
							cod_EN = 134
						Case 103
							cod_EN = 135
						Case 104
							cod_EN = 136
						Case 105
							cod_EN = 137
						Case 106
							cod_EN = 138
						Case 107
							cod_EN = 102
						Case 108
							cod_EN = 103
						Case 109
							cod_EN = 104
						Case 110
							cod_EN = 99
						Case 111
							cod_EN = 100
						Case 112
							cod_EN = 101
						Case 113
							cod_EN = 87
						Case 114
							cod_EN = 140
						Case 115
							cod_EN = 141
						Case 116
							cod_EN = 142
						Case 117
							cod_EN = 143
						Case 118
							cod_EN = 144
					End Select
					' The code is written as text using a fixed format string, and the sort then
					' reads that text.
					.set_TextMatrix((row), 12, cod_EN.ToString(Resources2.StringTable.GetString2(486)))
				Next
				.Sort_Manuale(New Integer() {12}, ListSortDirection.Ascending, 0)
			End With
		End Sub

		''' <summary>
		''' Hides every row whose column 2 does not contain the filter text, upper-casing both sides
		''' so case is ignored; an empty filter shows all rows. For example, the filter "cor"
		''' matches a row reading "Corona". Row 0 is checked too, and nothing happens while the grid
		''' is hidden.
		''' </summary>
		Private Sub FilterGridRows(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFiltro.Click
			If flexLayout.Visible = True Then
				With flexLayout
					'---------------------------------------------------
					'->inizio il ciclo lungo tutte le righe della griglia
					Dim cellText As String
					Dim x As Integer
					Dim filterText As String = UCase(Trim(txtFiltroCampo.Text))
					For x = 0 To .RowCount - 1
						'--> prelevo dalla cella il contenuto da confrotare (sempre in maiuscolo)
						cellText = UCase(.get_TextMatrix((x), 2))   ' stesso elemento
						If InStr(1, cellText, filterText, CompareMethod.Binary) Or filterText = "" Then
							.set_RowHidden(x, False)
						Else
							.set_RowHidden(x, True)
						End If
					Next
				End With
			End If
		End Sub

	End Class
End Namespace
