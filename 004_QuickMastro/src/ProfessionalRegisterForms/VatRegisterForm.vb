' Builds a period register from accounting records into the flexINCPG grid, then writes it to
' spreadsheet sheets or to a file. It also gathers summary figures from three other report forms.
' BuildRegister drives the work. For one or two passes, one per group code, it configures the
' grid, has LoadRegisterData read and filter records through the sx_ cursor calls into delimited
' rows, and sorts them. It then copies the rows into a freshly laid-out export grid with a totals
' row. After that it calls AccumulateTotals and reads the total rows of the collections, conti and
' payments reports, and may add a second section from flexGridTmp. The public fields carry the
' period and layout options and are read by BuildRegister, so they must be set before it runs.
Option Strict Off
Option Explicit On

Imports UC_FLEXGRID
Imports Accounting.BalanceReports
Imports Activation
Imports AmountTools
Imports App.AccountingReports
Imports ClinicLedger
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports DocumentLauncher
Imports Formatting
Imports RecordStore
Imports Resources2
Imports SessionState

Namespace ProfessionalRegisterForms
Partial Friend Class VatRegisterForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Period start value. LoadRegisterData slices characters 7-10, 4-5 and 1-2 of it into a seek
	''' key, and the collections, conti and payments reports receive it as their start filter, so it
	''' is expected in a DD/MM/YYYY-shaped form.
	''' </summary>
	Public _clientKey As Object
	''' <summary>
	''' Period end value, passed to the record loader and the three summary reports; cmdXLS_Click
	''' also takes characters 1-2, 4-5 and 7-10 of it for the suggested file name.
	''' </summary>
	Public _periodDate As String
	''' <summary>
	''' BuildRegister starts the shared sheet page counter at this value minus one, so a limit of 50
	''' starts pageNumber at 49 before the first SaveGridToSheet call.
	''' </summary>
	Public _rowLimit As Short
	Public _includePageNumbers As Boolean
	''' <summary>
	''' When set, the export grid gets columns 13 and 14 with their totals, and LoadRegisterData
	''' stops excluding the two document types it otherwise drops.
	''' </summary>
	Public _extendedLayout As Boolean
	Public _isBusy As Boolean
	Public _includeCancelled As Boolean

	Private _pageTotal As Short


	''' <summary>
	''' When False, column 1 of every exported row is replaced by a running number starting at
	''' _startNumber, and the column takes a different header.
	''' </summary>
	Public _useDocumentNumber As Boolean
	Public _isDraft As Boolean

	''' <summary>
	''' First value of that running number; it restarts from here on each pass of BuildRegister.
	''' </summary>
	Public _startNumber As Short
	Public _includeSummary As Boolean
	Public _showPercent As Boolean
	Public _filterCode As String
	Public _isFinalPeriod As Boolean
	Public _reportTitle As String

	''' <summary>
	''' Loads the designer controls, sizes the form to the screen and applies theming. It also gives
	''' the amount columns 6, 7, 8, 11, 13 and 14 a decimal type and a comma separator, matching the
	''' columns BuildRegister later sums.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		_isBusy = False
		ResizeToScreen()
		AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
		AppHelpers.StyleStatusBar(StatusBar1)
		With flexINCPG
			.DecimalSeparator = ","
			Call .set_ColDataType(6, GetType(System.Decimal))
			Call .set_ColDataType(7, GetType(System.Decimal))
			Call .set_ColDataType(8, GetType(System.Decimal))

			Call .set_ColDataType(11, GetType(System.Decimal))
			Call .set_ColDataType(13, GetType(System.Decimal))
			Call .set_ColDataType(14, GetType(System.Decimal))
		End With
	End Sub

	''' <summary>
	''' Empties flexINCPG: the grid is hidden while its rows are cleared and RowCount is reset to
	''' zero, then shown again.
	''' </summary>
	Sub ClearGrid()
		Me.flexINCPG.Visible = False
		Me.flexINCPG.Clear()
		Me.flexINCPG.RowCount = 0
		Me.flexINCPG.Visible = True
	End Sub


	''' <summary>
	''' Makes the form 50 pixels smaller than the main screen in both directions, caps the width at
	''' 1600, then positions it through PositionForm.
	''' </summary>
	Private Sub ResizeToScreen()
		Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 50

		Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
		If Me.Width > 1600 Then
			Me.Width = 1600


		End If
		Dim tmpRect As Rectangle
		tmpRect = AppUtilities.PositionForm((Me), 0, 0, True)


	End Sub

    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape (code 27) closes the form; a key code of 0 is written back and marked handled.
    ''' </summary>
    Private Sub Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 27 Then Me.Close()
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	''' <summary>
	''' Opens the document whose identifier sits in column 3 of the grid's current row.
	''' </summary>
	Private Sub OpenSelectedDocument()
		Dim ULTIMO As String
		Dim ULTIMO_ID As String

		With flexINCPG
			.Col = 3
			ULTIMO_ID = Trim(.Text)
		End With


		' Val of the trimmed text decides. A positive or negative number is passed to
		' OpenDocumentLoop as text, while zero, an empty cell or non-numeric text opens nothing.
		If Val(ULTIMO_ID) > 0 Then
			ULTIMO = ULTIMO_ID
			DocumentDispatcher.OpenDocumentLoop((ULTIMO))
		Else
            If Val(ULTIMO_ID) < 0 Then DocumentDispatcher.OpenDocumentLoop((ULTIMO_ID))
        End If

    End Sub


	''' <summary>
	''' Main entry point. Print_TIPO chooses the wide layout when it equals entry 291222.
	''' TIPO_GRUPPO names one group, or both groups in two passes for entry 291232. ToXLS exports
	''' through the save dialog and stops after the first pass. bPrimaRiga enables the flexGridTmp
	''' section, and CLIPBOARD chooses how that section is written. sQuery and RowTotal go to
	''' SaveGridToSheet; RowTotal is incremented once per saved grid, so the caller sees the running
	''' count.
	''' </summary>
	Public Sub BuildRegister(ByVal Print_TIPO As String, ByVal ToXLS As Boolean, ByVal CLIPBOARD As Boolean, ByVal TIPO_GRUPPO As String, Optional ByVal bPrimaRiga As Boolean = False, Optional ByVal sQuery As String = "", Optional ByRef RowTotal As Integer = 0)

		Dim pageCountText, lastPageText, firstPageText As String
		Dim extraPages As Integer = 0
		Dim paymentsBalance, paymentsOther, paymentsPaid, paymentsTotal, contiNet, collectionsNet As Decimal
		Dim contiDeducted As Decimal = 0
		Dim contiAmount, contiExtra, collectionsBalance, collectionsOther, collectionsPaid, collectionsTotal As Decimal
		Dim paymentsRow, totalRow As Integer
		Dim otherSecondaryNet, ownSecondaryNet, otherPrimaryNet, ownPrimaryNet As Decimal
		Dim textCol11, textCol8, textCol14, textCol13, rowText, numberHeader, highlightColor, companyHeader, periodTitle As String
		Dim passIndex As Integer
		Dim filterStart, reportKey, filterTo, filterFrom, cityName, postCode, companyAddress, taxCode, vatNumber, companyName As String
		Dim passCount As Short = 0

		' Nothing runs unless the license check for entry 671436 passes; otherwise the method
		' returns with the grid untouched.
		If LicenseChecks.IsFieldEditable(StringTable.GetString2(671436), False) Then
			Dim loadedCount As Short
			Dim rowLimit, pagesBefore, docNumber As Integer
			Dim tmpRowCount As Short
			Dim otherSecondaryFlaggedTax, ownPrimaryFlaggedTax, ownSecondaryFlaggedTax, ownSecondaryTax, ownPrimaryTax, otherSecondaryTax, otherPrimaryTax, otherPrimaryFlaggedTax As Decimal
			Dim otherPrimaryFlaggedAmount, otherPrimaryShare, ownPrimaryShare, otherSecondaryAmount, ownSecondaryAmount, ownPrimaryAmount, otherPrimaryAmount, ownSecondaryShare As Decimal
			Dim otherSecondaryShare, ownPrimaryFlaggedAmount, ownSecondaryFlaggedAmount, otherSecondaryFlaggedAmount As Decimal
			Dim totalCol14, totalCol7, totalCol6, totalCol13, totalCol8, totalCol11 As Decimal
			Dim textCol6, textCol7 As String
			Dim colIndex, rowIndex As Integer

			BatchRunner.RunUnorderedBatch("", True)
			' Reads the identifying fields of the first record of the table opened by
			' RunUnorderedBatch into the header strings. The table is closed before the register
			' tables are opened.
			Apollo.ApolloAPI.sx_Go(1)
			companyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
			vatNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
			taxCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
			companyAddress = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
			postCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
			cityName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
			Apollo.ApolloAPI.sx_Close()

			' periodTitle joins the period start and end; companyHeader joins tax code, VAT
			' number, address, post code and city with fixed separators from the string table.
			periodTitle = StringTable.GetString2(671020) + _clientKey + StringTable.GetString2(533510) + _periodDate
			companyHeader = StringTable.GetString2(104150) & taxCode & StringTable.GetString2(104164) & vatNumber & StringTable.GetString2(59918) & companyAddress & StringTable.GetString2(480) & postCode & StringTable.GetString2(480) & cityName

			Dim headerLeft As String = ""
			Dim companyLine As String = Trim(AppState.SpacerThirty) & StringTable.GetString2(2238) & companyHeader
			Dim titleText As String = StringTable.GetString2(671466) & periodTitle
			' passCount is still 0 here, so the title variant depends only on whether TIPO_GRUPPO
			' is the 342 or the 94 group; the combined value keeps the default title from entry
			' 671466.
			If TIPO_GRUPPO = StringTable.GetString2(342) And passCount < 2 Then titleText = StringTable.GetString2(671552) & periodTitle
			If TIPO_GRUPPO = StringTable.GetString2(94) And passCount < 2 Then titleText = StringTable.GetString2(671614) & periodTitle
			Dim headerRight As String = ""
			Dim footerLeft As String = ""
			Dim footerRight As String = ""
			Dim newSheet As Boolean = True

			' One pass normally; the combined group value gives two passes, the first run as the
			' 342 group and the second as the 94 group.
			passCount = 1
			If TIPO_GRUPPO = StringTable.GetString2(291232) Then passCount = 2

			loadedCount = 0
			filterFrom = ""
			filterTo = Space(10)
			reportKey = StringTable.GetString2(233792)
			filterStart = CStr(0)

			' Cleared once before the loop; each pass clears flexINCPG again, so rows do not carry
			' over from one group to the next.
			flexINCPG.Visible = False
			flexINCPG.Clear()
			flexINCPG.RowCount = 0

			rowLimit = _rowLimit
			' Page counter shared by every SaveGridToSheet call across both passes. Each call
			' reports the next page through its last argument, which is copied back into
			' pageNumber.
			Dim pageNumber As Integer = rowLimit - 1
			pagesBefore = 0

			For passIndex = 1 To passCount
				' flexGridTmp is recreated per pass, so the optional section only holds rows for
				' the current group.
				flexGridTmp = New UC_DataGridView
				flexINCPG.Clear()
				flexINCPG.RowCount = 0

				If passCount = 2 Then
					If passIndex = 1 Then
						TIPO_GRUPPO = StringTable.GetString2(342)
					Else
						TIPO_GRUPPO = StringTable.GetString2(94)
					End If
				End If

				Dim collectionsReport As New ReportForm
				Dim exportGrid As UC_DataGridView
				Dim formatter As QuickMastro.DateFormatter
				Dim exportRowCount As Integer
				Dim contiReport As ContiReportForm
				Dim paymentsReport As ReportForm

				' With bPrimaRiga, the collectionsReport form fills flexGridTmp with collections
				' for the 342 group or payments for the 94 group. The form is used only for this
				' until it is rebuilt further down.
				If bPrimaRiga Then
					If TIPO_GRUPPO = StringTable.GetString2(342) Then
						collectionsReport.LoadCollectionsGrid(flexGridTmp)
					End If
					If TIPO_GRUPPO = StringTable.GetString2(94) Then
						collectionsReport.LoadPaymentsGrid(flexGridTmp)
					End If
				End If

				' Resets the grid to 19 columns with one fixed header row. Columns 0 and 2 hold
				' dates and column 1 integers, and column 18 is hidden but still used as the third
				' sort key.
				With flexINCPG
					.AllowUserToOrderColumns = False
					.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
					.ReadOnly = False
					.MultiSelect = False
					.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
					.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
					.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
					.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
					.DefaultCellStyle.BackColor = System.Drawing.Color.White
					.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9)
					.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9)
					.IsNewTable = False
					.FixedCols = 0
					.FixedRows = 1
					.Cols = 19
					.SetGridStyle = 0
					Call .set_ColDataType(0, GetType(System.DateTime))
					Call .set_ColDataType(1, GetType(Integer))
					Call .set_ColDataType(2, GetType(System.DateTime))
					.ColumnHeadersHeight = 32
					.RowTemplate.Height = 24
					.set_ColHidden(18, True)
				End With

				' Fills flexINCPG with one row per accepted record; loadedCount is reset to 0
				' inside the call.
				LoadRegisterData(flexINCPG, loadedCount, filterFrom, filterTo, filterStart, _rowLimit, TIPO_GRUPPO)

				' In the wide layout, the party details that LoadRegisterData placed in column 8
				' are moved to column 12 and column 8 is blanked. The grid is then passed to
				' LoadStatementGrid together with the form's option fields.
				If Print_TIPO = StringTable.GetString2(291222) Then
					For rowIndex = 0 To flexINCPG.RowCount - 1
						flexINCPG.set_TextMatrix(rowIndex, 12, flexINCPG.get_TextMatrix(rowIndex, 8))
						flexINCPG.set_TextMatrix(rowIndex, 8, StringTable.GetString2(480))
					Next
					LedgerOperations.LoadStatementGrid(flexINCPG, CStr(_clientKey), _periodDate, _extendedLayout, _isBusy, _includeCancelled, _includeSummary, _showPercent, TIPO_GRUPPO, _isFinalPeriod)
				End If

				With flexINCPG
					If Not (.RowCount - 1 < 0) Then .Visible = False
					' Sorts ascending on column 0, then 1, then 18; the grid is hidden first only
					' when it has rows, and shown again afterwards.
					.Sort_Manuale(New Integer() {0, 1, 18}, System.ComponentModel.ListSortDirection.Ascending, 0)
					.Visible = True
				End With

				' Export-only path. The grid gets decimal types and headers for the chosen layout,
				' and cmdXLS_Click shows the save dialog and writes the file. Exit For then ends
				' the pass loop, so with two passes only the first group is exported, and no
				' totals, sheets or summaries are produced.
				If ToXLS Then
					If Print_TIPO = StringTable.GetString2(291222) Then
						With flexINCPG
							.DecimalSeparator = ","
							Call .set_ColDataType(6, GetType(System.Decimal))
							Call .set_ColDataType(7, GetType(System.Decimal))
							Call .set_ColDataType(8, GetType(System.Decimal))
							Call .set_ColDataType(11, GetType(System.Decimal))
							Call .set_ColDataType(13, GetType(System.Decimal))
							Call .set_ColDataType(14, GetType(System.Decimal))
							.HeaderTextValue(0, StringTable.GetString2(259062))
							.HeaderTextValue(1, StringTable.GetString2(671680))
							.HeaderTextValue(2, StringTable.GetString2(122626))
							.HeaderTextValue(3, StringTable.GetString2(518532))
							.HeaderTextValue(4, StringTable.GetString2(518552))
							.HeaderTextValue(5, StringTable.GetString2(671700))
							.HeaderTextValue(6, StringTable.GetString2(671746))
							.HeaderTextValue(7, StringTable.GetString2(671774))
							.HeaderTextValue(8, StringTable.GetString2(30032))
							.HeaderTextValue(9, StringTable.GetString2(1458))
							.HeaderTextValue(10, StringTable.GetString2(671804))
							.HeaderTextValue(11, StringTable.GetString2(671814))
							.HeaderTextValue(12, StringTable.GetString2(193824))
							.HeaderTextValue(13, StringTable.GetString2(671846))
							.HeaderTextValue(14, StringTable.GetString2(671886))
						End With
					Else
						With flexINCPG
							.DecimalSeparator = ","
							Call .set_ColDataType(6, GetType(System.Decimal))
							Call .set_ColDataType(7, GetType(System.Decimal))
							Call .set_ColDataType(8, GetType(System.Decimal))
							.HeaderTextValue(0, StringTable.GetString2(259062))
							.HeaderTextValue(1, StringTable.GetString2(671680))
							.HeaderTextValue(2, StringTable.GetString2(122626))
							.HeaderTextValue(3, StringTable.GetString2(518532))
							.HeaderTextValue(4, StringTable.GetString2(518552))
							.HeaderTextValue(5, StringTable.GetString2(671700))
							.HeaderTextValue(6, StringTable.GetString2(671746))
							.HeaderTextValue(7, StringTable.GetString2(671774))
							.HeaderTextValue(8, StringTable.GetString2(30032))
							.HeaderTextValue(9, StringTable.GetString2(193824))
						End With
					End If
					cmdXLS_Click(cmdXLS, New System.EventArgs())
					collectionsReport.Dispose()
					Exit For
				End If

				highlightColor = CStr(RGB(237, 227, 227))

				totalCol6 = 0
				totalCol7 = 0
				totalCol13 = 0
				totalCol14 = 0
				totalCol11 = 0
				totalCol8 = 0

				' Running number for column 1 when _useDocumentNumber is False.
				docNumber = _startNumber

				' The export grid copies flexINCPG's setup through Clone and is then emptied, so
				' only the rows rebuilt below reach the sheet.
				exportGrid = New UC_DataGridView
				exportGrid.Clone(flexINCPG)
				With exportGrid
					.RowCount = 0

					' Column 1 takes header entry 671926 when stored document numbers are kept,
					' and entry 518428 for the running number.
					numberHeader = StringTable.GetString2(671926)
					If Not _useDocumentNumber Then numberHeader = StringTable.GetString2(518428)

					' Column layouts: wide extended gives 15 columns, wide normal 13, and the
					' plain layout 9 with wider text columns 4, 5 and 8. Widths, alignments,
					' headers and decimal types must stay in step with the cell order built in the
					' row loop below.
					If Print_TIPO = StringTable.GetString2(291222) Then
						If _extendedLayout Then
							.Cols = 15
							Call .set_ColWidth(0, 60)
							Call .set_ColAlignment(0, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(1, 45)
							Call .set_ColAlignment(1, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(2, 60)
							Call .set_ColAlignment(2, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(3, 50)
							Call .set_ColAlignment(3, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(4, 275)
							Call .set_ColAlignment(4, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
							Call .set_ColWidth(5, 240)
							Call .set_ColAlignment(5, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
							Call .set_ColWidth(6, 85)
							Call .set_ColAlignment(6, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(7, 85)
							Call .set_ColAlignment(7, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(8, 85)
							Call .set_ColAlignment(8, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(9, 45)
							Call .set_ColAlignment(9, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(10, 45)
							Call .set_ColAlignment(10, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(11, 85)
							Call .set_ColAlignment(11, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(12, 160)
							Call .set_ColAlignment(12, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
							Call .set_ColWidth(13, 85)
							Call .set_ColAlignment(13, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(14, 85)
							Call .set_ColAlignment(14, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							.HeaderTextValue(0, StringTable.GetString2(259062))
							.HeaderTextValue(1, numberHeader)
							.HeaderTextValue(2, StringTable.GetString2(122626))
							.HeaderTextValue(3, StringTable.GetString2(518532))
							.HeaderTextValue(4, StringTable.GetString2(518552))
							.HeaderTextValue(5, StringTable.GetString2(671700))
							.HeaderTextValue(6, StringTable.GetString2(671746))
							.HeaderTextValue(7, StringTable.GetString2(671774))
							.HeaderTextValue(8, StringTable.GetString2(30032))
							.HeaderTextValue(9, StringTable.GetString2(1458))
							.HeaderTextValue(10, StringTable.GetString2(671804))
							.HeaderTextValue(11, StringTable.GetString2(671814))
							.HeaderTextValue(12, StringTable.GetString2(193824))
							.HeaderTextValue(13, StringTable.GetString2(671846))
							.HeaderTextValue(14, StringTable.GetString2(671886))
							.DecimalSeparator = ","
							Call .set_ColDataType(6, GetType(System.Decimal))
							Call .set_ColDataType(7, GetType(System.Decimal))
							Call .set_ColDataType(8, GetType(System.Decimal))
							Call .set_ColDataType(13, GetType(System.Decimal))
							Call .set_ColDataType(14, GetType(System.Decimal))
						Else
							.Cols = 13
							Call .set_ColWidth(0, 60)
							Call .set_ColAlignment(0, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(1, 45)
							Call .set_ColAlignment(1, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(2, 60)
							Call .set_ColAlignment(2, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(3, 50)
							Call .set_ColAlignment(3, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(4, 280)
							Call .set_ColAlignment(4, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
							Call .set_ColWidth(5, 240)
							Call .set_ColAlignment(5, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
							Call .set_ColWidth(6, 85)
							Call .set_ColAlignment(6, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(7, 85)
							Call .set_ColAlignment(7, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(8, 85)
							Call .set_ColAlignment(8, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(9, 45)
							Call .set_ColAlignment(9, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(10, 45)
							Call .set_ColAlignment(10, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
							Call .set_ColWidth(11, 85)
							Call .set_ColAlignment(11, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
							Call .set_ColWidth(12, 170)
							Call .set_ColAlignment(12, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
							.HeaderTextValue(0, StringTable.GetString2(259062))
							.HeaderTextValue(1, numberHeader)
							.HeaderTextValue(2, StringTable.GetString2(122626))
							.HeaderTextValue(3, StringTable.GetString2(518532))
							.HeaderTextValue(4, StringTable.GetString2(518552))
							.HeaderTextValue(5, StringTable.GetString2(671700))
							.HeaderTextValue(6, StringTable.GetString2(671746))
							.HeaderTextValue(7, StringTable.GetString2(671774))
							.HeaderTextValue(8, StringTable.GetString2(30032))
							.HeaderTextValue(9, StringTable.GetString2(1458))
							.HeaderTextValue(10, StringTable.GetString2(671804))
							.HeaderTextValue(11, StringTable.GetString2(671814))
							.HeaderTextValue(12, StringTable.GetString2(193824))
							.DecimalSeparator = ","
							Call .set_ColDataType(6, GetType(System.Decimal))
							Call .set_ColDataType(7, GetType(System.Decimal))
							Call .set_ColDataType(8, GetType(System.Decimal))
						End If
					Else
						.Cols = 9
						Call .set_ColWidth(0, 60)
						Call .set_ColAlignment(0, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
						Call .set_ColWidth(1, 50)
						Call .set_ColAlignment(1, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
						Call .set_ColWidth(2, 60)
						Call .set_ColAlignment(2, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
						Call .set_ColWidth(3, 50)
						Call .set_ColAlignment(3, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
						Call .set_ColWidth(4, 390)
						Call .set_ColAlignment(4, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
						Call .set_ColWidth(5, 400)
						Call .set_ColAlignment(5, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
						Call .set_ColWidth(6, 85)
						Call .set_ColAlignment(6, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
						Call .set_ColWidth(7, 85)
						Call .set_ColAlignment(7, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
						Call .set_ColWidth(8, 250)
						Call .set_ColAlignment(8, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
						.HeaderTextValue(0, StringTable.GetString2(259062))
						.HeaderTextValue(1, numberHeader)
						.HeaderTextValue(2, StringTable.GetString2(122626))
						.HeaderTextValue(3, StringTable.GetString2(518532))
						.HeaderTextValue(4, StringTable.GetString2(518552))
						.HeaderTextValue(5, StringTable.GetString2(671700))
						.HeaderTextValue(6, StringTable.GetString2(671746))
						.HeaderTextValue(7, StringTable.GetString2(671774))
						.HeaderTextValue(8, StringTable.GetString2(193824))
						.DecimalSeparator = ","
						Call .set_ColDataType(6, GetType(System.Decimal))
						Call .set_ColDataType(7, GetType(System.Decimal))
					End If
					.ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
				End With

				' Copies each flexINCPG row into the export grid as one delimited string and sums
				' the amount columns on the way. Empty cells are skipped, so ParseDecimal is never
				' given blank text.
				For rowIndex = 0 To flexINCPG.RowCount - 1
					rowText = ""
					If Trim(flexINCPG.get_TextMatrix(rowIndex, 6)) <> "" Then
						totalCol6 = totalCol6 + AmountFormatter.ParseDecimal(Trim(flexINCPG.get_TextMatrix(rowIndex, 6)))
					End If
					If Trim(flexINCPG.get_TextMatrix(rowIndex, 7)) <> "" Then
						totalCol7 = totalCol7 + AmountFormatter.ParseDecimal(Trim(flexINCPG.get_TextMatrix(rowIndex, 7)))
					End If
					If Print_TIPO = StringTable.GetString2(291222) Then
						' Columns 8 and 11 are summed only when IsFormattedCode accepts the text,
						' so other text placed there stays out of the totals.
						If Trim(flexINCPG.get_TextMatrix(rowIndex, 8)) <> "" And AppHelpers.IsFormattedCode(Trim(flexINCPG.get_TextMatrix(rowIndex, 8))) Then
							totalCol8 = totalCol8 + AmountFormatter.ParseDecimal(Trim(flexINCPG.get_TextMatrix(rowIndex, 8)))
						End If
						If Trim(flexINCPG.get_TextMatrix(rowIndex, 11)) <> "" And AppHelpers.IsFormattedCode(Trim(flexINCPG.get_TextMatrix(rowIndex, 11))) Then
							totalCol11 = totalCol11 + AmountFormatter.ParseDecimal(Trim(flexINCPG.get_TextMatrix(rowIndex, 11)))
						End If
						If Trim(flexINCPG.get_TextMatrix(rowIndex, 13)) <> "" Then
							totalCol13 = totalCol13 + AmountFormatter.ParseDecimal(Trim(flexINCPG.get_TextMatrix(rowIndex, 13)))
						End If
						If Trim(flexINCPG.get_TextMatrix(rowIndex, 14)) <> "" Then
							totalCol14 = totalCol14 + AmountFormatter.ParseDecimal(Trim(flexINCPG.get_TextMatrix(rowIndex, 14)))
						End If
					End If

					' Every column of flexINCPG is written, each followed by the entry 11550
					' separator, the same delimiter LoadRegisterData uses for its rows.
					For colIndex = 0 To flexINCPG.Cols - 1
						' Column 1 gets docNumber formatted by entry 103462 instead of the stored
						' value; with _startNumber 1, the first three rows get 1, 2 and 3 before
						' formatting.
						If colIndex = 1 And Not _useDocumentNumber Then
							rowText = rowText & docNumber.ToString(StringTable.GetString2(103462)) & StringTable.GetString2(11550)
							docNumber = docNumber + 1
						Else
							rowText = rowText & Trim(flexINCPG.get_TextMatrix(rowIndex, colIndex)) & StringTable.GetString2(11550)
						End If
					Next
					exportGrid.AddItem(rowText, -1)
				Next

				formatter = New QuickMastro.DateFormatter
				' Counted before the totals and filler rows are added, so a pass with no data rows
				' writes no sheet.
				exportRowCount = exportGrid.RowCount
				' All six totals use format entry 60400; outside the wide layout, the column 8,
				' 11, 13 and 14 totals stay zero.
				textCol6 = formatter.Format(totalCol6, StringTable.GetString2(60400))
				textCol7 = formatter.Format(totalCol7, StringTable.GetString2(60400))
				textCol13 = formatter.Format(totalCol13, StringTable.GetString2(60400))
				textCol14 = formatter.Format(totalCol14, StringTable.GetString2(60400))
				textCol8 = formatter.Format(totalCol8, StringTable.GetString2(60400))
				textCol11 = formatter.Format(totalCol11, StringTable.GetString2(60400))

				' The totals row starts with the entry 671950 label followed by the column 6 and 7
				' totals. The text after them differs by layout, and only the extended layout
				' appends the column 13 and 14 totals.
				If Print_TIPO = StringTable.GetString2(291222) Then
					If _extendedLayout Then
						rowText = StringTable.GetString2(671950) & textCol6 & StringTable.GetString2(11550) & textCol7 & StringTable.GetString2(202536) & textCol13 & StringTable.GetString2(11550) & textCol14
					Else
						rowText = StringTable.GetString2(671950) & textCol6 & StringTable.GetString2(11550) & textCol7 & StringTable.GetString2(202536)
					End If
				Else
					If _extendedLayout Then
						rowText = StringTable.GetString2(671950) & textCol6 & StringTable.GetString2(11550) & textCol7 & StringTable.GetString2(386766) & textCol13 & StringTable.GetString2(11550) & textCol14
					Else
						rowText = StringTable.GetString2(671950) & textCol6 & StringTable.GetString2(11550) & textCol7 & StringTable.GetString2(386766)
					End If
				End If
				exportGrid.AddItem(rowText, -1)
				' Three filler rows from entry 480 follow the totals row before SetGridStyle 7 is
				' applied.
				exportGrid.AddItem(StringTable.GetString2(480), -1)
				exportGrid.AddItem(StringTable.GetString2(480), -1)
				exportGrid.AddItem(StringTable.GetString2(480), -1)
				exportGrid.SetGridStyle = 7

				Dim nextPage As Integer
				' RowTotal is incremented before the call, which also receives the header, title,
				' company line and page counter; pageNumber then takes the page reported back in
				' nextPage.
				If exportRowCount > 0 Then
					RowTotal = RowTotal + 1
					nextPage = 0
					ExcelExport.SaveGridToSheet(sQuery, exportGrid, RowTotal, newSheet, headerLeft, titleText, headerRight, companyLine, footerLeft, footerRight, True, 1, pageNumber, "", nextPage)
					pageNumber = nextPage
				End If

				' All twenty accumulators are zeroed for each pass, because AccumulateTotals only
				' adds to them.
				ownPrimaryAmount = 0
				ownSecondaryAmount = 0
				otherPrimaryAmount = 0
				otherSecondaryAmount = 0
				ownSecondaryShare = 0
				ownPrimaryShare = 0
				otherSecondaryShare = 0
				otherPrimaryShare = 0
				ownPrimaryFlaggedAmount = 0
				otherPrimaryFlaggedAmount = 0
				ownSecondaryFlaggedAmount = 0
				otherSecondaryFlaggedAmount = 0
				ownSecondaryTax = 0
				ownSecondaryFlaggedTax = 0
				ownPrimaryTax = 0
				ownPrimaryFlaggedTax = 0
				otherSecondaryTax = 0
				otherSecondaryFlaggedTax = 0
				otherPrimaryTax = 0
				otherPrimaryFlaggedTax = 0
				AccumulateTotals(ownPrimaryAmount, ownSecondaryAmount, otherPrimaryAmount, otherSecondaryAmount, ownSecondaryShare, ownPrimaryShare, otherSecondaryShare, otherPrimaryShare, ownPrimaryFlaggedAmount, otherPrimaryFlaggedAmount, ownSecondaryFlaggedAmount, otherSecondaryFlaggedAmount, ownSecondaryTax, ownSecondaryFlaggedTax, ownPrimaryTax, ownPrimaryFlaggedTax, otherSecondaryTax, otherSecondaryFlaggedTax, otherPrimaryTax, otherPrimaryFlaggedTax)

				' Each net is amount minus flagged amount minus tax plus flagged tax; for example
				' 1000 − 200 − 180 + 36 gives 656.
				ownPrimaryNet = ownPrimaryAmount - ownPrimaryFlaggedAmount
				ownPrimaryNet = ownPrimaryNet - ownPrimaryTax
				ownPrimaryNet = ownPrimaryNet + ownPrimaryFlaggedTax
				otherPrimaryNet = otherPrimaryAmount - otherPrimaryFlaggedAmount
				otherPrimaryNet = otherPrimaryNet - otherPrimaryTax
				otherPrimaryNet = otherPrimaryNet + otherPrimaryFlaggedTax
				ownSecondaryNet = ownSecondaryAmount - ownSecondaryFlaggedAmount
				ownSecondaryNet = ownSecondaryNet - ownSecondaryTax
				ownSecondaryNet = ownSecondaryNet + ownSecondaryFlaggedTax
				otherSecondaryNet = otherSecondaryAmount - otherSecondaryFlaggedAmount
				otherSecondaryNet = otherSecondaryNet - otherSecondaryTax
				otherSecondaryNet = otherSecondaryNet + otherSecondaryFlaggedTax

				' The collections form is disposed and rebuilt hidden, with the period filters and
				' the 342 operation type. RebuildGrid then produces the collections summary whose
				' total row is read below.
				collectionsReport.Dispose()
				collectionsReport = New ReportForm
				collectionsReport.Visible = False
				collectionsReport.ClientCode = ""
				collectionsReport.ClientLabel = ""
				collectionsReport.PeriodStart = CStr(_clientKey)
				collectionsReport.PeriodEnd = _periodDate
				collectionsReport.OperationType = StringTable.GetString2(342)
				collectionsReport.RebuildGrid()

				totalRow = 0
				Dim collectionsRow As Integer
				' Scans upward for the last row whose column 6 equals entry 27600. A match at row
				' 0 leaves totalRow at 0 and counts as no total.
				For collectionsRow = collectionsReport.FlexConti.RowCount - 1 To 0 Step -1
					If Trim(collectionsReport.FlexConti.get_TextMatrix(collectionsRow, 6)) = StringTable.GetString2(27600) Then
						totalRow = collectionsRow
						Exit For
					End If
				Next

				collectionsTotal = 0
				collectionsPaid = 0
				collectionsOther = 0
				collectionsBalance = 0
				With collectionsReport.FlexConti
					If totalRow > 0 Then
						collectionsTotal = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 8))
						collectionsPaid = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 12))
						collectionsOther = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 13))
						' Balance is total minus paid minus other, rounded to 2 places; e.g.
						' 500.00 total, 300.00 paid and 50.00 other give 150.00.
						collectionsBalance = Math.Round(collectionsTotal - (collectionsPaid + collectionsOther), 2)
					End If
				End With
				collectionsReport.Dispose()

				' The conti report gets the same period filters and the 342 type, and its total
				' row is found the same way.
				contiReport = New ContiReportForm
				contiReport.Visible = False
				contiReport.FilterTextOne = ""
				contiReport.FilterTextFour = ""
				contiReport.FilterTextTwo = CStr(_clientKey)
				contiReport.FilterTextThree = _periodDate
				contiReport.FilterTextFive = StringTable.GetString2(342)
				contiReport.LoadContiReport()

				totalRow = 0
				Dim contiRow As Integer
				For contiRow = contiReport.FlexConti.RowCount - 1 To 0 Step -1
					If Trim(contiReport.FlexConti.get_TextMatrix(contiRow, 6)) = StringTable.GetString2(27600) Then
						totalRow = contiRow
						Exit For
					End If
				Next

				contiExtra = 0
				contiAmount = 0
				With contiReport.FlexConti
					' From the total row, column 14 gives the deducted amount and column 10 the
					' amount; both feed the two net values below.
					If totalRow > 0 Then
						contiDeducted = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 14))
						contiAmount = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 10))
					End If
				End With

				contiReport.Dispose()
				' collectionsNet subtracts the deducted amount from the collections balance;
				' contiNet subtracts it from the conti amount.
				collectionsNet = collectionsBalance - contiDeducted
				contiNet = contiAmount - contiDeducted

				' Payments use the same report form with the 94 type and mirror the collections
				' block; this form is closed rather than disposed afterwards.
				paymentsReport = New ReportForm
				paymentsReport.ClientCode = ""
				paymentsReport.ClientLabel = ""
				paymentsReport.PeriodStart = CStr(_clientKey)
				paymentsReport.PeriodEnd = _periodDate
				paymentsReport.OperationType = StringTable.GetString2(94)
				paymentsReport.Visible = False
				paymentsReport.RebuildGrid()

				totalRow = 0
				For paymentsRow = paymentsReport.FlexConti.RowCount - 1 To 0 Step -1
					If Trim(paymentsReport.FlexConti.get_TextMatrix(paymentsRow, 6)) = StringTable.GetString2(27600) Then
						totalRow = paymentsRow
						Exit For
					End If
				Next

				paymentsTotal = 0
				paymentsPaid = 0
				paymentsOther = 0
				paymentsBalance = 0
				With paymentsReport.FlexConti
					If totalRow > 0 Then
						paymentsTotal = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 8))
						paymentsPaid = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 12))
						paymentsOther = Formatting.AmountFormatter.ParseAmount(.get_TextMatrix(totalRow, 13))
						paymentsBalance = Math.Round(paymentsTotal - (paymentsPaid + paymentsOther), 2)
					End If
				End With
				paymentsReport.Close()

				' tmpRowCount is the last row index, so the section is written only when
				' flexGridTmp holds at least two rows.
				tmpRowCount = CShort(flexGridTmp.RowCount - 1)
				If bPrimaRiga And tmpRowCount > 0 Then
					flexGridTmp.SetGridStyle = 7

					Dim sectionTitle As String = ""
					If TIPO_GRUPPO = StringTable.GetString2(342) Then
						sectionTitle = StringTable.GetString2(671978)
					Else
						sectionTitle = StringTable.GetString2(672040)
					End If

					Dim lastRow As Integer = flexGridTmp.RowCount - 1
					' Appends the collections or payments section title, from entry 671978 or
					' 672040, to the sheet title.
					titleText = titleText & StringTable.GetString2(13780) & sectionTitle
					Dim sheetMode As Integer = 2

					' Without CLIPBOARD the section is saved straight away with sheet mode 2; with
					' CLIPBOARD the summary rows below may be added first.
					If Not CLIPBOARD Then
						RowTotal = RowTotal + 1
						Dim sheetPage As Integer = 0
						ExcelExport.SaveGridToSheet(sQuery, flexGridTmp, RowTotal, newSheet, headerLeft, titleText, headerRight, companyLine, footerLeft, footerRight, True, sheetMode, pageNumber, "", sheetPage)
						pageNumber = sheetPage
					Else
						Dim finalPage As Integer
						' Runs only on the second of two passes. It appends a summary block in
						' which each line repeats one text across seven cells, styled black over
						' columns 0 to 7.
						If passIndex = passCount And passCount = 2 Then
							' With pageNumber 10, pagesBefore 1 and extraPages 1: the first page
							' is 11, the last is 11 + 0 = 11, and the count is 1 − 1 + 1 = 1, all
							' formatted with entry 894.
							firstPageText = (pageNumber + pagesBefore).ToString(StringTable.GetString2(894))
							lastPageText = (Val(firstPageText) + (extraPages - pagesBefore)).ToString(StringTable.GetString2(894))
							pageCountText = (extraPages - pagesBefore + 1).ToString(StringTable.GetString2(894))

							flexGridTmp.AddItem(StringTable.GetString2(480), -1)

							Dim summaryText As String = StringTable.GetString2(671090)
							lastRow = flexGridTmp.AddItem(summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText, -1)
							AppHelpers.StyleGridCells(flexGridTmp, lastRow, 0, lastRow, 7, System.Drawing.Color.Black, Nothing, System.Windows.Forms.DataGridViewContentAlignment.NotSet)

							summaryText = StringTable.GetString2(672096)
							lastRow = flexGridTmp.AddItem(summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText, -1)
							AppHelpers.StyleGridCells(flexGridTmp, lastRow, 0, lastRow, 7, System.Drawing.Color.Black, Nothing, System.Windows.Forms.DataGridViewContentAlignment.NotSet)

							' The third summary line names the company with the VAT number and tax
							' code read at the start of the method.
							summaryText = StringTable.GetString2(671274) & Trim(companyName) & StringTable.GetString2(104234) & vatNumber & StringTable.GetString2(672204) & taxCode
							lastRow = flexGridTmp.AddItem(summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText, -1)
							AppHelpers.StyleGridCells(flexGridTmp, lastRow, 0, lastRow, 7, System.Drawing.Color.Black, Nothing, System.Windows.Forms.DataGridViewContentAlignment.NotSet)

							If lastPageText <> "" Then
								summaryText = StringTable.GetString2(672224)
								lastRow = flexGridTmp.AddItem(summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText, -1)
								AppHelpers.StyleGridCells(flexGridTmp, lastRow, 0, lastRow, 7, System.Drawing.Color.Black, Nothing, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
							End If

							summaryText = StringTable.GetString2(671090)
							lastRow = flexGridTmp.AddItem(summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText & StringTable.GetString2(11550) & summaryText, -1)
							AppHelpers.StyleGridCells(flexGridTmp, lastRow, 0, lastRow, 7, System.Drawing.Color.Black, Nothing, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
						End If

						RowTotal = RowTotal + 1
						finalPage = 0
						ExcelExport.SaveGridToSheet(sQuery, flexGridTmp, RowTotal, newSheet, headerLeft, titleText, headerRight, companyLine, footerLeft, footerRight, True, sheetMode, pageNumber, "", finalPage)
						pageNumber = finalPage

						' After the first of two passes, extraPages grows by one and flexINCPG is
						' emptied. pagesBefore then becomes extraPages minus its old value, e.g. 1
						' − 0 = 1 after the first pass.
						If passIndex = 1 And passCount = 2 Then
							extraPages = extraPages + 1
							flexINCPG.Clear()
							flexINCPG.RowCount = 0
						End If
						pagesBefore = extraPages - pagesBefore
					End If
				End If
			Next
		End If

	End Sub


	''' <summary>
	''' Walks every record of the table opened by RunZoneSequence and adds its amount, share and tax
	''' into one of eight buckets chosen by three tests. Callers must zero the arguments first,
	''' because values are only added. otherSecondaryAmount is typed Object, so under Option Strict
	''' Off its additions are late-bound, and the result is copied back into the caller's Decimal on
	''' return.
	''' </summary>
	Public Sub AccumulateTotals(ByRef ownPrimaryAmount As Decimal, ByRef ownSecondaryAmount As Decimal, ByRef otherPrimaryAmount As Decimal, ByRef otherSecondaryAmount As Object, ByRef ownSecondaryShare As Decimal, ByRef ownPrimaryShare As Decimal, ByRef otherSecondaryShare As Decimal, ByRef otherPrimaryShare As Decimal, ByRef ownPrimaryFlaggedAmount As Decimal, ByRef otherPrimaryFlaggedAmount As Decimal, ByRef ownSecondaryFlaggedAmount As Decimal, ByRef otherSecondaryFlaggedAmount As Decimal, ByRef ownSecondaryTax As Decimal, ByRef ownSecondaryFlaggedTax As Decimal, ByRef ownPrimaryTax As Decimal, ByRef ownPrimaryFlaggedTax As Decimal, ByRef otherSecondaryTax As Decimal, ByRef otherSecondaryFlaggedTax As Decimal, ByRef otherPrimaryTax As Decimal, ByRef otherPrimaryFlaggedTax As Decimal)

		BatchRunner.RunZoneSequence("", True)
		Apollo.ApolloAPI.sx_GoTop()

		' The loop runs until sx_Eof reports nonzero; sx_Skip(1) at the bottom advances, and
		' sx_Close releases the table after the last record.
		Do Until Apollo.ApolloAPI.sx_Eof() <> 0
			Dim valueE, shareValue, valueC, taxValue, amount As Decimal
			Dim fieldG, flagCode, fieldE, categoryCode, fieldC, ownerCode As String

			Dim recordKey As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
			ownerCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
			fieldC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
			categoryCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
			fieldE = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(190912)).Trim()
			flagCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519506)).Trim()
			fieldG = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(519414)).Trim()
			amount = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
			taxValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519436)))
			valueC = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519460)))
			shareValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(514992)))
			valueE = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(519484)))

			' An owner code equal to AppState.ClientNote selects the own buckets. Category 132828
			' selects primary over secondary. Flag code 106 selects the flagged pair, which
			' collects only amount and tax; unflagged records also add their share value.
			If ownerCode <> AppState.ClientNote Then
				If categoryCode = StringTable.GetString2(132828) Then
					If flagCode = StringTable.GetString2(106) Then
						otherPrimaryFlaggedAmount = otherPrimaryFlaggedAmount + amount
						otherPrimaryFlaggedTax = otherPrimaryFlaggedTax + taxValue
					Else
						otherPrimaryAmount = otherPrimaryAmount + amount
						otherPrimaryShare = otherPrimaryShare + shareValue
						otherPrimaryTax = otherPrimaryTax + taxValue
					End If
				Else
					If flagCode = StringTable.GetString2(106) Then
						otherSecondaryFlaggedAmount = otherSecondaryFlaggedAmount + amount
						otherSecondaryFlaggedTax = otherSecondaryFlaggedTax + taxValue
					Else
						otherSecondaryAmount = otherSecondaryAmount + amount
						otherSecondaryShare = otherSecondaryShare + shareValue
						otherSecondaryTax = otherSecondaryTax + taxValue
					End If
				End If
			Else
				If categoryCode = StringTable.GetString2(132828) Then
					If flagCode = StringTable.GetString2(106) Then
						ownPrimaryFlaggedAmount = ownPrimaryFlaggedAmount + amount
						ownPrimaryFlaggedTax = ownPrimaryFlaggedTax + taxValue
					Else
						ownPrimaryAmount = ownPrimaryAmount + amount
						ownPrimaryShare = ownPrimaryShare + shareValue
						ownPrimaryTax = ownPrimaryTax + taxValue
					End If
				Else
					If flagCode = StringTable.GetString2(106) Then
						ownSecondaryFlaggedAmount = ownSecondaryFlaggedAmount + amount
						ownSecondaryFlaggedTax = ownSecondaryFlaggedTax + taxValue
					Else
						ownSecondaryAmount = ownSecondaryAmount + amount
						ownSecondaryShare = ownSecondaryShare + shareValue
						ownSecondaryTax = ownSecondaryTax + taxValue
					End If
				End If
			End If

			Apollo.ApolloAPI.sx_Skip(1)
		Loop

		Apollo.ApolloAPI.sx_Close()

	End Sub


	''' <summary>
	''' Reads register records for the period and adds one delimited row per accepted record to
	''' grid, in columns 0 to 8. The cells are register date, document number, document date,
	''' document type, party name, account code with name, debit text, credit text and party
	''' details. groupType limits which account codes and document types pass.
	''' </summary>
	Public Sub LoadRegisterData(ByRef grid As UC_DataGridView, ByRef loadedCount As Short, ByVal filterFrom As String, ByVal filterTo As String, ByVal filterStart As String, ByVal rowLimit As Short, ByVal groupType As String)

		Dim creditBalance As Decimal = 0
		Dim debitBalance As Decimal = 0
		Dim creditTotalText, debitTotalText, creditText, debitText As String
		Dim amountValue As Decimal
		Dim balanceText As String
		Dim balance As Decimal
		Dim amountText, docDateText, regDateText, vatText As String
		Dim partyCodePrefix As String = ""
		Dim partyExtra As String = ""
		Dim partyOther As String = ""
		Dim partyStreet As String = ""
		Dim partyCity As String = ""
		Dim partyZip As String = ""
		Dim partyText As String = ""
		Dim partyCode As String = ""
		Dim codeKind As String = ""
		Dim excludeFlag As Integer
		Dim extraText, docType As String
		Dim refText As String = ""
		Dim accountName As String = ""
		Dim accountCode As String = ""
		Dim partyName As String = ""
		Dim docNumber As String
		Dim signCode As String = ""
		Dim includeFlag As Integer
		Dim amount As Decimal
		Dim regDate, docDate, lineText As String
		Dim recordType, lastPercent, percent, recordIndex, recordTotal As Integer
		Dim codeType, codeValue As String
		Dim codeIndex, registerCount, activeCount, passiveCount As Integer
		Dim vatSum, amountSum, creditTotal, debitTotal As Decimal
		Dim endDate, startDate As String

		startDate = CStr(_clientKey)
		endDate = _periodDate
		debitTotal = 0
		creditTotal = 0
		amountSum = 0
		vatSum = 0

		loadedCount = 0

		Dim formatter As New QuickMastro.DateFormatter

		AmountFormatter.RebuildRecordFile()

		' Code tables use slots 1 to 30. The second index 1 holds the code value matched against
		' an account code's first three characters, and index 2 holds its type.
		Dim registerCodes(30, 2) As String
		Dim passiveCodes(30, 2) As String
		Dim activeCodes(30, 2) As String

		passiveCount = 0
		activeCount = 0
		registerCount = 0

		' Blanks all 30 slots before filling; index 0 is not used.
		codeIndex = 1
		Do
			passiveCodes(codeIndex, 1) = ""
			passiveCodes(codeIndex, 2) = ""

			activeCodes(codeIndex, 1) = ""
			activeCodes(codeIndex, 2) = ""

			registerCodes(codeIndex, 1) = ""
			registerCodes(codeIndex, 2) = ""

			codeIndex = codeIndex + 1
		Loop Until codeIndex > 30

		' Sorts each entry of the code table by its upper-cased type. Active codes are kept for
		' the 342 or combined group, passive codes for the 94 or combined group, and register
		' codes for every group.
		BatchRunner.OpenReportOutputTextTable("", True)
		Apollo.ApolloAPI.sx_GoTop()
		Do Until Apollo.ApolloAPI.sx_Eof() <> 0
			codeValue = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256366)).Trim()
			codeType = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(586474)).Trim())

			If groupType = StringTable.GetString2(342) Or groupType = StringTable.GetString2(291232) Then
				If codeType = StringTable.GetString2(58) Then
					activeCount = activeCount + 1
					activeCodes(activeCount, 1) = codeValue
					activeCodes(activeCount, 2) = codeType
				End If
				If codeType = StringTable.GetString2(88) Or codeType = StringTable.GetString2(342) Then
					activeCount = activeCount + 1
					activeCodes(activeCount, 1) = codeValue
					activeCodes(activeCount, 2) = codeType
				End If
			End If

			If groupType = StringTable.GetString2(94) Or groupType = StringTable.GetString2(291232) Then
				If codeType = StringTable.GetString2(330) Then
					passiveCount = passiveCount + 1
					passiveCodes(passiveCount, 1) = codeValue
					passiveCodes(passiveCount, 2) = codeType
				End If
			End If

			If codeType = StringTable.GetString2(82) Then
				registerCount = registerCount + 1
				registerCodes(registerCount, 1) = codeValue
				registerCodes(registerCount, 2) = codeType
			End If

			Apollo.ApolloAPI.sx_Skip(1)
		Loop
		Apollo.ApolloAPI.sx_Close()

		' Each code kind the group needs gets a single default code when the table supplied none,
		' so the matching below has at least one candidate for it.
		If registerCount = 0 Then
			registerCodes(1, 1) = StringTable.GetString2(417646)
			registerCodes(1, 2) = StringTable.GetString2(82)
			registerCount = 1
		End If

		If groupType = StringTable.GetString2(94) Or groupType = StringTable.GetString2(291232) Then
			If passiveCount = 0 Then
				passiveCodes(1, 1) = StringTable.GetString2(326544)
				passiveCodes(1, 2) = StringTable.GetString2(330)
				passiveCount = 1
			End If
		End If

		If groupType = StringTable.GetString2(342) Or groupType = StringTable.GetString2(291232) Then
			If activeCount = 0 Then
				activeCodes(1, 1) = StringTable.GetString2(417656)
				activeCodes(1, 2) = StringTable.GetString2(58)
				activeCount = 1
			End If
		End If

		BatchRunner.RunOrderedPageBatch("", True)
		BatchRunner.OpenReportTertiaryTable("", True)
		Apollo.ApolloAPI.sx_GoTop()
		BatchRunner.ScanAlphaTags("", True)

		' Positions the index at the period start, falling back from a full year-month-day key to
		' year-month, then year, then the first record. A DD/MM/YYYY value gives the keys
		' YYYYMMDD, YYYYMM and YYYY.
		If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4) & Mid(startDate, 4, 2) & Mid(startDate, 1, 2)) = 0 Then
			If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4) & Mid(startDate, 4, 2)) = 0 Then
				If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4)) = 0 Then Apollo.ApolloAPI.sx_GoTop()
			End If
		End If

		' The progress percentage is recordIndex over the record count, truncated and kept between
		' 1 and 100; e.g. 3 of 400 truncates to 0 and is raised to 1.
		recordTotal = Apollo.ApolloAPI.sx_RecCount()
		recordIndex = 0
		percent = 0
		lastPercent = 0
		recordType = 0

		Dim endOfData As Boolean = False
		' The outer loop emits one row per iteration. The inner loop reads records until one
		' passes every filter; at the end of the cursor it sets endOfData, which ends both loops.
		Do
			Do
				recordIndex = recordIndex + 1
				If recordIndex > 1 Or Not (lastPercent = percent) Then
					percent = CInt(Int(recordIndex / recordTotal * 100))
					If percent = 0 Then percent = 1
					If percent > 100 Then percent = 100
				End If

				lineText = Space(132)

				Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
				If Apollo.ApolloAPI.sx_Eof() <> 0 Then
					endOfData = True
					Exit Do
				End If

				' Fixed-width blanks are reset before each read, so a field the loader leaves
				' unset does not keep the previous record's value.
				docDate = Space(8)
				regDate = Space(8)
				amount = 0
				includeFlag = 0
				signCode = StringTable.GetString2(480)
				docNumber = Space(5)
				partyName = Space(25)
				accountCode = Space(7)
				accountName = Space(30)
				refText = Space(14)
				docType = StringTable.GetString2(45662)
				extraText = StringTable.GetString2(480)

				' Fills the ByRef fields for the current record within startDate and endDate,
				' including includeFlag and recordType, which drive the filters that follow.
				RecordLoader.MX_Estrai_Dati_Riga_Zero(docDate, regDate, partyName, amount, signCode, docNumber, includeFlag, startDate, endDate, recordType, accountCode, refText, docType, extraText)

				partyName = Trim(partyName)
				refText = Trim(refText)

				' docType is read again from the alpha cursor, replacing the loader's value, and
				' excludeFlag comes from another field of the same record.
				Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
				docType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
				excludeFlag = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))

				' Filters in order. Record types above 11 are dropped. Outside the combined group,
				' the padded document type must equal the group's entry. Without the extended
				' layout, two more document types are dropped.
				If recordType > 11 Then includeFlag = 0

				If groupType <> StringTable.GetString2(291232) Then
					If groupType = StringTable.GetString2(342) And Trim(docType) & Space(2) <> StringTable.GetString2(279546) Then includeFlag = 0
					If groupType = StringTable.GetString2(94) And Trim(docType) & Space(3) <> StringTable.GetString2(279626) Then includeFlag = 0
				End If

				If Not _extendedLayout Then
					If Trim(docType) = StringTable.GetString2(135234) Or Trim(docType) = StringTable.GetString2(279772) Then includeFlag = 0
				End If

				' The account is classified by its first three characters: register, then passive,
				' then active codes are tried, stopping at the first match. An empty account code
				' or a nonzero excludeFlag drops the record.
				codeKind = ""
				If Trim(accountCode) <> "" And excludeFlag = 0 Then
					For codeIndex = 1 To registerCount
						If registerCodes(codeIndex, 1) = Mid(accountCode, 1, 3) Then
							codeKind = StringTable.GetString2(82)
							Exit For
						End If
					Next
					If codeKind = "" Then
						For codeIndex = 1 To passiveCount
							If passiveCodes(codeIndex, 1) = Mid(accountCode, 1, 3) Then
								codeKind = StringTable.GetString2(330)
								Exit For
							End If
						Next
					End If
					If codeKind = "" Then
						For codeIndex = 1 To activeCount
							If activeCodes(codeIndex, 1) = Mid(accountCode, 1, 3) Then
								codeKind = StringTable.GetString2(58)
								Exit For
							End If
						Next
					End If
				Else
					includeFlag = 0
				End If

				' A record with no code kind is still kept when the account code starts with
				' either of the two characters from entries 46092 and 44972.
				If codeKind <> StringTable.GetString2(82) And codeKind <> StringTable.GetString2(58) And codeKind <> StringTable.GetString2(330) And Mid(accountCode, 1, 1) <> StringTable.GetString2(46092) And Mid(accountCode, 1, 1) <> StringTable.GetString2(44972) Then includeFlag = 0

				partyCode = StringTable.GetString2(480)
				partyText = StringTable.GetString2(480)
				partyZip = StringTable.GetString2(480)
				partyCity = StringTable.GetString2(480)
				partyOther = StringTable.GetString2(480)
				partyExtra = StringTable.GetString2(480)
				partyCodePrefix = StringTable.GetString2(480)

				' Only active and passive accounts get party details, looked up by the full
				' account code. The text joins name, street, post code and city, then the optional
				' extra and prefixed code parts; a failed seek leaves entry 480.
				If includeFlag = 1 And (codeKind = StringTable.GetString2(58) Or codeKind = StringTable.GetString2(330)) Then
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
					If Apollo.ApolloAPI.sx_Seek(accountCode) <> 0 Then
						partyCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592)).Trim()
						partyText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608)).Trim()
						partyZip = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624)).Trim()
						partyCity = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31632)).Trim()
						partyStreet = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31616)).Trim()
						partyOther = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174)).Trim()
						partyExtra = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600)))
						partyCodePrefix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim()

						partyText = partyText & StringTable.GetString2(59918) & partyStreet & StringTable.GetString2(480) & partyZip & StringTable.GetString2(480) & partyCity
						If partyExtra <> "" Then partyText = partyText & StringTable.GetString2(672440) & partyExtra
						If partyCode <> "" Then partyText = partyText & StringTable.GetString2(672460) & partyCodePrefix & partyCode
					Else
						partyText = StringTable.GetString2(480)
					End If
				Else
					partyText = StringTable.GetString2(480)
				End If

				' By operator precedence this reads (excludeFlag <> 0 And recordType = 1) Or
				' includeFlag = 0; when that is false, the record is accepted and the inner loop
				' ends. For a rejected record of type 11, the cursor is advanced here, and
				' reaching the end stops all reading.
				If Not (excludeFlag <> 0 And recordType - 1 = 0 Or includeFlag = 0) Then Exit Do

				If recordType = 11 Then
					Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
					Apollo.ApolloAPI.sx_Skip(1)
					If Apollo.ApolloAPI.sx_Eof() <> 0 Then
						endOfData = True
						Exit Do
					End If
				End If
			Loop

			If endOfData Then Exit Do

			Dim amountFormatted As String
			amountFormatted = StringTable.GetString2(480)
			vatText = StringTable.GetString2(480)

			' Negative amounts are made positive and their sign code swapped: −50 with the 64 code
			' becomes 50 with the 46 code, and −50 with any other code becomes 50 with the 64
			' code.
			If amount < 0 Then
				amount = Math.Abs(amount)
				If signCode = StringTable.GetString2(64) Then
					signCode = StringTable.GetString2(46)
				Else
					signCode = StringTable.GetString2(64)
				End If
			End If

			If debitBalance = 0 And creditBalance = 0 Then
				If signCode = StringTable.GetString2(64) Then
					debitBalance = amount
				Else
					creditBalance = amount
				End If
			Else
				If signCode = StringTable.GetString2(64) Then
					debitBalance = debitBalance + amount
				Else
					creditBalance = creditBalance + amount
				End If
			End If

			' The account name is looked up by the full account code; when none is found it is set
			' to 25 spaces, which Trim removes when the line is built.
			Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
			If Apollo.ApolloAPI.sx_Seek(accountCode) <> 0 Then
				accountName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
			Else
				accountName = Space(25)
			End If

			' The amount is formatted to two decimals, read back with Val, and reformatted with
			' entry 60400 before it goes into the debit or credit cell.
			amountFormatted = AmountFormatter.FormatDecimalPlaces(amount, 2)

			' Dates are rebuilt from characters 1-2, 3-4 and 7-8 of each 8-character value, joined
			' by the entry 666 separator.
			regDateText = Mid(regDate, 1, 2) & StringTable.GetString2(666) & Mid(regDate, 3, 2) & StringTable.GetString2(666) & Mid(regDate, 7, 2)
			docDateText = Mid(docDate, 1, 2) & StringTable.GetString2(666) & Mid(docDate, 3, 2) & StringTable.GetString2(666) & Mid(docDate, 7, 2)

			' The cell order here defines columns 0 to 5. BuildRegister relies on it for sorting,
			' for moving column 8 to 12, and for summing columns 6 and 7.
			lineText = regDateText & StringTable.GetString2(11550) & docNumber & StringTable.GetString2(11550) & docDateText & StringTable.GetString2(11550) & docType & StringTable.GetString2(11550) & partyName
			lineText = lineText & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(480) & Trim(accountName)

			amountText = Space(15)
			' The running debit and credit totals grow only for nonzero amounts; balance is their
			' difference, rounded to 2 places.
			If amount <> 0 Then
				If signCode = StringTable.GetString2(64) Then
					debitTotal = debitTotal + amount
					amountText = formatter.Format(amount, StringTable.GetString2(60400))
				Else
					creditTotal = creditTotal + amount
					amountText = formatter.Format(amount, StringTable.GetString2(60400))
				End If
			End If

			balance = Math.Round(debitTotal - creditTotal, 2)
			balanceText = Space(15)
			balanceText = formatter.Format(balance, StringTable.GetString2(60400))

			If Trim(amountFormatted) <> "" Then
				amountValue = CDec(Val(amountFormatted))
				amountFormatted = formatter.Format(amountValue, StringTable.GetString2(60400))
				amountSum = amountSum + amountValue
				If Val(vatText) <> 0 Then
					amountValue = CDec(Val(vatText))
					vatText = formatter.Format(amountValue, StringTable.GetString2(60400))
					vatSum = vatSum + amountValue
				End If
			End If

			' The 64 sign code puts the amount in the debit cell (column 6); any other code puts
			' it in the credit cell (column 7).
			If signCode = StringTable.GetString2(64) Then
				debitText = amountFormatted
				creditText = StringTable.GetString2(480)
			Else
				debitText = StringTable.GetString2(480)
				creditText = amountFormatted
			End If

			lineText = lineText & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & creditText & StringTable.GetString2(11550) & partyText
			grid.AddItem(lineText, -1)

			' The cursor is advanced here only for record type 11; the loop stops once sx_Eof is
			' reached.
			Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
			If recordType = 11 Then
				Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
				Apollo.ApolloAPI.sx_Skip(1)
			End If

			If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
		Loop

		debitTotalText = formatter.Format(debitTotal, StringTable.GetString2(60400))
		creditTotalText = formatter.Format(creditTotal, StringTable.GetString2(60400))

		' Closes every open table, including the alpha cursor and the lookup areas used above.
		Apollo.ApolloAPI.sx_CloseAll()

	End Sub


	''' <summary>
	''' After the license check, exports a copy of flexINCPG to a file chosen in a save dialog and
	''' offers to open it afterwards.
	''' </summary>
	Private Sub cmdXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click
		If LicenseChecks.IsFieldEditable(StringTable.GetString2(671436), False) Then
			Dim w_Color_Foreground As Integer
			Dim w_Color_Background As Integer

			Dim oSaveFileDialog As New SaveFileDialog

			' The suggested name is DefaultFileName, an underscore, then characters 1-2, 4-5 and
			' 7-10 of _periodDate, so a DD/MM/YYYY value gives DDMMYYYY.
			oSaveFileDialog.FileName = AppState.DefaultFileName & "_" & Mid(_periodDate, 1, 2) & Mid(_periodDate, 4, 2) & Mid(_periodDate, 7, 4)

			oSaveFileDialog.Filter = "Microsoft Excel Files(*.xls)|*.xls|All Files(*.*)|*.*"

			' From here on, any runtime error is skipped and execution continues with the next
			' statement, so a failing export call leaves exported False instead of raising.
			On Error Resume Next

			Dim DIALOG_RES As DialogResult
			DIALOG_RES = oSaveFileDialog.ShowDialog

			If DIALOG_RES = DialogResult.OK And oSaveFileDialog.FileName.Trim <> "" Then

				Dim myFlexGrid As UC_DataGridView
				Dim row As Object


				myFlexGrid = New UC_DataGridView
				myFlexGrid.Clone(Me.flexINCPG)

				' Hidden rows are removed bottom-up, so each removal does not shift the indexes
				' still to be visited.
				row = myFlexGrid.RowCount - 1
				Do Until row < 0
					If Not myFlexGrid.Rows(row).Visible Then myFlexGrid.Rows.RemoveAt(row)
					row = row - 1
				Loop


				' The clone's background and fixed-area colours are saved as OLE values, set to
				' white for the file, and restored on the clone afterwards; the form's own grid
				' keeps its colours throughout.
				w_Color_Background = ColorTranslator.ToOle(myFlexGrid.BackColor)
				w_Color_Foreground = ColorTranslator.ToOle(myFlexGrid.BackColorFixed)
				myFlexGrid.BackColor = System.Drawing.Color.White
				myFlexGrid.BackColorFixed = System.Drawing.Color.White


				'chiamo la funziona per la creazione del file excel passandogli le informazioni 
				'necessarie
				Dim nomeFile As String = UCase(Trim(oSaveFileDialog.FileName))
				If nomeFile <> "" Then


					Dim exported As Boolean = False
					exported = ExcelExport.ExportGridToFile((oSaveFileDialog.FileName), myFlexGrid, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)


					If exported AndAlso QuickMastro.MsgBoxOverrides.MsgBox("Do you want open file?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
						Call AppHelpers.OpenFileExternally((oSaveFileDialog.FileName), "")
					End If
				End If

				'ripristino i colori
				myFlexGrid.BackColor = ColorTranslator.FromOle(w_Color_Background)
				myFlexGrid.BackColorFixed = ColorTranslator.FromOle(w_Color_Foreground)

			End If

		End If
	End Sub

	''' <summary>
	''' Enter (character 13) in the grid opens the selected document.
	''' </summary>
	Private Sub flexINCPG_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles flexINCPG.KeyPress

		If eventArgs.KeyChar = Chr(13) Then
			Call OpenSelectedDocument()
		End If
	End Sub


	''' <summary>
	''' Double-clicking any row except row 0 opens the document of the current row.
	''' </summary>
	Private Sub flexINCPG_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexINCPG.CellDoubleClick

		If eventArgs.RowIndex > 0 Then
			Call OpenSelectedDocument()
		End If
	End Sub

    ''' <summary>
    ''' Exports the live flexINCPG itself, not a copy, with a header built from ImportPath and
    ''' ImportNote and the padded company text. The suggested name ends with characters 1-2, 4-5 and
    ''' 7-10 of AppState.CurrentDateTimeText.
    ''' </summary>
    Private Sub cmdPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPDF.Click
        Dim oSaveFileDialog As New SaveFileDialog
        oSaveFileDialog.FileName = AppState.DefaultFileName & StringTable.GetString2(672506) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        oSaveFileDialog.Filter = StringTable.GetString2(103976)
        oSaveFileDialog.Title = StringTable.GetString2(16970)

        Dim DIALOG_RES As DialogResult = oSaveFileDialog.ShowDialog
        If DIALOG_RES = DialogResult.OK And oSaveFileDialog.FileName.Trim <> "" Then
            Dim headerText As String = StringTable.GetString2(174310) & AppState.ImportPath & StringTable.GetString2(515930) & AppState.ImportNote
            Dim companyText As String = AppState.PaddedSpacer
            Dim noteRight As String = ""
            Dim noteLeft As String = ""

            If ExcelExport.ExportGridToFile(oSaveFileDialog.FileName, flexINCPG, True, headerText, companyText, Nothing, noteLeft, noteRight, Nothing, True, 0, "", False, -1, 0) Then
                If QuickMastro.MsgBoxOverrides.MsgBox("Do you want open file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(oSaveFileDialog.FileName, "")
                End If
            End If
        End If
    End Sub

End Class
End Namespace
