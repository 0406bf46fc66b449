' Validates and reformats several input boxes on this form, keeps two plafond checkboxes exclusive
' of the other regime options, and manages two editable grids. The members grid flexSoci is tied
' to the file at SessionState.AppState.ReceiptNumber. InitializeSociGrid builds the grid and loads
' the file, and NormalizeSociRows cleans, renumbers and writes the grid back to that file.
' DeleteDataFileAndReset removes the file and rebuilds an empty grid, and PrintSociGrid prints the
' grid under a footer built from fields of record 1. LoadUsersGrid fills flexUSERS with one row
' per record returned by the sx_ calls.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2

Namespace AccountingTools
Partial Friend Class BankDetailsForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	
#End Region 

	''' <summary>
	''' Serves every box of the txtDataBlockFV control array. A blank box is left alone. Text that
	''' IsDate accepts is rewritten in the format held by string 1090. Anything else raises a
	''' warning and clears the box.
	''' </summary>
	Private Sub ValidateDateField(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataBlockFV.Validating
		' Cancel is read and written back unchanged, so a bad date clears the box but never holds
		' focus.
		Dim Cancel As Boolean = e.Cancel
		' GetIndex maps the sender to its position in the array, so one handler covers all the
		' boxes.
		Dim Index As Short = txtDataBlockFV.GetIndex(sender)
		Dim MyText As String = txtDataBlockFV(Index).Text
		
		If Trim(MyText) <> "" Then
			Dim objFun As New DateFormatter
			If IsDate(MyText) Then
				txtDataBlockFV(Index).Text = objFun.Format(MyText, StringTable.GetString2(1090))
			Else
				Call MsgBoxOverrides.MsgBox(StringTable.GetString2(460502), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
				txtDataBlockFV(Index).Text = ""
			End If
		End If
		e.Cancel = Cancel
	End Sub

	''' <summary>
	''' Applies the same blank, valid or invalid rule as ValidateDateField to the single box
	''' txtDataBlockLibGio.
	''' </summary>
	Private Sub ValidateDataBlockDate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataBlockLibGio.Validating
		Dim Cancel As Boolean = e.Cancel
		Dim MyText As String = txtDataBlockLibGio.Text
		
		Dim objFun As New DateFormatter
		' Blank text jumps straight to the exit and is neither reformatted nor reported.
		If Trim(MyText) = "" Then GoTo EventExit
		If Not IsDate(MyText) Then
			Call MsgBoxOverrides.MsgBox(StringTable.GetString2(460502), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
			txtDataBlockLibGio.Text = ""
		Else
			txtDataBlockLibGio.Text = objFun.Format(MyText, StringTable.GetString2(1090))
		End If
EventExit: 
		e.Cancel = Cancel
	End Sub

	''' <summary>
	''' While _isDirty is True the handler does nothing, so the boxes can be set together without
	''' clearing one another.
	''' </summary>
	Private Sub PlafondFissoCheckedChanged(sender As Object, e As System.EventArgs) Handles chkPlafondFisso.CheckStateChanged
		If _isDirty Then Exit Sub
		
		' Only checking the box clears the others; unchecking it leaves them as they are. Clearing
		' a box raises its own handler, but that box is then unchecked, so no further clearing
		' follows.
		If chkPlafondFisso.Checked Then
			chkPlafondMobile.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegMargAnalit.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegMargForf.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegMargGlob.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkPlafondMobile.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkIVAFORFETTARIA.CheckState = System.Windows.Forms.CheckState.Unchecked
			FarmersRegimeCheck1.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub

	''' <summary>
	''' Mirrors PlafondFissoCheckedChanged: checking this box unchecks chkPlafondFisso and the other
	''' regime boxes, under the same _isDirty guard.
	''' </summary>
	Private Sub PlafondMobileCheckedChanged(sender As Object, e As System.EventArgs) Handles chkPlafondMobile.CheckStateChanged
		If _isDirty Then Exit Sub
		
		If chkPlafondMobile.Checked Then
			chkPlafondFisso.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegMargAnalit.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegMargForf.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegMargGlob.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkPlafondFisso.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkIVAFORFETTARIA.CheckState = System.Windows.Forms.CheckState.Unchecked
			FarmersRegimeCheck1.CheckState = System.Windows.Forms.CheckState.Unchecked
			chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub
	
	''' <summary>
	''' Sets up flexSoci with 21 columns and a fixed header row. Columns 1 to 12 get titles and
	''' widths, columns 13 to 20 are hidden, and columns 1 and 7 hold dates. If the data file
	''' exists, its contents replace the blank rows.
	''' </summary>
	Private Sub InitializeSociGrid()
		With flexSoci
			
			.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
			Dim WgFontSize As Integer = 9
			
			.SetGridStyle = 7
			
			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), CType(WgFontSize, Single))
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), CType(WgFontSize, Single))
			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), CType(WgFontSize, Single))
			
			' Column 0 holds the row number that NormalizeSociRows writes and is right-aligned.
			.ColumnCount = 21
			.FixedRows = 1
			
			.Font = New Font(StringTable.GetString2(26250), WgFontSize, FontStyle.Regular)
			
			.RowCount = 501
			
			.Clear()
			
			.HeaderTextValue(1, StringTable.GetString2(460556))
			.HeaderTextValue(2, StringTable.GetString2(460580))
			.HeaderTextValue(3, StringTable.GetString2(460604))
			.HeaderTextValue(4, StringTable.GetString2(460622))
			.HeaderTextValue(5, StringTable.GetString2(460640))
			.HeaderTextValue(6, StringTable.GetString2(460652))
			.HeaderTextValue(7, StringTable.GetString2(460684))
			.HeaderTextValue(8, StringTable.GetString2(460708))
			.HeaderTextValue(9, StringTable.GetString2(193824))
			.HeaderTextValue(10, StringTable.GetString2(4880))
			.HeaderTextValue(11, StringTable.GetString2(460734))
			.HeaderTextValue(12, StringTable.GetString2(116192))
			
			.ColWidth(0) = 36
			.ColWidth(1) = 80
			.ColWidth(2) = 80
			.ColWidth(3) = 90
			.ColWidth(4) = 320
			.ColWidth(5) = 280
			.ColWidth(6) = 200
			.ColWidth(7) = 90
			.ColWidth(8) = 100
			.ColWidth(9) = 180
			.ColWidth(10) = 60
			.ColWidth(11) = 150
			.ColWidth(12) = 70
			
			.ColDataType(1) = GetType(DateTime)
			.ColDataType(7) = GetType(DateTime)
			
			' Columns 13 to 20 stay in the grid so they travel with loads and saves, but they are
			' not shown.
			For K As Integer = 13 To 20
				.ColHidden(K) = True
			Next K
			
			' The grid is cleared again and reset to 501 rows before the editing and selection
			' settings are applied.
			.Clear()
			.ClearMergeCells(-1)
			.RowCount = 501
			
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
			
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
			
			.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
			
			.AllowUserToOrderColumns = False
			
			.ColumnHeadersHeight = 26
			.RowTemplate.Height = 26
			
			.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
			
			For K As Integer = 0 To .ColumnCount - 1
				.Columns(K).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
			Next K
			
			.ColAlignment(0) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
			
		End With
		
		If System.IO.File.Exists(SessionState.AppState.ReceiptNumber) Then
			' Rows are dropped first so that the loaded file, read with a semicolon separator,
			' takes the place of the 501 blank rows.
			flexSoci.RowCount = 0
			CsvSupport.ExcelExport.LoadFileIntoGrid(SessionState.AppState.ReceiptNumber, flexSoci, True, Chr(59))
		End If
	End Sub
	''' <summary>
	''' Asks for confirmation with No as the default button. Only on Yes, and only if the file
	''' exists, the file is deleted and the grid rebuilt. With the file gone, the rebuilt grid has
	''' only blank rows. If the file is missing, nothing happens and no message appears.
	''' </summary>
	Private Sub DeleteDataFileAndReset(sender As System.Object, e As System.EventArgs) Handles cmdCancellaSoci.Click
		
		If MsgBoxOverrides.MsgBox(StringTable.GetString2(460750), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = Microsoft.VisualBasic.MsgBoxResult.Yes Then
			If System.IO.File.Exists(SessionState.AppState.ReceiptNumber) Then
				Call Kill(SessionState.AppState.ReceiptNumber)
				InitializeSociGrid()
				Call MsgBoxOverrides.MsgBox(StringTable.GetString2(460844), MsgBoxStyle.Information, StringTable.GetString2(1720))
			End If
		End If
		
	End Sub
	''' <summary>
	''' Drops each row that has no date in column 1 or has neither column 4 nor column 5 filled. The
	''' kept rows are uppercased in columns 3, 4, 5, 8, 9, 11 and 12. The grid is then padded back
	''' to its starting row count, renumbered and saved.
	''' </summary>
	Private Sub NormalizeSociRows(sender As System.Object, e As System.EventArgs) Handles cmdRegistraSoci.Click
		' Salva la griglia
		Dim K As Integer
		Dim w_CodiceFiscale As String
		Dim w_COGNOME As String
		Dim wDataRegistrazione As String
		With flexSoci
			' LastC keeps the starting last index for the padding step. Example: 501 rows with 3
			' kept gives RowCount 3, so K runs from 2 to 499 and adds 498 rows, back to 501.
			Dim LastC As Integer = .RowCount - 1
			For K = 0 To .RowCount - 1
				' The For bound is fixed when the loop starts while RemoveItem shrinks the grid,
				' so this guard stops reads past the last row.
				If K > (.RowCount - 1) Then Exit For
				wDataRegistrazione = Trim(.TextMatrix(K, 1))
				w_CodiceFiscale = Trim(.TextMatrix(K, 4))
				w_COGNOME = Trim(.TextMatrix(K, 5))
				If wDataRegistrazione = "" Or (w_CodiceFiscale = "" And w_COGNOME = "") Then
					.RemoveItem(K)
					' After RemoveItem the next row moves into index K, so K is stepped back to
					' test that row on the next pass.
					K = K - 1
				Else
					.TextMatrix(K, 3) = UCase(.TextMatrix(K, 3))
					.TextMatrix(K, 4) = UCase(.TextMatrix(K, 4))
					.TextMatrix(K, 5) = UCase(.TextMatrix(K, 5))
					.TextMatrix(K, 8) = UCase(.TextMatrix(K, 8))
					.TextMatrix(K, 9) = UCase(.TextMatrix(K, 9))
					.TextMatrix(K, 11) = UCase(.TextMatrix(K, 11))
					.TextMatrix(K, 12) = UCase(.TextMatrix(K, 12))
				End If
			Next K
			For K = .RowCount - 1 To LastC - 1
				.AddItem("", -1)
			Next K
			' Each row's column 0 is set to its own index, so numbering has no gaps after
			' removals.
			For K = 0 To .RowCount - 1
				.TextMatrix(K, 0) = K
			Next K
			.Row = 0
			.Col = 1
			.Focus()
			' Writes to the same path InitializeSociGrid loads, so the saved rows come back when
			' the form next builds the grid.
			CsvSupport.ExcelExport.ExportGridToFile(SessionState.AppState.ReceiptNumber, flexSoci, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
			
			MsgBoxOverrides.MsgBox(StringTable.GetString2(76800), MsgBoxStyle.Information, StringTable.GetString2(1720))
			
		End With
	End Sub
	Private Sub PrintSociGrid(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click
		
		' Printing happens only when IsFieldEditable returns True for key 252476; otherwise the
		' click does nothing.
		If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(252476), False) Then
			Call Data.BatchRunner.RunUnorderedBatch("", True)
			' The company fields are read from record 1 before sx_Close, and only some of them
			' feed the footer.
			Call sx_Go(1)
			Dim w_RagioneSociale As String = sx_GetString(StringTable.GetString2(79050)).Trim
			Dim w_indirizzoA As String = sx_GetString(StringTable.GetString2(104080)).Trim
			Dim w_CAP As String = sx_GetString(StringTable.GetString2(104088)).Trim
			Dim w_citta As String = sx_GetString(StringTable.GetString2(104096)).Trim
			Dim w_Telefono As String = sx_GetString(StringTable.GetString2(104104)).Trim
			Dim w_EMAIL As String = sx_GetString(StringTable.GetString2(104112)).Trim
			Dim w_Prov As String = sx_GetString(StringTable.GetString2(104120)).Trim
			Dim w_CodiceFiscale As String = sx_GetString(StringTable.GetString2(104130)).Trim
			Dim w_PartIva As String = sx_GetString(StringTable.GetString2(104140)).Trim
			Call sx_Close()
			
			Dim wHaicapito As Boolean = True
			Dim c_titolo As String = ""
			Dim c_Intestazione As String = ""
			Dim c_Chiudi As String = ""
			Dim c_PiePagina As String = ""
			Dim c_PiePagina_DX As String = ""
			Dim NumPageStartAt As Integer = 1
			
			' The left footer is the trimmed company name, address, postal code, trimmed city and
			' phone, joined by separators from the string table.
			c_PiePagina = Trim(w_RagioneSociale) & StringTable.GetString2(116032) & w_indirizzoA & StringTable.GetString2(104250) & w_CAP & StringTable.GetString2(59918) & Trim(w_citta) & StringTable.GetString2(480) & w_Telefono
			c_Intestazione = StringTable.GetString2(460892) ' Elenco Soci
			
			' Of the header and footer parts, only the middle header (the members-list title) and
			' the left footer carry text; the others are empty strings. Page numbering starts at
			' 1.
			Dim wClass As New ClassPrintGriglia(flexSoci, wHaicapito, Nothing, NumPageStartAt, "")
			
			wClass.pubHeaderLeft = c_titolo
			wClass.pubHeaderMiddle = c_Intestazione
			wClass.pubFooterMiddle = c_Chiudi
			wClass.pubFooterLeft = c_PiePagina
			wClass.pubFooterRight = c_PiePagina_DX
			wClass.pubNumPageStartAt = 1
			wClass.Print(True)
			
		End If
	End Sub
	''' <summary>
	''' Builds flexUSERS with 5 columns: a row number, two text columns limited to 5 characters, a
	''' combo column and a Boolean column. It then adds one row per record, from 1 to sx_RecCount.
	''' </summary>
	Private Sub LoadUsersGrid()
		
		With flexUSERS
			
			.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
			Dim WgFontSize As Integer = 9
			
			.SetGridStyle = 7
			
			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), CType(WgFontSize, Single))
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), CType(WgFontSize, Single))
			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), CType(WgFontSize, Single))
			
			.ColumnCount = 5
			.FixedRows = 1
			
			.Font = New Font(StringTable.GetString2(26250), WgFontSize, FontStyle.Regular)
			
			.RowCount = 0
			
			.Clear()
			.ClearMergeCells(-1)
			
			.ColDataType(3) = GetType(System.Windows.Forms.ComboBox)
			.ColDataType(4) = GetType(Boolean)
			
			.HeaderTextValue(0, "")
			.HeaderTextValue(1, StringTable.GetString2(460922))
			.HeaderTextValue(2, StringTable.GetString2(460942))
			.HeaderTextValue(3, StringTable.GetString2(460962))
			.HeaderTextValue(4, StringTable.GetString2(460980))
			
			.ColWidth(0) = 40
			.ColWidth(1) = 110
			.ColWidth(2) = 110
			.ColWidth(3) = 70
			.ColWidth(4) = 110
			
			' Column 3 takes its choices from the list in string 461008.
			.ColComboList(3) = StringTable.GetString2(461008)
			
			.set_ColAlignment(3, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(4, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
			
			' The 5-character input limit matches the 5-character values the load loop writes into
			' these columns.
			CType(.Columns(1), System.Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 5
			CType(.Columns(2), System.Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 5
			
			.RowCount = 0
			
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
			
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
			
			.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
			
			.AllowUserToOrderColumns = False
			
			.ColumnHeadersHeight = 26
			.RowTemplate.Height = 26
			
			.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
			
			For K As Integer = 0 To .ColumnCount - 1
				.Columns(K).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
			Next K
			
			Dim bTec As String = ""
			Call Data.BatchRunner.EnsureFileReady(bTec)
			
			Dim vRecCountT As Integer = sx_RecCount()
			
			For I As Integer = 1 To vRecCountT
				Dim vP As String
				Dim vprofilo As String
				Dim vID As String
				Dim vUser As String
				Dim vCodice As String
				Dim vAttivo As String
				Dim vTipo As String
				Call sx_Go(I)
				
				vP = sx_GetString(StringTable.GetString2(461048))
				vID = sx_GetString(StringTable.GetString2(460942))
				vUser = sx_GetString(StringTable.GetString2(452510))
				' Each decoded value is padded with spaces and then cut to exactly 5 characters.
				' Example: "AB" becomes "AB   " and "ABCDEFG" becomes "ABCDE".
				vprofilo = Mid(CodeValues.DataHelper.DecodeFiscalCode(vP, False) & Space(5), 1, 5)
				vCodice = Mid(CodeValues.DataHelper.DecodeFiscalCode(vID, False) & Space(5), 1, 5)
				' The decoded user field packs two flags. Its first character goes to column 3.
				' Its second character, trimmed, chooses the word for column 4, so a space there
				' becomes "" and takes the Else branch.
				vAttivo = Mid(CodeValues.DataHelper.DecodeFiscalCode(vUser, False), 1, 1)
				vTipo = Trim(Mid(CodeValues.DataHelper.DecodeFiscalCode(vUser, False), 2, 1))
				
				Dim vWord As String
				If vTipo = StringTable.GetString2(396) Then
					vWord = StringTable.GetString2(8578)
				Else
					vWord = StringTable.GetString2(1580)
				End If
				
				' The row is passed as one string split by the separator in string 11550. Str puts
				' a leading space before positive numbers, so record 3 starts " 3".
				.AddItem(Str(I) & StringTable.GetString2(11550) & vprofilo & StringTable.GetString2(11550) & vCodice & StringTable.GetString2(11550) & vAttivo & StringTable.GetString2(11550) & vWord, -1)
			Next
			sx_Close()
			
		End With
	End Sub
	
	''' <summary>
	''' Uppercases the activity description on leaving the box and never cancels.
	''' </summary>
	Private Sub UppercaseActivityDescription(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDescriAttivita.Validating
		Dim Cancel As Boolean = e.Cancel
		txtDescriAttivita.Text = UCase(txtDescriAttivita.Text)
		e.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Rejects the IBAN, keeping focus, only when it is non-blank, shorter than 27 characters and
	''' starts with the prefix in string 8586. Example: 26 characters with that prefix are rejected
	''' and 27 are accepted. A value with any other prefix passes at any length.
	''' </summary>
	Private Sub ValidateIban(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtIBAN.Validating
		Dim Cancel As Boolean = e.Cancel
		Dim Index As Short = txtIBAN.GetIndex(sender)
		Dim IBAN As String
		
		IBAN = Trim(txtIBAN(Index).Text)
		
		If IBAN <> "" And Len(IBAN) < 27 And IBAN.StartsWith(StringTable.GetString2(8586)) Then
			Call MsgBoxOverrides.MsgBox(StringTable.GetString2(461060) & IBAN, MsgBoxStyle.Critical, StringTable.GetString2(1720))
			Cancel = True
		End If
		e.Cancel = Cancel
	End Sub
	
	Private Sub NormalizeStampLimit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLimiteBollo.Validating
		Dim Cancel As Boolean = e.Cancel
		' Val reads only the leading number and stops at the first character it cannot parse, and
		' Str adds a leading space for non-negative values. Example: "12abc" becomes " 12", a
		' blank box becomes " 0", and "1,5" becomes " 1".
		Dim DDD As String = Str(Val(txtLimiteBollo.Text))
		txtLimiteBollo.Text = DDD
		e.Cancel = Cancel
	End Sub
End Class
End Namespace
