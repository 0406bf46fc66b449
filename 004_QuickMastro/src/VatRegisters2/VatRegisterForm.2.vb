' Shows VAT register rows for a date range in the gridRegIVA grid and keeps the filter controls
' consistent with one another. The constructor seeds the dates and options, fills the
' article-group combo from a database table through ApolloAPI, then builds the empty 19-column
' grid. Clicking Apply checks the date range, stores it in DateFrom and DateTo, rebuilds the grid
' with ConfigureRegistriGrid and then calls LoadRegister, once or once for each of the four
' register options. Checkbox handlers enable dependent options or hide amount columns, and Esc or
' Cancel closes the form.
Imports System.Management
Imports UC_FLEXGRID
Imports System.ComponentModel
Imports Apollo
Imports Accounting
Imports AmountTools
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports Resources2
Imports SessionState

Namespace VatRegisters2
Partial Friend Class VatRegisterForm
	Inherits System.Windows.Forms.Form

    Public WithEvents cmdXLS As Button

#Region "regIVA"

    ''' <summary>
    ''' Set to 1 by the constructor, which selects the first register option at the same time.
    ''' </summary>
    Public selRegNum As Short
    ' start e stop del range di stampa  dei registri iva


    Private _dailyAmounts(30) As Double
    ''' <summary>
    ''' (200) declares 201 elements, indices 0 to 200.
    ''' </summary>
    ' Row fields: 1 code, 2 list price, 3 number, 4 quantity, 5 unit, 6 price, 7 description, 8 amount, 9 VAT code, 10 unit flag, 11 VAT flag.
    Dim _entries(200) As RecordExporter.StringLayoutTwo
    ' Register 1 to 4, from the _OptRegNum options; the window title shows it.
    Private _registerNumber As Integer

    ''' <summary>
    ''' Upper bound 200 gives 201 elements, indices 0 to 200, the same size as _entries.
    ''' </summary>
    Dim _rowAmounts(200) As Double

	Private Sub UpdateBolleOptions(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBolleCarico.CheckStateChanged
		' The two sub-options are usable only while chkBolleCarico is checked; unchecking disables
		' them but leaves their checked state as it is.
		If chkBolleCarico.Checked Then
			chkBolleNO_ADD.Enabled = True
			chkBolleNO_DS.Enabled = True
		Else
			chkBolleNO_ADD.Enabled = False
			chkBolleNO_DS.Enabled = False
		End If
	End Sub

	Private Sub ApplyImportiColumnVisibility(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNascondiImporti.CheckStateChanged
		Dim b As Boolean
		If chkNascondiImporti.Checked = False Then
			b = False
		Else
			b = True
		End If
		' Hides or shows columns 5 and 9, plus 10, 14 and 15 when the grid has at least 11
		' columns. With the 19 columns that ConfigureRegistriGrid sets up, Cols - 1 is 18, which
		' is greater than 9, so all five columns change together.
		With gridRegIVA
			.ColHidden(5) = b
			.ColHidden(9) = b
			If .Cols - 1 > 9 Then
				.ColHidden(10) = b
				.ColHidden(14) = b
				.ColHidden(15) = b
			End If
		End With
	End Sub

	Private Sub UpdateRegNumOptions(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTuttiRegistri.CheckStateChanged
		
		' While all registers are being loaded, the four single-register options are locked,
		' because ApplyDateFilter then chooses each option itself.
		If chkTuttiRegistri.Checked Then
			_OptRegNum_0.Enabled = False
			_OptRegNum_1.Enabled = False
			_OptRegNum_2.Enabled = False
			_OptRegNum_3.Enabled = False
        Else

            _OptRegNum_0.Enabled = True
            _OptRegNum_1.Enabled = True
            _OptRegNum_2.Enabled = True
            _OptRegNum_3.Enabled = True
        End If
		
	End Sub

	Private Sub ValidateGruppo(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cmbGruppo.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		' The reference text is the first combo entry that LoadGruppi adds. Choosing any real
		' group clears the article code and description. Cancel is written back unchanged, so this
		' check never blocks the focus change.
		If Trim(cmbGruppo.Text) <> StringTable.GetString2(115770) Then
			txtCodArticolo.Text = ""
		    txtDeskArticolo.Text = "" 
		Else

		End If
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub ApplyDateFilter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplica.Click
        ' Both dates are parsed before they are compared. Equal dates are accepted, and only a
        ' start date later than the end date stops the load with a message.
        If AppHelpers.ParseDate(mskData1.Text, False) > AppHelpers.ParseDate(mskData2.Text, False) Then
			RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(115802), MsgBoxStyle.Information, StringTable.GetString2(1720))
		Else
            DateFrom = mskData1.Text
            DateTo = mskData2.Text
            ' Same clearing rule as ValidateGruppo, but here the combo text is compared without
            ' trimming.
            If cmbGruppo.Text <> StringTable.GetString2(115770) Then
                txtCodArticolo.Text = ""
                txtDeskArticolo.Text = ""
            Else
            End If
            ' The grid is rebuilt only once, before the first of the four loads. Each register's
            ' option is checked before its LoadRegister call, and the first option is checked
            ' again at the end so the options match the constructor's default.
            If chkTuttiRegistri.Checked Then
                ConfigureRegistriGrid()
                _OptRegNum_0.Checked = True
                LoadRegister(StringTable.GetString2(61156))
                _OptRegNum_1.Checked = True
                LoadRegister(StringTable.GetString2(61156))
                _OptRegNum_2.Checked = True
                LoadRegister(StringTable.GetString2(61156))
                _OptRegNum_3.Checked = True
                LoadRegister(StringTable.GetString2(61156))
                _OptRegNum_0.Checked = True
            Else
                ' ConfigureRegistriGrid runs before every load so that column visibility follows
                ' the current state of chkShowCodConto, chkTuttiRegistri and the article code.
                ConfigureRegistriGrid()
                LoadRegister(StringTable.GetString2(61156))
            End If
        End If
	End Sub

	Private Sub FocusArticolo(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, not only the first, so returning to the form always puts the
        ' cursor in the article code.
        txtCodArticolo.Focus()
	End Sub

	Private Sub ApplyEmptyLayout()
	End Sub

	Private Sub OnExitClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
		Me.Close()
	End Sub

    Public Sub New()
        '************************************************************
        InitializeComponent()
        AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
        ' The order matters: the options, date fields and article fields are set before
        ' ConfigureRegistriGrid, which reads chkShowCodConto, chkTuttiRegistri and txtCodArticolo
        ' to decide which columns to show.
        ApplyEmptyLayout()
        selRegNum = 1
        RegIndex = 1
        _OptRegNum_0.Checked = True
        ' DateFrom and mskData1, and DateTo and mskData2, are seeded from the same AppState
        ' values, so the stored range and the visible fields start out equal.
        DateFrom = AppState.CurrencyCode
        DateTo = AppState.CurrencySymbol
        mskData1.Text = AppState.CurrencyCode
        mskData2.Text = AppState.CurrencySymbol
        txtCodArticolo.Text = ""
        txtDeskArticolo.Text = ""
        '--- setta chk fatt conv
        chkConvertiti.Checked = True
        '--- setta chk ord conv
        chkOrdiniConv.Checked = True
        ' The group combo is filled before the grid is built, and LoadGruppi leaves the first,
        ' reference entry selected.
        LoadGruppi()
        ConfigureRegistriGrid()
    End Sub

    Private Sub ExportGridToExcel(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        ' Sends the grid to the print routine, with the form title as the heading and a footer
        ' built from AppState text and a string from the table.
        ExcelExport.PrintGridWithoutBackground(gridRegIVA, True, Nothing, Me.Text, Nothing, Nothing, AppState.PaddedSpacer & StringTable.GetString2(104234) & AppState.ImportNote, Nothing, True)
    End Sub

	Private Sub OnFormKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Key code 27 is Esc, which closes the form in the same way as cmdAnnulla.
		If KeyAscii = 27 Then 'esc annulla
			Me.Close()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub

#End Region


#Region "griglia"

    Private Sub ConfigureRegistriGrid()
        With gridRegIVA
            ' Clears the contents and leaves only the single fixed header row, so rows from an
            ' earlier load do not remain when the grid is rebuilt.
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
        End With

        With gridRegIVA
            .SetGridStyle = 6
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            ' Sets 19 columns, indices 0 to 18. All later header, format, width and alignment
            ' settings use these indices.
            .Cols = 19
            .IsNewTable = True
            .Font = New System.Drawing.Font(StringTable.GetString2(14926), 8.0!, System.Drawing.FontStyle.Bold)
            .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(60674), 8.0!, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black


            .HeaderTextValue(0, StringTable.GetString2(396140))
            .HeaderTextValue(1, StringTable.GetString2(110620))
            .HeaderTextValue(2, StringTable.GetString2(116110))
            .HeaderTextValue(3, StringTable.GetString2(44858))
            .HeaderTextValue(4, StringTable.GetString2(122648))
            .HeaderTextValue(5, StringTable.GetString2(122668))
            .HeaderTextValue(6, StringTable.GetString2(920564))
            .HeaderTextValue(7, StringTable.GetString2(925966))
            .HeaderTextValue(8, StringTable.GetString2(925992))
            .HeaderTextValue(9, StringTable.GetString2(116264))
            .HeaderTextValue(10, StringTable.GetString2(116292))
            .HeaderTextValue(11, StringTable.GetString2(926020))
            .HeaderTextValue(12, StringTable.GetString2(926052))
            .HeaderTextValue(13, StringTable.GetString2(926098))
            .HeaderTextValue(14, StringTable.GetString2(116324))
            .HeaderTextValue(15, StringTable.GetString2(116344))
            .HeaderTextValue(16, StringTable.GetString2(926130))
            .HeaderTextValue(17, StringTable.GetString2(102682))
            .HeaderTextValue(18, StringTable.GetString2(46732))


            .DecimalSeparator = StringTable.GetString2(17202)

            '-------- set num format for numeric fields
            .ColNumFormat(5) = StringTable.GetString2(1490)
            .ColNumFormat(7) = StringTable.GetString2(1490)
            .ColNumFormat(8) = StringTable.GetString2(1490)
            .ColNumFormat(9) = StringTable.GetString2(1490)
            .ColNumFormat(10) = StringTable.GetString2(1490)
            .ColNumFormat(12) = StringTable.GetString2(1490)
            .ColNumFormat(13) = StringTable.GetString2(1490)
            .ColNumFormat(15) = StringTable.GetString2(1490)

            .ColumnHeadersVisible = True        'set column headers visibles


            ' Column 0 holds Boolean values and is always hidden. Column 1 holds dates, formatted
            ' from the string table.
            .ColDataType(0) = GetType(System.Boolean)
            .ColDataType(1) = GetType(System.DateTime)
            .Columns(1).DefaultCellStyle.Format = StringTable.GetString2(1114)

            .ColWidth(0) = 50
            .ColWidth(1) = 80
            .ColWidth(2) = 100
            .ColWidth(3) = 300
            .ColWidth(4) = 45
            .ColWidth(5) = 100
            .ColWidth(6) = 60
            .ColWidth(7) = 100
            .ColWidth(8) = 100
            .ColWidth(9) = 100
            .ColWidth(10) = 100
            .ColWidth(11) = 90
            .ColWidth(12) = 100
            .ColWidth(13) = 100
            .ColWidth(14) = 60
            .ColWidth(15) = 100
            .ColWidth(16) = 80
            .ColWidth(17) = 80
            .ColWidth(18) = 250

            .ExtendLastCol = False

            .ColHidden(0) = True

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(11, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(13, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(16, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(17, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(18, DataGridViewContentAlignment.MiddleLeft)

            .Row = 1

            .ColHidden(17) = True 'cod conto
            .ColHidden(18) = True 'desc conto
            ' The colon-joined statements form one single-line If, so columns 17 and 18 are shown
            ' together only when chkShowCodConto is checked; otherwise both stay hidden from the
            ' lines above.
            If chkShowCodConto.Checked = True Then _
                .ColHidden(17) = False : _
                .ColHidden(18) = False

            .ColHidden(12) = False 'qag bolle
            .ColHidden(13) = False 'qag fatture
            .ColHidden(16) = True 'codice conto
            ' Column 16 is shown only in all-registers mode, where rows from the four registers
            ' appear in the same grid.
            If chkTuttiRegistri.Checked = True Then .ColHidden(16) = False
            ' Columns 12 and 13 are first made visible and then hidden again unless an article
            ' code is entered, so they appear only for a single-article view.
            If Trim(txtCodArticolo.Text) = "" Then
                .ColHidden(12) = True   'qag bolle
                .ColHidden(13) = True   'qag fatture
            End If

            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .MultiSelect = False
            .AllowUserToOrderColumns = False 'sposta le colonne
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect       'hide or show dotted border
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Runs after the column count is set, so sorting is turned off for all 19 columns and
            ' the row order stays as it was loaded.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

    End Sub

#End Region

    ' --- carica la combo con gli id gruppo di articolo
    Private Sub LoadGruppi()
        ' Holds the previously added value, so only a change from one record to the next adds a
        ' new combo entry.
        Dim oldIdArt As String
        Dim newIdArt As String
        '--- carica la combo "Gruppo articolo"
        cmbGruppo.Items.Clear()
        ' The reference first entry that ValidateGruppo and ApplyDateFilter compare against. It is
        ' added before any database value.
        cmbGruppo.Items.Add(StringTable.GetString2(115770))
        oldIdArt = ""
        BatchRunner.OpenReportExtraColumnAOTable("", True)
        ApolloAPI.sx_GoTop()
        While ApolloAPI.sx_Eof() = 0
            newIdArt = ApolloAPI.sx_GetString(StringTable.GetString2(46262))
            ' Only consecutive repeats are skipped, so the list is free of duplicates only if the
            ' table returns equal values next to each other. For example, the values A, A, B, A
            ' produce the entries A, B, A.
            If newIdArt <> oldIdArt Then
                cmbGruppo.Items.Add(newIdArt)
                oldIdArt = newIdArt
            End If
            ApolloAPI.sx_Skip(1)
        End While
        ' The table is closed once every record has been read, before the combo selection is reset
        ' to the reference entry.
        ApolloAPI.sx_Close()
        cmbGruppo.SelectedIndex = 0
    End Sub
End Class
End Namespace
