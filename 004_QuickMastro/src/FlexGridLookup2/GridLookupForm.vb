' Presents a lookup list in the FlexConti grid and hands the chosen row back to the caller through
' public fields. The constructor lays out eight columns, the last one hidden. Each time the form
' is activated, the grid is sorted and positioned on the row matching SearchText. Enter,
' double-click, Escape and the close box all go through CloseForm, which copies the current row
' into the Selected fields and closes the form. ResultKey tells the caller how the form ended: 0
' for a pick, 27 for a cancel.
Namespace FlexGridLookup2
Friend Partial Class GridLookupForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the last key code seen. It is 0 after Enter or a double-click and 27 after Escape or
	''' the close box.
	''' </summary>
	Public ResultKey As Short
	''' <summary>
	''' Read on every activation to choose both the sort column and the row to show.
	''' </summary>
	Public SearchText As String
	Public ReservedText As String
	Public ExtraText As String
	''' <summary>
	''' Filled by CloseForm: Code, Description, Category and Location come from columns 0 to 3, Ft,
	''' Balance and Rate from columns 4 to 6, and HiddenId from hidden column 7.
	''' </summary>
	Public SelectedCategory As String
	Public SelectedCode As String
	Public SelectedDescription As String
	Public SelectedLocation As String
	Public SelectedHiddenId As String
	Public SelectedFt As Double
	Public SelectedBalance As Double
	Public SelectedRate As Double

	Private Sub frmComboImp_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' A grid holding a single row is left unsorted and unpositioned.
		If FlexConti.RowCount = 1 Then Exit Sub
		Dim XR As Integer
		Dim C_CONTI As String = Trim(SearchText)
		' Numeric text such as "123" sorts and searches column 0. Text such as "ABC", and also
		' "0", gives Val 0, so it sorts and searches column 1.
		If Val(C_CONTI) = 0 Then
			With FlexConti
				.ColSel = 1
				.Col = 1
				.RowSel = 0
				.Row = 0
				.Visible = False
				.Sort(.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
				.Visible = True
				XR = .FindRow(C_CONTI, -1, 1, False, False)
			End With
		Else
			With FlexConti
				.ColSel = 0
				.Col = 0
				.RowSel = 0
				.Row = 0
				.Visible = False
				.Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
				.Visible = True
				XR = .FindRow(C_CONTI, -1, 0, False, False)
			End With
		End If
		' A FindRow result of 0 or less falls back to showing row 1.
		If XR > 0 Then
			With FlexConti
				.Row = XR
				.RowSel = XR
				.ShowCell(XR, 0)
			End With
		Else
			With FlexConti
				.Row = 1
				.RowSel = 1
				.ShowCell(1, 0)
			End With
		End If
		FlexConti.Focus()
	End Sub

	''' <summary>
	''' Run once from the constructor; CloseForm depends on the eight-column order set here.
	''' </summary>
	Private Sub InitGriglia()
		ResultKey = 0
		With FlexConti
			.Visible = False
			.MultiSelect = False
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.FixedRows = 1
			.RowCount = 0
			.Cols = 8
			.Clear()
			.IsNewTable = True
			.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
			.SetGridStyle = 3
			.ColumnHeadersVisible = True
			.SortRule = System.ComponentModel.ListSortDirection.Ascending
			.AllowUserToOrderColumns = False
			.EditMode = DataGridViewEditMode.EditProgrammatically
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect
			.ClearSelection() ' CtlMultiSelect senza questa si mantiene ancora la riga selezionata quando cambio font
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			.ColWidth(0) = 90
			.ColWidth(1) = 90
			.ColWidth(2) = 320
			.ColWidth(3) = 380
			.ColWidth(4) = 90
			.ColWidth(5) = 90
			.ColWidth(6) = 90
			.ColWidth(7) = 70
			' The hidden column is still read by CloseForm and sorted by F5.
			.ColHidden(7) = True

			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft

			.ColDataType(0) = GetType(DateTime)
			.ColDataType(1) = GetType(DateTime)

			.HeaderTextValue(0, "Data/Ora")
			.HeaderTextValue(1, "Codice")
			.HeaderTextValue(2, "Articolo")
			.HeaderTextValue(3, "Pezzo")
			.HeaderTextValue(4, "FT")
			.HeaderTextValue(5, "Giacenza")
			.HeaderTextValue(6, "Impegnato")
			.HeaderTextValue(7, "ID")
		End With
		FlexConti.Visible = True
	End Sub

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
		AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
		InitGriglia()
	End Sub

	''' <summary>
	''' Handles clicks on all five status bar panels. The dictionary it works on is created fresh on
	''' every click.
	''' </summary>
	Private Sub frmComboImp_Formatcoal(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click
		Dim Swhat As System.Windows.Forms.ToolStripStatusLabel = DirectCast(sender, System.Windows.Forms.ToolStripStatusLabel)
		Dim NomePannello As Object
		Dim MyTb As Object

		MyTb = CreateObject("Scripting.Dictionary")

		' Padding with three spaces makes Mid always return three characters, so "M5" becomes "M5
		' " and Val("5 ") gives 5.
		NomePannello = UCase(Mid(Swhat.Text.Trim & Space(3), 1, 3))
		If NomePannello = "UTE" Then MyTb.RemoveAll("")
		If Mid(NomePannello, 1, 1) = "M" And Val(Mid(NomePannello, 2, 2)) > 0 Then
			MyTb.RemoveAll("" & Trim(NomePannello) & "")
		End If
	End Sub

	Private Sub frmComboImp_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Every key is recorded first; Enter and Escape then overwrite the value.
		ResultKey = KeyCode
		Dim XR As Object
		Dim C_LETTERA As Object
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Return
				ResultKey = 0
				Call CloseForm()
				Exit Sub
			Case System.Windows.Forms.Keys.Escape
				ResultKey = 27
				Call CloseForm()
				Exit Sub
			' F2, F4 and F5 sort by columns 0, 1 and 7 and then reach the letter check. Their key
			' codes (113, 115, 116) fall outside 65 to 90, so no search runs.
			Case System.Windows.Forms.Keys.F2
				With FlexConti
					.ColSel = 0
					.Col = 0
					.RowSel = 0
					.Row = 0
					.Visible = False
					.Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
					.Visible = True
				End With
			Case System.Windows.Forms.Keys.F4
				With FlexConti
					.ColSel = 1
					.Col = 1
					.RowSel = 0
					.Row = 0
					.Visible = False
					.Sort(.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
					.Visible = True
				End With
			Case System.Windows.Forms.Keys.F5
				With FlexConti
					.ColSel = 7
					.Col = 7
					.RowSel = 0
					.Row = 0
					.Visible = False
					.Sort(.Columns(7), System.ComponentModel.ListSortDirection.Ascending)
					.Visible = True
				End With
			Case System.Windows.Forms.Keys.F3
		End Select
		C_LETTERA = Chr(KeyCode)
		' For A to Z, Chr gives the capital letter and Val of a letter is 0, so the search runs in
		' column 1.
		If KeyCode >= 65 And KeyCode <= 90 Then
			If Val(C_LETTERA) = 0 Then
				XR = FlexConti.FindRow(C_LETTERA, -1, 1, False, False)
			Else
				XR = FlexConti.FindRow(C_LETTERA, -1, 0, False, False)
			End If
			If XR > 0 Then
				FlexConti.Row = XR
				FlexConti.RowSel = XR
				FlexConti.ShowCell(XR, 0)
			End If
		End If
	End Sub

	Private Sub frmComboImp_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' The close box is treated like Escape, but the current row is still copied. Cancel is
		' written back unchanged.
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
			ResultKey = 27
			CloseForm()
		End If
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub CloseForm()
		With Me.FlexConti
			' When Row is not a data row (an empty list), nothing is copied and the form stays open.
			If .Row >= 0 And .Row < .RowCount Then
				.Col = 0 : SelectedCode = .TextValue
				.Col = 1 : SelectedDescription = .TextValue
				.Col = 2 : SelectedCategory = .TextValue
				.Col = 3 : SelectedLocation = .TextValue
				' CDbl raises an exception when a cell in columns 4 to 6 is empty or not numeric,
				' which leaves the form open with the earlier fields already set.
				.Col = 4 : SelectedFt = CDbl(.TextValue)
				.Col = 5 : SelectedBalance = CDbl(.TextValue)
				.Col = 6 : SelectedRate = CDbl(.TextValue)
				.Col = 7 : SelectedHiddenId = .TextValue
				Me.Visible = False
				Me.Close()
			End If
		End With
	End Sub

	Private Sub FlexConti_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexConti.DoubleClick
		' With no current row a double-click does nothing.
		If FlexConti.Row < 0 Then Exit Sub
		ResultKey = 0
		CloseForm()
	End Sub
End Class
End Namespace
