' Loads a layout's field definitions from a table into an editable grid, and writes a settings
' record holding the layout choice, a document type text, six header texts and three bottom texts.
' LoadLayout drives loading: it fills the layout combo, loads the layout, restores the combo
' selection and then builds the grid, with _backgroundVisible set for the duration. Load and save
' both derive a zero-based index Pi from _alignment, and SelectedLayoutIndex links the saved
' record to the combo selection. The grid loader seeks the layout's first record, reads the rows
' that follow, closes the table and re-sorts the rows by code.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports CodeValues
Imports ControlTheming
Imports Data
Imports Resources2
Imports SessionState

Namespace LayoutEditor
Partial Friend Class DocumentTemplateForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Writes the form's texts into one record of the table opened at the start and returns True on
	''' every path once the record is closed.
	''' </summary>
	Private Function SaveSettings() As Boolean
		
		Dim Pi As Short
		Dim almeno_uno As Boolean
		
		' Pi is zero-based from _alignment, so _alignment 1 gives Pi 0 and record 9 below.
		Pi = _alignment - 1
		almeno_uno = False
		
		Call BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True)
		' Settings records start nine in: Pi 0 writes record 9 and Pi 2 writes record 11. The move
		' follows the open because sx_Go works on the table just opened.
		Call sx_Go(Pi + 9) 'layout attributi
		
		' Stores the combo index that LoadLayout reselects; LoadLayout falls back to the first
		' entry if the stored value is out of range.
		Call sx_PutDouble(StringTable.GetString2(60746), SelectedLayoutIndex)
		' Each text is converted to bytes and written into a field of width 1024; the header and
		' bottom texts pass through DataHelper.EncodeField first, the document type text does not.
		Call sx_Replace(StringTable.GetString2(90972), 1024, ByteConverter.ToDefaultBytes(txtTipoDocumento.Text))
		Call sx_Replace(StringTable.GetString2(117822), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione1.Text)))
		Call sx_Replace(StringTable.GetString2(117842), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione2.Text)))
		Call sx_Replace(StringTable.GetString2(117862), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione3.Text)))
		Call sx_Replace(StringTable.GetString2(117882), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione4.Text)))
		Call sx_Replace(StringTable.GetString2(117902), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione5.Text)))
		Call sx_Replace(StringTable.GetString2(117922), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtIntestazione6.Text)))
		Call sx_Replace(StringTable.GetString2(117942), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom1.Text)))
		Call sx_Replace(StringTable.GetString2(117960), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom2.Text)))
		Call sx_Replace(StringTable.GetString2(179136), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(txtBottom3.Text)))
		
		' Commit comes before close so the replaced fields are stored with the record.
		Call sx_Commit()
		Call sx_Close()
		
		almeno_uno = True
		SaveSettings = almeno_uno
	End Function
	
	Public Sub FitToScreen()
		
		' Leaves 60 pixels below the form; the width follows the screen but is capped, so a
		' 1920-wide screen gives a 1600-wide form.
		Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
		Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width
		If Width > 1600 Then Width = 1600
		Dim formRect As Rectangle
		' Positioning runs after resizing so it uses the final size.
		formRect = AppUtilities.PositionForm(Me, 0, 0, True)
		
	End Sub
	
	''' <summary>
	''' Filling the combo, loading the layout, restoring the selection and building the grid all use
	''' the same index Pi.
	''' </summary>
	Private Sub LoadLayout()
		
		' _backgroundVisible stays True while the combo and grid are rebuilt; an early exit from
		' LoadLayoutGrid returns here, so it is still reset at the end.
		_backgroundVisible = True
		FrameBottoni.Enabled = False
		SSTab1.Visible = True
		
		Dim Pi As Short
		Pi = _alignment - 1
		
		Call FillLayoutCombo(Pi)
		Call LoadLayout(Pi)
		' A negative index, or one past the last combo entry, falls back to the first entry.
		If SelectedLayoutIndex < cmbLayout.Items.Count And SelectedLayoutIndex >= 0 Then
			cmbLayout.SelectedIndex = SelectedLayoutIndex
		Else
			cmbLayout.SelectedIndex = 0
		End If
		
		Call LoadLayoutGrid(Pi)
		
		_backgroundVisible = False
		
	End Sub
	
	''' <summary>
	''' Rebuilds the nine fixed layout choices, indices 0 to 8, and reselects SelectedLayoutIndex
	''' only inside that range; otherwise no selection is set here.
	''' </summary>
	Private Sub FillLayoutCombo(ByRef layoutIndex As Short)
		With cmbLayout
			.Items.Clear()
			.Items.Add(StringTable.GetString2(179154))
			.Items.Add(StringTable.GetString2(179186))
			.Items.Add(StringTable.GetString2(179226))
			.Items.Add(StringTable.GetString2(179268))
			.Items.Add(StringTable.GetString2(179340))
			.Items.Add(StringTable.GetString2(179398))
			.Items.Add(StringTable.GetString2(179464))
			.Items.Add(StringTable.GetString2(179532))
			.Items.Add(StringTable.GetString2(179622))
		End With
		
		If SelectedLayoutIndex < cmbLayout.Items.Count And SelectedLayoutIndex >= 0 Then cmbLayout.SelectedIndex = (SelectedLayoutIndex)
	End Sub
	
	Private Sub LoadLayoutGrid(ByRef layoutIndex As Short)
		Dim ec As Integer
		Dim rigaAggiunta As Integer
		Dim stringa_ricerca_codice As String
		With flexLayout
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			' ec is the base font size: cells use 9, column and row headers use 8.
			ec = 9
			.SetGridStyle = 7
			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), ec - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), ec - 1)
			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), ec)
			.ColumnCount = 8
			.FixedRows = 1
			.Font = New Font(StringTable.GetString2(26250), ec, FontStyle.Regular)
			.ColumnCount = 11
			.RowCount = 0
			.ReadOnly = True
			.BorderStyle = BorderStyle.FixedSingle
			.ScrollBars = ScrollBars.Both
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.AutoSize = False
			.RowCount = 0
			' Overrides the earlier ColumnCount settings: the grid ends with 13 columns, 0 to 10
			' holding record values, 11 hidden and 12 holding the record identifier.
			.Cols = 13
			.FixedRows = 1
			.FixedCols = 0
			.FixedRows = 1
			.Clear()
			.ClearMergeCells(-1)
			' Columns 8 and 10 show check values, and column 6 a combo list drawn from
			' _comboListItems.
			.ColDataType(8) = GetType(Boolean)
			.ColDataType(10) = GetType(Boolean)
			.ColDataType(6) = GetType(System.Windows.Forms.ComboBox)
			.ColWidth(0) = 50
			.ColWidth(1) = 60
			.ColWidth(2) = 230
			.ColWidth(3) = 70
			.ColWidth(4) = 70
			.ColWidth(5) = 70
			.ColWidth(6) = 140
			.ColWidth(7) = 70
			.ColWidth(8) = 50
			.ColWidth(9) = 120
			.ColWidth(10) = 50
			
			.ColWidth(11) = 55
			.ColWidth(12) = 55
			.ColComboList(6) = _comboListItems
			
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			' The two header sets differ only in columns 3 and 4.
			If chkXLS_FT.Checked = True Then
				.HeaderTextValue(0, StringTable.GetString2(179682))
				.HeaderTextValue(1, StringTable.GetString2(179696))
				.HeaderTextValue(2, StringTable.GetString2(179708))
				.HeaderTextValue(3, StringTable.GetString2(179722))
				.HeaderTextValue(4, StringTable.GetString2(179734))
				.HeaderTextValue(5, StringTable.GetString2(179752))
				.HeaderTextValue(6, StringTable.GetString2(179774))
				.HeaderTextValue(7, StringTable.GetString2(179786))
				.HeaderTextValue(8, StringTable.GetString2(179806))
				.HeaderTextValue(9, StringTable.GetString2(179818))
				.HeaderTextValue(10, StringTable.GetString2(179836))
				.HeaderTextValue(11, "")
				.HeaderTextValue(12, StringTable.GetString2(179852))
			Else
				.HeaderTextValue(0, StringTable.GetString2(179682))
				.HeaderTextValue(1, StringTable.GetString2(179696))
				.HeaderTextValue(2, StringTable.GetString2(179708))
				.HeaderTextValue(3, StringTable.GetString2(179868))
				.HeaderTextValue(4, StringTable.GetString2(179884))
				.HeaderTextValue(5, StringTable.GetString2(179752))
				.HeaderTextValue(6, StringTable.GetString2(179774))
				.HeaderTextValue(7, StringTable.GetString2(179786))
				.HeaderTextValue(8, StringTable.GetString2(179806))
				.HeaderTextValue(9, StringTable.GetString2(179818))
				.HeaderTextValue(10, StringTable.GetString2(179836))
				.HeaderTextValue(11, "")
				.HeaderTextValue(12, StringTable.GetString2(179852))
			End If
			.RowCount = 0
			
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.AllowUserToOrderColumns = False
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 26
			
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			Dim sc As DataGridViewColumn
			' Sorting by column is disabled, so row order comes only from SortGridByCode.
			For Each sc In .Columns
				sc.SortMode = DataGridViewColumnSortMode.NotSortable
			Next 
			.ColHidden(11) = True
			.CellFont(0, 4, .RowCount - 1, 4, ec - 1) = FontStyle.Regular
		End With
		
		
		_activeLayoutIndex = layoutIndex
		_companyName = StringTable.GetString2(50556)
		
		' Layout indices 0 to 3 pick one of four search codes; other indices leave the code
		' unassigned unless the check box below sets it.
		Select Case layoutIndex + 1
			Case 1
				stringa_ricerca_codice = StringTable.GetString2(50556)
			Case 2
				stringa_ricerca_codice = StringTable.GetString2(182662)
			Case 3
				stringa_ricerca_codice = StringTable.GetString2(182674)
			Case 4
				stringa_ricerca_codice = StringTable.GetString2(182686)
		End Select
		
		' With chkXLS_FT checked, the code is a fixed prefix followed by the one-based layout
		' number, so index 2 gives the prefix followed by "3", replacing the choice above.
		If chkXLS_FT.Checked = True Then
			stringa_ricerca_codice = StringTable.GetString2(182698) & Trim(CStr(layoutIndex + 1))
		End If
		rigaAggiunta = 0
		
		Call BatchRunner.OpenTables("", True)
		Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
		' Seeks using the named tag's order; rigaAggiunta is one less than the found record so the
		' loop's first sx_Go(rigaAggiunta + 1) lands on the found record itself.
		If sx_Seek(stringa_ricerca_codice & StringTable.GetString2(67118)) Then
			rigaAggiunta = sx_RecNo() - 1
		Else
			' When the code is not found, all tables are closed, the grid is hidden while the
			' message shows the code, and the method returns with no rows in the grid.
			Call sx_CloseAll()
			flexLayout.Visible = False
			Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(179900) & stringa_ricerca_codice, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
			flexLayout.Visible = True
			Exit Sub
		End If
		
		Dim riga As Integer
		Dim altro As Integer
		altro = 1
		' altro counts records from the found one, starting at 1.
		Call sx_Go(rigaAggiunta + altro)
		With flexLayout
			.RowCount = 0
			.ColHidden(1) = True
			
			If Not sx_Eof() Then
				Do
					Call sx_Go(rigaAggiunta + altro)
					' Stops at end of table or after 200 records, so a layout with more than 200
					' records is cut off.
					If sx_Eof() Or altro > 200 Then Exit Do
					
					Dim TipoDocLayout As String
					TipoDocLayout = sx_GetString(StringTable.GetString2(173900)).Trim()
					
					' Records with another layout code are skipped but do not end the loop;
					' scanning continues to the limit or end of table.
					If TipoDocLayout = stringa_ricerca_codice Then
						Dim TipoDato As String
						Dim TipoRecord As String
						Dim Etichetta As String
						Dim PosRow As String
						Dim PosCol As String
						Dim LunColWidth As String
						Dim Lunghezza As String
						Dim ValoreDef As String
						Dim ValoreLogico As String, FieldType As String, IDgrid As Object
						Dim CanBeEmpty As String
						TipoRecord = sx_GetString(StringTable.GetString2(172992)).Trim()
						Etichetta = sx_GetString(StringTable.GetString2(173004)).Trim()
						PosRow = sx_GetString(StringTable.GetString2(173014)).Trim()
						PosCol = sx_GetString(StringTable.GetString2(173024)).Trim()
						LunColWidth = sx_GetString(StringTable.GetString2(173034)).Trim()
						Lunghezza = sx_GetString(StringTable.GetString2(173050)).Trim()
						ValoreLogico = sx_GetString(StringTable.GetString2(173074)).Trim()
						CanBeEmpty = sx_GetString(StringTable.GetString2(173094)).Trim()
						FieldType = sx_GetString(StringTable.GetString2(173110)).Trim()
						ValoreDef = sx_GetString(StringTable.GetString2(173134)).Trim()
						IDgrid = sx_GetString(StringTable.GetString2(173154)).Trim()
						' Both flags become one of two display strings: a value equal to the
						' marker gives the first, any other value, empty included, gives the
						' second.
						If CanBeEmpty = StringTable.GetString2(16796) Then
							CanBeEmpty = StringTable.GetString2(8578)
						Else
							CanBeEmpty = StringTable.GetString2(1580)
						End If
						If ValoreLogico = StringTable.GetString2(16796) Then
							ValoreLogico = StringTable.GetString2(8578)
						Else
							ValoreLogico = StringTable.GetString2(1580)
						End If
						
						' Records whose label equals this marker get no row.
						If Etichetta <> StringTable.GetString2(173914) Then
							
							' Types 1 to 11 map to a type name; any other value, including text
							' that Val reads as 0, falls back to the same name as type 1.
							Select Case Val(FieldType)
								Case 1
									TipoDato = StringTable.GetString2(26250)
								Case 2
									TipoDato = StringTable.GetString2(26478)
								Case 3
									TipoDato = StringTable.GetString2(63874)
								Case 4
									TipoDato = StringTable.GetString2(76868)
								Case 5
									TipoDato = StringTable.GetString2(76888)
								Case 6
									TipoDato = StringTable.GetString2(14926)
								Case 7
									TipoDato = StringTable.GetString2(76904)
								Case 8
									TipoDato = StringTable.GetString2(16392)
								Case 9
									TipoDato = StringTable.GetString2(76922)
								Case 10
									TipoDato = StringTable.GetString2(76956)
								Case 11
									TipoDato = StringTable.GetString2(63258)
								Case Else
									TipoDato = StringTable.GetString2(26250)
							End Select
							' Joins the eleven values with the separator into columns 0 to 10 in
							' order; the identifier goes into column 12, and column 11 stays
							' empty.
							riga = .AddItem(TipoRecord & StringTable.GetString2(11550) & TipoDocLayout & StringTable.GetString2(11550) & Etichetta & StringTable.GetString2(11550) & PosRow & StringTable.GetString2(11550) & PosCol & StringTable.GetString2(11550) & LunColWidth & StringTable.GetString2(11550) & TipoDato & StringTable.GetString2(11550) & Lunghezza & StringTable.GetString2(11550) & CanBeEmpty & StringTable.GetString2(11550) & ValoreDef & StringTable.GetString2(11550) & ValoreLogico, -1)
							.TextMatrix(riga, 12) = CStr(IDgrid)
							' Colouring applies to the last row, the one just added, and only
							' while the grid is visible; type 46 colours columns 2 to 4, type 55
							' columns 2 to 5, and types 47 and 55 also reveal a note label.
							If Val(TipoRecord) = 46 And flexLayout.Visible = True Then
								With flexLayout
									.CellBack(.RowCount - 1, 2, .RowCount - 1, 4) = System.Drawing.Color.LightYellow
									.CellBack(.RowCount - 1, 7, .RowCount - 1, 7) = System.Drawing.Color.LightYellow
									.CellBack(.RowCount - 1, 10, .RowCount - 1, 10) = System.Drawing.Color.LightYellow
								End With
							End If
							If Val(TipoRecord) = 47 And flexLayout.Visible = True Then
								lblNote47.Visible = True
							End If
							If Val(TipoRecord) = 55 And flexLayout.Visible = True Then
								lblNote55.Visible = True
								With flexLayout
									.CellBack(.RowCount - 1, 2, .RowCount - 1, 5) = System.Drawing.Color.Goldenrod
									.CellBack(.RowCount - 1, 7, .RowCount - 1, 7) = System.Drawing.Color.Goldenrod
									.CellBack(.RowCount - 1, 10, .RowCount - 1, 10) = System.Drawing.Color.Goldenrod
								End With
							End If
						End If
					End If
					
					' Advances for skipped records too, so the 200 limit counts records read, not
					' rows added.
					altro = altro + 1
				Loop 
			End If
			' Closes the table opened for the search before the combo is reselected and rows are
			' sorted.
			Call sx_Close()
		End With
		
		' Reselects the stored layout, then sorts the rows by code, since they were added in
		' record order.
		If SelectedLayoutIndex < cmbLayout.Items.Count And SelectedLayoutIndex >= 0 Then cmbLayout.SelectedIndex = (SelectedLayoutIndex)
		Call SortGridByCode()
		
	End Sub
	
End Class
End Namespace
