' Shows the records of the main Apollo table in a grid, one row per record, with four period
' balances, four movement balances and a grand total. It also lets the user tick rows and stamp
' account, cost, VAT rate, unit and count values onto every record that shares each ticked row's
' key. The constructor builds the grid and fills the group combo. cmdOk resets shared session
' state and reloads through RefreshGroupFilter and RefreshNow, and cmdRegistra writes the values
' and then reruns cmdOk. The account and cost lookups pass their input and result through
' SessionState.AppState.CurrentCode and CurrentDescription, which RefreshNow also reads as its
' starting seek key. Every method that opens Apollo areas closes them before returning, so no
' table stays open between user actions.
Imports Microsoft.VisualBasic.Compatibility
Imports QuickMastro

Namespace CostAccounts
Friend Class CostAccountForm
	Inherits System.Windows.Forms.Form

    Public LastKeyCode As Short
    Public CostCode As String
    Public DefaultValue As String
    ''' <summary>
    ''' Cleared by cmdOk and copied into SessionState.AppState.CurrentCode on Load, where RefreshNow
    ''' uses it as the prefix it seeks before scanning.
    ''' </summary>
    Public SavedRowKey As String
    Public SavedDescription As String
    Public SavedAccountCode As String
    Public DefaultAmount As String
    Public PendingTotal As Decimal
    Public HasPendingChanges As Boolean

	''' <summary>
	''' Reset to 1 at the start of every RefreshNow scan.
	''' </summary>
	Dim scanKey As Integer
    Dim rowCounter As Integer
	''' <summary>
	''' Chooses which field RefreshNow takes as the view key: 2 selects the group field and any
	''' other value the account field. The constructor and cmdOk both set it to 1.
	''' </summary>
	Dim viewMode As Short

    ''' <summary>
    ''' True only while RefreshNow is clearing and refilling the grid.
    ''' </summary>
    Dim isLoading As Boolean
    Dim searchPending As Boolean
	''' <summary>
	''' Set by RefreshNow when the scan hits end of file with rows already added or no start code
	''' left to drop.
	''' </summary>
	Dim reachedEnd As Boolean
    ''' <summary>
    ''' Remembers whether the last RefreshNow call filtered records by the group chosen in
    ''' cmbGruppo.
    ''' </summary>
    Dim filterByGroup As Boolean

    Public SelectedUnit As String
    Public IsFirstLoad As Boolean
    Public IsEditing As Boolean

    ''' <summary>
    ''' Resets the shared lookup state, sizes the form, lays out the 20 grid columns, fills the
    ''' group combo and warns when the main table is large. The grid stays empty until
    ''' RefreshGroupFilter or cmdOk loads it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SessionState.AppState.LastKeyCode = 0
        ' The same resource string is what the lookup code later compares CurrentDescription
        ' against, to tell whether a lookup found a match.
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.CurrentGroup = ""
        SessionState.AppState.CurrentVat = ""
        IsEditing = False
        isLoading = False
        searchPending = False
        reachedEnd = False
        viewMode = 1
        IsFirstLoad = True
        PositionForm()
        Dim recordCount As Integer
        With FlexConti
            ' Kept hidden while it is configured. RefreshNow makes it visible once rows are
            ' loaded.
            .Visible = False
            Dim fontSize As Integer = 9
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .DefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), fontSize)
            .FixedRows = 1
            .Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), fontSize, System.Drawing.FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 0
            ' Column layout matches the field order RefreshNow joins into each row: 0 tick, 1 key,
            ' 2 description, 3 quantity, 4 rate, 5 to 7 text fields, 8 to 10 helper keys, 11 to 14
            ' period balances, 15 to 18 movement balances, 19 grand total.
            .Cols = 20
            .Clear()
            .ColWidth(0) = 50
            .ColWidth(1) = 140
            .ColWidth(2) = 770
            .ColWidth(3) = 120
            .ColWidth(4) = 70
            .ColWidth(5) = 80
            .ColWidth(6) = 90
            .ColWidth(7) = 240
            .ColWidth(8) = 30
            .ColWidth(9) = 30
            .ColWidth(10) = 140
            .ColWidth(11) = 100
            .ColWidth(12) = 100
            .ColWidth(13) = 100
            .ColWidth(14) = 100
            .ColWidth(15) = 100
            .ColWidth(16) = 100
            .ColWidth(17) = 100
            .ColWidth(18) = 100
            .ColWidth(19) = 100
            ' After this block and the hiding of column 5 below, only columns 0 to 4, 11, 15 and
            ' 19 are visible. chkTutto can later show 12, 13, 16 and 17 as well.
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
            .Font = VB6.FontChangeSize(.Font, 8)
            ' A Boolean column renders as a checkbox. cmdRegistra treats a row as ticked when Val
            ' of this column's text is -1, the numeric value of True in VB.
            .ColDataType(0) = GetType(Boolean)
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
            .ColAlignment(3) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            .ColHidden(5) = True
            .ExtendLastCol = False
            .ScrollTrack = True
            .ExtendLastCol = False
            .ScrollTrack = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Sorting is disabled so rows stay in the scan order RefreshNow wrote, which its
            ' alternating shading per key depends on.
            For Each col As System.Windows.Forms.DataGridViewColumn In .Columns
                col.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            Next
        End With
        FillGroupCombo()
        ' Opens the main area only to count its records, then closes it. For example, 9000 records
        ' is above the 8000 limit, so a message starting with "9000" is shown.
        Data.BatchRunner.OpenMainArea("", True)
        recordCount = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()
        If recordCount > 8000 Then MsgBoxOverrides.MsgBox(recordCount & Resources2.StringTable.GetString2(48686), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub
	
    ''' <summary>
    ''' Hides the rows whose column 1 is blank when the box is checked, and shows them again when it
    ''' is unchecked. Rows with text in column 1 are never touched.
    ''' </summary>
    Private Sub chkOneLine_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOneLine.CheckStateChanged
        Dim riga As Integer
        ' Holds a Boolean that is assigned to RowHidden for every matching row.
        Dim hideRows As Object

        ' Skips the loop entirely when the grid has no rows.
        If (FlexConti.RowCount - 1) >= 0 Then
            hideRows = False
            If chkOneLine.CheckState = System.Windows.Forms.CheckState.Checked Then
                hideRows = True
            End If
            For riga = 0 To FlexConti.RowCount - 1 Step 1
                If Trim(FlexConti.TextMatrix(riga, 1)) = "" Then
                    FlexConti.RowHidden(riga) = hideRows
                End If
            Next riga
        End If
    End Sub

    ''' <summary>
    ''' Checked shows columns 11, 12, 13, 15, 16 and 17, and unchecked hides all six, including 11
    ''' and 15, which start out visible. Columns 14 and 18 are not touched, so they stay hidden
    ''' either way.
    ''' </summary>
    Private Sub chkTutto_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTutto.CheckStateChanged
        Dim bVisibile As Boolean

        bVisibile = True
        If chkTutto.Checked Then bVisibile = False
        With FlexConti
            .ColHidden(11) = bVisibile
            .ColHidden(12) = bVisibile
            .ColHidden(13) = bVisibile

            .ColHidden(15) = bVisibile
            .ColHidden(16) = bVisibile
            .ColHidden(17) = bVisibile
        End With
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' Clears the shared code, description, group and VAT values and this form's scan flags, then
    ''' reloads. With CurrentCode empty, RefreshNow finds no prefix to seek and starts from the top
    ''' of the table.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        SessionState.AppState.CurrentCode = ""
        SavedRowKey = ""
        SessionState.AppState.LastKeyCode = 0
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.CurrentGroup = ""
        SessionState.AppState.CurrentVat = ""
        searchPending = False
        reachedEnd = False
        viewMode = 1
        IsFirstLoad = True
        RefreshGroupFilter()
    End Sub

    ''' <summary>
    ''' Turns group filtering on only when cmbGruppo has non-blank text. Either way, the second
    ''' argument is the resource string that RefreshNow compares against resource 16796.
    ''' </summary>
    Public Sub RefreshGroupFilter()

		If Trim(cmbGruppo.Text) <> "" Then
            RefreshNow(True, Resources2.StringTable.GetString2(1580))
        Else
            RefreshNow(False, Resources2.StringTable.GetString2(1580))
		End If
	End Sub
	
    ''' <summary>
    ''' After a Yes to the confirmation (No is the default button), updates every main-table record
    ''' whose key matches a ticked grid row, then reloads the grid through cmdOk. updatedCount
    ''' counts the row keys that were found, not the records changed.
    ''' </summary>
    Private Sub cmdRegistra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegistra.Click
        Dim colli As Object
        Dim costCode As Object
        Dim accountCode As Object
        Dim currentKey As Object
        Dim rowKey As Object
        Dim rowIndex As Object
        Dim unitCode As Object

        Dim vatRate As Object, updatedCount As Object

        If FlexConti.RowCount > 0 Then
            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(48808), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                updatedCount = 0
                Data.BatchRunner.OpenMainArea(Resources2.StringTable.GetString2(70), True)

                For rowIndex = 0 To FlexConti.RowCount - 1 Step 1
                    ' Pads the key to exactly 13 characters so it compares equal to the padded
                    ' field read from each record. For example, "A12" becomes "A12" followed by 10
                    ' spaces.
                    rowKey = Mid(Trim(FlexConti.TextMatrix(rowIndex, 1)) & Space(13), 1, 13)
                    If Trim(rowKey) <> "" And Val(FlexConti.TextMatrix(rowIndex, 0)) = -1 Then
                        ' The seek lands on the first record with this key. The loop below walks
                        ' forward through the following records until the key changes or the table
                        ' ends.
                        If Apollo.ApolloAPI.sx_Seek(rowKey) Then
                            updatedCount = updatedCount + 1
                            Do
                                currentKey = Mid(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266)).Trim & Space(13), 1, 13)
                                If currentKey <> rowKey Then Exit Do

                                ' The text boxes are read again for each record, but they give the
                                ' same values throughout the loop.
                                accountCode = Trim(txtCodConta.Text)
                                costCode = Trim(txtCodCosto.Text)
                                colli = Trim(txtColli.Text)
                                vatRate = Trim(txtaliquota.Text)
                                unitCode = Trim(txtUnitaMisura.Text)
                                ' An empty text box leaves the matching field as it is, so only
                                ' the values the user filled in overwrite data. The count field is
                                ' also skipped when it equals resource 1580.
                                If vatRate <> "" Then Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(30308), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vatRate))
                                If accountCode <> "" Then Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31342), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(accountCode))
                                If unitCode <> "" Then Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31320), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(unitCode))
                                If costCode <> "" Then Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(44780), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(costCode))
                                If colli <> "" And colli <> Resources2.StringTable.GetString2(1580) Then Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29026), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(colli))

                                ' Each record is committed before the cursor moves, so the changes
                                ' made so far stay written if a later record stops the loop.
                                Apollo.ApolloAPI.sx_Commit()

                                Apollo.ApolloAPI.sx_Skip(1)
                                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                            Loop
                        End If
                    End If
                Next rowIndex
                ' Closes the area before the summary message and the reload, which opens its own
                ' areas.
                Apollo.ApolloAPI.sx_Close()
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(48920) & updatedCount & Resources2.StringTable.GetString2(48946), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                cmdOk_Click(cmdOk, New System.EventArgs())
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the grid is shown and empty, only closes all areas and focuses the grid. Otherwise it
    ''' moves the current cell to column 4 of the current row so that the row stays selected.
    ''' </summary>
    Private Sub CostAccountForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If FlexConti.Visible Then
            If FlexConti.RowCount < 1 Then
                Apollo.ApolloAPI.sx_CloseAll()
                FlexConti.Focus()
                Exit Sub
            End If
            With FlexConti
                .CurrentCell = .Rows(.CurrentCell.RowIndex).Cells(4)
                .Focus()
            End With

        End If
    End Sub

    ''' <summary>
    ''' Makes SavedRowKey the start code for the next RefreshNow call, unless cmdOk clears it first.
    ''' </summary>
    Private Sub CostAccountForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SessionState.AppState.CurrentCode = SavedRowKey
    End Sub


    ''' <summary>
    ''' Fills cmbGruppo with an empty first entry, meaning no group filter, followed by the group
    ''' field of each record in table order. A value is added only when it differs from the previous
    ''' record's value. For example, A, A, B, A gives "", A, B, A, so full deduplication relies on
    ''' the table returning equal groups together. Any exception is shown in a message box.
    ''' </summary>
    Private Sub FillGroupCombo()
        Dim sTmp As String
        Dim vecchio As String

        Try
            sTmp = ""
            cmbGruppo.Items.Clear()
            vecchio = ""
            cmbGruppo.Items.Add(sTmp)

            Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
            Apollo.ApolloAPI.sx_GoTop()
            Do
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                sTmp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(46262))
                If sTmp <> vecchio Then
                    cmbGruppo.Items.Add(sTmp)
                    vecchio = sTmp
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()

        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try

    End Sub


    ''' <summary>
    ''' Clears the grid and rebuilds it by scanning the main table from a start position. Each
    ''' record passes an optional group filter and a description filter before it is added. The
    ''' first record of each key gets a full row. Each later record with the same key gets a shorter
    ''' row in which the key column carries the description and the quantity and rate columns are
    ''' blank.
    ''' </summary>
    Private Sub RefreshNow(Optional ByVal bNoSearch As Boolean = False, Optional ByVal sTutto As String = "0")

        FlexConti.Visible = False
        isLoading = True
        FlexConti.RowCount = 0

        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)

        Dim sD, chiaveVista, UnitaDiMisura, quantita, codconto As Object
        Dim totFormat, totGenerale, totProg, totMov As Object
        Dim saldo1, saldo2, saldo3, saldo4, saldoMov1, saldoMov2, saldoMov3, saldoMov4 As Object
        Dim progDare1, progAvere1, progDare2, progAvere2, progDare3, progAvere3, progDare4, progAvere4 As Object
        Dim movDare1, movAvere1, movDare2, movAvere2, movDare3, movAvere3, movDare4, movAvere4 As Object
        Dim vN1, sCodGruppo, adb, DeskConto, Scambio, quantitaRaw, DescrContro As Object
        Dim sdd, strriga, sdr, seekKey, intcod, planilocal, pcontbilanc, gruppinew As Object

        ' In group mode, the extra-column table is opened so that group-plus-account keys can be
        ' sought inside the record loop.
        If bNoSearch Then
            gruppinew = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)
            Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
        End If
        filterByGroup = bNoSearch

        Data.BatchRunner.OpenMainArea("", True)
        Dim firstPass As Boolean = True
        Dim sNew As Boolean
        Dim nlLong, r As Short
        Dim presente, filtroOk As Boolean
        ' Always True here, so the whole scan below runs on every call.
        If firstPass Then

            pcontbilanc = Space(3)
            r = 2
            planilocal = ""
            nlLong = Len(SessionState.AppState.CurrentCode)

            ' The tertiary table is opened so the unit field can be looked up by account code. The
            ' main area is then reselected, because the seeks and skips that position the scan
            ' must run against it.
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.MainArea)
            pcontbilanc = Space(3)
            intcod = 1
            scanKey = intcod
            If sTutto = Resources2.StringTable.GetString2(16796) Then
                presente = False
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.MainArea)
                If Not Apollo.ApolloAPI.sx_Seek(seekKey) Then
                    presente = True
                    Apollo.ApolloAPI.sx_GoTop()
                End If
            Else
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.MainArea)
                Apollo.ApolloAPI.sx_GoTop()
            End If
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.MainArea)
            ' Looks for the longest prefix of CurrentCode that exists in the table. For "ABC" it
            ' tries "ABC", then "AB", then "A". If none is found, nlLong ends at 0 and the scan
            ' starts at the top. When sTutto equals resource 16796, the exit condition can never
            ' hold, so the scan always starts at the top.
            Do While nlLong >= 1
                sdr = Mid(SessionState.AppState.CurrentCode & Space(15), 1, nlLong)
                If Apollo.ApolloAPI.sx_Seek(sdr) And sTutto <> Resources2.StringTable.GetString2(16796) Then Exit Do
                nlLong = nlLong - 1
            Loop

            ' The description filter text is read once per refresh, not once per record.
            strriga = Trim(txtFiltro.Text)

            If nlLong = 0 Then
                Apollo.ApolloAPI.sx_GoTop()
            End If
            Do While Not Apollo.ApolloAPI.sx_Eof()
                sdd = Space(10)
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.MainArea)
                pcontbilanc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))
                DescrContro = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))
                quantitaRaw = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))
                Scambio = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308))
                DeskConto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
                adb = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))
                sCodGruppo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44800))
                progDare1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43632))
                progAvere1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43704))
                progDare2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43650))
                progAvere2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43724))
                progDare3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43668))
                progAvere3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43744))
                progDare4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43686))
                progAvere4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(43764))

                vN1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))

                movDare1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46510))
                movDare2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46528))
                movDare3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46546))
                movDare4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46564))
                movAvere1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46582))
                movAvere2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46602))
                movAvere3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46622))
                movAvere4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(46642))
                ' Each balance is debit minus credit for its period. For example, progDare1 100
                ' and progAvere1 40 give saldo1 60.
                saldo1 = Formatting.AmountFormatter.FormatAmountText(CDec(progDare1 - progAvere1), SessionState.AppState.AmountFormat)
                saldo2 = Formatting.AmountFormatter.FormatAmountText(CDec(progDare2 - progAvere2), SessionState.AppState.AmountFormat)
                saldo3 = Formatting.AmountFormatter.FormatAmountText(CDec(progDare3 - progAvere3), SessionState.AppState.AmountFormat)
                saldo4 = Formatting.AmountFormatter.FormatAmountText(CDec(progDare4 - progAvere4), SessionState.AppState.AmountFormat)
                saldoMov1 = Formatting.AmountFormatter.FormatAmountText(CDec(movDare1 - movAvere1), SessionState.AppState.AmountFormat)
                saldoMov2 = Formatting.AmountFormatter.FormatAmountText(CDec(movDare2 - movAvere2), SessionState.AppState.AmountFormat)
                saldoMov3 = Formatting.AmountFormatter.FormatAmountText(CDec(movDare3 - movAvere3), SessionState.AppState.AmountFormat)
                saldoMov4 = Formatting.AmountFormatter.FormatAmountText(CDec(movDare4 - movAvere4), SessionState.AppState.AmountFormat)

                ' The grand total adds all four period balances and all four movement balances.
                ' Continuing the example, with only movDare1 = 10 as a movement, totGenerale is 60
                ' + 10 = 70.
                totMov = (movDare1 - movAvere1) + (movDare2 - movAvere2) + (movDare3 - movAvere3) + (movDare4 - movAvere4)
                totProg = (progDare1 - progAvere1) + (progDare2 - progAvere2) + (progDare3 - progAvere3) + (progDare4 - progAvere4)
                totGenerale = totProg + totMov
                totFormat = Formatting.AmountFormatter.FormatAmountText(CDec(totGenerale), SessionState.AppState.AmountFormat)

                If viewMode = 2 Then
                    chiaveVista = sCodGruppo
                Else
                    chiaveVista = pcontbilanc
                End If
                ' In group mode, a record is kept only if the group table holds the key made of
                ' the group padded to 15 characters and the account padded to 13. For example,
                ' group "G1" and account "100" give a 28-character key.
                If bNoSearch Then
                    sNew = False
                    gruppinew = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor)
                    codconto = Mid(pcontbilanc + Space(13), 1, 13)
                    If Apollo.ApolloAPI.sx_Seek(gruppinew + codconto) Then
                        sNew = True
                    End If
                Else
                    sNew = True
                End If

                ' Reselects the main area after the group seek, so the reads and skips that follow
                ' act on the record being scanned.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.MainArea)
                ' Matches anywhere in the description without regard to case, because of
                ' CompareMethod.Text. For example, the filter "ren" matches "Rent". An empty
                ' filter passes every record.
                If strriga <> "" Then
                    If InStr(1, DescrContro, strriga, CompareMethod.Text) > 0 Then
                        filtroOk = True
                    Else
                        filtroOk = False
                    End If
                Else
                    filtroOk = True
                End If
                ' Records whose key is blank are never listed, even when they pass both filters.
                If filtroOk And Trim(pcontbilanc) <> "" Then
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    ' Looks up the unit in the tertiary table using the account code. When there
                    ' is no match, the unit column is left empty.
                    If Apollo.ApolloAPI.sx_Seek(adb) Then
                        UnitaDiMisura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(46662)).Trim
                    Else
                        UnitaDiMisura = ""
                    End If
                    quantita = Formatting.AmountFormatter.FormatAmountText(CDec(quantitaRaw), SessionState.AppState.AmountFormat)
                    ' planilocal holds the previous key, so only the first record of each key
                    ' starts a new full row. Shading alternates once per key: r starts at 2, so
                    ' the first key sets r to 1 and is left white, the second key gets 2 and is
                    ' shaded, and the rows that follow a key share its shade.
                    If pcontbilanc <> planilocal Then
                        planilocal = pcontbilanc
                        sD = Resources2.StringTable.GetString2(16796) & Resources2.StringTable.GetString2(11550) + pcontbilanc _
                            + Resources2.StringTable.GetString2(11550) + DescrContro _
                            + Resources2.StringTable.GetString2(11550) + quantita _
                            + Resources2.StringTable.GetString2(11550) + Scambio _
                            + Resources2.StringTable.GetString2(11550) + DeskConto _
                            + Resources2.StringTable.GetString2(11550) + adb _
                            + Resources2.StringTable.GetString2(11550) + UnitaDiMisura _
                            + Resources2.StringTable.GetString2(11550) + pcontbilanc + DeskConto _
                            + Resources2.StringTable.GetString2(11550) + pcontbilanc _
                            + Resources2.StringTable.GetString2(11550) + sCodGruppo _
                            + Resources2.StringTable.GetString2(11550) + saldo1 _
                            + Resources2.StringTable.GetString2(11550) + saldo2 _
                            + Resources2.StringTable.GetString2(11550) + saldo3 _
                            + Resources2.StringTable.GetString2(11550) + saldo4 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov1 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov2 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov3 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov4 _
                            + Resources2.StringTable.GetString2(11550) + totFormat

                        If r = 1 Then
                            r = 2
                        Else
                            r = 1
                        End If
                    Else
                        sD = Resources2.StringTable.GetString2(48970) & Resources2.StringTable.GetString2(11550) + DescrContro _
                            + Resources2.StringTable.GetString2(11550) + "" _
                            + Resources2.StringTable.GetString2(11550) + "" _
                            + Resources2.StringTable.GetString2(11550) + DeskConto _
                            + Resources2.StringTable.GetString2(11550) + "" _
                            + Resources2.StringTable.GetString2(11550) + "" _
                            + Resources2.StringTable.GetString2(11550) + pcontbilanc + DeskConto _
                            + Resources2.StringTable.GetString2(11550) + pcontbilanc _
                            + Resources2.StringTable.GetString2(11550) + sCodGruppo _
                            + Resources2.StringTable.GetString2(11550) + saldo1 _
                            + Resources2.StringTable.GetString2(11550) + saldo2 _
                            + Resources2.StringTable.GetString2(11550) + saldo3 _
                            + Resources2.StringTable.GetString2(11550) + saldo4 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov1 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov2 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov3 _
                            + Resources2.StringTable.GetString2(11550) + saldoMov4 _
                            + Resources2.StringTable.GetString2(11550) + totFormat
                    End If
                    If Len(planilocal) > 0 And sNew Then
                        FlexConti.AddItem(sD, -1)
                        ' Shades the whole new row light grey across every column, then moves the
                        ' current cell back to the top-left cell.
                        If r = 2 Then
                            With FlexConti
                                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = System.Drawing.Color.FromArgb(242, 242, 242)
                                .CurrentCell = .Rows(0).Cells(0)
                            End With
                        End If
                    End If
                    If intcod = 1 And Not firstPass Then
                        SessionState.AppState.CurrentCode = pcontbilanc
                    End If
                    intcod = intcod + 1
                End If
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.MainArea)

                Apollo.ApolloAPI.sx_Skip(1)
                ' At end of file, if nothing was listed and a start code was set, the code is
                ' cleared and the scan restarts from the top. The second end of file then stops
                ' the loop, because CurrentCode is empty by that point.
                If Apollo.ApolloAPI.sx_Eof() Then
                    If FlexConti.RowCount = 0 And SessionState.AppState.CurrentCode <> "" Then
                        SessionState.AppState.CurrentCode = ""
                        Apollo.ApolloAPI.sx_GoTop()
                    Else
                        reachedEnd = True
                    End If
                End If
            Loop

        End If


        ' Closes every area opened for the scan before the grid is shown and scrolled to column 4
        ' of the current row.
        Apollo.ApolloAPI.sx_CloseAll()

        isLoading = False
        Me.FlexConti.Visible = True
        FlexConti.ShowCell(FlexConti.Row, 4)

    End Sub

    ''' <summary>
    ''' Hides the form and clears the shared lookup fields so the next lookup does not see this
    ''' form's values. It then sets the two default fields to resource 480 and closes all Apollo
    ''' areas before closing the form.
    ''' </summary>
    Private Sub CloseForm()

        Me.Visible = False
        SessionState.AppState.CurrentCode = ""

        SessionState.AppState.CurrentDescription = ""
        SessionState.AppState.CurrentReference = ""
        SessionState.AppState.CurrentSupplier = ""
        SessionState.AppState.CurrentCategory = ""
        SessionState.AppState.CurrentBarcode = ""
        SessionState.AppState.CurrentUnit = ""
        SessionState.AppState.CurrentVat = ""
        SessionState.AppState.CurrentLocation = ""
        SessionState.AppState.CurrentLot = ""
        SelectedUnit = ""
        DefaultValue = Resources2.StringTable.GetString2(480)
        DefaultAmount = Resources2.StringTable.GetString2(480)
        Apollo.ApolloAPI.sx_CloseAll()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Stores the pressed key in the session so the caller can tell how the form ended. Enter
    ''' closes the form only while the grid has focus, and Esc closes it from any control.
    ''' </summary>
    Private Sub CostAccountForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = e.KeyCode
		Dim Shift As Short = e.KeyData \ &H10000
		SessionState.AppState.LastKeyCode = KeyCode
		Select Case KeyCode
			Case 13
                If Me.ActiveControl.Name = "FlexConti" Then
                    CloseForm()
                End If
            Case 27
                CloseForm()
        End Select
	End Sub

    ''' <summary>
    ''' A close started by the user, such as from the title bar, is recorded as Escape, so the
    ''' caller treats it the same as pressing Esc. e.Cancel is written back with the value it came
    ''' in with.
    ''' </summary>
    Private Sub CostAccountForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim eventDoIt As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing
                SessionState.AppState.LastKeyCode = System.Windows.Forms.Keys.Escape
                CloseForm()
        End Select
        e.Cancel = eventDoIt

    End Sub

    ''' <summary>
    ''' Sizes the form from the main screen's bounds before the shared PositionForm helper places
    ''' it. For example, a 1920 by 1080 screen gives a height of 1020 and a width of 1880, which the
    ''' 1600 limit then cuts to 1600.
    ''' </summary>
    Public Sub PositionForm()

		'posiziona all'interno
		Me.Height = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40

        Me.Top = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Top
        If Me.Width > 1600 Then Me.Width = 1600
        Dim screenArea As System.Drawing.Rectangle
        screenArea = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

	End Sub


    ''' <summary>
    ''' Runs the account lookup on the code typed in txtCodConta. The resource 1308 substring is
    ''' replaced with resource 480, and the code and the resource 30560 description marker are
    ''' placed in the session for the lookup form. A direct match through LookupItemCode avoids
    ''' showing a dialog. The result is accepted only if its first character is one of five allowed
    ''' resource characters. Otherwise a warning is shown and both account boxes are cleared.
    ''' </summary>
    Private Sub SelectAccount()

        Dim str1 As Object
		Dim codice As Object
		
		codice = txtCodConta.Text
        If Trim(codice) = "" Then
            codice = txtCodConta.Text
        End If

        codice = Replace(codice, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

        SessionState.AppState.CurrentCode = codice
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.LookupShowAll = False

        ' The eight lookup prefixes are read by the lookup form. Several of them repeat the same
        ' resource value.
        SessionState.AppState.LookupPrefix1 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.LookupPrefix2 = Resources2.StringTable.GetString2(45954)
        SessionState.AppState.LookupPrefix3 = Resources2.StringTable.GetString2(45960)
        SessionState.AppState.LookupPrefix4 = Resources2.StringTable.GetString2(16802)
        SessionState.AppState.LookupPrefix5 = Resources2.StringTable.GetString2(16796)

        SessionState.AppState.LookupPrefix6 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.LookupPrefix7 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.LookupPrefix8 = Resources2.StringTable.GetString2(44972)
        Dim f As New AccountLookup.AccountLookupForm

        f.ActionCode = ""

		' The dialog is shown only when LookupItemCode returns empty and CurrentDescription still
		' holds the marker set above, which means no direct match was found.
		If f.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
			If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then f.ShowDialog(Me)
		End If
		f.Close()
		
        str1 = SessionState.AppState.CurrentCode
        If Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(16796) And Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(16802) And Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(44972) And Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(45954) And Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(45960) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(45966), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            txtCodConta.Text = ""
            txtDeskConta.Text = ""
		Else
            txtCodConta.Text = SessionState.AppState.CurrentCode
            txtDeskConta.Text = SessionState.AppState.CurrentDescription
		End If
		
	End Sub

    ''' <summary>
    ''' For a non-empty rate, opens the VAT rate form, which shows its dialog only when PopulateForm
    ''' found no direct match, and writes the chosen code back into the box. An empty rate only
    ''' produces an information message. e.Cancel is restored unchanged, so validation never keeps
    ''' focus in the box.
    ''' </summary>
    Private Sub txtaliquota_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtaliquota.Validating

        Dim cancel As Boolean = e.Cancel

        Dim selectedDescription, selectedCode As Object
        Dim str1 As Object = Trim(txtaliquota.Text)
        If str1 <> "" Then
            Dim vatForm As New App.VatDetails.VatRateForm
            vatForm.SelectedCode = Trim(str1)
            vatForm.SelectedDescription = Resources2.StringTable.GetString2(30560)

            vatForm.PopulateForm()
            If vatForm.SelectedDescription = Resources2.StringTable.GetString2(30560) Then vatForm.ShowDialog()
            selectedCode = vatForm.SelectedCode
            selectedDescription = vatForm.SelectedDescription
            txtaliquota.Text = selectedCode
            vatForm.Close()
        Else
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(48978), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
        e.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Runs the account lookup every time focus leaves the box, even when the box is empty, and
    ''' never cancels validation.
    ''' </summary>
    Private Sub txtCodConta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodConta.Validating

        Dim cancel As Boolean = e.Cancel
        SelectAccount()
        e.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Runs the cost lookup every time focus leaves the box and never cancels validation.
    ''' </summary>
    Private Sub txtCodCosto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodCosto.Validating

        Dim cancel As Boolean = e.Cancel

        SelectCost()
        e.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Follows the same lookup pattern as SelectAccount but with the cost prefix set. It accepts a
    ''' result only when its first character is one of four allowed resource characters, and
    ''' otherwise clears both cost boxes after a warning.
    ''' </summary>
    Private Sub SelectCost()

		Dim codice As String
        Dim str1 As String

        codice = txtCodCosto.Text
        codice = Replace(codice, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

        Dim f As New AccountLookup.AccountLookupForm
        SessionState.AppState.CurrentCode = codice
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.LookupShowAll = False
        SessionState.AppState.LookupPrefix1 = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupPrefix2 = Resources2.StringTable.GetString2(45954)
        SessionState.AppState.LookupPrefix3 = Resources2.StringTable.GetString2(46098)

        SessionState.AppState.LookupPrefix4 = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.LookupPrefix5 = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupPrefix6 = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupPrefix7 = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupPrefix8 = Resources2.StringTable.GetString2(46092)

        f.ActionCode = ""

		If f.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then f.ShowDialog(Me)
		End If
		f.Close()
		
        str1 = SessionState.AppState.CurrentCode
        If Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(16796) And Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(46092) And Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(46104) And Mid(str1, 1, 1) <> Resources2.StringTable.GetString2(46098) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(46110), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            txtCodCosto.Text = ""
            txtDeskCosto.Text = ""
		Else
            txtCodCosto.Text = SessionState.AppState.CurrentCode
            txtDeskCosto.Text = SessionState.AppState.CurrentDescription
		End If
		
	End Sub
	
    ''' <summary>
    ''' Only the tick column can be edited, and only on rows whose column 1 holds text, so
    ''' cmdRegistra only ever sees ticks on rows it can look up.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        If e.ColumnIndex = 0 Then
            If Trim(FlexConti.TextMatrix(e.RowIndex, 1)) = "" Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub


End Class
End Namespace
