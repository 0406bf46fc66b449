' Loads year-coded fixed-asset worksheets from a workbook into the flexCespiti grid and the
' cmbCespiti picker, formats that grid, and drives the depreciation posting flow. LoadRecords
' walks the workbook's sheet names year by year. For each matching sheet it resets the grid with
' InitializeGrid, fills it from the sheet and normalises it with FormatGrid, then adds a
' fixed-width line to both cmbCespiti and _cespitiList. The cmdContabilizzaAmm click handler
' refreshes the list, then either rebuilds assets and asks for confirmation in a modal dialog or
' falls back to LoadRecords. Closing the form calls cmdSalva unless _closeRequested is set.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.DataGridViewContentAlignment
Imports System.IO
Imports UC_FLEXGRID

Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form

    Private _dataLoaded As Boolean
    ''' <summary>
    ''' When False, closing the form calls cmdSalva; when True that call is skipped.
    ''' </summary>
    Private _closeRequested As Boolean
    ''' <summary>
    ''' Set to True in LoadRecords once the sheet names have been read without error.
    ''' </summary>
    Private _fileOpened As Boolean
    ''' <summary>
    ''' Holds the same lines, in the same order, as cmbCespiti.Items, because LoadRecords clears and
    ''' fills both together, so an index into one matches the other. It must already exist before
    ''' LoadRecords runs, since it is cleared with no Nothing check.
    ''' </summary>
    Private _cespitiList As List(Of String)


    ''' <summary>
    ''' Rebuilds flexCespiti from scratch as an empty 10-row, 14-column sheet: row 0 holds title
    ''' cells, rows 1 and 2 a two-line column header, and row 3 column 1 the revaluation label. The
    ''' grid is hidden while it is rebuilt and shown again at the end.
    ''' </summary>
    Public Sub InitializeGrid()
        Dim xc As Integer

        With flexCespiti
            .Visible = False
            .Clear()

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .DefaultCellStyle.Font = New Font(ChrW(67), 8)

            .RowCount = 10
            ' Columns 0 and 1 hold date/code and description text, columns 2 to 12 are typed
            ' Decimal, and column 13 gets no type here.
            .Cols = 14
            .FixedRows = 0
            .FixedCols = 0

            ' The separator is fixed to "." here and again in FormatGrid, so both setups agree.
            .DecimalSeparator = "."

            For xc = 2 To 12
                .ColDataType(xc) = GetType(Decimal)
            Next xc

            .ColWidth(0) = 80
            .ColWidth(1) = 400
            .ColWidth(2) = 90
            .ColWidth(3) = 60
            .ColWidth(4) = 60
            ' Columns 12 and 13 keep their default width.
            For xc = 5 To 11
                .ColWidth(xc) = 90
            Next xc

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight

            CType(flexCespiti.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 60
            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellAlign(0, 1, 0, 1) = DataGridViewContentAlignment.MiddleLeft
            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            ' Characters 7 to 10 of the current date text are taken as the year; for example,
            ' "15/03/2024" gives "Al 2024". The same slice sets the last year scanned in
            ' LoadRecords.
            .TextMatrix(0, 8) = "Al " & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            .CellAlign(0, 8, 0, 8) = DataGridViewContentAlignment.MiddleLeft

            CType(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 10
            .CellFont(2, 5, 2, 13, CInt(.DefaultCellStyle.Font.Size - 1)) = FontStyle.Bold
            .TextMatrix(1, 0) = "Data Ass."
            .TextMatrix(2, 0) = "Cod. Cespite"
            .TextMatrix(1, 1) = "Descrizione Cespite"
            .TextMatrix(2, 1) = "Dati Anagrafici"
            .TextMatrix(1, 2) = "Costo Storico"
            .TextMatrix(2, 2) = "(C) Costo α"
            .TextMatrix(1, 3) = "Aliquota Ammort."
            .TextMatrix(2, 3) = "(D) Coeff. Amm."
            .TextMatrix(1, 4) = "Aliq. Fisc. Ordinaria"
            .TextMatrix(2, 4) = "(E) Coeff. Amm."
            .TextMatrix(1, 5) = "Fondo Amm.Cost.Storico"
            ' Columns 5 and 6 are labelled with up to five characters of CurrencyCode, while
            ' columns 11 and 12 use CurrencySymbol.
            .TextMatrix(2, 5) = "Al " & Mid(SessionState.AppState.CurrencyCode, 1, 5)
            .TextMatrix(1, 6) = "Fondo Amm.Cost.Storico"
            .TextMatrix(2, 6) = "Al " & Mid(SessionState.AppState.CurrencyCode, 1, 5)
            .TextMatrix(1, 7) = "Fondo Amm.Fiscale Ordinario"
            .TextMatrix(2, 7) = "Al 01/01/"
            .TextMatrix(1, 8) = "Fondo Amm.Fiscale Ordinario"
            .TextMatrix(2, 8) = "Al 31/12/"
            .TextMatrix(1, 9) = "Quota al"
            .TextMatrix(2, 9) = "Al 31/12/"
            .TextMatrix(1, 10) = "Fondo Amm.Fiscale Ordinario"
            .TextMatrix(2, 10) = "(F) Al 31/12/"

            .TextMatrix(1, 11) = ""
            .TextMatrix(2, 11) = "Al " & Mid(SessionState.AppState.CurrencySymbol, 1, 5)
            .TextMatrix(1, 12) = ""
            .TextMatrix(2, 12) = "Al " & Mid(SessionState.AppState.CurrencySymbol, 1, 5)
            .TextMatrix(1, 13) = ""
            .TextMatrix(2, 13) = ""

            .TextMatrix(3, 1) = "Coeff. di Rival. MD e MM Cespiti"


            ' Centres both header rows for columns 0 to 12; column 13 keeps its right alignment.
            For xc = 0 To 12
                .CellAlign(1, xc, 1, xc) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(2, xc, 2, xc) = DataGridViewContentAlignment.MiddleCenter
            Next
            .Visible = True

        End With

    End Sub

    ''' <summary>
    ''' Reapplies the InitializeGrid layout to a grid that already holds loaded data, without
    ''' clearing or resizing it, and then normalises every value cell. Title fonts are one point
    ''' larger than in InitializeGrid. multiSelection only changes the column 13 header to "Sel?".
    ''' </summary>
    Public Sub FormatGrid(ByRef flex_TB As UC_DataGridView, Optional ByVal multiSelection As Boolean = False)
        Dim xc, xr As Integer

        With flex_TB

            .Visible = False

            .DecimalSeparator = "."
            CType(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 10

            For xc = 2 To 12
                .ColDataType(xc) = GetType(Decimal)
            Next xc

            .ColWidth(0) = 80
            .ColWidth(1) = 400
            .ColWidth(2) = 90
            .ColWidth(3) = 60
            .ColWidth(4) = 60
            For xc = 5 To 11
                .ColWidth(xc) = 90
            Next xc

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight

            CType(flexCespiti.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 60
            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size + 1)) = FontStyle.Bold
            .CellAlign(0, 1, 0, 1) = DataGridViewContentAlignment.MiddleLeft
            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size + 1)) = FontStyle.Bold
            .CellAlign(0, 8, 0, 8) = DataGridViewContentAlignment.MiddleLeft

            .CellFont(2, 5, 2, 13, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .TextMatrix(1, 0) = "Data Ass."
            .TextMatrix(2, 0) = "Cod. Cespite"
            .TextMatrix(1, 1) = "Descrizione Cespite"
            .TextMatrix(2, 1) = "Dati Anagrafici"
            .TextMatrix(1, 2) = "Costo Storico"
            .TextMatrix(2, 2) = "(C) Costo α"
            .TextMatrix(1, 3) = "Aliquota Ammort."
            .TextMatrix(2, 3) = "(D) Coeff. Amm."
            .TextMatrix(1, 4) = "Aliq. Fisc. Ordinaria"
            .TextMatrix(2, 4) = "(E) Coeff. Amm."
            .TextMatrix(1, 5) = "Fondo Amm.Cost.Storico"
            .TextMatrix(2, 5) = "Al " & Mid(SessionState.AppState.CurrencyCode, 1, 5)
            .TextMatrix(1, 6) = "Fondo Amm.Cost.Storico"
            .TextMatrix(2, 6) = "Al " & Mid(SessionState.AppState.CurrencyCode, 1, 5)
            .TextMatrix(1, 7) = "Fondo Amm.Fiscale Ordinario"
            .TextMatrix(2, 7) = "Al 01/01/"
            .TextMatrix(1, 8) = "Fondo Amm.Fiscale Ordinario"
            .TextMatrix(2, 8) = "Al 31/12/"
            .TextMatrix(1, 9) = "Quota al"
            .TextMatrix(2, 9) = "Al 31/12/"
            .TextMatrix(1, 10) = "Fondo Amm.Fiscale Ordinario"
            .TextMatrix(2, 10) = "(F) Al 31/12/"
            .TextMatrix(1, 11) = ""
            .TextMatrix(2, 11) = "Al " & Mid(SessionState.AppState.CurrencySymbol, 1, 5)
            .TextMatrix(1, 12) = ""
            .TextMatrix(2, 12) = "Al " & Mid(SessionState.AppState.CurrencySymbol, 1, 5)

            .TextMatrix(1, 13) = ""
            If multiSelection = True Then
                .TextMatrix(2, 13) = "Sel?"
            Else
                .TextMatrix(2, 13) = ""
            End If
            .TextMatrix(3, 1) = "Coeff. di Rival. MD e MM Cespiti"

            For xc = 0 To 12
                .CellAlign(1, xc, 1, xc) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(2, xc, 2, xc) = DataGridViewContentAlignment.MiddleCenter
            Next

            ' From row 3 down and from column 2 rightwards, every cell is rewritten. Text accepted
            ' by IsFormattedCode is parsed and written back through FormatDecimal with 2 decimals;
            ' blank or rejected text becomes an empty string. Header rows 0 to 2 and columns 0 and
            ' 1 are untouched.
            For xr = 3 To .RowCount - 1
                For xc = 2 To .ColumCount - 1
                    Dim cur As String = .TextMatrix(xr, xc)
                    Dim valueCur As String
                    valueCur = ""
                    If cur.Trim <> "" Then
                        If AmountTools.AppHelpers.IsFormattedCode(cur) Then
                            Dim totValue As Decimal
                            totValue = Global.Formatting.AmountFormatter.ParseAmount(cur)
                            valueCur = Formatting.AmountFormatter.FormatDecimal(totValue, 2)
                        End If
                    End If

                    .TextMatrix(xr, xc) = valueCur
                Next
            Next

            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Closing by any route calls cmdSalva unless _closeRequested was set beforehand.
    ''' </summary>
    Private Sub HandleFormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If _closeRequested = False Then
            cmdSalva()
        End If

    End Sub

    ''' <summary>
    ''' Reads each year-coded sheet of the workbook into flexCespiti in turn and lists each one in
    ''' cmbCespiti and _cespitiList, so the grid holds the last sheet read until RefreshCombo runs.
    ''' An empty filename means SessionState.AppState.DefaultFile. Errors jump to the handler at the
    ''' end.
    ''' </summary>
    Private Sub LoadRecords(Optional ByVal filename As String = "")
        Dim lsDBlist As List(Of String)

        On Error GoTo error_Renamed

        _dataLoaded = False

        Dim trovato As Integer = 0

        Dim xFinale As Integer
        Dim anno As Integer

        Dim descriz As String
        Dim DataAcq As String
        Dim YearAcq As String
        Dim cespiteText As String

        If filename = "" Then
            filename = SessionState.AppState.DefaultFile
        End If

        ' The marquee progress dialog stays on top during the load, and each early Exit Sub closes
        ' it first.
        Dim fsis As New ProgressDialogs.ProgressForm
        fsis.Text = "Apertura Flusso iva"
        fsis.TopMost = True
        fsis.ProgressBar.Style = ProgressBarStyle.Marquee

        fsis.Show()
        fsis.Refresh()

        _cespitiList.Clear()
        cmbCespiti.Items.Clear()

        flexCespiti.Visible = False

        Dim totWeight As Integer = 0
        Dim weightCur As Integer

        Dim cartCur As String

        ' A missing file skips the whole load; with no combo items added, control reaches the
        ' empty-grid branch below.
        If System.IO.File.Exists(filename) = True Then
            Dim errore As String

            ' Fills lsDBlist and its count totWeight; a non-empty return string is an error
            ' message, shown before leaving.
            errore = CsvSupport.ExcelExport.ReadSheetNames(filename, totWeight, lsDBlist)
            If errore <> "" Then
                fsis.Close()
                QuickMastro.MsgBoxOverrides.MsgBox(errore, MsgBoxStyle.Critical, "QuickMastro")
                Exit Sub
            End If

            _fileOpened = True
            weightCur = 0

            ' The outer loop runs over years 1950 to the current year, so sheets are listed
            ' grouped by ascending year and, within a year, in workbook order. Every sheet name is
            ' tested once per year.
            For anno = 1950 To CInt(Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)))
                For xFinale = 0 To totWeight - 1

                    cartCur = lsDBlist(xFinale)

                    ' The TABELLE.MDB sheet is matched case-insensitively, is only recorded in
                    ' trovato, and is never loaded as an asset.
                    If cartCur.ToUpper = "TABELLE.MDB".ToUpper Then
                        trovato = 1
                        Continue For
                    End If

                    ' A sheet belongs to a year when characters 9 to 12 of its name read as that
                    ' year; a name with "2019" in those positions loads in the 2019 pass. Sheets
                    ' with no year in range there are never loaded.
                    If Val(Mid(cartCur, 9, 4)) = anno Then

                        fsis.labeltop.Text = "Data Registrazione " & Str(anno) & ": " & cartCur
                        fsis.labelfondo.Text = "Identificazione"
                        fsis.Refresh()

                        DataAcq = QuickMastro.DateFormatter.Right(cartCur, 4)
                        YearAcq = QuickMastro.DateFormatter.Left(cartCur, 7)

                        ' The order matters: the grid is reset, filled from the sheet, and
                        ' normalised before title cell (0,1) is read as the description.
                        Call InitializeGrid()
                        errore = CsvSupport.ExcelExport.ReadWorksheetIntoGrid(filename, cartCur, flexCespiti)

                        If errore <> "" Then
                            fsis.Close()
                            QuickMastro.MsgBoxOverrides.MsgBox(errore, MsgBoxStyle.Critical, "QuickMastro")
                            Exit Sub
                        End If

                        Call FormatGrid(flexCespiti)


                        Call ConfigureAssetGrid()

                        descriz = flexCespiti.TextMatrix(0, 1)
                        Dim descriz50 As String

                        descriz50 = Mid(descriz & Space(60), 1, 50)

                        ' Builds a fixed-width line with three parts: the description padded or
                        ' cut to 50 characters, then a 10-character date part, then the sheet name
                        ' padded or cut to 15. With a 4-character DataAcq, the date part is 3
                        ' spaces, those 4 characters and 3 spaces, for 75 characters in all.
                        cespiteText = descriz50 & Mid(Space(3) & DataAcq & Space(10), 1, 10) & Mid(cartCur & Space(20), 1, 15)
                        Dim xCombo As Integer
                        xCombo = cmbCespiti.Items.Add(cespiteText)
                        _cespitiList.Add(cespiteText)

                        weightCur = weightCur + 1
                    End If

                Next xFinale
            Next
            ' When no TABELLE.MDB sheet was seen and filename is empty at this point, a
            ' placeholder sheet named "..." with a one-row header is written to DefaultFile and
            ' the grid is cleared.
            If trovato = 0 And filename = "" Then
                flexCespiti.Clear()
                flexCespiti.RowCount = 5
                flexCespiti.ColumnCount = 13
                flexCespiti.TextMatrix(0, 0) = "Data Reg"
                flexCespiti.TextMatrix(0, 1) = "..."
                flexCespiti.TextMatrix(0, 2) = "..."

                Call CsvSupport.ExcelExport.WriteGridToWorksheet(SessionState.AppState.DefaultFile, "...", flexCespiti, True, 0, True)

                flexCespiti.Clear()

            End If

        End If

        fsis.Close()
        fsis.Refresh()

        ' The first item is selected before RefreshCombo(filename) runs; with no items, the grid
        ' is reset and given its initial setup instead.
        If cmbCespiti.Items.Count > 0 Then
            cmbCespiti.SelectedIndex = 0
            Call RefreshCombo(filename)
        Else

            Call InitializeGrid()
            ConfigureInitialGrid()

        End If

        flexCespiti.Visible = True

        Exit Sub
error_Renamed:
        ' OK resumes at the statement after the failing one, so the load carries on, possibly with
        ' partial data. Cancel closes the progress dialog if it was created, shows the grid and
        ' leaves the routine.
        If QuickMastro.MsgBoxOverrides.MsgBox(Err.Description & " (Proseguo)", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "QuickMastro") = MsgBoxResult.Ok Then
            Resume Next
        Else
            If fsis IsNot Nothing Then fsis.Close()
            flexCespiti.Visible = True
        End If

    End Sub
    '**********************************************************************************
    Private Sub HandleFormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContabilizzaAmm.Click

        ' Runs on a click of cmdContabilizzaAmm. The list is refreshed first, even when the check
        ' below fails.
        Call RefreshCespitiList()

        ' Everything below happens only when IsFieldEditable returns True for this key.
        If Activation.LicenseChecks.IsFieldEditable("FrmCorrispImport_Msg_001", False) Then

            Dim B_DD_MM_YYYY As String = "480"

            ' The initial "480" is always replaced by the stored value. A stored "106" shows a
            ' message and stops before any loading, which also skips RefreshCombo.
            B_DD_MM_YYYY = DataMaintenance.DatabaseMaintenance.ReadStoredValue()

            If B_DD_MM_YYYY = "106" Then
                QuickMastro.MsgBoxOverrides.MsgBox("FrmCorrispImport_Msg_008", MsgBoxStyle.Information, "FrmCorrispImport_Msg_001")
                Exit Sub
            End If

            ' On success, the assets are rebuilt with cmdVideoLista passed as sender, and then the
            ' user picks options in a modal AssetCodesForm.
            If TryLoadAssetFile() = True Then
                Call RebuildAssetsWithProgress(cmdVideoLista, New System.EventArgs())
                Dim selAll As Boolean
                Dim research As Boolean

                Dim f2 As AccountingForms.AssetCodesForm = New AccountingForms.AssetCodesForm
                Call f2.ShowDialog()
                ' Both results are read after ShowDialog returns and before Dispose.
                selAll = f2.FondiContiChecked
                research = f2.Confirmed
                f2.Dispose()

                If research Then
                    If ConfirmAndEditAssets(selAll) = True Then
                        ' After a confirmed edit, the buttons are swapped so this handler cannot
                        ' run again from its button until that button is re-enabled.
                        cmdCancellaAmmti.Enabled = True
                        cmdContabilizzaAmm.Enabled = False
                    End If
                End If

            Else
                ' When the asset file cannot be loaded, LoadRecords("") falls back to DefaultFile
                ' and the user is told.
                Call LoadRecords("")
                QuickMastro.MsgBoxOverrides.MsgBox("FrmCorrispImport_Msg_005", MsgBoxStyle.Information, "QuickMastro")
            End If

            Call RefreshCombo("")
            ' From here on, cells can be changed only from code.
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically

            flexCespiti.Visible = True
        End If

    End Sub

End Class
End Namespace
