' Builds a yearly comparison report in the grid FlexReport and offers to print it or export it to
' a file. BuildReport scans the dated entries of each year from the year before the current one
' through the year of the end date. It sums amounts per group code and month into an in-memory
' array. It then writes, for each group, a header row, twelve month rows and a totals row, with
' three columns per year and a difference block for the last two years. The public fields
' ReportType, GroupCode, ColumnPrefix and UseSecondDate are read by BuildReport, so they must be
' set before it is called. The print and export handlers read header texts from the first record
' of one table, then pass the grid and those texts to ExcelExport.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Activation
Imports AmountTools
Imports Calculations
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports DatedRecordStore
Imports FileServices
Imports Formatting
Imports Hooks
Imports ProgressDialogs
Imports Resources2
Imports SessionState

Namespace FlexReports
Partial Class ReportForm
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Compared with one fixed string-table entry in BuildReport. On a match, groups are keyed by the
  ''' first three characters of the account code and limited to slots 0 to 99, and descriptions come
  ''' from one table. Otherwise groups are full seven-character account codes inside GroupCode, with
  ''' up to 10000 slots and a different description table.
  ''' </summary>
  Public ReportType As String
  ''' <summary>
  ''' Only read when ReportType does not match: an entry is grouped only if the first three
  ''' characters of its account code, space-padded, equal this value.
  ''' </summary>
  Public GroupCode As String
  ''' <summary>
  ''' When equal to a given string-table entry, rows get no prefix; otherwise each group's
  ''' description is put in front of the text of every row, which changes the key the final sort on
  ''' the first column works on.
  ''' </summary>
  Public ColumnPrefix As String
  ''' <summary>
  ''' Chooses the second index order and makes the registration date, not the document date, decide
  ''' the month bucket and the end-of-range check; it is also passed on to ReadDatedEntry.
  ''' </summary>
  Public UseSecondDate As Boolean

  ''' <summary>
  ''' Sizes the form from the main screen before positioning it.
  ''' </summary>
  Sub New()

    MyBase.New()
    Bootstrap.Initialize()
    'This call is required by the Windows Form Designer.
    InitializeComponent()
    With Me
      'Dimensionamento form
      .Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
      ' Width follows the screen but is capped below, so a 1920-pixel-wide screen gives a
      ' 1600-pixel form; height is the screen height less 60.
      .Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
      If .Width > 1600 Then .Width = 1600
      ' Positioning happens after the size is set, so PositionForm works with the final
      ' dimensions.
      Dim screenArea As System.Drawing.Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)
    End With

  End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prints by writing a copy of the grid to a temporary spreadsheet, handing that file to
    ''' PrintExcelFile and then deleting it.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        ' A failed license check ends the handler silently, before anything is read or written.
        If LicenseChecks.IsFieldEditable("Excel", False) = False Then
            Exit Sub
        End If

        ' A clone is printed so that the colour changes below do not touch the grid shown on
        ' screen.
        Dim printGrid As New UC_FLEXGRID.UC_DataGridView()
        printGrid.Clone(FlexReport)
        Dim tempFile, nameField, field1, field2, field3, field4, field5, field6, field7, field8, field9 As String
        Dim footerLine, secondCode, firstCode, subtitleText, addressLine, titleText, lastText As String
        Dim sheetIndex As Integer
        Dim showHeader As Boolean
        Dim headerLine, titleLine, blankText, footerText, blankText2, blankText3 As String
        Dim copies As Integer
        Dim sheetLabel As String

        ' Every row of the copy is set to a white background, so the light-grey header and totals
        ' rows print without shading.
        For rowNumber As Integer = 0 To printGrid.RowCount - 1
            printGrid.CellBack(rowNumber, 0, rowNumber, printGrid.ColumCount - 1) = System.Drawing.Color.White
        Next
        ' The live grid is hidden during the work and shown again at the end of the normal path.
        FlexReport.Visible = False
        Me.Refresh()

        ' A random file name from GetRandomFileName has its extension replaced by a string-table
        ' entry and is placed in the user's temp folder.
        tempFile = System.IO.Path.GetRandomFileName()
        tempFile = System.IO.Path.GetFileNameWithoutExtension(tempFile) & StringTable.GetString2(268026)
        tempFile = System.IO.Path.GetTempPath() & tempFile
        ' Any file already at that path is removed, so SaveGridToSheet starts from nothing.
        If System.IO.File.Exists(tempFile) Then System.IO.File.Delete(tempFile)

        ' Opens a table, moves to its first record and reads the header fields with Trim; the
        ' table is closed right after the reads.
        BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        nameField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
        field1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
        field2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
        field3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
        field4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
        field5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
        field6 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)).Trim()
        field7 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim()
        field8 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim()
        field9 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim()
        Apollo.ApolloAPI.sx_Close()

        footerLine = ""
        ' The footer text only exists when field8 is non-blank.
        If field8 <> "" Then
            footerLine = StringTable.GetString2(254102) & field8
        Else
            footerLine = ""
        End If
        secondCode = ""
        firstCode = ""
        ' Each code part is added only when its field is non-blank, while the separator between
        ' the two parts is always inserted; with both fields blank the subtitle is just the
        ' separator.
        If field2.Trim() <> "" Then secondCode = StringTable.GetString2(104250) & field2
        If field1.Trim() <> "" Then firstCode = StringTable.GetString2(252540) & field1
        subtitleText = secondCode & StringTable.GetString2(45662) & firstCode
        addressLine = field3 & StringTable.GetString2(480) & field6 & StringTable.GetString2(59918) & field4 & StringTable.GetString2(480) & field5
        titleText = StringTable.GetString2(672998)
        lastText = ""
        sheetIndex = 0
        showHeader = True
        headerLine = subtitleText
        titleLine = titleText
        blankText = ""
        footerText = footerLine
        blankText2 = ""
        blankText3 = ""
        copies = 1
        sheetLabel = lastText
        ' sheetIndex goes from 0 to 1, so the grid is written as the first sheet.
        sheetIndex = sheetIndex + 1

        ' The subtitle becomes the header line and the footer line the footer text; the other text
        ' slots are left empty and one copy is asked for.
        ExcelExport.SaveGridToSheet(tempFile, printGrid, sheetIndex, showHeader, headerLine, titleLine, blankText, footerText, blankText2, blankText3, False, 1, copies, sheetLabel, 0)
        Me.Refresh()

        ' Printing only runs when the temporary file was actually created; the return value of
        ' PrintExcelFile replaces copies, and the file is deleted afterwards in either case of
        ' that result.
        If tempFile <> "" And System.IO.File.Exists(tempFile) Then
            copies = ExcelExport.PrintExcelFile(tempFile, copies, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, False, False, showHeader, "")
            System.IO.File.Delete(tempFile)
        End If
        FlexReport.Visible = True
    End Sub

    ''' <summary>
    ''' Exports the on-screen grid to a file picked by the user, then offers to open it.
    ''' </summary>
    Private Sub ExportXlsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportXlsButton.Click
        If LicenseChecks.IsFieldEditable("Excel", False) = False Then
            Exit Sub
        End If

        Dim saveDialog As New SaveFileDialog()
        ' The suggested name takes characters 1-2, 4-5 and 7-10 of CurrentDateTimeText, so the
        ' separators at positions 3 and 6 are dropped and eight digits are appended.
        saveDialog.FileName = AppState.DefaultFileName & StringTable.GetString2(115986) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        saveDialog.Filter = StringTable.GetString2(45016)
        saveDialog.Title = StringTable.GetString2(16970)
        ' From here a runtime error jumps to ExportFailed instead of reaching the caller, where
        ' its message is shown.
        On Error GoTo ExportFailed
        Dim answer As DialogResult = saveDialog.ShowDialog()
        ' Export only happens when the dialog returns OK and the chosen name is not blank.
        If answer = DialogResult.OK And saveDialog.FileName.Trim() <> "" Then
            ' Unlike the PDF handler, this call passes False as the third argument and no header,
            ' title or note texts.
            If ExcelExport.ExportGridToFile(saveDialog.FileName, FlexReport, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter leaves the file
                ' unopened.
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(saveDialog.FileName, "")
                End If
            End If
        End If
        ' Keeps the success path from falling through into the error handler below.
        Exit Sub
ExportFailed:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, Me.Text)
    End Sub

    ''' <summary>
    ''' Closes the form on Escape; other keys pass through unchanged.
    ''' </summary>
    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        ' The character is written back unchanged, and only a code of 0 marks the key as handled.
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Fills FlexReport in two phases. It first accumulates amounts from dated records into totals,
    ''' indexed by group slot, month (0 holds the year total) and year offset. It then renders rows
    ''' from those totals and from earlier grid cells.
    ''' </summary>
    Public Sub BuildReport()
        Dim unusedAmount, diffAmount As Decimal
        Dim diffColumn As Integer
        Dim rowTotal, quarterTotal As Decimal
        Dim quarterRow As Integer
        Dim monthAmount As Decimal
        Dim quarterOffset As Integer
        Dim cellAmount, cellPercent, yearDifference, currentAmount, previousAmount, ratio As Decimal
        Dim column As Integer
        Dim yearTotal, amount As Decimal
        Dim yearOffset, yearValue, rowIndex As Integer
        Dim monthName As String
        Dim monthNumber, firstColumn, headerYear As Integer
        Dim headerLine, prefixText As String
        Dim flagValue As Integer
        Dim causalCode, causalText As String
        Dim useDate2 As Boolean
        Dim recordType, description2, description3, accountCode, description, quantityText, signText As String
        Dim validFlag As Integer
        Dim referenceDate, documentDate, registrationDate As String
        Dim lastPercent, percent, recordCounter, recordCount As Integer
        Dim fileCode, dataFilePath, yearSuffix As String
        Dim yearSlot As Object
        Dim groupIndex, groupLimit, keepOpen As Integer
        Dim savedClientNote As String
        Dim currentYear, lastYear, firstYear As Integer
        Dim endDate, startDate As String
        Dim previousYear, unusedCounter As Integer
        Dim fileCodeCopy, emptyCode As String
        Dim readMode, monthIndex As Integer
        Dim settingD, settingC, filterCode, settingA As String
        Dim dateCheck As Short
        Dim totalCounter As Integer
        Dim matchCounter As Short
        Dim entryAmount As Double
        Dim progress As New ProgressForm()

        ' Reads four settings from the first record of the opened table; of these, filterCode
        ' decides below whether a second pass runs.
        BatchRunner.OpenReportAmountColumnTable("", True)
        Apollo.ApolloAPI.sx_Go(1)
        settingA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375088))
        filterCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(375110))
        settingC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410720))
        settingD = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410742))
        Apollo.ApolloAPI.sx_Close()

        Dim totals(,,) As Double
        Dim groupCodes() As String
        Dim runningTotal As Double
        Dim runningDifference, lastRunningTotal As Decimal
        Dim previousRunningTotal As Double

        ' Resets the grid to 12 columns. Column 0 is hidden and holds the sort key, column 1 the
        ' label, and each year takes three columns from column 2 on. With a span of two years,
        ' offsets 0 and 1 use columns 2-4 and 5-7, the difference block uses 8-10, and the last
        ' column, 11, gets quarter and row totals.
        With FlexReport
            .Clear()
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = System.Drawing.Color.Black
            .DefaultCellStyle.BackColor = System.Drawing.Color.White
            .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(670918), 9.0!)
            .Font = New System.Drawing.Font(StringTable.GetString2(670918), 9.0!)
            .IsNewTable = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .GridColor = System.Drawing.Color.White
            .SetGridStyle = 1
            .ColumnCount = 12
            .RowCount = 0
            .ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = BorderStyle.None
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ColWidth(0) = 200
            .ColWidth(1) = 200
            For col As Integer = 2 To .ColumCount - 1
                .ColWidth(col) = 105
            Next
            .FixedRows = 0
            .FixedCols = 0
            .ColHidden(0) = True
        End With

        AppState.ReportCode = CStr(9)
        ' With readMode 11, the inner read loop below stops after one read, and the scan moves one
        ' record forward per step.
        readMode = 11
        fileCodeCopy = Mid(emptyCode & Space(7), 1, 7)
        unusedCounter = 0
        ' The previous year comes from characters 7-10 of CurrentDateTimeText less one.
        previousYear = CInt(Val(Mid(AppState.CurrentDateTimeText, 7, 4)) - 1)
        ' Keeps the first six characters of CurrencyCode and appends the previous year, so
        ' startDate's year part is characters 7-10, as the year span and the seeks below expect.
        startDate = Mid(AppState.CurrencyCode, 1, 6) & Trim(Str(previousYear))
        endDate = AppState.CurrencySymbol
        ' The span runs from the year of startDate to the year of endDate, both read from
        ' characters 7-10; if the end year is the same as the start year, only one year is
        ' scanned.
        firstYear = CInt(Val(Mid(startDate, 7, 4)))
        lastYear = CInt(Val(Mid(endDate, 7, 4)))
        currentYear = firstYear
        ' ClientNote is overwritten for each year in the scan, so it is saved here and restored
        ' once the scan ends.
        savedClientNote = AppState.ClientNote
        totalCounter = 0
        matchCounter = 0
        keepOpen = 0
        ' The slot limit depends on the grouping mode; the arrays are sized for 10001 slots either
        ' way, so slot groupLimit + 1 always exists.
        If ReportType = StringTable.GetString2(88) Then
            groupLimit = 99
        Else
            groupLimit = 9999
        End If
        ' Dimensions are group slot 0-10000, month 0-12 with slot 0 for the year total, and year
        ' offset 0-5; ReDim starts every element at zero.
        ReDim totals(10000, 12, 5)
        ReDim groupCodes(10000)
        ' An empty code marks the first free slot, and the rendering loop stops at the first empty
        ' code.
        For groupIndex = 0 To groupLimit
            groupCodes(groupIndex) = ""
        Next
        For groupIndex = 0 To groupLimit
            For monthIndex = 1 To 12
                For yearSlot = 1 To 2
                    totals(groupIndex, monthIndex, yearSlot) = 0
                Next
            Next
        Next

        ' One pass per year from firstYear to lastYear; the exit test sits at the bottom, so at
        ' least one year is always visited.
        Do
            ' The last two digits of the year are used, so 2023 gives "23" for the file name and
            ' the archive key.
            yearSuffix = Mid(Str(currentYear).Trim(), 3, 2)
            dataFilePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & yearSuffix & StringTable.GetString2(90252)
            AppState.ReportComment = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & yearSuffix & StringTable.GetString2(177568)
            ' A year is skipped when its data file or the file named by ReportOutputText is
            ' missing; its totals then stay zero but its columns are still printed.
            If Dir(dataFilePath, FileAttribute.Normal) <> "" And Dir(AppState.ReportOutputText, FileAttribute.Normal) <> "" Then
                progress.labeltop.Text = StringTable.GetString2(267240) & Trim(CStr(currentYear))
                progress.Text = StringTable.GetString2(266716)
                progress.ProgressBar.Value = 1
                progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                progress.Show()
                progress.Refresh()
                fileCode = StringTable.GetString2(44972)
                fileCodeCopy = StringTable.GetString2(44972)
                ' ClientNote and ArchiveKey are set to the year suffix before rll_setfile, so the
                ' tables opened next belong to that year.
                AppState.ClientNote = yearSuffix
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                BatchRunner.OpenReportQuantityColumnTable("", True)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                recordCount = Apollo.ApolloAPI.sx_RecCount()
                recordCounter = 0
                percent = 0
                lastPercent = 0
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ' With UseSecondDate the scan uses a second index order, which matches the
                ' registration date picked as referenceDate below.
                If UseSecondDate Then Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(190076)))
                ' The seek tries the year, month and day, then only the year and month, then the
                ' year alone, and falls back to the first record. A startDate with day 15 and
                ' month 03 first tries yyyy0315, then yyyy03, then yyyy.
                If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4) & Mid(startDate, 4, 2) & Mid(startDate, 1, 2)) = 0 Then
                    If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4) & Mid(startDate, 4, 2)) = 0 Then
                        If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4)) = 0 Then Apollo.ApolloAPI.sx_GoTop()
                    End If
                End If
                ' The scan loop ends on end of file or at the first entry that falls after
                ' endDate.
                Do
                    totalCounter = totalCounter + 1
                    recordCounter = recordCounter + 1
                    ' The bar is only redrawn when the whole-number percentage changes. It is
                    ' clamped to between 1 and 100: with 400 records, record 3 gives Int(0.75) =
                    ' 0, which is shown as 1.
                    If recordCounter > 1 Or Not (lastPercent = percent) Then
                        percent = CInt(Int(recordCounter / recordCount * 100))
                        If percent = 0 Then percent = 1
                        If percent > 100 Then percent = 100
                        If Not (percent = lastPercent) Then
                            progress.ProgressBar.Maximum = 100
                            progress.ProgressBar.Value = percent
                            progress.labeltop.Text = StringTable.GetString2(267240) & Trim(CStr(currentYear))
                            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                            progress.Show()
                            progress.Refresh()
                            lastPercent = percent
                        End If
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ' End of file is checked before reading, so the record under the pointer is
                    ' always a real one.
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    Do
                        ' Every output argument is reset before each read, so a field the reader
                        ' leaves unset does not carry over from the previous entry.
                        registrationDate = Space(6)
                        documentDate = Space(6)
                        referenceDate = Space(6)
                        entryAmount = 0
                        validFlag = 0
                        signText = StringTable.GetString2(480)
                        quantityText = Space(5)
                        description = Space(25)
                        accountCode = Space(7)
                        description3 = Space(25)
                        description2 = Space(25)
                        recordType = StringTable.GetString2(360)
                        useDate2 = False
                        If UseSecondDate Then useDate2 = True
                        DatedRecordLoader.ReadDatedEntry(fileCode, registrationDate, documentDate, description, entryAmount, signText, quantityText, validFlag, startDate, endDate, readMode, accountCode, description2, causalText, useDate2)
                        ' The month bucket and the end check use the document date, or the
                        ' registration date when UseSecondDate is set.
                        referenceDate = documentDate
                        If UseSecondDate Then referenceDate = registrationDate
                        documentDate = Mid(documentDate, 1, 4) & Mid(documentDate, 7, 2)
                        registrationDate = Mid(registrationDate, 1, 4) & Mid(registrationDate, 7, 2)
                        ' A negative quantity marks the entry invalid, so it is skipped like any
                        ' other invalid entry.
                        If Val(quantityText) < 0 Then validFlag = 0
                        If validFlag = 1 Then
                            causalCode = Trim(causalText) & StringTable.GetString2(480)
                            If causalCode = StringTable.GetString2(332382) Or causalCode = StringTable.GetString2(332362) Or causalCode = StringTable.GetString2(318346) Or causalCode = StringTable.GetString2(318358) Or causalCode = StringTable.GetString2(318370) Then
                                Exit Do
                            End If
                        End If
                        If readMode = 11 Then
                            Exit Do
                        End If
                    Loop
                    dateCheck = 0
                    ' DateChecks sets dateCheck by comparing endDate with referenceDate; a result
                    ' of 1 ends this year's scan without adding the entry.
                    DateChecks.IsSecondDateLater(dateCheck, endDate, referenceDate)
                    If dateCheck = 1 Then
                        Exit Do
                    End If
                    ' Invalid entries only move the pointer on one record and add nothing.
                    If validFlag = 0 And readMode = 11 Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        Apollo.ApolloAPI.sx_Skip(1)
                    Else
                        matchCounter = matchCounter + 1
                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        recordType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                        recordType = Mid(recordType, 1, 1)
                        ' Entries whose sign text equals this string-table value are added as
                        ' negative amounts.
                        If signText = StringTable.GetString2(64) Then entryAmount *= -1
                        ' Looks for the slot that already holds the entry's code, or claims the
                        ' first empty slot. With "ABC" in slot 0 and "XYZ" in slot 1, a new code
                        ' lands in slot 2. When the account is outside GroupCode, no slot matches
                        ' and groupIndex ends at groupLimit + 1, a slot that is never given a code
                        ' or printed.
                        For groupIndex = 0 To groupLimit
                            If ReportType = StringTable.GetString2(88) Then
                                If groupCodes(groupIndex) = Mid(accountCode & Space(3), 1, 3) Then
                                    Exit For
                                End If
                                If groupCodes(groupIndex) = "" Then
                                    groupCodes(groupIndex) = Mid(accountCode & Space(3), 1, 3)
                                    Exit For
                                End If
                            Else
                                If GroupCode = Mid(accountCode & Space(3), 1, 3) Then
                                    If groupCodes(groupIndex) = Mid(accountCode & Space(7), 1, 7) Then
                                        Exit For
                                    End If
                                    If groupCodes(groupIndex) = "" Then
                                        groupCodes(groupIndex) = Mid(accountCode & Space(7), 1, 7)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        ' The month is characters 3-4 of referenceDate, so "07" goes to month slot
                        ' 7.
                        monthIndex = CInt(Val(Mid(referenceDate, 3, 2)))
                        ' The year offset is 0 for firstYear and 1 for the next year.
                        yearSlot = currentYear - firstYear
                        ' Each amount is added both to its month and to slot 0, the year total
                        ' that the month share is later divided by.
                        totals(groupIndex, monthIndex, yearSlot) = totals(groupIndex, monthIndex, yearSlot) + entryAmount
                        totals(groupIndex, 0, yearSlot) = totals(groupIndex, 0, yearSlot) + entryAmount
                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        If readMode = 11 Then Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                    End If
                Loop
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_Close()

                ' A second pass runs only when filterCode has a numeric value above zero; its
                ' first character becomes the file code read from.
                If Val(filterCode) > 0 Then
                    fileCode = Mid(filterCode & Space(1), 1, 1)
                    fileCodeCopy = Mid(filterCode & Space(1), 1, 1)
                    BatchRunner.OpenReportQuantityColumnTable("", True)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    recordCount = Apollo.ApolloAPI.sx_RecCount()
                    recordCounter = 0
                    percent = 0
                    lastPercent = 0
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If UseSecondDate Then Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(190076)))
                    If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4) & Mid(startDate, 4, 2) & Mid(startDate, 1, 2)) = 0 Then
                        If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4) & Mid(startDate, 4, 2)) = 0 Then
                            If Apollo.ApolloAPI.sx_Seek(Mid(startDate, 7, 4)) = 0 Then Apollo.ApolloAPI.sx_GoTop()
                        End If
                    End If
                    Do
                        totalCounter = totalCounter + 1
                        recordCounter = recordCounter + 1
                        If recordCounter > 1 Or Not (lastPercent = percent) Then
                            percent = CInt(Int(recordCounter / recordCount * 100))
                            If percent = 0 Then percent = 1
                            If percent > 100 Then percent = 100
                            If Not (percent = lastPercent) Then
                                progress.ProgressBar.Maximum = 100
                                progress.ProgressBar.Value = percent
                                progress.labeltop.Text = StringTable.GetString2(673038) & Trim(Str(currentYear))
                                progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                progress.Show()
                                progress.Refresh()
                                lastPercent = percent
                            End If
                        End If
                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                        Do
                            registrationDate = Space(6)
                            documentDate = Space(6)
                            referenceDate = Space(6)
                            entryAmount = 0
                            validFlag = 0
                            signText = StringTable.GetString2(480)
                            quantityText = Space(5)
                            description = Space(25)
                            accountCode = Space(7)
                            description3 = Space(25)
                            description2 = Space(25)
                            recordType = StringTable.GetString2(360)
                            useDate2 = False
                            If UseSecondDate Then useDate2 = True
                            ' Same read and reset steps as in the first pass, over the second file
                            ' code.
                            DatedRecordLoader.ReadDatedEntry(fileCode, registrationDate, documentDate, description, entryAmount, signText, quantityText, validFlag, startDate, endDate, readMode, accountCode, description2, causalText, useDate2)
                            referenceDate = documentDate
                            If UseSecondDate Then referenceDate = registrationDate
                            documentDate = Mid(documentDate, 1, 4) & Mid(documentDate, 7, 2)
                            registrationDate = Mid(registrationDate, 1, 4) & Mid(registrationDate, 7, 2)
                            ' A numeric field of the current record is read alongside the entry; a
                            ' valid entry with a value of 0 here stops the inner read loop.
                            flagValue = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                            If Val(quantityText) < 0 Then validFlag = 0
                            If validFlag = 1 Then
                                If flagValue = 0 Then
                                    Exit Do
                                End If
                            End If
                            If readMode = 11 Then
                                Exit Do
                            End If
                        Loop
                        dateCheck = 0
                        DateChecks.IsSecondDateLater(dateCheck, endDate, referenceDate)
                        If dateCheck = 1 Then
                            Exit Do
                        End If
                        If validFlag = 0 And readMode = 11 Then
                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            Apollo.ApolloAPI.sx_Skip(1)
                        Else
                            matchCounter = matchCounter + 1
                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            recordType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                            recordType = Mid(recordType, 1, 1)
                            ' Only entries whose sign text equals the value that flips the sign in
                            ' the first pass, and whose account code starts with filterCode, are
                            ' added here, and they are added without flipping the sign. Other
                            ' valid entries only move the pointer.
                            If signText = StringTable.GetString2(64) And filterCode = Mid(accountCode & Space(3), 1, 3) Then
                                For groupIndex = 0 To groupLimit
                                    If ReportType = StringTable.GetString2(88) Then
                                        If groupCodes(groupIndex) = Mid(accountCode & Space(3), 1, 3) Then
                                            Exit For
                                        End If
                                        If groupCodes(groupIndex) = "" Then
                                            groupCodes(groupIndex) = Mid(accountCode & Space(3), 1, 3)
                                            Exit For
                                        End If
                                    Else
                                        If GroupCode = Mid(accountCode & Space(3), 1, 3) Then
                                            If groupCodes(groupIndex) = Mid(accountCode & Space(7), 1, 7) Then
                                                Exit For
                                            End If
                                            If groupCodes(groupIndex) = "" Then
                                                groupCodes(groupIndex) = Mid(accountCode & Space(7), 1, 7)
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                                monthIndex = CInt(Val(Mid(referenceDate, 3, 2)))
                                yearSlot = currentYear - firstYear
                                totals(groupIndex, monthIndex, yearSlot) = totals(groupIndex, monthIndex, yearSlot) + entryAmount
                                totals(groupIndex, 0, yearSlot) = totals(groupIndex, 0, yearSlot) + entryAmount
                            End If
                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ' As in the first pass, the pointer moves on after each entry counted,
                            ' and end of file ends the pass.
                            If readMode = 11 Then Apollo.ApolloAPI.sx_Skip(1)
                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If
                        End If
                    Loop
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
            ' The loop leaves after processing lastYear, so the last year is included.
            If Not (currentYear < lastYear) Then
                Exit Do
            End If
            currentYear = currentYear + 1
        Loop

        ' Restoring ClientNote and calling rll_setfile again puts the archive state back to what
        ' it was before the scan.
        AppState.ClientNote = savedClientNote
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()
        progress.ProgressBar.Maximum = 20
        progress.Show()
        progress.Refresh()
        progress.Close()
        progress = Nothing
        ' keepOpen is 0 here, so every open area is closed before the description table is opened.
        If keepOpen = 0 Then Apollo.ApolloAPI.sx_CloseAll()
        ' The description table matches the grouping mode: three-character groups use one table,
        ' full account codes another.
        If ReportType = StringTable.GetString2(88) Then
            BatchRunner.OpenReportOutputTextTable("", True)
        Else
            BatchRunner.OpenReportTertiaryTable("", True)
        End If

        With FlexReport
            ' Renders slots in the order they were claimed and stops at the first unused slot.
            For groupIndex = 0 To groupLimit
                If groupCodes(groupIndex) = "" Then
                    Exit For
                End If
                description = ""
                ' When the seek fails, the description stays empty but the group is still printed.
                If Apollo.ApolloAPI.sx_Seek(groupCodes(groupIndex)) <> 0 Then
                    If ReportType = StringTable.GetString2(88) Then
                        description = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042))
                    Else
                        description = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                    End If
                End If
                If ColumnPrefix = StringTable.GetString2(360) Then
                    prefixText = ""
                Else
                    prefixText = description
                End If
                ' Each group starts with two text rows, then a grey header row holding the year
                ' headers.
                .AddItem(prefixText & groupCodes(groupIndex) & StringTable.GetString2(36966), -1)
                .AddItem(prefixText & groupCodes(groupIndex) & StringTable.GetString2(673132) & groupCodes(groupIndex) & StringTable.GetString2(480) & description, -1)
                Dim newRow As Integer
                ResetGridContext(FlexReport)
                headerLine = prefixText & groupCodes(groupIndex) & StringTable.GetString2(673144)
                For headerYear = firstYear To lastYear
                    headerLine = headerLine & StringTable.GetString2(673156) & Str(headerYear).Trim() & StringTable.GetString2(673174) & Str(headerYear).Trim() & StringTable.GetString2(673182) & Str(headerYear).Trim()
                    ' Each year's first column is 2 + offset * 3, so offset 0 is column 2 and
                    ' offset 1 is column 5. The format, width and alignment set here apply to that
                    ' year's amount and percentage columns.
                    firstColumn = 2 + (headerYear - firstYear) * 3
                    .ColDataType(firstColumn) = GetType(Decimal)
                    .DecimalSeparator = StringTable.GetString2(17202)
                    .ColNumFormat(firstColumn) = StringTable.GetString2(1490)
                    .ColAlignment(firstColumn) = DataGridViewContentAlignment.MiddleRight
                    .ColNumFormat(firstColumn + 1) = StringTable.GetString2(1490)
                    .ColWidth(firstColumn + 1) = 110
                    .ColAlignment(firstColumn + 1) = DataGridViewContentAlignment.MiddleRight
                Next
                headerLine &= StringTable.GetString2(673200)
                newRow = .AddItem(headerLine, -1)
                .CellBack(newRow, 0, newRow, .ColumCount - 1) = System.Drawing.Color.LightGray
                .CellAlign(newRow, 2, newRow, .ColumCount - 1) = DataGridViewContentAlignment.MiddleRight
                ResetGridContext(FlexReport)

                ' Twelve month rows follow the header row. The running-total and totals logic
                ' below reads neighbouring rows by fixed offsets, so these rows must stay directly
                ' after one another.
                For monthNumber = 1 To 12
                    ' The month name is formatted from a date text built from the month number and
                    ' lastYear, then upper-cased.
                    monthName = UCase(Microsoft.VisualBasic.Compatibility.VB6.Support.Format(StringTable.GetString2(189230) & monthNumber.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Trim(Str(lastYear)), StringTable.GetString2(190016), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                    .AddItem(prefixText & groupCodes(groupIndex) & StringTable.GetString2(46092) & monthNumber.ToString(StringTable.GetString2(498)) & StringTable.GetString2(11550) & monthName, -1)
                    rowIndex = .RowCount - 1
                    runningDifference = 0
                    lastRunningTotal = 0
                    previousRunningTotal = 0
                    For yearValue = firstYear To lastYear
                        yearOffset = yearValue - firstYear
                        amount = CDec(totals(groupIndex, monthNumber, yearOffset))
                        yearTotal = CDec(totals(groupIndex, 0, yearOffset))
                        column = 2 + yearOffset * 3
                        ' The share is 0 when either the month amount or the year total is zero,
                        ' which also avoids dividing by zero.
                        If amount <> 0 AndAlso yearTotal <> 0 Then
                            ratio = amount / yearTotal
                        Else
                            ratio = 0
                        End If
                        ' The running total adds this month's amount to the running column of the
                        ' row above: January 100 and February 50 give 150 on February's row.
                        If monthNumber = 1 Then
                            runningTotal = CDbl(amount)
                        Else
                            runningTotal = CDbl(amount + AmountFormatter.ParseDecimal((.TextMatrix(rowIndex - 1, column + 2))))
                        End If
                        .TextMatrix(rowIndex, column) = amount.ToString(StringTable.GetString2(1490))
                        ' The month's share of the year, as a percentage rounded to three places:
                        ' 50 out of 200 shows 25.
                        .TextMatrix(rowIndex, column + 1) = Math.Round(ratio * 100, 3).ToString(StringTable.GetString2(1490)) & StringTable.GetString2(1458)
                        .TextMatrix(rowIndex, column + 2) = runningTotal.ToString(StringTable.GetString2(1490))
                        ' Amounts and running totals of the last two years are kept for the
                        ' difference block; with a single year, the previous values stay at zero.
                        If yearValue = lastYear - 1 Then
                            previousAmount = amount
                            previousRunningTotal = runningTotal
                        End If
                        If yearValue = lastYear Then
                            currentAmount = amount
                            lastRunningTotal = CDec(runningTotal)
                        End If
                    Next
                    yearOffset = lastYear - firstYear
                    ' The difference block sits four columns after the last year's first column.
                    ' With two years that is column 9 for the amount difference, column 8 for the
                    ' running difference and column 10 for the percentage.
                    column = 2 + yearOffset * 3 + 4
                    yearDifference = Math.Round(currentAmount - previousAmount, 2)
                    .TextMatrix(rowIndex, column) = yearDifference.ToString(StringTable.GetString2(1490))
                    If yearDifference < 0 Then .CellFore(rowIndex, column, rowIndex, column) = System.Drawing.Color.Red
                    ratio = 0
                    ' The difference is taken relative to the current year's amount: current 80
                    ' and previous 100 give -20 and -25%, both shown in red. With a current amount
                    ' of 0 and a non-zero difference, -1 is used, shown as -100%.
                    If currentAmount <> 0 Then
                        ratio = Math.Round(yearDifference / currentAmount, 2)
                    ElseIf yearDifference <> 0 Then
                        ratio = -1
                    End If
                    runningDifference = CDec(Math.Round(CDbl(lastRunningTotal) - previousRunningTotal, 2))
                    .TextMatrix(rowIndex, column + 1) = Math.Round(ratio * 100, 3).ToString(StringTable.GetString2(1490)) & StringTable.GetString2(1458)
                    .TextMatrix(rowIndex, column - 1) = runningDifference.ToString(StringTable.GetString2(1490))
                    If ratio < 0 Then
                        .CellFore(rowIndex, column + 1, rowIndex, column + 1) = System.Drawing.Color.Red
                    End If
                    If runningDifference < 0 Then
                        .CellFore(rowIndex, column - 1, rowIndex, column - 1) = System.Drawing.Color.Red
                    End If
                    .CellAlign(rowIndex, 2, rowIndex, .ColumCount - 1) = DataGridViewContentAlignment.MiddleRight
                Next

                ' After the month loop monthNumber is 13, so the totals row's key follows the
                ' twelve month rows in the final sort.
                newRow = .AddItem(prefixText & groupCodes(groupIndex) & StringTable.GetString2(44972) & monthNumber.ToString(StringTable.GetString2(498)) & StringTable.GetString2(189388), -1)
                .CellBack(newRow, 0, newRow, .ColumCount - 1) = System.Drawing.Color.LightGray
                .CellAlign(newRow, 2, newRow, .ColumCount - 1) = DataGridViewContentAlignment.MiddleRight
                ResetGridContext(FlexReport)
                rowIndex = .RowCount - 1
                ' Fills the totals row from the month rows. For month counter m, it reads row
                ' rowIndex - m, so it walks from December (m = 1) back to January (m = 12); the
                ' sum is the same either way. Red is only applied at m = 12, once the total is
                ' complete.
                For yearValue = firstYear To lastYear
                    yearOffset = yearValue - firstYear
                    cellPercent = 0
                    cellAmount = 0
                    For monthNumber = 1 To 12
                        column = 2 + yearOffset * 3
                        ' The running sum is kept in the totals row's own cell, which starts empty
                        ' and so is read as 0.
                        cellAmount = 0
                        cellPercent = 0
                        If Trim(.TextMatrix(rowIndex, column)) <> "" Then
                            cellAmount = AmountFormatter.ParseDecimal(.TextMatrix(rowIndex, column).Replace(StringTable.GetString2(1458), ""))
                        End If
                        Dim cumulativeAmount As Decimal
                        Dim percentText As String
                        Dim previousPercent, cumulativePercent As Decimal
                        If Trim(.TextMatrix(rowIndex, column + 1)) <> "" Then
                            ' Percentages are read back without their suffix and divided by 100,
                            ' then added up the same way as the amounts.
                            cellPercent = AmountFormatter.ParseDecimal(.TextMatrix(rowIndex, column + 1).Replace(StringTable.GetString2(1458), "")) / 100
                        End If
                        cumulativeAmount = cellAmount + AmountFormatter.ParseDecimal((.TextMatrix(rowIndex - monthNumber, column)))
                        .TextMatrix(rowIndex, column) = cumulativeAmount.ToString(StringTable.GetString2(1490))
                        If AmountFormatter.ParseDecimal((.TextMatrix(rowIndex, column))) < 0 And monthNumber = 12 Then .CellFore(rowIndex, column, rowIndex, column) = System.Drawing.Color.Red
                        percentText = .TextMatrix(rowIndex - monthNumber, column + 1).Replace(StringTable.GetString2(1458), "")
                        previousPercent = AmountFormatter.ParseDecimal(percentText) / 100
                        cumulativePercent = Math.Round(cellPercent + previousPercent, 3)
                        .TextMatrix(rowIndex, column + 1) = (cumulativePercent * 100).ToString(StringTable.GetString2(1490)) & StringTable.GetString2(1458)
                        If cumulativePercent < 0 And monthNumber = 12 Then
                            .CellFore(rowIndex, column + 1, rowIndex, column + 1) = System.Drawing.Color.Red
                        End If
                        ' Only for the last year, its month amounts also fill the last grid column
                        ' with quarter totals and a year total.
                        If yearValue = lastYear Then
                            yearOffset = yearValue - firstYear
                            column = 2 + yearOffset * 3
                            quarterOffset = CInt(Int((monthNumber - 1) / 3) * 3)
                            monthAmount = 0
                            ' rowIndex - 13 + m walks forward from January (m = 1) to December (m
                            ' = 12).
                            If Trim(.TextMatrix(rowIndex - 13 + monthNumber, column)) <> "" Then
                                monthAmount = AmountFormatter.ParseDecimal((.TextMatrix(rowIndex - 13 + monthNumber, column)))
                            End If
                            ' Each quarter total goes in the last column of the quarter's third
                            ' month: months 1-3 land on the March row and months 4-6 on the June
                            ' row. January 10, February 20 and March 30 give 60 on the March row.
                            quarterRow = rowIndex - 12 + quarterOffset + 2
                            quarterTotal = 0
                            If Trim(.TextMatrix(quarterRow, .Cols - 1)) <> "" Then
                                quarterTotal = AmountFormatter.ParseDecimal((.TextMatrix(quarterRow, .Cols - 1)))
                            End If
                            .TextMatrix(quarterRow, .Cols - 1) = (monthAmount + quarterTotal).ToString(StringTable.GetString2(1490))
                            If AmountFormatter.ParseDecimal((.TextMatrix(quarterRow, .Cols - 1))) < 0 And monthNumber = 12 Then
                                .CellFore(quarterRow, .Cols - 1, quarterRow, .Cols - 1) = System.Drawing.Color.Red
                            End If
                            rowTotal = 0
                            If Trim(.TextMatrix(rowIndex, .Cols - 1)) <> "" Then
                                rowTotal = AmountFormatter.ParseDecimal((.TextMatrix(rowIndex, .Cols - 1)))
                            End If
                            ' The totals row's last column sums all twelve month amounts of the
                            ' last year.
                            .TextMatrix(rowIndex, .Cols - 1) = (monthAmount + rowTotal).ToString(StringTable.GetString2(1490))
                            If AmountFormatter.ParseDecimal((.TextMatrix(rowIndex, .Cols - 1))) < 0 And monthNumber = 12 Then
                                .CellFore(rowIndex, .Cols - 1, rowIndex, .Cols - 1) = System.Drawing.Color.Red
                            End If
                            yearOffset = lastYear - firstYear
                            diffColumn = 2 + yearOffset * 3 + 4
                            diffAmount = 0
                            unusedAmount = 0
                            If Trim(.TextMatrix(rowIndex, diffColumn)) <> "" Then
                                diffAmount = AmountFormatter.ParseDecimal((.TextMatrix(rowIndex, diffColumn)))
                            End If
                            ' The year-difference column is summed into the totals row by the same
                            ' backward walk over the month rows.
                            Dim previousDifference As Decimal = AmountFormatter.ParseDecimal(.TextMatrix(rowIndex - monthNumber, diffColumn).Replace(StringTable.GetString2(1458), ""))
                            .TextMatrix(rowIndex, diffColumn) = Math.Round(diffAmount + previousDifference, 2).ToString(StringTable.GetString2(1490))
                            If AmountFormatter.ParseDecimal((.TextMatrix(rowIndex, diffColumn))) < 0 And monthNumber = 12 Then .CellFore(rowIndex, diffColumn, rowIndex, diffColumn) = System.Drawing.Color.Red
                        End If
                    Next
                Next
            Next
            ' With at least two rows, the grid is sorted ascending on the hidden key column, so
            ' each group's rows stay together in the order given by their keys.
            If .RowCount - 1 > 0 Then .Sort_Manuale(New Integer(0) {}, ListSortDirection.Ascending, 0)
            .Visible = True
        End With
        ' Closes the description table opened before rendering.
        Apollo.ApolloAPI.sx_Close()
    End Sub

    Private Sub ResetGridContext(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        With grid
        End With
    End Sub

    Private Sub ResetGridContext2(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        With grid
        End With
    End Sub

    ''' <summary>
    ''' Exports the grid with header, title and footer texts built from the same header record the
    ''' print handler reads.
    ''' </summary>
    Private Sub PdfButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PdfButton.Click
        BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        Dim nameField As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
        Dim field1 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
        Dim field2 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
        Dim field3 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
        Dim field4 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
        Dim field5 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
        Dim field7 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim()
        Dim field8 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim()
        Dim field9 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim()
        Apollo.ApolloAPI.sx_Close()

        ' The address line is built here, but the texts passed to the export are the header, title
        ' and subtitle assembled below.
        Dim addressLine As String = StringTable.GetString2(104150) & field2 & StringTable.GetString2(104164) & field1 & StringTable.GetString2(59918) & field3 & StringTable.GetString2(480) & field4 & StringTable.GetString2(480) & field5
        Dim footerLine As String = ""
        If field8 <> "" Then
            footerLine = StringTable.GetString2(254102) & field8
        Else
            footerLine = ""
        End If
        Dim pageCount As Integer = 1
        Dim unusedText As String = ""
        Dim titleText As String = ""
        Dim extraText1 As String = ""
        Dim subtitleText As String = ""
        Dim extraText2 As String = ""
        subtitleText = StringTable.GetString2(104234) & field1 & StringTable.GetString2(104250) & field2 & StringTable.GetString2(59918) & Trim(field3) & StringTable.GetString2(480) & field4
        titleText = StringTable.GetString2(672998)
        Dim sheetName As String = ""
        ' The subtitle passed to the export is the footer line, which is empty when field8 is
        ' blank.
        subtitleText = footerLine
        Dim secondCode As String = ""
        Dim firstCode As String = ""
        If field2.Trim() <> "" Then
            secondCode = StringTable.GetString2(104250) & field2
        End If
        If field1.Trim() <> "" Then
            firstCode = StringTable.GetString2(252540) & field1
        End If
        ' The header puts the name on its own line, then each code part only when its field is
        ' non-blank, then the address parts.
        Dim headerText As String = nameField & Environment.NewLine & firstCode & secondCode & StringTable.GetString2(59918) & Trim(field3) & StringTable.GetString2(480) & field4
        Dim notesText As String = ""

        Dim saveDialog As New SaveFileDialog()
        ' The suggested name starts from LocationName, rather than the DefaultFileName used by the
        ' Excel export, with the same eight date digits appended.
        saveDialog.FileName = AppState.LocationName & StringTable.GetString2(115986) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        saveDialog.Filter = StringTable.GetString2(103976)
        saveDialog.Title = StringTable.GetString2(16970)
        ' As in the other export, errors past this point are shown here instead of reaching the
        ' caller.
        On Error GoTo ExportFailed
        Dim answer As DialogResult = saveDialog.ShowDialog()
        If answer = DialogResult.OK And saveDialog.FileName.Trim() <> "" Then
            ' This call passes True as the third argument, the header texts, and True as the
            ' thirteenth argument, where the Excel export passes False and no texts.
            If ExcelExport.ExportGridToFile(saveDialog.FileName, FlexReport, True, headerText, titleText, notesText, subtitleText, extraText1, extraText2, True, 0, sheetName, True, -1, 0) Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(saveDialog.FileName, "")
                End If
            End If
        End If
        Exit Sub
ExportFailed:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, Me.Text)
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    End Sub
End Class
End Namespace
