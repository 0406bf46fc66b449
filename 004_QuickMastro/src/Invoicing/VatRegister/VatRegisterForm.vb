' Builds and shows a VAT register for a date range, and exports, prints or opens documents from
' it. Callers set the public fields (RegisterType, PeriodCode, StartDate, EndDate, RegisterNumber,
' ExportRowIndex and the Show/Hide flags) and then call BuildRegister or one of its wrappers.
' BuildRegister splits the year into 12, 4 or 1 periods, finds the periods holding StartDate and
' EndDate, and has ReportGridBuilder append each period in between to gridRegIVA, optionally
' adding a per-period row to GridResoconto. The export and print handlers write those grids to
' spreadsheets, and the key and mouse handlers read the document number in column 3 of gridRegIVA
' and pass it to DocumentDispatcher.
Imports System.IO
Imports QuickMastro
Imports SessionState
Imports ControlTheming
Imports AmountTools
Imports Data
Imports Activation
Imports CsvSupport
Imports Calculations
Imports CashReports
Imports ApolloGridReports
Imports Reporting
Imports DocumentLauncher

Namespace Invoicing.VatRegister
Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form
#Region "DICHIARAZIONE VARIABILI"

    ''' <summary>
    ''' Set to 8 by the constructor.
    ''' </summary>
    Public Precision As Short

    '+++ VARIABILI PASSATE DALLA MAIN
    Public RegisterType As String
    ''' <summary>
    ''' Trimmed and passed to BuildReport as the period text, and written into the spreadsheet
    ''' header by CreatePrintFile.
    ''' </summary>
    Public PeriodCode As String
    Public ReportTitle As String
    ''' <summary>
    ''' StartDate and EndDate are read by character position (1-2, 4-5, 9-10), so "15/03/2024"
    ''' becomes the key "150324". Any text with day, month and year in those places works.
    ''' </summary>
    Public StartDate As String
    Public EndDate As String
    ''' <summary>
    ''' Added to the first grid row for the ACQ and VEN register types, and appended to the file
    ''' name proposed by btnPDF_Click.
    ''' </summary>
    Public RegisterNumber As Integer
    ''' <summary>
    ''' Passed to BuildReport for every period, and then used as the start value for the spreadsheet
    ''' export and for printing.
    ''' </summary>
    Public ExportRowIndex As Short

    ' --- DICHIARAZIONE COLONNE X IMPOSTAZ.FILTRO
    Public AllowEditing As Boolean
    Public ShowSummary As Boolean
    Public ShowDetails As Boolean
    Public KeepRowHeights As Boolean
    Public ShowTotals As Boolean
    Public UseColumnFilter As Boolean
    Public ForceRefresh As Boolean
    Public SortSummary As Boolean
    Public HideEmptyRows As Boolean
    Public ShowVatColumns As Boolean
    Public ShowTaxCodes As Boolean
    Public ShowNotes As Boolean
    Public ShowDates As Boolean
    Public ShowAmounts As Boolean

    '--- Variabili generiche
    Private firstPeriod As Short
    Private lastPeriod As Short
    Private printRow As Short
    Private registerLoaded As Boolean

    '--- Variabili dati tabella di stampa
    Private registerRowStart(13) As Short
    Private summaryRowStart(13) As Short
    Private periodCount As Short
#End Region

    ''' <summary>
    ''' Sets the default flags and sizes the window, then fills the VAT-code filter combo from a
    ''' table read record by record.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
        Precision = 8
        registerLoaded = False
        KeepRowHeights = False
        ShowTaxCodes = True
        ShowVatColumns = True
        ShowNotes = True
        ShowDates = True
        SetWindowSize()
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        With cmbCodIVA
            .Items.Clear()
            ' The blank first entry is what cmdFiltroCodIVA_Click treats as "no filter".
            .Items.Add("")
            BatchRunner.OpenReportDateColumnTable("", True)
            Dim recordNumber As Integer = 1
            ' Walks the records from 1 upward and stops as soon as sx_Eof reports non-zero. Blank
            ' values are skipped, so the combo holds only real codes after the blank entry.
            Do
                Apollo.ApolloAPI.sx_Go(recordNumber)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Dim vatCode As String = Trim(Apollo.ApolloAPI.sx_GetString(""))
                If vatCode <> "" Then .Items.Add(vatCode)
                recordNumber += 1
            Loop
            ' Closes the table opened above, once the walk has ended.
            Apollo.ApolloAPI.sx_Close()
        End With
    End Sub

    ''' <summary>
    ''' Keys.F10 (121) opens the row's document through OpenFileWithOptions and Keys.F7 (118)
    ''' through OpenFile. In both cases the form is hidden first and closed after the dispatcher
    ''' returns.
    ''' </summary>
    Private Sub VatRegisterForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Dim keyCode As Short = e.KeyCode
        Dim shiftState As Short = CShort(e.KeyData \ &H10000)
        Dim docNumber As String
        Select Case keyCode
            Case 121
                With Me.gridRegIVA
                    docNumber = .TextMatrix(.CurrentCell.RowIndex, 3)
                End With
                ' Val gives 0 for blank or non-numeric text. Header, total and spacer rows
                ' therefore get the message instead of opening anything.
                If Val(docNumber) > 0 Then
                    Me.Visible = False
                    DocumentDispatcher.OpenFileWithOptions(docNumber, False, False, False)
                    Me.Close()
                Else
                    MsgBoxOverrides.MsgBox("La riga in cui ti trovi non è un documento; non posso modificare!", MsgBoxStyle.Information, "")
                End If
                keyCode = 0
            Case 118
                With Me.gridRegIVA
                    docNumber = .TextMatrix(.CurrentCell.RowIndex, 3)
                End With
                If Val(docNumber) > 0 Then
                    Me.Visible = False
                    DocumentDispatcher.OpenFile(docNumber, False, False)
                    Me.Close()
                Else
                    MsgBoxOverrides.MsgBox("La riga in cui ti trovi non è un documento; non posso dettagliare!", MsgBoxStyle.Information, "")
                End If
                keyCode = 0
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Sizes the form from the main screen, with height reduced by 60 and width capped at 1600. On
    ''' a 1920x1080 screen it becomes 1600x1020. It then places the form at 0,0; the rectangle that
    ''' comes back is not used.
    ''' </summary>
    Private Sub SetWindowSize()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then Me.Width = 1600
        Dim formBounds As Rectangle
        formBounds = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only runs when the license check allows it. The proposed name takes characters 1-2, 4-5 and
    ''' 7-10 of CurrentDateTimeText, so "05/11/2023 ..." gives "05112023".
    ''' </summary>
    Private Sub cmdXLS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdXLS.Click
        Dim result As DialogResult
        If LicenseChecks.IsFieldEditable("", False) Then
            Dim dlg As SaveFileDialog = New SaveFileDialog
            ' Tab 0 exports the register grid and tab 1 the summary grid; any other tab leaves the
            ' proposed name blank and exports nothing.
            Select Case Me.ssTabRegIVA.SelectedIndex
                Case 0
                    dlg.FileName = AppState.DefaultFileName & "RegIVAxLS_" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
                Case 1
                    dlg.FileName = AppState.DefaultFileName & "SCADENZExLS_" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
                Case Else
            End Select
            dlg.Filter = "Foglio excel(*.xlsx)|*.xlsx"
            dlg.Title = "Esporta in Excel"
            'APRE FINESTRA E SALVA NOME FILE
            On Error GoTo ExportFailed
            result = dlg.ShowDialog()
            If result = Windows.Forms.DialogResult.OK And dlg.FileName.Trim <> "" Then
                Select Case Me.ssTabRegIVA.SelectedIndex
                    Case 0
                        If ExcelExport.ExportGridToFile(dlg.FileName, Me.gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                            If MsgBoxOverrides.MsgBox("Il file è stato esportato con successo." & vbNewLine & "Vuoi aprire il file?", vbYesNo + vbQuestion + vbDefaultButton2, "") = MsgBoxResult.Yes Then
                                AppHelpers.OpenFileExternally(dlg.FileName, "")
                            End If
                        End If

                    Case 1
                        If ExcelExport.ExportGridToFile(dlg.FileName, Me.GridResoconto, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                            If MsgBoxOverrides.MsgBox("Il file è stato esportato con successo." & vbNewLine & "Vuoi aprire il file?", vbYesNo + vbQuestion + vbDefaultButton2, "") = MsgBoxResult.Yes Then
                                AppHelpers.OpenFileExternally(dlg.FileName, "")
                            End If
                        End If

                    Case Else
                End Select
            End If

        End If
        ' Keeps the success path from falling into the error handler below.
        Exit Sub
ExportFailed:
        MsgBoxOverrides.MsgBox("Esportazione non riuscita: " & Err.Description, MsgBoxStyle.Exclamation, "")
    End Sub

    ''' <summary>
    ''' Prints a temporary spreadsheet of the register, deletes it and closes the form. If
    ''' CreatePrintFile returns "" or the file is missing, nothing is printed and the form stays
    ''' open.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrint.Click
        If LicenseChecks.IsFieldEditable("", False) Then
            Dim rowIndex As Integer = ExportRowIndex
            Dim tempFile As String = CreatePrintFile(True)
            If tempFile <> "" And File.Exists(tempFile) Then
                ExcelExport.PrintExcelFile(tempFile, rowIndex, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, False, False, True, "")
                File.Delete(tempFile)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub VatRegisterForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        ' Escape (ASCII 27) closes the form.
        If keyAscii = 27 Then Me.Close()
        e.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Does nothing while AppState.UnitOfMeasure is "Cod.". Otherwise, positive and negative values
    ''' in column 3 both go to OpenDocumentLoop, and zero or non-numeric text is ignored.
    ''' </summary>
    Private Sub OpenDocumentAtRow(ByVal rowIndex As Integer)
        If AppState.UnitOfMeasure <> "Cod." Then
            Dim docId, docNumber As String
            With Me.gridRegIVA
                docNumber = Trim(.TextMatrix(rowIndex, 3))
            End With
            If Val(docNumber) > 0 Then
                docId = docNumber
                DocumentDispatcher.OpenDocumentLoop(docId)
            ElseIf Val(docNumber) < 0 Then
                DocumentDispatcher.OpenDocumentLoop(docNumber)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both grids from scratch. reportMode and showAll are only passed on to
    ''' ReportGridBuilder.BuildReport, once per period.
    ''' </summary>
    Public Sub BuildRegister(ByVal reportMode As String, Optional ByVal showAll As String = "N")
        Dim boldRow, underlineRow As Boolean
        Dim totalsFormat, checkDate, periodEnd, periodStart As String
        Dim inRange, s As Integer
        Dim secondEnd, yearText, headerDesc2, headerDesc, headerCode, zeroText, extraText, padding, periodText As String
        Dim rowCounter, startRow As Integer
        Dim unusedCounter As Short
        Dim registerLabel As String
        Dim periods(12, 1) As Object
        Dim periodLabels(12, 1) As String
        Dim keepHeights As Boolean
        Dim addRow As Boolean
        Dim rowFlag As Short
        Dim roundingAmount, vatAmount, tx1Amount, taxableAmount, totalDocVat, docAmount, vatPaid, vatDeductible As Decimal
        Dim vatCode, periodFrom, periodTo As String
        Dim counterA, counterB, counterC As Integer
        'Riempiamo l'array mese

        unusedCounter = 0
        ' Set before any checks, so it stays True even when no period matches and the method
        ' returns early.
        registerLoaded = True

        ' The first data row depends on the register type. With HeaderRowHeight 3 and
        ' RegisterNumber 2, ACQ starts at row 6 and VEN at row 10, while a blank type starts at 4
        ' and ignores RegisterNumber. Any other type leaves startRow at 0.
        If RegisterType = "ACQ" Then
            startRow = RegisterNumber + AppState.HeaderRowHeight + 1
            registerLabel = ""
        End If
        If RegisterType = "VEN" Then
            startRow = RegisterNumber + AppState.HeaderRowHeight + 5
            registerLabel = ""
        End If
        If RegisterType = "" Then
            startRow = AppState.HeaderRowHeight + 1
        End If

        rowCounter = 0
        periodText = Trim(Me.PeriodCode)
        padding = Space(10)
        extraText = ""
        zeroText = CStr(0)
        headerCode = "Cod."
        headerDesc = "Desc. IVA"
        headerDesc2 = "Desc. IVA"
        ' Both grids stay hidden while rebuilding, and stay hidden if the method exits before the
        ' end.
        Me.gridRegIVA.Visible = False
        Me.GridResoconto.Visible = False
        Me.GridResoconto.Clear()
        Me.GridResoconto.RowCount = 0
        Me.gridRegIVA.Clear()
        Me.gridRegIVA.RowCount = 0

        ' The year used in every period bound is characters 7-10 of AppState.CurrencyCode.
        yearText = Mid(AppState.CurrencyCode, 7, 4)
        ' Column 0 of each row holds a period start and column 1 its end. Twelve periods is the
        ' default layout.
        periodCount = 12
        periods(0, 0) = "01NA" & yearText
        periods(0, 1) = "" & yearText
        periods(1, 0) = "" & yearText
        periods(1, 1) = "" & yearText
        periods(2, 0) = "" & yearText
        periods(2, 1) = "" & yearText
        periods(3, 0) = "" & yearText
        periods(3, 1) = "" & yearText
        periods(4, 0) = "" & yearText
        periods(4, 1) = "" & yearText
        periods(5, 0) = "" & yearText
        periods(5, 1) = "" & yearText
        periods(6, 0) = "" & yearText
        periods(6, 1) = "" & yearText
        periods(7, 0) = "" & yearText
        periods(7, 1) = "" & yearText
        periods(8, 0) = "" & yearText
        periods(8, 1) = "" & yearText
        periods(9, 0) = "" & yearText
        periods(9, 1) = "" & yearText
        periods(10, 0) = "" & yearText
        periods(10, 1) = "" & yearText
        periods(11, 0) = "" & yearText
        periods(11, 1) = "01ND" & yearText

        ' When the second period's end is not a valid date, it is rebuilt from the date one month
        ' after the first period's end by joining its day, month and year with fixed separators.
        secondEnd = periods(1, 1)
        If Not IsDate(secondEnd) Then
            Dim nextMonth As Date = DateAdd(DateInterval.Month, 1, periods(0, 1))
            periods(1, 1) = nextMonth.Day.ToString("") & "0000" & nextMonth.Month.ToString("") & "0000" & nextMonth.Year.ToString("")
        End If

        ' The two period-type blocks run in order. When both conditions hold, the later
        ' single-period layout is what remains.
        If AppState.PeriodType = "" Then
            periodCount = 4
            periods(0, 0) = "01NA" & yearText
            periods(0, 1) = "" & yearText
            periods(1, 0) = "" & yearText
            periods(1, 1) = "" & yearText
            periods(2, 0) = "" & yearText
            periods(2, 1) = "" & yearText
            periods(3, 0) = "" & yearText
            periods(3, 1) = "01ND" & yearText
        End If

        If AppState.PeriodType = "" Then
            periodCount = 1
            periods(0, 0) = "01NA" & yearText
            periods(0, 1) = "01ND" & yearText
        End If

        ' Clears all 14 slots so counts from an earlier build cannot survive.
        For s = 0 To 13
            registerRowStart(s) = 0
            summaryRowStart(s) = 0
        Next s
        ' periodCount works as a "not found" value, because valid indexes stop at periodCount - 1.
        firstPeriod = periodCount
        For s = 0 To periodCount - 1
            inRange = 0
            ' Period bounds are cut to characters 1-6 plus 9-10 so they match the six-character
            ' key made from StartDate. IsDateInRange sets inRange to 1 on a match.
            periodStart = Mid(periods(s, 0), 1, 6) & Mid(periods(s, 0), 9, 2)
            periodEnd = Mid(periods(s, 1), 1, 6) & Mid(periods(s, 1), 9, 2)
            checkDate = Mid(Me.StartDate, 1, 2) & Mid(Me.StartDate, 4, 2) & Mid(Me.StartDate, 9, 2)
            DateChecks.IsDateInRange(checkDate, periodStart, periodEnd, inRange)
            If inRange = 1 Then
                ' The matching period's start is replaced by StartDate, so the first period begins
                ' exactly at the user's start date.
                periods(s, 0) = StartDate
                firstPeriod = s
                Exit For
            End If
        Next s

        ' StartDate fell in no period, so the method ends here and leaves both grids empty and
        ' hidden.
        If firstPeriod > periodCount - 1 Then
            MsgBoxOverrides.MsgBox("No periodo selezionato", MsgBoxStyle.Exclamation, "")
            Exit Sub
        End If

        ' When EndDate falls in no period, the build runs to the final period. The search starts
        ' at firstPeriod, so the end period can never come before the start period.
        lastPeriod = periodCount - 1
        For s = firstPeriod To periodCount - 1
            inRange = 0
            periodStart = Mid(periods(s, 0), 1, 6) & Mid(periods(s, 0), 9, 2)
            periodEnd = Mid(periods(s, 1), 1, 6) & Mid(periods(s, 1), 9, 2)
            checkDate = Mid(Me.EndDate, 1, 2) & Mid(Me.EndDate, 4, 2) & Mid(Me.EndDate, 9, 2)
            DateChecks.IsDateInRange(checkDate, periodStart, periodEnd, inRange)
            If inRange = 1 Then
                ' The matching period's end is replaced by EndDate, so the last period stops at
                ' the user's end date.
                periods(s, 1) = Me.EndDate
                lastPeriod = s
                Exit For
            End If
        Next s

        ' Resets the register grid to 19 columns with one fixed header row and no merged cells
        ' before any period is appended.
        With Me.gridRegIVA
            .RowCount = 0
            .Cols = 19
            .FixedRows = 1
            .FixedCols = 0
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 32
            .Clear()
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.Font = New Font("Century Gothic", 9)
            .Font = New Font("Century Gothic", 9)
            .IsNewTable = False
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .GridColor = Color.White
            .SetGridStyle = 1
            .ClearMergeCells(-1)
        End With

        counterA = 0
        counterB = 0
        counterC = 0
        ' Each period is appended after the previous one. rowCounter is passed to BuildReport and
        ' is used again by the summary export after the loop.
        For s = firstPeriod To lastPeriod
            keepHeights = Me.KeepRowHeights
            ReportGridBuilder.BuildReport(Me.gridRegIVA, rowCounter, periods(s, 0), periods(s, 1), startRow, periodText, padding, extraText, zeroText, headerCode, headerDesc, headerDesc2, ExportRowIndex, registerLabel, reportMode, keepHeights, showAll, ShowVatColumns, ShowNotes, ShowDates, HideEmptyRows, ForceRefresh, ShowTaxCodes)
            ' Stores the index of the last register row of period s in slot s+1.
            Me.registerRowStart(s + 1) = Me.gridRegIVA.RowCount - 1
            ' With ShowDetails set, one summary row per period is written to GridResoconto,
            ' starting from the " - " code and zero amounts.
            If Me.ShowDetails Then
                vatCode = " - " 'Codice
                taxableAmount = 0 'Imp.Imponibile
                tx1Amount = 0 'Tx1
                totalDocVat = 0 'TotDocIVA
                vatAmount = 0 'ImpIVA
                docAmount = 0 'Imq.Doc.
                roundingAmount = 0 'Arr.Doc: REPLICA L'IMPOSTA LIQ. NELLA COLONNA ARROTONDAMENTO!!!
                vatPaid = 0 'IVA Asso
                vatDeductible = 0 'IVA Dete
                addRow = False
                periodFrom = periods(s, 0)
                periodTo = periods(s, 1)
                rowFlag = 0
                AllocationReport.WriteRow(Me.GridResoconto, vatCode, taxableAmount, tx1Amount, totalDocVat, vatAmount, docAmount, roundingAmount, vatPaid, vatDeductible, addRow, periods(s, 0), periods(s, 1), rowFlag)
                ' Unlike registerRowStart, this slot holds the row count itself, not the last row
                ' index.
                Me.summaryRowStart(s + 1) = Me.GridResoconto.RowCount
            End If
        Next s

        ' After the loop, s is lastPeriod + 1, so the final count goes one slot beyond the last
        ' period's. For lastPeriod 11 that is slot 13.
        If Me.ShowSummary Then
            totalsFormat = "Cod."
            underlineRow = False
            boldRow = False
            ' Adds the "Tot. mese" rows to the summary grid with no underline or bold, then sorts
            ' them into a tally only when SortSummary is set.
            FlexGridHelper.ExportGridData(Me.GridResoconto, "Tot. mese", rowCounter, totalsFormat, underlineRow, boldRow, -1)
            If Me.SortSummary Then
                FlexGridHelper.GenerateTallyReport(Me.GridResoconto)
            End If
            Me.summaryRowStart(s + 1) = Me.GridResoconto.RowCount
        End If
        ' -------- VISUALIZZA GRIGLIA REGISTRO ---------
        Me.gridRegIVA.Visible = True
        Me.GridResoconto.Visible = True
    End Sub

    ''' <summary>
    ''' Document rows are those whose column 4 starts with a formatted three-character code and has
    ''' seven non-blank leading characters. Such a row stays visible when the filter is blank, when
    ''' column 10 equals the filter or is blank, or when both are formatted codes with the same
    ''' numeric value. Rows with a blank column 4 are hidden while any filter is set. Other rows
    ''' keep their current state.
    ''' </summary>
    Private Sub cmdFiltroCodIVA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFiltroCodIVA.Click
        Dim filterCode As String
        filterCode = Me.cmbCodIVA.Text.Trim
        With Me.gridRegIVA
            For rowIdx As Integer = 0 To .RowCount - 1
                Dim docText As String = .TextMatrix(rowIdx, 4).Trim
                Dim rowCode As String = .TextMatrix(rowIdx, 10).Trim
                If AppHelpers.IsFormattedCode(Mid(docText, 1, 3)) And Mid(docText, 1, 7).Trim.Length = 7 Then
                    If filterCode = "" Or rowCode = filterCode Or (rowCode = "" And filterCode <> "") Or (AppHelpers.IsFormattedCode(rowCode) And AppHelpers.IsFormattedCode(filterCode) And Val(rowCode) = Val(filterCode)) Then
                        .RowHidden(rowIdx) = False
                    Else
                        .RowHidden(rowIdx) = True
                    End If
                ElseIf docText.Trim = "" Then
                    .RowHidden(rowIdx) = (filterCode.Trim <> "")
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reads nine fields from the first record of the table opened here and closes it. It then
    ''' exports the register grid with header and filter lines, and offers to open the file.
    ''' </summary>
    Private Sub btnPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPDF.Click

        BatchRunner.RunUnorderedBatch("", True)

        Apollo.ApolloAPI.sx_Go(1)

        Dim az As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim indirizzo As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim cap As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim localita As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim prov As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim piva As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim cf As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim tel As String = Apollo.ApolloAPI.sx_GetString("").Trim
        Dim fax As String = Apollo.ApolloAPI.sx_GetString("").Trim

        Apollo.ApolloAPI.sx_Close()

        ' Joins several of the fields read above into a single address-style line.
        Dim azienda As String = "" & cap & "" & indirizzo & " - " & localita & " - " & prov & " - " & piva

        Dim intestazione As String = ""
        ' The header line passed to the export comes from the eighth field read above, prefixed
        ' with "Provincia di", or stays blank when that field is blank.
        If tel <> "" Then
            intestazione = "Provincia di " & tel
        Else
            intestazione = ""
        End If

        Dim tipoStampa As Integer = 1

        Dim dataDa As String = ""
        Dim dataA As String = ""
        Dim filtro1 As String = ""
        Dim filtro2 As String = ""
        Dim filtro3 As String = ""

        filtro2 = "Esercizio: " & indirizzo & " Da: " & cap & " - " & Trim(localita) & " - " & prov
        dataA = ""
        Dim dataI As String = ""
        ' The start value passed to the export is the four-character year from CurrencyCode
        ' followed by "0000".
        dataI = Mid(AppState.CurrencyCode, 7, 4) & "0000"
        ' This replaces the text built a few lines earlier, so the export receives the header line
        ' as its second filter text.
        filtro2 = intestazione

        Dim capText As String = ""
        Dim indirizzoText As String = ""
        If cap.Trim <> "" Then
            capText = " Da: " & cap
        End If
        If indirizzo.Trim <> "" Then
            indirizzoText = "" & indirizzo
        End If

        Dim sottotitolo1 As String = ""
        Dim sottotitolo2 As String = ""
        Dim nomeFile As String = ""
        If Me.RegisterType = "ACQ" Then
            nomeFile = ""
        End If
        If Me.RegisterType = "VEN" Then
            nomeFile = ""
        End If
        If Me.RegisterType = "" Then
            nomeFile = ""
        End If
        ' The register number is appended to the type-specific name, and the date digits from
        ' CurrentDateTimeText follow when the dialog name is built.
        nomeFile = nomeFile & Me.RegisterNumber.ToString("") & ""

        Dim dlg As SaveFileDialog = New SaveFileDialog
        dlg.FileName = AppState.LocationName & nomeFile & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        dlg.Filter = ""
        dlg.Title = "Esporta in Excel"
        ' As in the spreadsheet export, an error from here on ends the export with a message, so a
        ' failed export shows no success prompt.
        On Error GoTo ExportFailed
        Dim result As DialogResult = dlg.ShowDialog()
        If result = Windows.Forms.DialogResult.OK And dlg.FileName.Trim <> "" Then
            With Me.gridRegIVA
            End With
            ' Exports only the register grid, whichever tab is selected.
            If ExcelExport.ExportGridToFile(dlg.FileName, Me.gridRegIVA, True, sottotitolo1, dataA, sottotitolo2, filtro2, filtro1, filtro3, True, 0, dataI, True, -1, 0) Then
                If MsgBoxOverrides.MsgBox("Il file è stato esportato con successo." & vbNewLine & "Vuoi aprire il file?", vbYesNo + vbQuestion + vbDefaultButton2, "") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(dlg.FileName, "")
                End If
            End If
        End If
        Exit Sub
ExportFailed:
        MsgBoxOverrides.MsgBox("Esportazione non riuscita: " & Err.Description, MsgBoxStyle.Exclamation, "")
    End Sub

    Private Sub gridRegIVA_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridRegIVA.CellContentClick
        ' Redraws the grid after a click on cell content.
        Me.gridRegIVA.Refresh()
    End Sub

    Private Sub StatusBarPanel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click
        Dim panel As ToolStripStatusLabel = sender
        Dim keyText
        Dim helper As Object = CreateObject("htmlfile")
        keyText = UCase(Mid(panel.Text.Trim & Space(3), 1, 3))
        If keyText = "" Then CallByName(helper, "", CallType.Method, "")
        If Mid(keyText, 1, 1) = "" And Val(Mid(keyText, 2, 2)) > 0 Then CallByName(helper, "", CallType.Method, "" & Trim(keyText) & "")
    End Sub

    Private Sub gridRegIVA_CellMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles gridRegIVA.CellMouseDoubleClick
        ' A negative RowIndex is the header row, which has no document.
        If Not e.RowIndex < 0 Then
            OpenDocumentAtRow(e.RowIndex)
        End If
    End Sub

    Private Sub gridRegIVA_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles gridRegIVA.KeyPress
        ' Enter opens the document on the current row, the same as a double-click.
        If e.KeyChar = Chr(13) Then
            Dim currentRow As Integer = Me.gridRegIVA.CurrentCell.RowIndex
            OpenDocumentAtRow(currentRow)
        End If
    End Sub

    ''' <summary>Builds the register for the whole selected range (the VAT menu's on-screen report).</summary>
    Public Sub CalcolaSintesiIVAPerformance()
        BuildRegister("")
    End Sub

    ''' <summary>Builds the register and returns the spreadsheet that CreatePrintFile writes.</summary>
    Public Function CreatePdfFile(ByVal reportMode As String, Optional ByVal showAll As String = "N") As String
        BuildRegister(reportMode, showAll)
        Return CreatePrintFile(True)
    End Function

    ''' <summary>
    ''' Builds the whole register with an empty report mode and returns the temporary spreadsheet in
    ''' the requested orientation, or "" when the export fails.
    ''' </summary>
    Public Function EstrazionePDFtoSplit(ByVal landscape As Boolean) As String
        BuildRegister("")
        Return CreatePrintFile(landscape)
    End Function

    ''' <summary>
    ''' Writes the register grid to a temporary spreadsheet (title and period in the header, pages
    ''' numbered from ExportRowIndex) that the callers print or turn into PDF/Excel copies and then
    ''' delete. Returns its path, or "" when the export fails.
    ''' </summary>
    Private Function CreatePrintFile(ByVal landscape As Boolean) As String
        ' The GUID gives every call its own file in the temp folder, so repeated or overlapping
        ' exports never overwrite each other.
        Dim tempFile As String = Path.Combine(Path.GetTempPath(), "RegIVA_" & Guid.NewGuid().ToString("N") & ".xlsx")
        If ExcelExport.ExportGridToFile(tempFile, Me.gridRegIVA, landscape, ReportTitle, PeriodCode, StartDate & " - " & EndDate, Nothing, Nothing, Nothing, True, ExportRowIndex) Then Return tempFile
        Return ""
    End Function

End Class
End Namespace
