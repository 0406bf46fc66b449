' Sets up a lookup form whose grid lists records and whose column layout depends on shared
' settings in AppState. The constructor fills captions and headers from StringTable, gives
' AppState fields their starting values, builds the grid through InitializeGrid and then reads
' records through the Apollo API into CachedRows. ApplyColumnVisibility later hides or shows grid
' columns. It starts from the layout InitializeGrid leaves and goes by the entity-type strings,
' ForceFullView, ActionCode and the per-column flags. HandleVisibleChanged calls ResetAndShowPanel
' only while the form is visible and no save is under way.
Imports System.Drawing.Color
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.ComponentModel
Imports SessionState
Imports Resources2
Imports Ledger.Numbering
Imports Data


Namespace AccountLookup
Partial Friend Class AccountLookupForm
    Inherits System.Windows.Forms.Form

    Public WithEvents flexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkRecordLiberi As System.Windows.Forms.CheckBox
    Public WithEvents btnAnaComune As System.Windows.Forms.Button
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar

    Public FilterByStatus As Boolean = False
    Public _isReadOnly As Boolean = False
    Dim _isCityMode As Boolean = False
    Dim _isCapMode As Boolean = False
    Public ShowFreeRecords As Boolean = False
    Dim IsSuspended As Boolean = False
    Public _allowEdit As Boolean = False
    Public _showColumn3 As Boolean = False
    Public _showColumn9 As Boolean = False
    Public _showColumn11 As Boolean = False
    ''' <summary>
    ''' Filled once, in the constructor, with one NumberingKey per record read, each holding a
    ''' trimmed Prefix and Label. If the first sx_Eof check is already nonzero, the list stays
    ''' empty.
    ''' </summary>
    Dim CachedRows As List(Of DocumentNumbering.NumberingKey) = New List(Of DocumentNumbering.NumberingKey)
    Dim _isSaving As Boolean = False
    Dim _rowCount As Integer = 0
    Dim InvocationCount As Integer = 0
    Dim _elapsedTicks As Long = -1
    Dim _isSearching As Boolean = False
    Dim _isClosing As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()

		Me.Text = StringTable.GetString2(104576)
		FrameFiltro.Text = StringTable.GetString2(192674)
		lblDescrizione.Text = StringTable.GetString2(601788)
		lblColonna.Text = StringTable.GetString2(1110802)
		lblHelp1.Text = StringTable.GetString2(193308)
		lblHelp2.Text = StringTable.GetString2(1111190)

		optShowEMAIL.Text = StringTable.GetString2(4272)
		optShowCitta.Text = StringTable.GetString2(825648)
		OptShowCap.Text = StringTable.GetString2(4880)
		OptShowProv.Text = StringTable.GetString2(184742)

		_StatusBar1_Panel1.Text = StringTable.GetString2(347086)
		_StatusBar1_Panel2.Text = StringTable.GetString2(104436)
		_StatusBar1_Panel3.Text = StringTable.GetString2(104480)

		IsSuspended = False
		' Each entity type is set only when it is Nothing, so a value assigned earlier keeps it.
		' ApplyColumnVisibility reads these strings later to choose the column layout.
		If AppState.TipoEntitaClienti1 Is Nothing Then AppState.TipoEntitaClienti1 = StringTable.GetString2(1580)
		If AppState.TipoEntitaClienti2 Is Nothing Then AppState.TipoEntitaClienti2 = StringTable.GetString2(1580)
		If AppState.TipoEntitaClienti3 Is Nothing Then AppState.TipoEntitaClienti3 = StringTable.GetString2(1580)
		If AppState.TipoEntitaClienti4 Is Nothing Then AppState.TipoEntitaClienti4 = StringTable.GetString2(1580)
		If AppState.TipoEntitaClienti5 Is Nothing Then AppState.TipoEntitaClienti5 = StringTable.GetString2(1580)
		If AppState.TipoEntitaClienti6 Is Nothing Then AppState.TipoEntitaClienti6 = StringTable.GetString2(1580)
		If AppState.TipoEntitaClienti7 Is Nothing Then AppState.TipoEntitaClienti7 = StringTable.GetString2(1580)
		If AppState.TipoEntitaConto Is Nothing Then AppState.TipoEntitaConto = StringTable.GetString2(1580)

		ActionCode = ""
		_filterDescription = ""
		AppState.StatusBarTitle = ""
		AppState.StatusBarSubTitle = ""
		_isCityMode = False

		AppState.LastKeyCode = 0
		AppState.CurrentDescription = StringTable.GetString2(30560)
		AppState.SelectedClassification = ""
		AppState.CurrentVat = ""
		AppState.SelectedColumn = ""
		AppState.ServerAddress = ""
		AppState.FormResult = ""

		IsEditing = False
		ReachedFirst = False
		ReachedLast = False
		_isCityMode = False
		IsEditing = False
		_attivitaDone = False
		ReachedFirst = False
		ReachedLast = False
		SortMode = 1

		' The grid is configured before the record loop, so its columns and headers exist whatever
		' the loop reads.
		Call InitializeGrid()

		BatchRunner.OpenReportOutputTextTable("", True)
		' Reads while sx_Eof returns 0, and sx_Skip(1) moves forward one record per pass. sx_Close
		' runs once, after the loop ends.
		Do While Apollo.ApolloAPI.sx_Eof() = 0
			Dim riga As New DocumentNumbering.NumberingKey
			riga.Prefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim()
			riga.Label = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim()
			CachedRows.Add(riga)
			Apollo.ApolloAPI.sx_Skip(1)
		Loop
		Apollo.ApolloAPI.sx_Close()

	End Sub

	''' <summary>
	''' Sets up a 23-column grid and leaves columns 0, 1, 2, 3, 9, 10, 11 and 17 visible.
	''' ApplyColumnVisibility may narrow or widen this later.
	''' </summary>
	Private Sub InitializeGrid()
		With flexConti
			.Visible = False
			.MultiSelect = False
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.FixedRows = 1
			.RowCount = 0
			' With 23 columns the indices run from 0 to 22. Widths are set only up to 20, and 21
			' and 22 stay hidden.
			.Cols = 23

			.Clear()  ' Pulisce la griglia
			.IsNewTable = True
			.DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.0!, System.Drawing.FontStyle.Regular)
			.SetGridStyle = 3
			.ColumnHeadersVisible = True

			.SortRule = ListSortDirection.Ascending
			.AllowUserToOrderColumns = False

			.ClearSelection()
			.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]


			.ColWidth(0) = 65
			.ColWidth(1) = 390
			.ColWidth(2) = 120
			.ColWidth(3) = 120
			.ColWidth(4) = 75
			.ColWidth(5) = 20
			.ColWidth(6) = 20
			.ColWidth(7) = 20
			.ColWidth(8) = 20
			.ColWidth(9) = 90
			.ColWidth(10) = 200
			.ColWidth(11) = 210
			.ColWidth(12) = 80
			.ColWidth(13) = 180
			.ColWidth(14) = 60
			.ColWidth(15) = 60
			.ColWidth(16) = 180
			.ColWidth(17) = 45
			.ColWidth(18) = 30
			.ColWidth(19) = 120
			.ColWidth(20) = 120

			' Together with the hides of 4 and 18 further down, these hidden columns keep values
			' that code can still read but the user cannot see.
			.ColHidden(5) = True
			.ColHidden(6) = True
			.ColHidden(7) = True
			.ColHidden(8) = True
			.ColHidden(12) = True
			.ColHidden(13) = True
			.ColHidden(14) = True
			.ColHidden(15) = True
			.ColHidden(16) = True
			.ColHidden(19) = True
			.ColHidden(20) = True
			.ColHidden(21) = True
			.ColHidden(22) = True

			.ColAlignment(13) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(14) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(15) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(16) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(17) = DataGridViewContentAlignment.MiddleLeft


			.HeaderTextValue(0, StringTable.GetString2(127366))
			.HeaderTextValue(1, StringTable.GetString2(28800))
			.HeaderTextValue(2, StringTable.GetString2(127380))
			.HeaderTextValue(3, StringTable.GetString2(189762))
			.HeaderTextValue(4, StringTable.GetString2(1111648))
			.HeaderTextValue(9, StringTable.GetString2(602804))
			.HeaderTextValue(10, StringTable.GetString2(557014))
			.HeaderTextValue(11, StringTable.GetString2(132118))
			.HeaderTextValue(12, StringTable.GetString2(44978))
			.HeaderTextValue(13, StringTable.GetString2(193846))
			.HeaderTextValue(14, StringTable.GetString2(116192))
			.HeaderTextValue(15, StringTable.GetString2(4880))
			.HeaderTextValue(16, StringTable.GetString2(1111664))
			.HeaderTextValue(17, StringTable.GetString2(268192))
			.HeaderTextValue(18, StringTable.GetString2(1111686))
			.HeaderTextValue(19, StringTable.GetString2(1111706))
			.HeaderTextValue(20, StringTable.GetString2(1111732))

			.HeaderTextValue(21, StringTable.GetString2(1111750))
			.HeaderTextValue(22, StringTable.GetString2(1111772))

			.ColHidden(4) = True
			.ColHidden(18) = True

			.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight

			.ExtendLastCol = False
			.ScrollTrack = True
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False
			' With ReadOnly False and EditProgrammatically, cells change only when code starts an
			' edit, never from a plain user click or keystroke.
			.EditMode = DataGridViewEditMode.EditProgrammatically
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ExtendLastCol = False

			' This runs after the headers are set, so every column that now exists is made
			' unsortable by clicking its header.
			For Each column As DataGridViewColumn In .Columns
				column.SortMode = DataGridViewColumnSortMode.NotSortable
			Next

		End With
	End Sub

	''' <summary>
	''' Runs when the check state of CheckAttivita changes. While _isSaving is True, the panel is
	''' not reset, so a save in progress is not disturbed.
	''' </summary>
	Private Sub HandleVisibleChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CheckAttivita.CheckStateChanged

		If Me.Visible = True And Not _isSaving Then
			ResetAndShowPanel()
		End If
	End Sub

	''' <summary>
	''' Any exception here is caught and discarded, so the grid keeps whatever visibility changes
	''' were made before the failure.
	''' </summary>
	Private Sub ApplyColumnVisibility()
		Try
			' Becomes True if any entity type passes its range test, or if ForceFullView is set.
			Dim isNessunasOLOClie As Boolean = False

			' Only the first character is parsed, and only 1 or 2 counts. For example, "2..."
			' gives 2, which is true. "0", "3" or a non-digit gives Val 0 or 3, which is false. An
			' empty string gives Val 0, which is false.
			If Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti1, 1)) > 0 And Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti1, 1)) < 3 Then
				isNessunasOLOClie = True
			End If
			If Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti2, 1)) > 0 And Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti2, 1)) < 3 Then
				isNessunasOLOClie = True
			End If
			If Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti3, 1)) > 0 And Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti3, 1)) < 3 Then
				isNessunasOLOClie = True
			End If
			If Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti4, 1)) > 0 And Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti4, 1)) < 3 Then
				isNessunasOLOClie = True
			End If
			If Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti5, 1)) > 0 And Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti5, 1)) < 3 Then
				isNessunasOLOClie = True
			End If
			If Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti6, 1)) > 0 And Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti6, 1)) < 3 Then
				isNessunasOLOClie = True
			End If
			If Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti7, 1)) > 0 And Val(Microsoft.VisualBasic.Left(AppState.TipoEntitaClienti7, 1)) < 3 Then
				isNessunasOLOClie = True
			End If
			' Unlike the client entries, the whole string goes to Val here. For example, "12"
			' gives 12 and fails the test, while a client entry "12" gives 1 and passes.
			If Val(AppState.TipoEntitaConto) > 0 And Val(AppState.TipoEntitaConto) < 3 Then
				isNessunasOLOClie = True
			End If
			If AppState.ForceFullView Then
				isNessunasOLOClie = True
			End If
			' When nothing qualifies, columns 3 to 20 are hidden, leaving 0, 1 and 2 visible.
			' Column 1 then fills the remaining width.
			If isNessunasOLOClie = False Then
				FramePatrimoniale.Visible = False
				With flexConti
					Dim i As Integer
					For i = 3 To 20
						.ColHidden(i) = True
					Next
					With .Columns(1)
						.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
					End With
				End With
			End If

			' The empty Then branch keeps the current layout. The Else branch can only be reached
			' when the flag is False. A nonempty ActionCode without that substring then hides 3,
			' 9, 11 and 17 and shows 12, which leaves 0, 1, 2 and 12 visible.
			If (AppState.ForceFullView Or ActionCode.Contains(StringTable.GetString2(58))) Or isNessunasOLOClie Then
			Else
				If ActionCode <> "" Then
					With Me.flexConti
						.ColHidden(3) = True
						.ColHidden(9) = True
						.ColHidden(11) = True
						.ColHidden(17) = True
						.ColHidden(12) = False
					End With
				End If
			End If
			' These flags are applied last, so they override any hiding above. For example,
			' _showColumn9 shows column 9 even after step 261 hid it.
			If _allowEdit Then
				flexConti.ColHidden(17) = False
			End If

			If _showColumn3 Then
				flexConti.ColHidden(3) = False
			End If
			If _showColumn9 Then
				flexConti.ColHidden(9) = False
			End If
			If _showColumn11 Then
				flexConti.ColHidden(11) = False
			End If

		Catch ex As Exception

		End Try

	End Sub
End Class
End Namespace
