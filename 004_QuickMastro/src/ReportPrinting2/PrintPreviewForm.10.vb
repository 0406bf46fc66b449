' Builds a paged spreadsheet report from a template workbook and the rows of FlexStampa, then
' opens the result. The template path is chosen from AppState by Category and DocumentType. The
' template is copied into a temporary workbook. An untouched copy of its first sheet is kept as a
' blank model, so each page after the first gets its own fresh sheet. Each page receives the
' header fields, an optional signature and totals block, and up to _copyCount + 1 grid rows,
' placed through row and column offsets held in _gridCells. The model sheet is then removed, the
' workbook is saved under a second temporary name and opened, and the form closes.
Imports System.IO
Imports GemBox.Spreadsheet
Imports AmountTools
Imports CodeValues
Imports CsvSupport
Imports Resources2
Imports SessionState

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits Form

    ''' <summary>
    ''' Returns False only when the template file is missing, and True once the workbook has been
    ''' built and opened. Either way the form is closed before returning, so callers must not use
    ''' the form afterwards.
    ''' </summary>
    Private Function BuildAndPrintReport() As Boolean

        Dim a As String
        Dim b As String
        Dim pagina As Integer
        Dim tot_pagine As Integer
        Dim tot_righe As Integer
        Dim i As Integer
        Dim comm As String
        Dim tmp As String
        Dim rowpos As Integer
        Dim avere As Integer
        Dim dareIn As Integer
        ' Starts from the discount template so that a Category outside 1 to 4 still has a path.
        ' Each later Select Case leaves the current value in place when Category does not match
        ' any of its cases.
        Dim foglioStile As String = AppState.DiscountLabel
        ' Val(CStr(...)) turns a Category that is blank or not numeric into 0. No case matches 0,
        ' so the default template is kept.
        Select Case Val(CStr(Category))
            Case 1
                foglioStile = AppState.DiscountLabel
            Case 2
                foglioStile = AppState.TaxLabel
            Case 3
                foglioStile = AppState.DueDateLabel
            Case 4
                foglioStile = AppState.RefundLabel
        End Select

        ' A later matching block overrides an earlier one. For this document type, the second set
        ' of template paths replaces the one chosen by the first Select Case.
        If DocumentType = StringTable.GetString2(54286) Then
            Select Case Val(CStr(Category))
                Case 1
                    foglioStile = AppState.ShippingLabel
                Case 2
                    foglioStile = AppState.BalanceLabel
                Case 3
                    foglioStile = AppState.PaidLabel
                Case 4
                    foglioStile = AppState.CreditLabel
            End Select
        End If
        ' These four document types share one set of templates. The same types are matched again
        ' below when the address text and the signature block are built.
        If DocumentType = StringTable.GetString2(55262) Or DocumentType = StringTable.GetString2(55270) Or DocumentType = StringTable.GetString2(50548) Or DocumentType = StringTable.GetString2(50566) Then
            Select Case Val(CStr(Category))
                Case 1
                    foglioStile = AppState.DebitLabel
                Case 2
                    foglioStile = AppState.OpeningBalanceLabel
                Case 3
                    foglioStile = AppState.ClosingBalanceLabel
                Case 4
                    foglioStile = AppState.PeriodLabel
            End Select
        End If

        ' Stops before any temporary file is created, so a missing template leaves nothing on disk
        ' to clean up.
        If Not DataHelper.FileExists(foglioStile) Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(930970) & foglioStile, MsgBoxStyle.Exclamation, StringTable.GetString2(2244))
            Me.Close()
            Return False
        End If
        ' Zero-based sheet index. It also names each page sheet ("0", "1", ...) and goes up by one
        ' for every page after the first.
        Dim generazione As Integer = 0

        ' Path.GetTempFileName creates an empty file and returns its name. The name is then
        ' upper-cased and has one string-table text replaced by another. The result may name a
        ' different file, which is why both names are kept for the clean-up at the end.
        Dim tempVuoto1 As String = Path.GetTempFileName()
        Dim random_name_ContainerExcel As String = tempVuoto1.ToUpper.Replace(StringTable.GetString2(931020), StringTable.GetString2(37214))
        ' The template is saved under the temporary name and loaded again, so the template file
        ' itself is never changed.
        Dim ctnrl1 As ExcelFile = ExcelExport.LoadExcelFile(foglioStile)
        ctnrl1.Save(random_name_ContainerExcel)

        Dim targetExcel_Finale As ExcelFile = ExcelExport.LoadExcelFile(random_name_ContainerExcel)
        ' From here on, any runtime error is skipped and execution continues with the next
        ' statement. A failing write or lookup therefore leaves its cell or value unset instead of
        ' stopping the report.
        On Error Resume Next
        ' The first page is written straight into sheet 0 of the copied template, and that sheet
        ' is renamed "0".
        _excelSheet = targetExcel_Finale.Worksheets.Item(generazione)
        targetExcel_Finale.Worksheets.ActiveWorksheet.Name = generazione.ToString
        ' Records the sheet's row and column counts in shared fields before any content is
        ' written.
        _maxRow = _excelSheet.Rows.Count
        _maxColumn = _excelSheet.Columns.Count

        ' Copied before any cell is written, so this sheet stays a blank model. Pages 2 and up are
        ' cloned from it instead of from page 1's filled sheet. It is removed before saving.
        Dim sheetLavoro As ExcelWorksheet = targetExcel_Finale.Worksheets.AddCopy(StringTable.GetString2(161438), _excelSheet)
        ' The rows-per-page setting is read from cell (55, 3) of _gridCells. Text that is blank or
        ' not numeric gives 0, which falls back to 30 after a notice.
        _copyCount = Val(_gridCells(55, 3))
        If _copyCount = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(931032), MsgBoxStyle.Information, StringTable.GetString2(1720))
            _copyCount = 30
        End If
        ' The index of the last grid row. The row loop below stops once its index passes this
        ' value.
        tot_righe = FlexStampa.RowCount - 1

        ' Ceiling division of RowCount by (_copyCount + 1). For example, RowCount 65 with
        ' _copyCount 30 gives Int(65 / 31) = 2, which is raised to 3 because 2 < 2.09. A grid with
        ' one row or fewer still gets a single page.
        If FlexStampa.RowCount - 1 > 0 Then
            Dim increasingIntervalloForDivision As Integer = _copyCount + 1
            tot_pagine = CInt(Int(FlexStampa.RowCount / increasingIntervalloForDivision))
            If tot_pagine < FlexStampa.RowCount / increasingIntervalloForDivision Then
                tot_pagine = tot_pagine + 1
            End If
            ' Keeps at least one page, so the header and the last-page block are always written.
            If tot_pagine < 1 Then tot_pagine = 1
        Else
            tot_pagine = 1
        End If
        ' The grid index where the current page starts. It is carried from one page to the next.
        Dim rowpos_ant As Integer = 0
        For pagina = 1 To tot_pagine
            ' Each extra page is a fresh clone of the blank model sheet, named by the next number.
            ' _excelSheet is switched to the new clone before this page's writes.
            If pagina > 1 Then
                generazione = generazione + 1
                _excelSheet = targetExcel_Finale.Worksheets.AddCopy(generazione.ToString, sheetLavoro)
            End If
            ' The page number goes to slot 3. Slot 3 and the other header slots are written again
            ' on every page, because every page sheet starts blank.
            WriteCell(CStr(pagina), 3, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Aliases(0) & StringTable.GetString2(480), 13, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Aliases(1) & StringTable.GetString2(480), 14, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Lines(0) & StringTable.GetString2(480), 15, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Lines(1) & StringTable.GetString2(480), 16, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Lines(2) & StringTable.GetString2(480), 17, StringTable.GetString2(514), StringTable.GetString2(514))
            ' Only layout 8 fills slots 114 to 118.
            If _lineCount = 8 Then
                WriteCell(Trim(_fontStyleName), 118, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(_headerLine, 116, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Trim(_outputFolder) & StringTable.GetString2(480) & _clientName, 114, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(_outputFileBase, 115, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(_footerLine & StringTable.GetString2(480) & _fontFamilyName, 117, StringTable.GetString2(514), StringTable.GetString2(514))
            End If
            WriteCell(_searchField, 33, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_sortField, 34, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Footer, 7, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_printStamp, 92, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_previewFooter, 93, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_printDate, 94, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_previewTitle, 95, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_printUser, 96, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_printMachine, 97, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_exportFileName, 98, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_exportStatus, 99, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_exportMessage, 100, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Address, 4, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Department, 48, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(RecordKey, 2, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(LeadingText, 6, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(HeaderText, 5, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Code & StringTable.GetString2(480), 49, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Description & StringTable.GetString2(480), 50, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_columnTitles2(0), 51, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_columnTitles2(1), 52, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_columnTitles2(2), 53, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_columnTitles2(3), 54, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_orderDate, 35, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_orderNumber, 36, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_deliveryDate, 37, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_customerCity, 70, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_groupField, 101, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_subtotalLabel, 102, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_totalLabel, 103, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_discountLabel, 104, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_taxLabel, 105, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_statusNote, 106, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_memoText, 107, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_auxText, 108, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_reference, 109, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_issueDate, 110, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_shippingMethod, 111, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_carrierName, 112, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(City, 8, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Owner, 9, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(Region, 10, StringTable.GetString2(514), StringTable.GetString2(514))
            ' Starts with BaseAddress and adds one extra line for certain document types, joined
            ' by the string-table separator. When the extra value is blank, BaseAddress is written
            ' unchanged.
            tmp = BaseAddress
            If DocumentType = StringTable.GetString2(54278) Then
                If Trim(FirstSource) <> "" Then
                    tmp = tmp & StringTable.GetString2(666) & Trim(FirstSource)
                End If
            End If
            If DocumentType = StringTable.GetString2(54286) Then
                If Trim(BankName) <> "" Then
                    tmp = tmp & StringTable.GetString2(666) & Trim(BankName)
                End If
            End If
            If DocumentType = StringTable.GetString2(50548) Then
                If Trim(PathForCodeThree) <> "" Then
                    tmp = tmp & StringTable.GetString2(666) & Trim(PathForCodeThree)
                End If
            End If
            If DocumentType = StringTable.GetString2(50566) Then
                If Trim(PathForCodeThree) <> "" Then
                    tmp = tmp & StringTable.GetString2(666) & Trim(PathForCodeThree)
                End If
            End If
            If DocumentType = StringTable.GetString2(55262) Or DocumentType = StringTable.GetString2(55270) Then
                If Trim(AppState.ClientNote) <> "" Then
                    tmp = tmp & StringTable.GetString2(666) & AppState.ClientNote
                End If
            End If
            ' The combined address goes to slot 1 and is also stored in _customerZip for later
            ' use.
            WriteCell(tmp, 1, StringTable.GetString2(514), StringTable.GetString2(514))
            _customerZip = tmp
            WriteCell(_customerAddress, 44, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_signatureRole, 78, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_roundingText, 79, StringTable.GetString2(514), StringTable.GetString2(514))
            WriteCell(_stampText, 80, StringTable.GetString2(514), StringTable.GetString2(514))
            ' The signature block is shared by a list of document types and by _lineCount 0, 1 or
            ' 4. Any other layout gets neither this block nor the last-page totals inside it.
            If DocumentType = StringTable.GetString2(55262) Or DocumentType = StringTable.GetString2(55270) Or DocumentType = StringTable.GetString2(50566) Or DocumentType = StringTable.GetString2(50548) Or DocumentType = StringTable.GetString2(54278) Or DocumentType = StringTable.GetString2(110500) Or _lineCount = 0 Or _lineCount = 1 Or _lineCount = 4 Then
                WriteCell(_signatureName, 77, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(_grandTotalLabel, 81, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(_sealText, 82, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(_batchDate, 83, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Columns(0), 84, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Columns(1), 85, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Columns(2), 86, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Columns(3), 87, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Rows(0), 88, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Rows(1), 89, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Rows(2), 90, StringTable.GetString2(514), StringTable.GetString2(514))
                WriteCell(Rows(3), 91, StringTable.GetString2(514), StringTable.GetString2(514))
                ' Totals, contact details and the label table appear only on the final page. Slot
                ' 106 is written again here when _hasSpecialRecord is set.
                If pagina = tot_pagine Then
                    If _hasSpecialRecord Then
                        WriteCell(_statusNote, 106, StringTable.GetString2(514), StringTable.GetString2(514))
                    End If
                    WriteCell(_currencyLabel, 19, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_printSession, 20, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_exportFormat, 21, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(Phone, 26, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(Fax, 30, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(PostalCode, 25, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_itemVatRate, 29, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_deliveryCity, 32, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_itemVatCode, 113, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(VatNumber, 22, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_deliveryCountry, 23, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_itemLabel, 24, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(Country, 18, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(Website, 45, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(_itemTotal, 27, StringTable.GetString2(514), StringTable.GetString2(514))
                    WriteCell(Email, 31, StringTable.GetString2(514), StringTable.GetString2(514))
                    Dim j As Integer
                    ' Up to 30 label lines are placed as three columns. Each column has its own
                    ' start row (column 1 of _gridCells at 38, 39, 40), its own sheet column
                    ' (column 2) and its own last allowed row (column 1 at 41, 42, 43).
                    For j = 1 To 30
                        ' The offset comes from j, not from a count of filled lines. A blank line
                        ' at j therefore leaves an empty row in all three columns.
                        Dim linea As Integer = j - 1
                        ' A line is written only when its first field is non-blank. That field
                        ' goes in the middle column, while field 3 goes in the first column and
                        ' field 2 in the third.
                        If Trim(_labelCells(j, 1)) <> "" Then
                            'first col
                            rowpos = Val(_gridCells(38, 1)) + linea
                            a = CStr(rowpos)
                            b = _gridCells(38, 2)
                            tmp = _labelCells(j, 3)
                            ' Rows past the column's limit are dropped. For example, a start row
                            ' of 40 with a limit of 45 keeps j = 1 to 6.
                            If rowpos <= Val(_gridCells(41, 1)) Then
                                WriteCell(tmp, 38, a, b)
                            End If
                            'SEC  col

                            rowpos = Val(_gridCells(39, 1)) + linea
                            a = CStr(rowpos)
                            b = _gridCells(39, 2)
                            tmp = _labelCells(j, 1)
                            If rowpos <= Val(_gridCells(42, 1)) Then
                                WriteCell(tmp, 39, a, b)
                            End If
                            'third col
                            rowpos = Val(_gridCells(40, 1)) + linea
                            a = CStr(rowpos)
                            b = _gridCells(40, 2)
                            tmp = _labelCells(j, 2)
                            If rowpos <= Val(_gridCells(43, 1)) Then
                                WriteCell(tmp, 40, a, b)
                            End If
                        End If
                    Next
                End If
            End If

            ' Each page takes _copyCount + 1 grid rows, which is the same divisor used for the
            ' page count. For example, with _copyCount 30, page 1 covers indexes 0 to 30 and page
            ' 2 covers 31 to 61.
            For i = rowpos_ant To rowpos_ant + _copyCount
                ' The loop exits at the first index past the last grid row, so a short final page
                ' is left partly empty.
                If i <= tot_righe Then
                    rowpos = i
                    ' Gives the row offset within the page. On page 1 the index is used as is. On
                    ' later pages, subtracting the page's start index gives 0 to _copyCount, so
                    ' index 31 becomes offset 0 on page 2.
                    If i > _copyCount Then
                        rowpos = i - rowpos_ant
                    End If
                    ' The sheet row is the slot's base row from _gridCells plus the in-page
                    ' offset. It is assigned to a String, so the sum is passed to WriteCell as
                    ' text.
                    comm = Val(_gridCells(56, 1)) + rowpos
                    b = _gridCells(56, 2)
                    tmp = FlexStampa.TextMatrix(i, 0)
                    WriteCell(tmp, 56, comm, b)
                    comm = Val(_gridCells(57, 1)) + rowpos
                    b = _gridCells(57, 2)
                    tmp = FlexStampa.TextMatrix(i, 1)
                    WriteCell(tmp, 57, comm, b)

                    ' For slots 63, 58 and 59, the column is run through Val before being stored
                    ' back as text. Text that is not numeric becomes "0".
                    comm = Val(_gridCells(63, 1)) + rowpos
                    b = Val(_gridCells(63, 2))
                    ' _rowCodes and _columnTitles are read at i + 1, one position after the grid
                    ' row index.
                    tmp = _rowCodes(i + 1)
                    WriteCell(tmp, 63, comm, b)

                    comm = Val(_gridCells(58, 1)) + rowpos
                    b = Val(_gridCells(58, 2))
                    tmp = _columnTitles(i + 1)
                    WriteCell(tmp, 58, comm, b)

                    comm = Val(_gridCells(59, 1)) + rowpos
                    b = Val(_gridCells(59, 2))
                    tmp = FlexStampa.TextMatrix(i, 2)
                    WriteCell(tmp, 59, comm, b)

                    comm = Val(_gridCells(60, 1)) + rowpos
                    b = _gridCells(60, 2)
                    tmp = FlexStampa.TextMatrix(i, 3)
                    WriteCell(tmp, 60, comm, b)

                    comm = Val(_gridCells(61, 1)) + rowpos
                    b = _gridCells(61, 2)
                    tmp = FlexStampa.TextMatrix(i, 4)
                    WriteCell(tmp, 61, comm, b)

                    comm = Val(_gridCells(62, 1)) + rowpos
                    b = _gridCells(62, 2)
                    tmp = FlexStampa.TextMatrix(i, 6)
                    WriteCell(tmp, 62, comm, b)

                    comm = Val(_gridCells(64, 1)) + rowpos
                    b = _gridCells(64, 2)
                    tmp = FlexStampa.TextMatrix(i, 5)
                    WriteCell(tmp, 64, comm, b)

                    ' Slots 64 and 65 both receive grid column 5.
                    comm = Val(_gridCells(65, 1)) + rowpos
                    b = _gridCells(65, 2)
                    tmp = FlexStampa.TextMatrix(i, 5)
                    WriteCell(tmp, 65, comm, b)

                    comm = Val(_gridCells(66, 1)) + rowpos
                    b = _gridCells(66, 2)
                    tmp = FlexStampa.TextMatrix(i, 7)
                    WriteCell(tmp, 66, comm, b)

                    ' One string-table text is replaced by another before Val. Val reads only up
                    ' to the first character it cannot parse, so unreadable text gives 0 or a
                    ' shortened number.
                    Dim valueA As Decimal = Val(FlexStampa.TextMatrix(i, 3).Trim.Replace(StringTable.GetString2(17202), StringTable.GetString2(584)))
                    Dim valueB As Decimal = Val(FlexStampa.TextMatrix(i, 2).Replace(StringTable.GetString2(17202), StringTable.GetString2(584)))
                    comm = Val(_gridCells(69, 1)) + rowpos
                    b = _gridCells(69, 2)
                    ' The product of columns 3 and 2, rounded to two places using banker's
                    ' rounding. For example, 3 × 0.125 = 0.375 becomes 0.38, while 0.365 would
                    ' become 0.36.
                    tmp = Math.Round(valueA * valueB, 2)
                    WriteCell(tmp, 69, comm, b)

                    comm = Val(_gridCells(71, 1)) + rowpos
                    b = _gridCells(71, 2)
                    tmp = FlexStampa.TextMatrix(i, 8)
                    WriteCell(tmp, 71, comm, b)

                    comm = Val(_gridCells(72, 1)) + rowpos
                    b = _gridCells(72, 2)
                    tmp = FlexStampa.TextMatrix(i, 9)
                    WriteCell(tmp, 72, comm, b)

                    If i >= 0 Then
                        comm = Val(_gridCells(67, 1)) + rowpos
                        b = _gridCells(67, 2)
                        tmp = FlexStampa.TextMatrix(i, 7)
                        ' A value counts only when it is non-blank and accepted by
                        ' AppHelpers.IsFormattedCode. Otherwise it is 0. CInt rounds halves to
                        ' even, so "2.5" gives 2.
                        If Trim(tmp) <> "" And AppHelpers.IsFormattedCode(tmp) Then
                            avere = CInt(CDbl(tmp))
                        Else
                            avere = 0
                        End If
                        tmp = FlexStampa.TextMatrix(i, 5)
                        If Trim(tmp) <> "" And AppHelpers.IsFormattedCode(tmp) Then
                            dareIn = CInt(CDbl(tmp))
                        Else
                            dareIn = 0
                        End If
                        ' Slot 67 receives the integer sum of columns 7 and 5. For example, "12.6"
                        ' and "3.4" give 13 + 3 = 16.
                        tmp = CStr(avere + dareIn)
                        WriteCell(tmp, 67, comm, b)
                    End If
                Else
                    Exit For
                End If
            Next

            ' For these layouts and two document types, _customerCode is added as two extra lines
            ' in slot 57's column. They go on the two rows after the last row this page wrote.
            If _lineCount = 0 Or _lineCount = 4 Then
                If DocumentType = StringTable.GetString2(54286) Or DocumentType = StringTable.GetString2(94856) Then
                    comm = Val(_gridCells(57, 1)) + (rowpos + 1)
                    b = _gridCells(57, 2)
                    ' Padding with 180 spaces makes both 85-character pieces always full length.
                    ' For example, a 100-character code gives its first 85 characters, then
                    ' characters 86 to 100 followed by spaces. Anything past character 170 is not
                    ' printed.
                    tmp = Mid(_customerCode & Space(180), 1, 85)
                    WriteCell(tmp, 57, comm, b)
                    comm = Val(_gridCells(57, 1)) + (rowpos + 2)
                    tmp = Mid(_customerCode & Space(180), 86, 85)
                    WriteCell(tmp, 57, comm, b)
                End If
            End If
            ' After a full pass, i is one past the page's last index, which is the next page's
            ' first row. After an early exit, this is the last page, so the value is not used
            ' again.
            rowpos_ant = i
        Next

        ' Removes the blank model sheet, so the saved workbook holds only the numbered page
        ' sheets.
        targetExcel_Finale.Worksheets.Remove(sheetLavoro.Index)

        Dim tempVuoto2 As String = Path.GetTempFileName()
        ' The same naming transform as the first temporary file. The workbook saved here is the
        ' one that is opened and is not deleted.
        Dim d_r_f_t As String = tempVuoto2.ToUpper.Replace(StringTable.GetString2(931020), StringTable.GetString2(37214))
        targetExcel_Finale.Save(d_r_f_t)
        ' The empty file from GetTempFileName is deleted only when the transform produced a
        ' different name. The comparison ignores case, so upper-casing alone does not count as a
        ' new file.
        If Not String.Equals(tempVuoto1, random_name_ContainerExcel, StringComparison.OrdinalIgnoreCase) Then File.Delete(tempVuoto1)
        ' Removes the intermediate copy of the template, which is no longer needed once the final
        ' workbook is saved.
        File.Delete(random_name_ContainerExcel)
        If Not String.Equals(tempVuoto2, d_r_f_t, StringComparison.OrdinalIgnoreCase) Then File.Delete(tempVuoto2)
        ' Hands the saved workbook to the shell with the verb from the string table.
        AppHelpers.ShellOpen(d_r_f_t, StringTable.GetString2(26292))

        Me.Close()
        Return True
    End Function


End Class
End Namespace
