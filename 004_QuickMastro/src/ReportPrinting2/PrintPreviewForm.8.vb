' Picks a printer and A4 page size for the current document type when the form loads, then, on the
' first load after a license check, either prints labels, builds and prints a report, prints
' directly, or exports the document's images to PDF. Three loaders fill the shared _gridCells grid
' from an indexed table, starting at the record found by a Category-specific area key, and then
' set _copyCount from row 55, column 3. Every table access follows the same order: a BatchRunner
' call opens the table, sx_ calls seek and read the current record, and sx_Close ends the access
' before another table is opened.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits Form


    Private Sub HandlePlaceholderEvent(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Reads three printer names, selects one for DocumentType in cmbPrinter, copies that choice
    ''' into PrintDocument1, and sizes _printableDocument as an A4 page at 300 dpi. On the first
    ''' load only, it then dispatches on DocumentType and ActionCode.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim selectedPrinter As String
        Dim dpi As Integer

        Dim defaultPrinter As String


        ' sx_Go(Category) moves to the record whose number is Category, so each category keeps its
        ' own three printer names. sx_Close releases the table before the loaders below open
        ' another one.
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        sx_Go(Category)
        PrinterOne = sx_GetString(StringTable.GetString2(77094)).Trim()
        PrinterTwo = sx_GetString(StringTable.GetString2(77114)).Trim()
        PrinterThree = sx_GetString(StringTable.GetString2(77134)).Trim()
        sx_Close()


        ' The three checks are separate Ifs, so a later match overrides an earlier one, and a type
        ' that matches none keeps PrinterOne.
        selectedPrinter = PrinterOne

        If DocumentType = StringTable.GetString2(54278) Then
            selectedPrinter = PrinterOne
        End If
        If DocumentType = StringTable.GetString2(54286) Then
            selectedPrinter = PrinterTwo
        End If
        If DocumentType = StringTable.GetString2(55262) Or DocumentType = StringTable.GetString2(55270) Or DocumentType = StringTable.GetString2(50548) Or DocumentType = StringTable.GetString2(50566) Then
            selectedPrinter = PrinterThree
        End If


        cmbPrinter.Items.Clear()
        For I As Integer = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            Dim s As String
            s = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(I).Trim
            cmbPrinter.Items.Add(s)
            If s.Trim = selectedPrinter Then
                cmbPrinter.SelectedIndex = I
            End If
        Next
        ' If no installed printer matched the chosen name, the first listed printer is selected;
        ' with no printers installed, the selection stays at -1.
        If cmbPrinter.SelectedIndex < 0 AndAlso cmbPrinter.Items.Count > 0 Then
            cmbPrinter.SelectedIndex = 0
        End If


        ' When the printer chosen for the document type above is not in the list, the name
        ' returned by GetDefaultPrinterName is taken if it is.
        defaultPrinter = GetDefaultPrinterName()
        ' This runs after the index-0 fallback and replaces it when the default printer is
        ' installed; if neither name is listed, the first printer stays selected.
        If Not cmbPrinter.Items.Contains(selectedPrinter) AndAlso cmbPrinter.Items.Contains(defaultPrinter) Then
            cmbPrinter.SelectedItem = defaultPrinter
        End If


        ' The name comes from the combo's text, so whichever of the three choices above won is the
        ' printer used. Val returns 0 for empty or non-numeric copy text.
        Me.PrintDocument1.PrinterSettings.PrinterName = Me.cmbPrinter.Text.Trim
        Me.PrintDocument1.PrinterSettings.Copies = Val(txtCopie.Text)


        'impostazione dei margini
        _printableDocument.MarginTop = PrintDocument1.DefaultPageSettings.Margins.Top
        _printableDocument.MarginRight = PrintDocument1.DefaultPageSettings.Margins.Right
        _printableDocument.MarginLeft = PrintDocument1.DefaultPageSettings.Margins.Left
        _printableDocument.MarginBottom = PrintDocument1.DefaultPageSettings.Margins.Bottom
        ' These zero assignments come after the reads from DefaultPageSettings, so the document
        ' ends up with all four margins at zero.
        _printableDocument.MarginTop = 0
        _printableDocument.MarginRight = 0
        _printableDocument.MarginLeft = 0
        _printableDocument.MarginBottom = 0


        ' 8.27 × 11.69 inches is A4, so at 300 dpi the page is 2481 × 3507 units (8.27 × 300 =
        ' 2481, 11.69 × 300 = 3507).
        dpi = 300
        _printableDocument.pubPrinterWidth = (8.27 * dpi)
        _printableDocument.pubPrinterHeight = (11.69 * dpi)



        ' Clearing the flag first means a later Load event on this instance skips the printing and
        ' export steps below.
        If _initialLoadPending Then

            _initialLoadPending = False

            ' If the license check fails, the form closes without printing or exporting.
            If CodeValues.DataHelper.CheckLicense() Then


                ' An empty filter prints labels; otherwise the form is disabled before
                ' BuildAndPrintReport so it can't be used while the report is built.
                If DocumentType = StringTable.GetString2(50566) Then
                    If _descriptionFilter = "" Then
                        PrintLabels()
                    Else
                        Me.Enabled = False
                        BuildAndPrintReport()
                    End If
                End If

                If DocumentType = StringTable.GetString2(50548) Then
                    If _descriptionFilter = "" Then
                        PrintLabels()
                    Else
                        Me.Enabled = False
                        BuildAndPrintReport()
                    End If
                End If

                If DocumentType = StringTable.GetString2(55262) Or DocumentType = StringTable.GetString2(55270) Then
                    If _descriptionFilter = "" Then
                        PrintLabels()
                    Else
                        Me.Enabled = False
                        BuildAndPrintReport()
                    End If
                End If

                ' This type tests _nameFilter instead of _descriptionFilter.
                If DocumentType = StringTable.GetString2(54286) Then
                    If _nameFilter = "" Then
                        PrintLabels()
                    Else
                        Me.Enabled = False
                        BuildAndPrintReport()
                    End If
                End If

                ' This type tests _batchNote, and it is the only one that closes the form after
                ' building the report.
                If DocumentType = StringTable.GetString2(54278) Then
                    If _batchNote = "" Then
                        PrintLabels()
                    Else
                        Me.Enabled = False
                        BuildAndPrintReport()
                        Me.Close()
                    End If
                End If


                ' Prints through the same handler as the print button, passing Nothing for sender
                ' and event arguments, then closes the form.
                If ActionCode = StringTable.GetString2(54094) Then
                    Call OnPrintClicked(Nothing, Nothing)
                    Me.Close()
                End If


                If ActionCode = StringTable.GetString2(16938) Then


                    ' The source text depends on the document type, and the client note is used
                    ' when the type matches none of these or the chosen value is empty. For
                    ' example, the 55262 and 55270 types have no entry here, so they fall through
                    ' to the client note.
                    Dim sourceText As String = ""
                    If DocumentType = StringTable.GetString2(54278) Then sourceText = FirstSource
                    If DocumentType = StringTable.GetString2(54286) Then sourceText = BankName
                    If DocumentType = StringTable.GetString2(50548) Or DocumentType = StringTable.GetString2(50566) Then sourceText = PathForCodeThree
                    If sourceText = "" Then sourceText = SessionState.AppState.ClientNote

                    sourceText = Trim(sourceText)

                    Dim logoKey As String
                    logoKey = StringTable.GetString2(113250) & Category

                    ' Fields are joined with the same separator string; the header text and code
                    ' are appended only when their flags are set.
                    Dim exportLine As String = Trim(DocumentType) & StringTable.GetString2(1308) & logoKey & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & sourceText
                    If AppendSuffix Then exportLine = exportLine & StringTable.GetString2(1308) & Trim(HeaderText)
                    If ApplyReplacements Then exportLine = exportLine & StringTable.GetString2(1308) & Trim(Code)

                    ' Special characters are stripped before DefaultFileName and the closing
                    ' string are added, so those two parts are not filtered.
                    exportLine = StripSpecialCharacters(exportLine)

                    exportLine = SessionState.AppState.DefaultFileName & StringTable.GetString2(1308) & exportLine & StringTable.GetString2(352618)


                    ' System.Windows.Thickness takes left, top, right and bottom, so the right
                    ' margin is zero and the others are 0.2.
                    Dim exportMargin As New System.Windows.Thickness(0.2, 0.2, 0.0, 0.2)
                    Dim fitHeight As Boolean = True
                    ' The export result does not change what happens next; the form closes either
                    ' way.
                    If CsvSupport.ExcelExport.ExportImagesToPdf(OutputPrefix & exportLine, _printableDocument.pubImages,
                                                           False,
                                                           Nothing,
                                                           Nothing, Nothing, Nothing, Nothing, Nothing, False, exportMargin,
                                                           fitHeight,
                                                           Nothing) Then
                    End If

                    Me.Close()

                End If


            Else
                Me.Close()

            End If


        End If

    End Sub

    ''' <summary>
    ''' Reads up to 200 rows, starting at the record found by the Category area key, into _gridCells
    ''' columns 1 to 8. It sets _hasSpecialRecord from row 106 and _copyCount from row 55.
    ''' </summary>
    Private Sub LoadRecordsWithSpecialFlag()

        Dim rowCode As Integer
        Dim rowType As String
        Dim rowIndex As Integer
        Dim unused As Integer
        Dim startRecord As Integer
        Dim areaKey, documentKind As String
        Dim resetIndex As Integer

        documentKind = DocumentType

        ' Cleared on each call, so it reflects only the rows read this time.
        _hasSpecialRecord = False

        'reset riga 
        For resetIndex = 1 To 200
            ' Only columns 1 to 4 are cleared. Columns 5 to 8 keep values from an earlier load
            ' until a row read here overwrites them.
            _gridCells(resetIndex, 1) = ""
            _gridCells(resetIndex, 2) = ""
            _gridCells(resetIndex, 3) = ""
            _gridCells(resetIndex, 4) = ""
        Next resetIndex

        'imposto l'area della filiale selezionata
        Select Case Category
            ' There is no Case Else, so when Category is outside 1 to 4, areaKey stays Nothing and
            ' the seek key is just the suffix string.
            Case 1
                areaKey = StringTable.GetString2(54278)
            Case 2
                areaKey = StringTable.GetString2(180934)
            Case 3
                areaKey = StringTable.GetString2(180944)
            Case 4
                areaKey = StringTable.GetString2(180954)
        End Select

        startRecord = 0

        'apro il file e aseriziono la riga del testdato
        Data.BatchRunner.OpenReportExtraColumnAKTable("", True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        ' A hit makes startRecord one less than the found record, so sx_Go(startRecord + 1) lands
        ' on it. For example, a match at record 40 gives startRecord 39 and maps rows 1 to 200 to
        ' records 40 to 239. A miss leaves startRecord at 0, and reading starts at record 1.
        If sx_Seek(areaKey & StringTable.GetString2(67118)) <> 0 Then
            startRecord = sx_RecNo() - 1
        End If
        'leggo la prima riga e la metto nell'array riga array da 1 a 200 fine preventivo

        rowIndex = 1
        ' If the first record is past the end, nothing is read and _copyCount keeps its previous
        ' value.
        sx_Go(startRecord + rowIndex)
        If Not sx_Eof() Then
            Do
                sx_Go(startRecord + rowIndex)
                ' Exits at end of table or once rowIndex passes 200, so rows 1 to 200 can be
                ' filled.
                If sx_Eof() Or rowIndex > 200 Then Exit Do

                rowCode = Val(sx_GetString(StringTable.GetString2(930878)).Trim)
                ' Both branches read columns 1 and 2 from the same fields, so rowCode does not
                ' change what is stored.
                If rowCode >= 56 And rowCode <= 69 Or rowCode >= 38 And rowCode <= 43 Or rowCode = 46 Then
                    _gridCells(rowIndex, 1) = sx_GetString(StringTable.GetString2(173014)).Trim
                    _gridCells(rowIndex, 2) = sx_GetString(StringTable.GetString2(173024)).Trim
                Else
                    _gridCells(rowIndex, 1) = sx_GetString(StringTable.GetString2(173014)).Trim
                    _gridCells(rowIndex, 2) = sx_GetString(StringTable.GetString2(173024)).Trim
                End If

                rowType = Trim(sx_GetString(StringTable.GetString2(173004)))
                _gridCells(rowIndex, 3) = sx_GetString(StringTable.GetString2(173034)).Trim
                _gridCells(rowIndex, 4) = sx_GetString(StringTable.GetString2(173050)).Trim
                _gridCells(rowIndex, 5) = sx_GetString(StringTable.GetString2(173074)).Trim
                _gridCells(rowIndex, 6) = sx_GetString(StringTable.GetString2(173094)).Trim
                _gridCells(rowIndex, 7) = sx_GetString(StringTable.GetString2(173110)).Trim
                _gridCells(rowIndex, 8) = sx_GetString(StringTable.GetString2(173134)).Trim


                ' The flag is set only when row 106 has both the expected type and the expected
                ' column 5 value.
                If rowIndex = 106 And rowType = StringTable.GetString2(930890) And _gridCells(rowIndex, 5) = StringTable.GetString2(16796) Then _hasSpecialRecord = True


                rowIndex = rowIndex + 1
            Loop
            ' Val returns 0 when row 55 is empty or non-numeric, which includes the case where
            ' fewer than 55 rows were read this time.
            _copyCount = Val(_gridCells(55, 3))
        End If
        sx_Close()

        ' A zero count, whether from row 55 or left over from an earlier call, becomes 30.
        If _copyCount = 0 Then
            _copyCount = 30
        End If

        unused = 0
    End Sub

    ''' <summary>
    ''' Fills _gridCells the same way as LoadRecordsWithSpecialFlag, but uses its own area keys and
    ''' table-opening call and does not touch _hasSpecialRecord.
    ''' </summary>
    Private Sub LoadRecordsByNumericCode()

        Dim rowCode As Integer
        Dim rowType As String
        Dim rowIndex As Integer
        Dim unused As Integer
        Dim startRecord As Integer
        Dim areaKey, documentKind As String
        Dim resetIndex As Integer

        documentKind = DocumentType

        'reset riga 
        For resetIndex = 1 To 200
            _gridCells(resetIndex, 1) = ""
            _gridCells(resetIndex, 2) = ""
            _gridCells(resetIndex, 3) = ""
            _gridCells(resetIndex, 4) = ""
        Next resetIndex

        'imposto l'area della filiale selezionata
        Select Case Category
            Case 1
                areaKey = StringTable.GetString2(54286)
            Case 2
                areaKey = StringTable.GetString2(172916)
            Case 3
                areaKey = StringTable.GetString2(172926)
            Case 4
                areaKey = StringTable.GetString2(172936)
        End Select

        startRecord = 0

        'apro il file e aseriziono la riga del testdato
        Data.BatchRunner.RunLaneSequence("", True)
        ' Same seek and offset rule as in LoadRecordsWithSpecialFlag: a match at record N starts
        ' reading at N, and a miss starts at record 1.
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        If sx_Seek(areaKey & StringTable.GetString2(67118)) <> 0 Then
            startRecord = sx_RecNo() - 1
        End If
        'leggo la prima riga e la metto nell'array riga array da 1 a 200 fine preventivo
        rowIndex = 1
        sx_Go(startRecord + rowIndex)
        If Not sx_Eof() Then
            Do
                sx_Go(startRecord + rowIndex)
                If sx_Eof() Or rowIndex > 200 Then Exit Do

                ' Val gives 0 for empty or non-numeric text, as in LoadRecordsWithSpecialFlag.
                rowCode = Val(sx_GetString(StringTable.GetString2(930878)).Trim)
                rowType = sx_GetString(StringTable.GetString2(173004)).Trim

                If rowCode >= 56 And rowCode <= 69 Or rowCode >= 38 And rowCode <= 43 Or rowCode = 46 Then
                    _gridCells(rowIndex, 1) = sx_GetString(StringTable.GetString2(173014)).Trim
                    _gridCells(rowIndex, 2) = sx_GetString(StringTable.GetString2(173024)).Trim
                Else
                    _gridCells(rowIndex, 1) = sx_GetString(StringTable.GetString2(173014)).Trim
                    _gridCells(rowIndex, 2) = sx_GetString(StringTable.GetString2(173024)).Trim
                End If
                _gridCells(rowIndex, 3) = Trim(sx_GetString(StringTable.GetString2(173034)))
                _gridCells(rowIndex, 4) = Trim(sx_GetString(StringTable.GetString2(173050)))
                _gridCells(rowIndex, 5) = Trim(sx_GetString(StringTable.GetString2(173074)))
                _gridCells(rowIndex, 6) = Trim(sx_GetString(StringTable.GetString2(173094)))
                _gridCells(rowIndex, 7) = Trim(sx_GetString(StringTable.GetString2(173110)))
                _gridCells(rowIndex, 8) = Trim(sx_GetString(StringTable.GetString2(173134)))

                rowIndex = rowIndex + 1
                ' Exiting when rowIndex reaches 200 after the increment means at most rows 1 to
                ' 199 are filled here.
                If rowIndex >= 200 Then Exit Do
            Loop
            _copyCount = Val(_gridCells(55, 3))
        End If
        sx_Close()

        If _copyCount = 0 Then
            _copyCount = 30
        End If

        unused = 0
    End Sub

    ''' <summary>
    ''' Same loading steps as LoadRecordsByNumericCode, with its own area keys and table-opening
    ''' call. It also stops after row 199.
    ''' </summary>
    Private Sub LoadRecordsTrimmed()

        Dim rowCode As Integer
        Dim rowType As String
        Dim rowIndex As Integer
        Dim unused As Integer
        Dim startRecord As Integer
        Dim areaKey, documentKind As String
        Dim resetIndex As Integer

        documentKind = DocumentType


        'reset riga 
        For resetIndex = 1 To 200
            _gridCells(resetIndex, 1) = ""
            _gridCells(resetIndex, 2) = ""
            _gridCells(resetIndex, 3) = ""
            _gridCells(resetIndex, 4) = ""
        Next resetIndex

        'imposto l'area della filiale selezionata
        Select Case Category
            Case 1
                areaKey = StringTable.GetString2(50556)
            Case 2
                areaKey = StringTable.GetString2(182662)
            Case 3
                areaKey = StringTable.GetString2(182674)
            Case 4
                areaKey = StringTable.GetString2(182686)
        End Select

        startRecord = 0

        'apro il file e aseriziono la riga del testdato
        Data.BatchRunner.RunTableScan2("", True)
        ' Seeks the area key plus the shared suffix. startRecord is the found record minus one, or
        ' 0 when nothing is found.
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        If sx_Seek(areaKey & StringTable.GetString2(67118)) <> 0 Then
            startRecord = sx_RecNo() - 1
        End If

        rowIndex = 1
        sx_Go(startRecord + rowIndex)
        If Not sx_Eof() Then
            Do
                sx_Go(startRecord + rowIndex)
                If sx_Eof() Or rowIndex > 200 Then Exit Do

                rowCode = Val(Trim(sx_GetString(StringTable.GetString2(930878))))
                rowType = Trim(sx_GetString(StringTable.GetString2(173004)))
                If rowCode >= 56 And rowCode <= 69 Or rowCode >= 38 And rowCode <= 43 Or rowCode = 46 Then
                    _gridCells(rowIndex, 1) = Trim(sx_GetString(StringTable.GetString2(173014)))
                    _gridCells(rowIndex, 2) = Trim(sx_GetString(StringTable.GetString2(173024)))
                Else
                    _gridCells(rowIndex, 1) = Trim(sx_GetString(StringTable.GetString2(173014)))
                    _gridCells(rowIndex, 2) = Trim(sx_GetString(StringTable.GetString2(173024)))
                End If
                _gridCells(rowIndex, 3) = Trim(sx_GetString(StringTable.GetString2(173034)))
                _gridCells(rowIndex, 4) = Trim(sx_GetString(StringTable.GetString2(173050)))
                _gridCells(rowIndex, 5) = Trim(sx_GetString(StringTable.GetString2(173074)))
                _gridCells(rowIndex, 6) = Trim(sx_GetString(StringTable.GetString2(173094)))
                _gridCells(rowIndex, 7) = Trim(sx_GetString(StringTable.GetString2(173110)))
                _gridCells(rowIndex, 8) = Trim(sx_GetString(StringTable.GetString2(173134)))

                rowIndex = rowIndex + 1
                ' Reaching 200 here ends the loop before the rowIndex > 200 test above can apply.
                If rowIndex >= 200 Then Exit Do
            Loop
            _copyCount = Val(_gridCells(55, 3))
        End If
        sx_Close()

        ' As in the other loaders, a zero count from row 55 or from an earlier call defaults to
        ' 30.
        If _copyCount = 0 Then _copyCount = 30
        unused = 0

    End Sub
End Class
End Namespace
