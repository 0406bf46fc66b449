' Imports address rows from a semicolon-separated file into a table through the Apollo sx_ calls.
' cmdFile_Click loads the file into the FlexConti grid and inserts a numbered label row 0. It also
' fills seven combo boxes with a leading entry plus one entry per column, so the user can map each
' field to a column. cmdRegistra_Click, or F10, passes a license check before SaveRecords walks
' the grid rows. For each row it reads the mapped columns and updates or appends a record keyed by
' ABI followed by CAB. Because row 0 is the inserted label row, F6 deletion and saving both leave
' it alone.
#Region "Imports"

Imports Apollo.ApolloAPI

#End Region

Namespace AddressImport
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form

#Region "Inizializzazione Form"

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Sizes the form to the main screen less 40 px in width and 60 px in height, then caps the
	''' width at 1400; e.g. a 1920x1080 screen gives 1400x1020.
	''' </summary>
	Private Sub AdjustFormSize()
		Me.Width = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40
		Me.Height = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
		If (Me.Width > 1400) Then
			Me.Width = 1400
		End If
		Call ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
	End Sub

#End Region

	Private Sub cmdExit_Click _
		(ByVal eventSender As System.Object, _
		 ByVal eventArgs As System.EventArgs) _
		Handles cmdExit.Click
		Me.Close()
	End Sub

	Private Sub cmdFile_Click _
		(ByVal eventSender As System.Object, _
		 ByVal eventArgs As System.EventArgs) _
		Handles cmdFile.Click
		' Any error while picking or loading the file jumps to MsgError, which shows a message and
		' leaves whatever partial state was reached.
		On Error GoTo MsgError
		Dim openDialog As New System.Windows.Forms.OpenFileDialog
		Dim headerLine As Object
		Dim columnNumber As Object
		Dim columnName As Object
		Dim counter As Object
		Dim fileName As String
		With openDialog
			.Filter = Resources2.StringTable.GetString2(939066)
			.Title = Resources2.StringTable.GetString2(939156)
			.ShowDialog()
			' The name is trimmed and upper-cased; a cancelled dialog gives an empty name, which
			' ends the handler just below.
			fileName = Trim(UCase(.FileName))
		End With

		counter = 0
		If fileName = "" Then Exit Sub
		If System.IO.File.Exists(fileName) Then
			FlexConti.RowCount = 0
			' Loading with ';' as separator replaces the grid contents; the combos are rebuilt
			' afterwards so their entries match the new column count.
			Call CsvSupport.ExcelExport.LoadFileIntoGrid(fileName, FlexConti, True, ";"c)
			AbiComboBox.Items.Clear()
			CabComboBox.Items.Clear()
			cmbCAP.Items.Clear()
			cmbCitta.Items.Clear()
			cmbIndirizzo.Items.Clear()
			cmbIntesta.Items.Clear()
			cmbProv.Items.Clear()
			' Each combo gets one leading entry at index 0; SaveRecords subtracts 1 from the
			' selected index, so index 0 means no column and that field stays empty.
			AbiComboBox.Items.Add(Resources2.StringTable.GetString2(63552))
			CabComboBox.Items.Add(Resources2.StringTable.GetString2(63552))
			cmbCAP.Items.Add(Resources2.StringTable.GetString2(63552))
			cmbCitta.Items.Add(Resources2.StringTable.GetString2(63552))
			cmbIndirizzo.Items.Add(Resources2.StringTable.GetString2(63552))
			cmbIntesta.Items.Add(Resources2.StringTable.GetString2(63552))
			cmbProv.Items.Add(Resources2.StringTable.GetString2(63552))
			With FlexConti
				headerLine = ""
				' Column labels are 1-based while grid columns are 0-based: choosing the entry
				' built for label 3 (index 3) makes SaveRecords read TextMatrix column 2.
				For columnNumber = 1 To .Cols
					columnName = CStr(columnNumber)
					headerLine = headerLine + columnName + Resources2.StringTable.GetString2(11550)
					AbiComboBox.Items.Add(Resources2.StringTable.GetString2(157414) + columnName)
					CabComboBox.Items.Add(Resources2.StringTable.GetString2(157414) + columnName)
					cmbCAP.Items.Add(Resources2.StringTable.GetString2(157414) + columnName)
					cmbCitta.Items.Add(Resources2.StringTable.GetString2(157414) + columnName)
					cmbIndirizzo.Items.Add(Resources2.StringTable.GetString2(157414) + columnName)
					cmbIntesta.Items.Add(Resources2.StringTable.GetString2(157414) + columnName)
					cmbProv.Items.Add(Resources2.StringTable.GetString2(157414) + columnName)
				Next
				' The label row is inserted at row 0 and fixed, so file data starts at row 1; F6
				' and SaveRecords rely on this.
				.AddItem(CStr(headerLine), 0)
				.FixedRows = 1
			End With
			' Every mapping starts unassigned; until a column is chosen in cmbIntesta, SaveRecords
			' writes nothing.
			AbiComboBox.SelectedIndex = 0
			CabComboBox.SelectedIndex = 0
			cmbCAP.SelectedIndex = 0
			cmbCitta.SelectedIndex = 0
			cmbIndirizzo.SelectedIndex = 0
			cmbIntesta.SelectedIndex = 0
			cmbProv.SelectedIndex = 0
			FlexConti.Visible = True
			frameTop.Visible = True
		End If

		Exit Sub
MsgError:
		QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(560920), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
	End Sub

	Private Sub cmdRegistra_Click _
		(ByVal eventSender As System.Object, _
		 ByVal eventArgs As System.EventArgs) _
		Handles cmdRegistra.Click
		' Saving and closing happen only when this check returns True; otherwise the click does
		' nothing and the form stays open.
		If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(561048), False) = True Then
			SaveRecords()
			Me.Close()
		End If
	End Sub

	Private Sub ImportForm_KeyDown _
		(ByVal eventSender As System.Object, _
		 ByVal eventArgs As System.Windows.Forms.KeyEventArgs) _
		Handles Me.KeyDown
		Dim keyCode As Short = eventArgs.KeyCode
		Dim shiftState As Short = eventArgs.KeyData \ &H10000
		' F6 deletes the selected data row and appends a blank one, so the row count is unchanged;
		' row 0, the label row, is never removed, and any grid error is swallowed.
		If keyCode = 117 Then
			'F6
			Try
				Dim RigaCorrente As Integer = FlexConti.CurrentCell.RowIndex
				If RigaCorrente > 0 Then
					FlexConti.RemoveItem(RigaCorrente)
					FlexConti.AddItem("", -1)
				End If
				keyCode = 0
			Catch ex As Exception
			End Try
		End If
		' F10 takes the same path as the save button, including the license check.
		If keyCode = 121 Then cmdRegistra_Click(cmdRegistra, New System.EventArgs()) : keyCode = 0 'F10/Registra
		If keyCode = 27 Then Me.Close() : keyCode = 0 'ESC/EXIT
	End Sub

	Private Sub ImportForm_Load _
		(ByVal eventSender As System.Object, _
		 ByVal eventArgs As System.EventArgs) _
		Handles MyBase.Load
		' The grid and mapping frame stay hidden until cmdFile_Click loads a file.
		Call AdjustFormSize()
		With FlexConti
			.Visible = False
			.MultiSelect = False
			.SetGridStyle = 6
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
			.Font = New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular)
			.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
			.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
			.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ColumnHeadersHeight = 30
			.ColumnHeadersVisible = True
			.RowCount = 0
			.Cols = 1
			.FixedCols = 0
			.Clear()
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.IsNewTable = False
			.RowsDefaultCellStyle.BackColor = .DefaultCellStyle.BackColor
		End With
		frameTop.Visible = False
	End Sub

	Private Sub ImportForm_FormClosing _
		(ByVal eventSender As System.Object, _
		 ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) _
		Handles Me.FormClosing
		' Cancel is written back as received, so this handler does not block closing.
		Dim cancel As Boolean = eventArgs.Cancel
		Dim closeReason As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		If closeReason = System.Windows.Forms.CloseReason.UserClosing Then
		End If
		eventArgs.Cancel = cancel
	End Sub

	Private Sub SaveRecords()
		FlexConti.Visible = False
		Try
		' The table is opened and its order set before the loop, so each sx_Seek below searches by
		' that tag.
		Global.Data.BatchRunner.OpenReportLabelTextTable("SQL_OLEDB", True)
		sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
		Dim RubrCnt As String
		Dim rg As Integer
		Dim Canc As Integer, Cancellati As Integer
		' Row 0 is the label row, so reading starts at row 1; with chkIgnoraHead checked it starts
		' at row 2, skipping the file's own header line.
		rg = 1
		If chkIgnoraHead.CheckState = CheckState.Checked Then rg = rg + 1
		labeltop.Visible = True
		labelfondo.Visible = True
		ProgressBar.Visible = True
		labeltop.Text = "Registrazione piano dei conti in corso attendere..."
		ProgressBar.Value = 1
		labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
		Me.Refresh()
		Dim num_a_zr As Integer
		Dim num_a_t As Integer
		Dim last_t As Integer
		Dim i As Integer
		num_a_zr = 1
		num_a_t = Me.FlexConti.RowCount
		i = 0
		last_t = 0
		' Progress is num_a_zr over RowCount (label row included), clamped to 1..100 and redrawn
		' only when the percentage changes; e.g. row 50 of 200 gives Int(50/200*100)=25, so the
		' bar is set to 25% of Maximum. The first pass skips the update because num_a_zr is 1 and
		' i still equals last_t.
		Do While rg <= FlexConti.RowCount - 1
			If num_a_zr > 1 Or last_t <> i Then
				i = Int(num_a_zr / num_a_t * 100)
				If i = 0 Then i = 1
				If i > 100 Then i = 100
				If i <> last_t Then
					labeltop.Text = "Registrazione piano dei conti in corso attendere..."
					ProgressBar.Value = CInt(Int(i * ProgressBar.Maximum / 100))
					labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
					last_t = i
					ProgressBar.Refresh()
				End If
			End If
			Dim Indirizzo As String = ""
			Dim Intesta As String = ""
			Dim Citta1 As String = ""
			Dim Provincia1 As String = ""
			Dim Cap1 As String = ""
			Dim ABI As Object = ""
			Dim CAB As String = ""
			With Me.FlexConti
				' Each field maps combo index k to grid column k-1; index 0 yields -1 and leaves
				' the field empty.
				Canc = Val(cmbIntesta.SelectedIndex) - 1
				If Canc >= 0 Then Intesta = Trim(.TextMatrix(rg, Canc))
				Canc = Val(cmbIndirizzo.SelectedIndex) - 1
				If Canc >= 0 Then Indirizzo = Trim(.TextMatrix(rg, Canc))
				Canc = Val(cmbCitta.SelectedIndex) - 1
				If Canc >= 0 Then Citta1 = Trim(.TextMatrix(rg, Canc))
				Canc = Val(cmbProv.SelectedIndex) - 1
				If Canc >= 0 Then Provincia1 = Trim(.TextMatrix(rg, Canc))
				Canc = Val(cmbCAP.SelectedIndex) - 1
				If Canc >= 0 Then Cap1 = Trim(.TextMatrix(rg, Canc))
				Canc = Val(AbiComboBox.SelectedIndex) - 1
				If Canc >= 0 Then ABI = Trim(.TextMatrix(rg, Canc))
				Canc = Val(CabComboBox.SelectedIndex) - 1
				If Canc >= 0 Then CAB = Trim(.TextMatrix(rg, Canc))
			End With
			' Rows whose mapped holder column is empty, such as blanks added by F6, are skipped.
			' The key is ABI followed by CAB, e.g. "A1" and "B2" give "A1B2". When sx_Seek finds
			' the key, that record is overwritten; otherwise a blank record is appended first. All
			' seven fields are then replaced and committed.
			If Intesta <> "" Then
				RubrCnt = ABI + CAB
				sx_Select(Global.Data.BatchRunner.Setting142)
				If Not sx_Seek(RubrCnt) Then sx_AppendBlank()
				sx_Replace(Resources2.StringTable.GetString2(29926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Intesta)))
				sx_Replace(Resources2.StringTable.GetString2(9270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(ABI)))
				sx_Replace(Resources2.StringTable.GetString2(9280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CAB))
				sx_Replace(Resources2.StringTable.GetString2(193846), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Citta1)))
				sx_Replace(Resources2.StringTable.GetString2(193824), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Indirizzo)))
				sx_Replace(Resources2.StringTable.GetString2(193860), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Provincia1)))
				sx_Replace(Resources2.StringTable.GetString2(4880), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Cap1))
				sx_Commit()
				' The count includes updated records as well as new ones, so each repeat of a key
				' in the file adds to it.
				Cancellati = Cancellati + 1
			End If
			rg = rg + 1
			If rg > FlexConti.RowCount - 1 Then Exit Do
			num_a_zr += 1
		Loop
		' The normal path and the Catch both close all areas and restore the progress display and
		' grid before reporting.
		sx_CloseAll()
		labeltop.Visible = False
		labelfondo.Visible = False
		ProgressBar.Visible = False
		FlexConti.Visible = True
		Me.Refresh()
		QuickMastro.MsgBoxOverrides.MsgBox("Caricamento del Piano dei Conti completato" + Chr(13) + Chr(10) + "Conti Integrati : " + CStr(Cancellati) + Resources2.StringTable.GetString2(939324), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
		Catch ex As Exception
			sx_CloseAll()
			labeltop.Visible = False
			labelfondo.Visible = False
			ProgressBar.Visible = False
			FlexConti.Visible = True
			Me.Refresh()
			QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
		End Try

	End Sub


End Class
End Namespace
