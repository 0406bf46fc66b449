' Drives a price list lookup form whose grid, FlexConti, is shaped by InitializeGrid and filled
' through LoadFilteredRows. SearchMode starts at -1, and InitializeGrid resolves it once from a
' table record to 1 or 2; the chkCodEAN checkbox can later switch it. The form also writes its
' current pick into SessionState.AppState, so the caller reads the outcome from there and from
' ResultCode. The constructor marks the result as not confirmed; cmdMultiOK and cmdOk set the key
' code to 0 before collecting or reloading rows. Ticking multi-select is one-way: it reveals the
' tick-box column and stays on.
Namespace App.PriceLists
Partial Friend Class PriceListForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' -1 means not yet resolved. InitializeGrid checks for -1 so that the table lookup runs only
	''' once; RefreshSearchMode overwrites the value with 1 or 2.
	''' </summary>
	Private SearchMode As Integer = -1
	
	Private _lastRowIndex As Integer = -1
	
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' The form starts in the cancelled state, with ResultCode and LastKeyCode both 27. Only
		' the confirm handlers below replace 27 with 0, so closing the form any other way leaves
		' 27 for the caller.
		AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
		ShowInactive = False
		ConfirmOnSelect = False
		FrameMulti.Enabled = False
		SkipRefresh = False
		SkipSearch = False
		SkipFilter = False
		SearchMode = -1
		' Clamped to at least 1 before InitializeGrid passes the value to sx_Go.
		If DecimalPlaces < 1 Then DecimalPlaces = 1
		ResultCode = 27
		SessionState.AppState.LastKeyCode = 27
		SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
		SessionState.AppState.CurrentUnit = ""
		SessionState.AppState.CurrentVat = ""
		' Seeds the shared session code from AccountCode. cmdOk later blanks both of them.
		SessionState.AppState.CurrentCode = AccountCode
		SingleRowOnly = True
		CenterOnMainScreen()
	End Sub
#End Region 
	
	''' <summary>
	''' One handler serves all six status panels. The panel text drives a late-bound method call on
	''' a COM object that is created on every click.
	''' </summary>
	Private Sub HandleStatusLabelClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click
		Dim panel As ToolStripStatusLabel = CType(eventSender, ToolStripStatusLabel)
		Dim keyText As String
		Dim shellObject As Object = CreateObject(Resources2.StringTable.GetString2(87654), "")
		
		' Padding with three spaces before taking three characters keeps Mid safe for short text.
		' For example, "x12 all" gives "X12", and "a" gives "A  ".
		keyText = UCase(Mid(panel.Text.Trim() & Space(3), 1, 3))
		
		If keyText = Resources2.StringTable.GetString2(87684) Then CallByName(shellObject, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87714))
		
		' This branch needs the first character to match and characters 2–3 to parse as a number
		' above 0. For "X12", Val("12") is 12, and Trim drops any padding before the text is put
		' into the argument.
		If Mid(keyText, 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(keyText, 2, 2)) > 0 Then CallByName(shellObject, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87728) & Trim(keyText) & Resources2.StringTable.GetString2(87734))
		
	End Sub
	
	Public Sub EnableMultiFrame()
		
		FrameMulti.Enabled = True
		
	End Sub
	
	''' <summary>
	''' Skipped while the form is hidden, so designer or load-time state changes trigger no reload.
	''' </summary>
	Private Sub RefreshSearchMode(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkCodEAN.CheckStateChanged
		If Not Me.Visible Then Exit Sub
		
		If chkCodEAN.Checked Then
			SearchMode = 2
		Else 
			SearchMode = 1
		End If
		
		LoadFilteredRows(False, Resources2.StringTable.GetString2(1580))
		
	End Sub
	
	''' <summary>
	''' Checking the box disables it, so multi-select cannot be turned off again. It also shows
	''' column 0, the Boolean tick column that InitializeGrid keeps hidden.
	''' </summary>
	Private Sub ApplyMultiSelectLayout(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkSelMulti.CheckStateChanged
		
		DisplayOrder = 0
		
		If chkSelMulti.Checked Then
			chkSelMulti.Enabled = False
			ConfirmOnSelect = True
			DisplayOrder = 0
			FlexConti.ColHidden(0) = False
		End If
		
		' CurrentCell may be Nothing when the grid has no rows, so this check prevents a null
		' reference.
		If FlexConti.Visible And FlexConti.CurrentCell IsNot Nothing Then
			FlexConti.ShowCell(FlexConti.CurrentCell.RowIndex, 5)
			FlexConti.Focus()
		End If
		
	End Sub
	
	''' <summary>
	''' Sets both result codes to 0, which tells the caller the choice was confirmed, before
	''' CollectAllRows gathers the selection.
	''' </summary>
	Private Sub ResetPageNumber(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdMultiOK.Click
		
		ResultCode = 0
		
		SessionState.AppState.LastKeyCode = 0
		
		CollectAllRows()
		
	End Sub
	
	Public Sub InitializeGrid()
		
		If SearchMode = -1 Then
			
			' When SearchMode is still -1, reads the mode from the SEZIONE field: "T" gives 2, and
			' any other value gives 1.
			Global.Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
			
			Apollo.ApolloAPI.sx_Go(DecimalPlaces)
			
			If Apollo.ApolloAPI.sx_GetString("SEZIONE") = "T" Then
				
				SearchMode = 2
			Else
				SearchMode = 1
			End If
			
			Apollo.ApolloAPI.sx_Close()
			
		End If
		
		With FlexConti
			
			.Visible = False
			
			Dim ff As Integer
			ff = 9
			
			.SetGridStyle = 3
			
			.ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", ff - 1)
			
			.RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", ff - 1)
			
			.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", ff)
			
			.Font = New Font("Microsoft Sans Serif", ff, FontStyle.Regular)
			
			.RowCount = 0
			.FixedRows = 1
			.FixedCols = 0
			
			' The grid has 22 columns (0–21). Columns 8 and 9 get no header and always stay
			' hidden.
			.ColumnCount = 22
			
			.Clear()
			
			.ClearMergeCells(-1)
			
			' Column 0 holds Boolean tick boxes for multi-select and is hidden further down until
			' chkSelMulti is checked.
			.ColDataType(0) = GetType(Boolean)
			
			.ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
			
			.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
			
			Dim n As Integer
			For n = 10 To 21
				.ColAlignment(n) = DataGridViewContentAlignment.MiddleRight
			Next n
			
			.ColWidth(0) = 60
			.ColWidth(1) = 140
			.ColWidth(2) = 700
			.ColWidth(3) = 120
			.ColWidth(4) = 70
			.ColWidth(5) = 80
			.ColWidth(6) = 90
			.ColWidth(7) = 240
			.ColWidth(8) = 30
			.ColWidth(9) = 30
			.ColWidth(10) = 140
			.ColWidth(11) = 90
			.ColWidth(12) = 90
			.ColWidth(13) = 90
			.ColWidth(14) = 90
			.ColWidth(15) = 90
			.ColWidth(16) = 90
			.ColWidth(17) = 90
			.ColWidth(18) = 90
			.ColWidth(19) = 90
			.ColWidth(20) = 90
			.ColWidth(21) = 100
			
			' Columns 12–14 and 16–18 start hidden, and ToggleDetailColumns can reveal them.
			' Column 10 is hidden here but shown later when SearchMode is 2.
			.ColHidden(8) = True
			.ColHidden(9) = True
			.ColHidden(6) = True
			.ColHidden(7) = True
			.ColHidden(10) = True
			.ColHidden(12) = True
			.ColHidden(13) = True
			.ColHidden(14) = True
			.ColHidden(16) = True
			.ColHidden(17) = True
			.ColHidden(18) = True
			
			.HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
			.HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
			.HeaderTextValue(2, Resources2.StringTable.GetString2(44858))
			.HeaderTextValue(3, Resources2.StringTable.GetString2(28878))
			.HeaderTextValue(4, Resources2.StringTable.GetString2(48638))
			.HeaderTextValue(5, Resources2.StringTable.GetString2(31298))
			.HeaderTextValue(6, Resources2.StringTable.GetString2(48652))
			.HeaderTextValue(7, Resources2.StringTable.GetString2(46732))
			.HeaderTextValue(10, Resources2.StringTable.GetString2(46914))
			.HeaderTextValue(11, Resources2.StringTable.GetString2(46770))
			.HeaderTextValue(12, Resources2.StringTable.GetString2(46786))
			.HeaderTextValue(13, Resources2.StringTable.GetString2(46802))
			.HeaderTextValue(14, Resources2.StringTable.GetString2(46818))
			.HeaderTextValue(15, Resources2.StringTable.GetString2(46834))
			.HeaderTextValue(16, Resources2.StringTable.GetString2(46854))
			.HeaderTextValue(17, Resources2.StringTable.GetString2(46874))
			.HeaderTextValue(18, Resources2.StringTable.GetString2(46894))
			.HeaderTextValue(19, Resources2.StringTable.GetString2(46932))
			.HeaderTextValue(20, Resources2.StringTable.GetString2(47034))
			.HeaderTextValue(21, Resources2.StringTable.GetString2(122668))
			
			.ColHidden(0) = True
			
			.ColHidden(5) = True
			
			.ExtendLastCol = False
			.ScrollTrack = True
			
			If SearchMode = 2 Then .ColHidden(10) = False
			
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			
			.ExtendLastCol = False
			
			Dim myColumn As DataGridViewColumn
			' Turns off header click sorting, so rows stay in the order the loader wrote them.
			For Each myColumn In .Columns
				myColumn.SortMode = DataGridViewColumnSortMode.NotSortable
			Next myColumn
			
		End With
		
	End Sub
	
	Private Sub ToggleDetailColumns(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTutto.CheckStateChanged
		Dim t1 As Boolean
		
		t1 = True
		
		' A CheckState of 1 means Checked, which shows the extra columns. Unchecked or
		' indeterminate hides them.
		If chkTutto.CheckState = 1 Then t1 = False
		
		With FlexConti
			.ColHidden(12) = t1
			.ColHidden(13) = t1
			.ColHidden(14) = t1
			
			.ColHidden(16) = t1
			.ColHidden(17) = t1
			.ColHidden(18) = t1
		End With
		
	End Sub
	
	Private Sub ShowCompletionMessage(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdGiacenze.Click
		
		' Runs RebuildBalances, shows an information box, and then reloads the grid, so the
		' refreshed rows reflect the rebuilt data.
		Ledger.Batch.AdjustmentBatch.RebuildBalances(False, "", "", "", True, True, True, True)
		
		QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(192136), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
		
		UpdateGroupFilter()
		
		If FlexConti.Visible Then
			FlexConti.ShowCell(FlexConti.Row, 5)
			FlexConti.Focus()
		End If
		
	End Sub


	''' <summary>
	''' Blanks the current selection in both the form fields and the session, resets the search
	''' flags, and reloads the grid. Unlike cmdMultiOK, this handler leaves ResultCode unchanged.
	''' </summary>
	Private Sub ClearSearchState(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOk.Click

		SessionState.AppState.CurrentCode = ""
		AccountCode = ""
		ItemCode = ""
		
		SessionState.AppState.LastKeyCode = 0
		SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
		SessionState.AppState.CurrentUnit = ""
		SessionState.AppState.CurrentVat = ""

		_hasChanges = False
		SkipSearch = False
		SkipFilter = False
		SingleRowOnly = True
		
		UpdateGroupFilter()
		
		If FlexConti.Visible Then
			FlexConti.ShowCell(FlexConti.Row, 5)
			FlexConti.Focus()
		End If

	End Sub
	
	''' <summary>
	''' The first argument to LoadFilteredRows is True only when cmbGruppo contains non-blank text.
	''' An all-space entry counts as no group.
	''' </summary>
	Public Sub UpdateGroupFilter()
		
		If Trim(cmbGruppo.Text) <> "" Then
			LoadFilteredRows(True, Resources2.StringTable.GetString2(1580))
		Else
			LoadFilteredRows(False, Resources2.StringTable.GetString2(1580))
		End If
		
	End Sub
End Class
End Namespace
