' Shows a ledger balance report in a form whose grid, FlexGridMastri, is laid out with fifteen
' columns by InitializeGrid and filled by BuildLedgerGrid from LoadReport. The Load handler resets
' the read-only flag and exit key code, sizes the form to the main screen and fills in the two
' date fields. ReportMode picks the report code, status icon and title both on load and on every
' LoadReport. Keyboard and button handlers open the document behind the selected row, reload the
' report, print the grid with a subtitle read from the TEMPGRID.PAS temporary table, or close the
' form. IsReadOnly is shared state: ApplyReadOnlyMode sets it, and the F4 and F10 keys do nothing
' while it is True.
Imports Activation
Imports AmountTools
Imports Apollo
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports DocumentLauncher
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace LedgerBalances
    Partial Friend Class LedgerBalanceForm
        Inherits System.Windows.Forms.Form

        Public WithEvents ExportExcelButton As System.Windows.Forms.Button
        Public WithEvents ExportPdfButton As System.Windows.Forms.Button
        Public WithEvents btnSintetico As System.Windows.Forms.Button
        Public WithEvents btnCopiaTabella As System.Windows.Forms.Button

        Public IsBusy As Boolean = False
        ''' <summary>
        ''' Size applied to FlexGridMastri each time LoadReport has rebuilt the grid.
        ''' </summary>
        Private _gridWidth As Integer = 0
        Private _gridHeight As Integer = 0

        Public Sub New()
            InitializeComponent()
            ' The status bar is styled only after InitializeComponent, because the control does
            ' not exist before that call.
            AppHelpers.StyleStatusBar(StatusBar1)
        End Sub

        Private Sub RetryLoad(sender As Object, e As System.EventArgs) Handles cmdApplica.Click
            ' Reloads with whatever name was last stored by SetReportName or LoadReport, so the
            ' Apply button re-runs the same report.
            LoadReport(_reportName)
        End Sub

        Private Sub CloseForm(sender As Object, e As System.EventArgs) Handles cmdExit.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' OnFormLoad sets IsReadOnly back to False, so this must run after the form has loaded for
        ''' the read-only mode to last.
        ''' </summary>
        Public Sub ApplyReadOnlyMode()
            cmdScadeClienti.Visible = False
            cmdScadeForni.Visible = False
            IsReadOnly = True
            StatusBar1.Visible = False
        End Sub

        Private Sub ExportToExcel(sender As Object, e As System.EventArgs) Handles cmdPrint.Click
            ' Printing happens only when the license check passes; otherwise the click does
            ' nothing.
            If LicenseChecks.IsFieldEditable(StringTable.GetString2(514536), False) Then
                ' Opens the temporary grid table, moves to its first record and reads the header
                ' fields used in the print subtitle, closing the table before the grid is touched.
                BatchRunner.RunUnorderedBatch(AppState.TempPath & "/TEMPGRID.PAS", True)
                ApolloAPI.sx_Go(1)
                Dim tabella As String = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
                Dim Cliente As String = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
                Dim PERIODO_DA As String = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
                Dim PERIODO_A As String = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
                Dim Reparto As String = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
                Dim prodotto As String = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
                ApolloAPI.sx_Close()

                ' The grid is hidden while it is reshaped for printing, so the user never sees the
                ' temporary layout.
                With FlexGridMastri
                    Dim barColorBack As Color = .BackgroundColor
                    Dim barBackFix As Color = .BackColorFixed
                    Dim barSizeFont As Single = .DefaultCellStyle.Font.Size
                    .Visible = False
                    ' Column 13, Tot. Documento, is left out of the printout and shown again once
                    ' printing ends.
                    .ColHidden(13) = True
                    ' Widths of columns 0 to 10 are saved here so they can be restored after the
                    ' print routine, which may resize them.
                    Dim l13 As Integer = .ColWidth(0)
                    Dim l10 As Integer = .ColWidth(1)
                    Dim l9 As Integer = .ColWidth(2)
                    Dim l8 As Integer = .ColWidth(3)
                    Dim l7 As Integer = .ColWidth(4)
                    Dim l6 As Integer = .ColWidth(5)
                    Dim l5 As Integer = .ColWidth(6)
                    Dim l4 As Integer = .ColWidth(7)
                    Dim l1 As Integer = .ColWidth(8)
                    Dim l2 As Integer = .ColWidth(9)
                    Dim l3 As Integer = .ColWidth(10)

                    ' The header row is printed on white; its original colour is saved above and
                    ' put back afterwards.
                    .BackColorFixed = Color.White
                    .ColumnHeadersHeight = 32

                    Dim ArrTIT(100) As Short
                    BatchRunner.RunUnorderedBatch(AppState.TempPath & "/TEMPGRID.PAS", True)
                    ApolloAPI.sx_Go(1)
                    tabella = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
                    Cliente = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
                    PERIODO_DA = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
                    PERIODO_A = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
                    Reparto = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
                    prodotto = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
                    ApolloAPI.sx_Close()

                    Dim sAppo As String = Me.Text
                    ' The subtitle joins the table name, client, period start and end, and
                    ' department, each separated by a string from the string table.
                    Dim SubTit As String = Trim(tabella) & StringTable.GetString2(116032) & Cliente & StringTable.GetString2(104250) & PERIODO_DA & StringTable.GetString2(59918) & Trim(PERIODO_A) & StringTable.GetString2(480) & Reparto
                    ' No Try/Finally surrounds this call, so if it throws, the grid stays hidden
                    ' with column 13 hidden and the saved widths are not restored.
                    ExcelExport.PrintGridToPrinter(FlexGridMastri, True, SubTit, sAppo, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)

                    ' The saved widths and colours are restored in the same column order they were
                    ' read.
                    .ColWidth(0) = l13
                    .ColWidth(1) = l10
                    .ColWidth(2) = l9
                    .ColWidth(3) = l8
                    .ColWidth(4) = l7
                    .ColWidth(5) = l6
                    .ColWidth(6) = l5
                    .ColWidth(7) = l4
                    .ColWidth(8) = l1
                    .ColWidth(9) = l2
                    .ColWidth(10) = l3
                    .BackColorFixed = barBackFix
                    .BackgroundColor = barColorBack
                    .ColHidden(13) = False
                    .Visible = True
                End With
            End If
        End Sub

        Private Sub OnCloseClick(sender As Object, e As System.EventArgs) Handles cmdScadeClienti.Click
            ' Sets the exit code to 27, the Escape key code, without closing the form; the same
            ' value is set by OnEscapeClick.
            ExitKeyCode = 27
        End Sub

        Private Sub OnEscapeClick(sender As Object, e As System.EventArgs) Handles cmdScadeForni.Click
            ExitKeyCode = 27
        End Sub

        ''' <summary>
        ''' Sizes the form to the main screen minus a margin and caps the width at 1600. On a 1920
        ''' by 1080 screen the height becomes 1000 and the width 1910, which is capped to 1600.
        ''' </summary>
        Private Sub FitToScreen()
            Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 80
            Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
            If Me.Width > 1600 Then
                Me.Width = 1600
            End If
            Dim area As Rectangle
            ' The rectangle returned by PositionForm is not used; only the call's effect on the
            ' form matters here.
            area = AppUtilities.PositionForm(Me, 0, 0, True)
        End Sub

        ''' <summary>
        ''' Opens the document numbered in column 5 of the current row, but only when characters 7
        ''' and 8 of column 2 equal AppState.ClientNote.
        ''' </summary>
        Private Sub OpenSelectedDocument()
            Dim cmpMast1 As String = ""
            Dim val As String = ""
            With FlexGridMastri
                If Not .CurrentCell Is Nothing Then
                    Dim ind As Integer = .CurrentCell.RowIndex
                    val = .TextMatrix(ind, 5)
                    cmpMast1 = .TextMatrix(ind, 2)
                End If
            End With
            ' With no current cell, val stays empty and nothing is opened.
            If Trim(val) = "" Then Exit Sub
            ' If column 2 is shorter than seven characters, Mid returns an empty string, so the
            ' row is accepted only if ClientNote is also empty.
            If Mid$(cmpMast1, 7, 2) = AppState.ClientNote Then
                DocumentDispatcher.OpenDocumentLoop(val)

            Else
                MsgBox("Il conto selezionato non è fra quelli di riepilogo", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            End If
        End Sub

        Private Sub OnKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            Dim KeyCode As Short = CShort(e.KeyCode)
            Dim Shift As Short = CShort((e.KeyData \ &H10000))
            Select Case KeyCode
                Case System.Windows.Forms.Keys.F4
                    ' In read-only mode F4 does nothing; otherwise the form is hidden before the
                    ' selected document is shown and is closed afterwards.
                    If Not IsReadOnly Then
                        Me.Visible = False
                        DocumentDispatcher.ShowSelectedDocument()
                        Me.Close()
                    End If
                    KeyCode = 0
                Case System.Windows.Forms.Keys.F10
                    If Not IsReadOnly Then
                        Dim cmpMast2, val As Object
                        With FlexGridMastri
                            ' Selecting a column and reading Text gives the value of that column
                            ' in the grid's current row: column 5 for the document number and
                            ' column 2 for the account.
                            .Col = 5
                            val = .Text
                            .Col = 2
                            cmpMast2 = .Text
                        End With
                        ' This is the same account check as OpenSelectedDocument, here through
                        ' late-bound Object values; only accounts that pass it open a file.
                        If Mid(cmpMast2, 7, 2) = AppState.ClientNote Then
                            Me.Visible = False
                            DocumentDispatcher.OpenFileWithOptions(val, False, False, False)
                            Me.Close()
                        Else
                            MsgBox("Il conto selezionato non è fra quelli di riepilogo", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        End If
                    End If
                    KeyCode = 0
            End Select
        End Sub

        Private Sub OnKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
            Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

            Select Case KeyAscii
                ' Keys.Escape and Keys.Enter have the same values as the ASCII codes 27 and 13, so
                ' they can be compared with the typed character.
                Case System.Windows.Forms.Keys.Escape
                    KeyAscii = 0
                    Me.Close()
                Case System.Windows.Forms.Keys.Enter

            End Select
            ' The Escape branch clears KeyAscii, which marks the key as handled. Enter and every
            ' other key pass through unchanged.
            e.KeyChar = Chr(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load
            ' The state is reset on each load, so read-only mode and the exit code from an earlier
            ' use of the form do not carry over.
            _backColor = Color.FromArgb(60, 60, 60)

            IsReadOnly = False

            ExitKeyCode = 0

            Dim AnnoApp As String
            With FlexGridMastri
                .Clear()
                .RowCount = 0
                ' The 12-column setup is replaced straight away by InitializeGrid, which rebuilds
                ' the grid with 15 columns.
                .Cols = 12
                .FixedRows = 1
                .FixedCols = 0
                .Visible = False
            End With
            Call InitializeGrid()
            FitToScreen()
            ' Takes characters 7 to 10 of AppState.CurrencySymbol as a number and subtracts one.
            ' If they are 2024, AnnoApp becomes 2023, formatted by a string-table pattern.
            AnnoApp = (Val(Mid(AppState.CurrencySymbol, 7, 4)) - 1).ToString(StringTable.GetString2(486))
            ' Any result below 2002 is replaced by a fixed string-table value. This includes a
            ' source too short to give a number, where Val returns 0 and the result is -1.
            If Val(AnnoApp) < 2002 Then AnnoApp = StringTable.GetString2(204002)
            ' The first date field joins the first six characters of AppState.CurrencyCode with
            ' the year computed above; the second takes AppState.KeyInput as it is.
            mskData1.Text = Mid(AppState.CurrencyCode, 1, 6) & AnnoApp
            mskData2.Text = AppState.KeyInput
            ' The same ReportMode choice is made again in LoadReport, so the code, icon and title
            ' stay in step with the mode at each reload.
            If ReportMode = StringTable.GetString2(272112) Then
                _reportCode = StringTable.GetString2(330)

                _statusIcon = StringTable.GetString2(326544)
                Me.Text = StringTable.GetString2(514696)
            Else
                _reportCode = StringTable.GetString2(58)

                _statusIcon = StringTable.GetString2(417656)
                Me.Text = StringTable.GetString2(514768)
            End If
        End Sub

        ''' <summary>
        ''' Stores the name without loading anything; the report is built when LoadReport runs, for
        ''' example from the Apply button.
        ''' </summary>
        Public Sub SetReportName(ByVal reportName As String)

            _reportName = reportName
        End Sub

        Public Sub LoadReport(ByVal reportName As String)
            Dim RetFormatta As Integer

            ' The flag is set before the grid is built, so it is already True even when the build
            ' reports an error code.
            _isLoaded = True

            _reportName = reportName
            ' RetFormatta starts at 0 and is compared with 3 after BuildLedgerGrid to detect a
            ' wrong warehouse reason code.
            RetFormatta = 0

            Select Case ReportMode
                Case StringTable.GetString2(272112)
                    _reportCode = StringTable.GetString2(330)
                    _statusIcon = StringTable.GetString2(326544)
                    Me.Text = StringTable.GetString2(514696)
                Case Else
                    _reportCode = StringTable.GetString2(58)
                    _statusIcon = StringTable.GetString2(417656)
                    Me.Text = StringTable.GetString2(514768)
            End Select

            Call BuildLedgerGrid(RetFormatta)

            ' The grid is sized and shown before the result is checked, so it stays visible even
            ' when the error message appears.
            FlexGridMastri.Width = _gridWidth
            FlexGridMastri.Height = _gridHeight
            FlexGridMastri.Visible = True
            If RetFormatta = 3 Then
                MsgBox("Codice CausaleMagazzino errato.", vbInformation, StringTable.GetString2(1720))
                Exit Sub
            End If

        End Sub

        ''' <summary>
        ''' Builds an empty grid with 15 columns: fixed widths, decimal type and a shared number
        ''' format on columns 6 to 9, 13 and 14, Italian headers, and alignment for the numeric and
        ''' code columns.
        ''' </summary>
        Public Sub InitializeGrid()

            With FlexGridMastri
                .Visible = False
                .Clear()
                .RowCount = 2
                .Cols = 15

                .ColWidth(0) = 55
                .ColWidth(1) = 210
                .ColWidth(2) = 55
                .ColWidth(3) = 55
                .ColWidth(4) = 280
                .ColWidth(5) = 40

                .ColWidth(6) = 100
                .ColWidth(7) = 100
                .ColWidth(8) = 100
                .ColWidth(9) = 100
                .ColWidth(10) = 150
                .ColWidth(11) = 50
                .ColWidth(12) = 30
                .ColWidth(13) = 90
                .ColWidth(14) = 85

                .Font = New Font(StringTable.GetString2(26250), 9)
                .ExtendLastCol = False
                .DecimalSeparator = StringTable.GetString2(17202)
                .ColDataType(6) = GetType(Decimal)
                .ColDataType(7) = GetType(Decimal)
                .ColDataType(8) = GetType(Decimal)
                .ColDataType(9) = GetType(Decimal)
                .ColDataType(13) = GetType(Decimal)
                .ColDataType(14) = GetType(Decimal)
                .ColNumFormat(6) = StringTable.GetString2(1490)
                .ColNumFormat(7) = StringTable.GetString2(1490)
                .ColNumFormat(8) = StringTable.GetString2(1490)
                .ColNumFormat(9) = StringTable.GetString2(1490)
                .ColNumFormat(13) = StringTable.GetString2(1490)
                .ColNumFormat(14) = StringTable.GetString2(1490)

                .HeaderTextValue(0, "Causale")
                .HeaderTextValue(1, "Descrizione")
                .HeaderTextValue(2, "Data Doc")
                .HeaderTextValue(3, "Tìpo")
                .HeaderTextValue(4, "Rif.")
                .HeaderTextValue(5, "Num Doc")
                .HeaderTextValue(6, "Q.ta")

                .HeaderTextValue(7, "Entrate")
                .HeaderTextValue(8, "Uscite")
                .HeaderTextValue(9, "Giacenza")

                .HeaderTextValue(10, "Prezzo medio")
                .HeaderTextValue(11, "Cod. Iva")
                .HeaderTextValue(12, "G.M.")
                .HeaderTextValue(13, "Tot. Documento")
                .HeaderTextValue(14, "Totale rif.")

                .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(11, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(12, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(13, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)

                ' Clears the row selection and any merged cells, so content from an earlier report
                ' is not left behind.
                .Row = -1
                .ScrollTrack = True
                .Clear()
                .ClearMergeCells(-1)
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False
                ' Cells change only from code, and a click selects the whole row. The handlers
                ' above rely on this to read the current row's document number and account.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .AllowUserToOrderColumns = False
                .SetGridStyle = 7
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 9)
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 9)
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 28
            End With
        End Sub

    End Class
End Namespace
