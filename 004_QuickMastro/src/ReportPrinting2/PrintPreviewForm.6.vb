' Prints the rows of the FlexStampa grid as a multi-page document and then shows it in the
' preview. PrintLabels chooses a printer from three names read through the Apollo API and picks
' header and footer logo files from AppState by Category and DocumentType. It counts pages at
' _copyCount + 1 grid rows each. On each page it draws the logos and fixed text cells, placed by
' PrintCell at slots of _gridCells, and then that page's item rows; the label table and closing
' block print on the last page only. EndDoc follows all pages before RenderPreview, and any
' runtime error goes to one handler that shows a message and resumes at the next statement.
Imports System.IO
Imports System.Drawing.Printing
Imports QuickMastro
Imports SessionState

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and works entirely on form fields: it reads _gridCells, FlexStampa and
    ''' the text fields, and it writes _customerZip, _scaleX, _scaleY and _closeAfterPrint as side
    ''' effects.
    ''' </summary>
    Private Sub PrintLabels()
        Dim ErrString As String
        Dim ErrNumero As Integer
        Dim DescrizioneFile As String
        Dim titoloDocumento As String
        Dim j As Integer
        Dim K As Integer
        Dim lunghezza As Integer
        Dim trovata As Boolean
        Dim stringaCompleta As String
        Dim LogoTestataWidth As Double
        Dim LogoTestataHeigth As Double
        Dim LogoPiedeWidth As Double
        Dim LogoPiedeHeigth As Double
        Dim posRiga As Integer
        Dim StCurX As String
        Dim SAppX As String
        Dim StrDaStamp As String
        Dim StIGI As String

        Dim ImgPreview As Image = New Bitmap(1, 1)

        ' With unstructured error handling every runtime error jumps to ErrStampa, and that
        ' handler ends in Resume Next, so printing carries on after a failing statement instead of
        ' stopping.
        On Error GoTo ErrStampa

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        ' After positioning on Category, three values are read in order into PrinterOne,
        ' PrinterTwo and PrinterThree, and the cursor is closed once all three are read.
        Apollo.ApolloAPI.sx_Go(Category)
        PrinterOne = Apollo.ApolloAPI.sx_GetString("").Trim
        PrinterTwo = Apollo.ApolloAPI.sx_GetString("").Trim
        PrinterThree = Apollo.ApolloAPI.sx_GetString("").Trim
        Apollo.ApolloAPI.sx_Close()

        ' Each document type picks one of the three configured printer names. Any other type
        ' leaves stringaCompleta as Nothing, which VB compares as equal to an empty string, so it
        ' goes to the default-printer branch below.
        If DocumentType = "FatturaProforma" Then
            stringaCompleta = PrinterOne
        End If

        If DocumentType = "FatturaDiAcquisto" Then
            stringaCompleta = PrinterTwo
        End If

        If DocumentType = "InvioPreventivoCliente" Or DocumentType = "InvioOrdineCliente" Or DocumentType = "PreventivoCliente" Or DocumentType = "OrdineCliente" Then
            stringaCompleta = PrinterThree
        End If

        trovata = False
        ' A configured name is applied only when an installed printer has the same name after
        ' trimming; if none matches, _printableDocument keeps its current PrinterName. With no
        ' configured name the first installed printer is used, and with no printers installed the
        ' Item(0) access raises an error that goes to ErrStampa.
        If stringaCompleta <> "" Then
            trovata = True
            Dim str As String
            Dim idx As Integer
            For idx = 0 To PrinterSettings.InstalledPrinters.Count - 1
                str = PrinterSettings.InstalledPrinters.Item(idx)
                If Trim(str) = Trim(stringaCompleta) Then
                    _printableDocument.PrinterName = stringaCompleta
                    Exit For
                End If
            Next
        Else
            _printableDocument.PrinterName = PrinterSettings.InstalledPrinters.Item(0)
        End If

        ' trovata is reset here, so the handler sees False for any error raised after this point.
        trovata = False
        Dim ImgPiedeOK As Boolean = False
        Dim ImgTestataOK As Boolean = False
        Dim ImgTestataFileName As String = AppState.RegionLabel
        Dim ImgPiedeFileName As String = AppState.BranchLabel
        ' Category values 1 to 4 pick a header/footer file pair from AppState; any other value
        ' keeps the RegionLabel/BranchLabel defaults set just above.
        Select Case Category

            Case 1
                ImgTestataFileName = AppState.RegionLabel
                ImgPiedeFileName = AppState.BranchLabel
            Case 2
                ImgTestataFileName = AppState.DivisionLabel
                ImgPiedeFileName = AppState.GroupLabel
            Case 3
                ImgTestataFileName = AppState.CategoryLabel
                ImgPiedeFileName = AppState.SectionLabel
            Case 4
                ImgTestataFileName = AppState.RowLabel
                ImgPiedeFileName = AppState.ColumnLabel
        End Select
        ' For these document types the Category pairing is replaced by a different set of AppState
        ' files, again falling back to RegionLabel/BranchLabel outside 1 to 4. CInt rounds
        ' Category to a whole number before matching, so 2.4 selects case 2.
        If DocumentType = "InvioPreventivoCliente" Or DocumentType = "InvioOrdineCliente" Or DocumentType = "PreventivoCliente" Or DocumentType = "OrdineCliente" Or DocumentType = "InvioRicevutaScontrino" Then
            ImgTestataFileName = AppState.RegionLabel
            ImgPiedeFileName = AppState.BranchLabel
            Select Case Val(CStr(CInt(Category)))
                Case 1
                    ImgTestataFileName = AppState.KindLabel
                    ImgPiedeFileName = AppState.ModeLabel
                Case 2
                    ImgTestataFileName = AppState.ViewLabel
                    ImgPiedeFileName = AppState.SortLabel
                Case 3
                    ImgTestataFileName = AppState.FilterLabel
                    ImgPiedeFileName = AppState.SearchLabel
                Case 4
                    ImgTestataFileName = AppState.ExportLabel
                    ImgPiedeFileName = AppState.ImportLabel
            End Select
        End If

        ' The FatturaDiAcquisto type uses a third set of file pairs with the same fallback.
        If DocumentType = "FatturaDiAcquisto" Then
            ImgTestataFileName = AppState.RegionLabel
            ImgPiedeFileName = AppState.BranchLabel
            Select Case Val(CStr(CInt(Category)))
                Case 1
                    ImgTestataFileName = AppState.NoteLabel
                    ImgPiedeFileName = AppState.SignatureLabel
                Case 2
                    ImgTestataFileName = AppState.StampLabel
                    ImgPiedeFileName = AppState.ApprovalLabel
                Case 3
                    ImgTestataFileName = AppState.ReviewLabel
                    ImgPiedeFileName = AppState.StatusLabel
                Case 4
                    ImgTestataFileName = AppState.PriorityLabel
                    ImgPiedeFileName = AppState.TypeLabel
            End Select
        End If


        Dim LogoTestata As Image
        Dim LogoPiede As Image
        ' The header logo is copied into a new Bitmap so the stream can be closed, because an
        ' Image from Image.FromStream needs its stream to stay open. If the file is missing,
        ' ImgTestataOK stays False and the header logo is left out.
        If CodeValues.DataHelper.FileExists(ImgTestataFileName) = True Then
            Dim ImgDataTestata As New FileStream(ImgTestataFileName, FileMode.Open, FileAccess.Read)
            LogoTestata = New Bitmap(Image.FromStream(ImgDataTestata))
            ImgDataTestata.Close()
            ImgDataTestata.Dispose()
            ImgTestataOK = True
        End If

        If CodeValues.DataHelper.FileExists(ImgPiedeFileName) = True Then
            Dim ImgDataPiede As New FileStream(ImgPiedeFileName, FileMode.Open, FileAccess.Read)
            LogoPiede = Image.FromStream(ImgDataPiede)
            ' Footer images shorter than 110 pixels are enlarged four times in each direction, so
            ' 100 x 50 becomes 400 x 200. The enlargement is drawn onto a new Bitmap from a second
            ' image read from the same stream.
            If LogoPiede.Height < 110 Then
                Dim ImgTemp As Image
                ImgTemp = Image.FromStream(ImgDataPiede)

                Dim newHeig As Integer = LogoPiede.Height * 4
                Dim newWind As Integer = LogoPiede.Width * 4
                LogoPiede = New Bitmap(newWind, newHeig)
                Using graphicImg As Graphics = Graphics.FromImage(LogoPiede)
                    graphicImg.DrawImage(ImgTemp, 0, 0, newWind, newHeig)
                End Using
            End If
            ' Copying into a new Bitmap detaches the footer image from the file stream before the
            ' stream is closed.
            LogoPiede = New Bitmap(LogoPiede)
            ImgDataPiede.Close()
            ImgDataPiede.Dispose()
            ImgPiedeOK = True
        End If
        'Adesso faccio un conto delle pagine


        Dim qtaRighe As Integer
        ' qtaRighe is the highest grid row index, and the row loop below stops once K passes it.
        qtaRighe = FlexStampa.RowCount - 1

        Dim NumeroPagine As Integer

        ' Pages hold DimensioneRiga rows each, and the count is rounded up. With 25 rows and
        ' _copyCount 9, DimensioneRiga is 10, Int(2.5) gives 2, and 2 < 2.5 raises it to 3. A grid
        ' with one row or none still gives one page.
        If FlexStampa.RowCount - 1 > 0 Then

            Dim DimensioneRiga As Integer
            DimensioneRiga = _copyCount + 1   'Dimensione massima del corpo di stampa per pagina

            NumeroPagine = Int(FlexStampa.RowCount / DimensioneRiga)
            If NumeroPagine < (FlexStampa.RowCount / DimensioneRiga) Then NumeroPagine = NumeroPagine + 1

            If NumeroPagine < 1 Then NumeroPagine = 1
        Else
            NumeroPagine = 1
        End If


        With _printableDocument
            Dim DatSper As Integer
            Dim EtichDatSper As Integer
            Dim posSper As Integer
            Dim PosRow As Integer


            ' PosRow holds the first grid row of the current page and is set from K at the end of
            ' each page.
            PosRow = 0
            For j = 1 To NumeroPagine  'per le pagine variabili qua va fatto un ciclo
                Dim gutter As Graphics
                ' The first pass starts the document and later passes add a page; either call
                ' returns the Graphics used for direct drawing on that page.
                If j = 1 Then
                    gutter = .StartDoc()
                Else
                    gutter = .NewPage()
                End If
                .CurrentY = 0

                If ImgTestataOK Then
                    ' The header logo is drawn only when column 5 of slot 12 is 1. Column 1 gives
                    ' the left position and column 2 the top, with _lockedX added to the top when
                    ' positive. Logos wider or taller than the printable area are stretched;
                    ' others are drawn at original size.
                    If Val(_gridCells(12, 5)) = 1 Then
                        Dim DTop As Long
                        Dim Stemp As String
                        DTop = _gridCells(12, 2)
                        If _lockedX > 0 Then
                            ' The shifted top goes through Str and back into a Long, so a top of
                            ' 40 with _lockedX 10 is drawn at 50.
                            Stemp = Trim$(Str(Val(_gridCells(12, 2)) + _lockedX))
                            DTop = Stemp
                        End If

                        Dim DLeft As Long
                        DLeft = _gridCells(12, 1)
                        If LogoTestata.Width > .pubPrinterWidth Or LogoTestata.Height > .pubPrinterHeight Then
                            .DrawPicture(LogoTestata, DLeft, DTop, clsPrintableImageDocument.DimensioneImage.Stretch, LogoTestataWidth, LogoTestataHeigth)
                            ' Only the stretched case updates the scales: _scaleX comes from the
                            ' height value and _scaleY from the width value passed to DrawPicture,
                            ' each times a fixed factor.
                            _scaleX = LogoTestataHeigth * 6.54 'fattore di conversione pixelDb pixel Disegnati
                            _scaleY = LogoTestataWidth * 6.65
                        Else
                            .DrawPicture(LogoTestata, DLeft, DTop, clsPrintableImageDocument.DimensioneImage.Original, LogoTestataWidth, LogoTestataHeigth)
                        End If
                    End If
                End If

                If ImgPiedeOK Then
                    ' The footer logo uses the same enable flag and positioning rules with slot
                    ' 11, but it is always drawn at original size.
                    If Val(_gridCells(11, 5)) = 1 Then
                        Dim DTop As Long
                        Dim Stemp As String
                        DTop = _gridCells(11, 2)
                        If _lockedX > 0 Then
                            Stemp = Trim$(Str(Val(_gridCells(11, 2)) + _lockedX))
                            DTop = Stemp
                        End If

                        Dim DLeft As Long
                        DLeft = _gridCells(11, 1)
                        .DrawPicture(LogoPiede, DLeft, DTop, clsPrintableImageDocument.DimensioneImage.Original, LogoPiedeWidth, LogoPiedeHeigth)
                    End If
                End If

                If Activation.LicenseChecks.DocumentType = "" Then
                    Dim font As New Font("", 16, FontStyle.Regular)
                    ' The Graphics is turned 45 degrees for this text and turned back right after,
                    ' so later drawing on the same page is not rotated.
                    gutter.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                    gutter.RotateTransform(45)
                    gutter.DrawString(Space(5) + "", font, New SolidBrush(Color.Black), 30, 30, StringFormat.GenericTypographic)
                    gutter.RotateTransform(-45)
                End If
                .Font = New Font("", 10, FontStyle.Regular)

                ' Prints the page counter into slot 3, for example "2/3" on the second of three
                ' pages. The cells from here to the row loop print on every page.
                PrintCell(j & "/" & NumeroPagine, 3, "", "")
                PrintCell(Aliases(0), 13, "", "")
                PrintCell(Aliases(1), 14, "", "")
                PrintCell(Lines(0), 15, "", "")
                PrintCell(Lines(1), 16, "", "")
                PrintCell(Lines(2), 17, "", "")

                ' Slots 114 to 118 are filled only when _lineCount is 8.
                If _lineCount = 8 Then

                    PrintCell(Trim(_fontStyleName), 118, "", "")
                    PrintCell(_headerLine, 116, "", "")
                    PrintCell(Trim(_outputFolder) & " " & _clientName, 114, "", "")

                    PrintCell(_outputFileBase, 115, "", "")

                    PrintCell(_footerLine & " " & _fontFamilyName, 117, "", "")

                End If
                PrintCell(Footer, 7, "", "")

                PrintCell(_printStamp, 92, "", "")
                PrintCell(_previewFooter, 93, "", "")
                PrintCell(_printDate, 94, "", "")
                PrintCell(_previewTitle, 95, "", "")
                PrintCell(_printUser, 96, "", "")
                PrintCell(_printMachine, 97, "", "")
                PrintCell(_exportFileName, 98, "", "")
                PrintCell(_exportStatus, 99, "", "")
                PrintCell(_exportMessage, 100, "", "")


                PrintCell(Address, 4, "", "")
                PrintCell(Department, 48, "", "")

                PrintCell(RecordKey, 2, "", "")
                PrintCell(LeadingText, 6, "", "")
                PrintCell(HeaderText, 5, "", "")
                PrintCell(Code, 49, "", "")
                PrintCell(Description, 50, "", "")
                PrintCell(_columnTitles2(0), 51, "", "")
                PrintCell(_columnTitles2(1), 52, "", "")
                PrintCell(_columnTitles2(2), 53, "", "")
                PrintCell(_columnTitles2(3), 54, "", "")

                PrintCell(_groupField, 101, "", "")
                PrintCell(_subtotalLabel, 102, "", "")
                PrintCell(_totalLabel, 103, "", "")
                PrintCell(_discountLabel, 104, "", "")
                PrintCell(_taxLabel, 105, "", "")
                PrintCell(_defaultPrinterName, 106, "", "")
                PrintCell(_memoText, 107, "", "")
                PrintCell(_auxText, 108, "", "")
                PrintCell(_reference, 109, "", "")
                PrintCell(_issueDate, 110, "", "")
                PrintCell(_shippingMethod, 111, "", "")
                PrintCell(_carrierName, 112, "", "")


                PrintCell(City, 8, "", "")
                PrintCell(Owner, 9, "", "")
                PrintCell(Region, 10, "", "")
                ' The title starts from BaseAddress and gets "/" plus a trimmed suffix chosen by
                ' document type; for FatturaProforma, BaseAddress "A" with FirstSource " B " gives
                ' "A/B". An empty suffix leaves the title unchanged.
                titoloDocumento = BaseAddress
                If DocumentType = "FatturaProforma" Then
                    If Trim(FirstSource) <> "" Then
                        titoloDocumento = titoloDocumento & "/" & Trim(FirstSource)
                    End If
                End If

                If DocumentType = "FatturaDiAcquisto" Then
                    If Trim(BankName) <> "" Then
                        titoloDocumento = titoloDocumento & "/" & Trim(BankName)
                    End If
                End If


                If DocumentType = "PreventivoCliente" Then
                    If Trim(PathForCodeThree) <> "" Then
                        titoloDocumento = titoloDocumento & "/" & Trim(PathForCodeThree)
                    End If
                End If
                If DocumentType = "OrdineCliente" Then
                    If Trim(PathForCodeThree) <> "" Then
                        titoloDocumento = titoloDocumento & "/" & Trim(PathForCodeThree)
                    End If
                End If
                ' For these two types the test is on PathForCodeThree, but the text appended is
                ' AppState.ClientNote, without trimming.
                If DocumentType = "InvioPreventivoCliente" Or DocumentType = "InvioOrdineCliente" Then
                    If Trim(PathForCodeThree) <> "" Then
                        titoloDocumento = titoloDocumento & "/" & AppState.ClientNote
                    End If
                End If

                PrintCell(titoloDocumento, 1, "", "")

                ' The finished title, including any suffix, is also stored in _customerZip.
                _customerZip = titoloDocumento
                PrintCell(_signatureRole, 78, "", "")
                PrintCell(_roundingText, 79, "", "")

                PrintCell(_stampText, 80, "", "")


                ' Slots 77 and 81 to 91 print for the listed document types, or when _lineCount is
                ' 0, 1 or 4.
                If DocumentType = "OrdineCliente" Or DocumentType = "InvioPreventivoCliente" Or DocumentType = "InvioOrdineCliente" Or
                    DocumentType = "PreventivoCliente" Or DocumentType = "FatturaProforma" Or
                    DocumentType = "InvioFatturaProforma" Or _lineCount = 0 Or _lineCount = 1 Or _lineCount = 4 Then
                    PrintCell(_signatureName, 77, "", "")
                    PrintCell(_grandTotalLabel, 81, "", "")


                    PrintCell(_sealText, 82, "", "")


                    PrintCell(_batchDate, 83, "", "")
                    PrintCell(Columns(0), 84, "", "")
                    PrintCell(Columns(1), 85, "", "")
                    PrintCell(Columns(2), 86, "", "")
                    PrintCell(Columns(3), 87, "", "")
                    PrintCell(Rows(0), 88, "", "")
                    PrintCell(Rows(1), 89, "", "")
                    PrintCell(Rows(2), 90, "", "")
                    PrintCell(Rows(3), 91, "", "")
                End If

                ' Everything in this block prints on the last page only, so the closing fields and
                ' the label table appear once.
                If NumeroPagine = j Then

                    If _hasSpecialRecord Then
                        ' Slot 106 already received _defaultPrinterName earlier on this page, so
                        ' when _hasSpecialRecord is set both texts go to the same slot.
                        PrintCell(_statusNote, 106, "", "")
                    End If

                    If DocumentType = "FatturaProforma" Or DocumentType = "InvioFatturaProforma" Or DocumentType = "PreventivoCliente" Or
                        DocumentType = "InvioPreventivoCliente" Or DocumentType = "InvioOrdineCliente" Or DocumentType = "OrdineCliente" Then
                        PrintCell(_customerAddress, 44, "", "")
                    End If
                    PrintCell(_customerCity, 70, "", "")
                    PrintCell(_searchField, 33, "", "")
                    PrintCell(_sortField, 34, "", "")
                    PrintCell(_orderDate, 35, "", "")
                    PrintCell(_orderNumber, 36, "", "")
                    PrintCell(_deliveryDate, 37, "", "")
                    PrintCell(Email, 31, "", "")


                    PrintCell(_currencyLabel, 19, "", "")
                    PrintCell(Country, 18, "", "")
                    PrintCell(_printSession, 20, "", "")
                    PrintCell(_exportFormat, 21, "", "")
                    PrintCell(Phone, 26, "", "")

                    PrintCell(Fax, 30, "", "")


                    PrintCell(PostalCode, 25, "", "")

                    PrintCell(_itemVatCode, 113, "", "")
                    PrintCell(_itemTotal, 27, "", "")
                    PrintCell(_itemVatRate, 29, "", "")
                    PrintCell(_deliveryCity, 32, "", "")
                    PrintCell(Website, 45, "", "")
                    PrintCell(VatNumber, 22, "", "")
                    PrintCell(_deliveryCountry, 23, "", "")
                    PrintCell(_itemLabel, 24, "", "")

                    ' Up to 30 label entries are stacked vertically, entry K (from 0) at its base
                    ' plus K times the step from slot 47. Entries with an empty first column are
                    ' skipped, and each field prints only while its position stays within the
                    ' limit in slot 41, 42 or 43. With base 100, step 5 and limit 120, entries 0
                    ' to 4 print and the sixth is dropped.
                    Dim ImgHiegthA4 As Integer = Val(_gridCells(47, 1))
                    Dim ElI As Integer
                    For ElI = 1 To 30
                        K = ElI - 1

                        If Trim(_labelCells(ElI, 1)) <> "" Then

                            'Numero riga codice articolo
                            posRiga = (Val(_gridCells(38, 1)) + (K * ImgHiegthA4))
                            StCurX = posRiga
                            SAppX = _gridCells(38, 2)
                            StrDaStamp = _labelCells(ElI, 3)
                            If posRiga <= Val(_gridCells(41, 1)) Then
                                PrintCell(StrDaStamp, 38, StCurX, SAppX)

                            End If

                            'Numero riga lftlabel
                            posRiga = (Val(_gridCells(39, 1)) + (K * ImgHiegthA4))
                            StCurX = posRiga
                            SAppX = _gridCells(39, 2)
                            StrDaStamp = _labelCells(ElI, 1)
                            If posRiga <= Val(_gridCells(42, 1)) Then PrintCell(StrDaStamp, 39, StCurX, SAppX)


                            'Numero riga codice
                            posRiga = (Val(_gridCells(40, 1)) + (K * ImgHiegthA4))
                            StCurX = posRiga
                            SAppX = _gridCells(40, 2)
                            StrDaStamp = _labelCells(ElI, 2)
                            ' The code is right-aligned with RSet in a field at least 12
                            ' characters wide, so "AB12" gets eight leading spaces; longer codes
                            ' keep their own length.
                            lunghezza = 12
                            If lunghezza < Len(StrDaStamp) Then
                                lunghezza = Len(StrDaStamp)
                            End If
                            StrDaStamp = RSet(StrDaStamp, lunghezza)
                            If posRiga <= Val(_gridCells(43, 1)) Then
                                ' Column 8 of slot 40 is padded the same way. It is emptied for
                                ' this one call when the label's first character reads as zero
                                ' through Val, as a letter or "0" does, and is then set back in
                                ' its padded form.
                                StIGI = _gridCells(40, 8)
                                lunghezza = 12
                                If lunghezza < Len(StIGI) Then
                                    lunghezza = Len(StIGI)
                                End If
                                StIGI = RSet(StIGI, lunghezza)
                                If (Val(Mid$(_labelCells(ElI, 1) & Space(1), 1, 1)) = 0) Then _gridCells(40, 8) = ""

                                PrintCell(StrDaStamp, 40, StCurX, SAppX)
                                _gridCells(40, 8) = StIGI
                            End If
                        End If
                    Next

                End If

                'riempio le righe


                Dim ImgThickness As Integer = Val(_gridCells(47, 1))
                ' The row step reads the same slot 47 as the label step but is kept at least 3, so
                ' a missing or zero value still separates the rows.
                If ImgThickness < 3 Then
                    ImgThickness = 3
                End If

                ' Each page prints _copyCount + 1 rows starting at PosRow and ends early when K
                ' passes the last grid row. After a full page K is PosRow + _copyCount + 1, which
                ' becomes the next PosRow.
                For K = PosRow To PosRow + _copyCount

                    If K > qtaRighe Then
                        Exit For

                    End If
                    Dim ReferenceString As String
                    ReferenceString = FlexStampa.TextMatrix(K, 0)
                    ' posRiga is the row's place on the page: on the first page it equals K, and
                    ' later it is K - PosRow. With _copyCount 9, the second page maps K 10 to 19
                    ' onto places 0 to 9.
                    If K > _copyCount Then
                        posRiga = K - PosRow
                    Else
                        posRiga = K
                    End If

                    ' Each column's vertical position is column 1 of its slot plus posRiga times
                    ' the row step; column 2 of the slot is passed as the other coordinate.
                    StCurX = (Val(_gridCells(56, 1)) + (posRiga * ImgThickness))
                    SAppX = _gridCells(56, 2)
                    StrDaStamp = FlexStampa.TextMatrix(K, 0)
                    PrintCell(StrDaStamp, 56, StCurX, SAppX)

                    StCurX = (Val(_gridCells(57, 1)) + (posRiga * ImgThickness))
                    SAppX = _gridCells(57, 2)
                    StrDaStamp = FlexStampa.TextMatrix(K, 1)
                    PrintCell(StrDaStamp, 57, StCurX, SAppX)

                    StCurX = (Val(_gridCells(63, 1)) + (posRiga * ImgThickness))
                    SAppX = _gridCells(63, 2)
                    ' _rowCodes and _columnTitles are indexed one above the grid row, at K + 1.
                    StrDaStamp = _rowCodes(K + 1)
                    PrintCell(StrDaStamp, 63, StCurX, SAppX)

                    If ReferenceString.StartsWith("".Trim) = True Then

                    Else
                        StCurX = (Val(_gridCells(58, 1)) + (posRiga * ImgThickness))
                        ' Slots 58 and 59 take their column 2 value reduced by 15. Slot 58 prints
                        ' only when the title's numeric value is not zero.
                        SAppX = (Val(_gridCells(58, 2)) - (15))
                        StrDaStamp = _columnTitles(K + 1)
                        If Val(_columnTitles(K + 1)) <> 0 Then PrintCell(StrDaStamp, 58, StCurX, SAppX)

                        StCurX = (Val(_gridCells(59, 1)) + (posRiga * ImgThickness))
                        SAppX = (Val(_gridCells(59, 2)) - (15))
                        StrDaStamp = Trim(FlexStampa.TextMatrix(K, 2))
                        PrintCell(StrDaStamp, 59, StCurX, SAppX)


                        StCurX = (Val(_gridCells(60, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(60, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 3)
                        If Trim(StrDaStamp) <> "" Then PrintCell(StrDaStamp, 60, StCurX, SAppX)

                        StCurX = (Val(_gridCells(61, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(61, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 4)
                        PrintCell(StrDaStamp, 61, StCurX, SAppX)
                        StCurX = (Val(_gridCells(71, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(71, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 8)
                        PrintCell(StrDaStamp, 71, StCurX, SAppX)
                        StCurX = (Val(_gridCells(72, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(72, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 9)
                        PrintCell(StrDaStamp, 72, StCurX, SAppX)

                        StCurX = (Val(_gridCells(62, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(62, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 6)
                        If Trim(StrDaStamp) <> "" Then PrintCell(StrDaStamp, 62, StCurX, SAppX)

                        ' Slots 64 and 65 both print grid column 5 when it is not blank.
                        StCurX = (Val(_gridCells(64, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(64, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 5)
                        If Trim(StrDaStamp) <> "" Then PrintCell(StrDaStamp, 64, StCurX, SAppX)

                        StCurX = (Val(_gridCells(65, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(65, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 5)
                        If Trim(StrDaStamp) <> "" Then PrintCell(StrDaStamp, 65, StCurX, SAppX)

                        ' Commas become periods because Val only reads a period as the decimal
                        ' point; "2,5" times "4" then gives 10 and not 8. Math.Round on a Decimal
                        ' keeps two places and rounds halves to even.
                        Dim str As String
                        str = FlexStampa.TextMatrix(K, 3).Trim.Replace(",", ".")
                        Dim val1 As Decimal = Val(str)
                        Dim str2 As String
                        str2 = FlexStampa.TextMatrix(K, 2).Replace(",", ".")
                        Dim val2 As Decimal = Val(str2)

                        StCurX = (Val(_gridCells(69, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(69, 2)
                        StrDaStamp = Math.Round((val1 * val2), 2)
                        PrintCell(StrDaStamp, 69, StCurX, SAppX)

                        StCurX = (Val(_gridCells(66, 1)) + (posRiga * ImgThickness))
                        SAppX = _gridCells(66, 2)
                        StrDaStamp = FlexStampa.TextMatrix(K, 7)
                        If Trim(StrDaStamp) <> "" Then PrintCell(StrDaStamp, 66, StCurX, SAppX)

                        If K >= 0 Then
                            StCurX = Val(_gridCells(67, 1)) + (posRiga * ImgThickness)
                            SAppX = _gridCells(67, 2)
                            Dim Daux1 As Integer
                            Dim Daux2 As Integer
                            ' Slot 67 prints the sum of grid columns 7 and 5 as whole numbers, so
                            ' "3" and "4" give 7. A blank cell, or one that IsFormattedCode
                            ' rejects, counts as 0.
                            If Trim(FlexStampa.TextMatrix(K, 7)) <> "" And AmountTools.AppHelpers.IsFormattedCode(Trim(FlexStampa.TextMatrix(K, 7))) Then
                                Daux1 = CInt(CDbl(FlexStampa.TextMatrix(K, 7)))
                            Else
                                Daux1 = 0
                            End If
                            If Trim(FlexStampa.TextMatrix(K, 5)) <> "" And AmountTools.AppHelpers.IsFormattedCode(Trim(FlexStampa.TextMatrix(K, 5))) Then
                                Daux2 = CInt(CDbl(FlexStampa.TextMatrix(K, 5)))
                            Else
                                Daux2 = 0
                            End If
                            StrDaStamp = Daux1 + Daux2
                            If Trim(StrDaStamp) <> "" Then
                                PrintCell(StrDaStamp, 67, StCurX, SAppX)
                            End If
                        End If
                    End If
                Next
                ' For _lineCount 0 or 4 and the two listed types, _customerCode is split into two
                ' 85-character lines in slot 57, one and two row steps below this page's last row.
                ' Padding with 180 spaces keeps Mid from returning short pieces; text past the
                ' 170th character is not printed.
                If (_lineCount = 0) Or (_lineCount = 4) Then

                    If DocumentType = "FatturaDiAcquisto" Or DocumentType = "InvioFatturaDiVendita" Then
                        StCurX = (Val(_gridCells(57, 1)) + ((posRiga + 1) * ImgThickness))

                        SAppX = _gridCells(57, 2)

                        StrDaStamp = Mid$(_customerCode & Space(180), 1, 85)
                        PrintCell(StrDaStamp, 57, StCurX, SAppX)
                        StCurX = (Val(_gridCells(57, 1)) + ((posRiga + 2) * ImgThickness))
                        StrDaStamp = Mid$(_customerCode & Space(180), 86, 85)
                        PrintCell(StrDaStamp, 57, StCurX, SAppX)
                    End If
                End If
                PosRow = K
            Next

            Dim PagVar As Boolean
            PagVar = True
            If PagVar Then
                ' When column 5 of slot 46 is 1, _closeAfterPrint is set, which selects the first
                ' branch of ErrStampa for any later error.
                If Val(_gridCells(46, 5)) = 1 Then
                    DatSper = _gridCells(46, 1)
                    EtichDatSper = _gridCells(46, 2)
                    posSper = Val(_gridCells(46, 4))
                    _closeAfterPrint = True
                End If
            End If

            ' ImportRecords runs before EndDoc, while the document is still open.
            If SearchText <> "" Then
                ImportRecords()
            End If
            ' EndDoc closes the document after all pages, and only then does RenderPreview show
            ' it.
            .EndDoc()
        End With

        RenderPreview()

        Exit Sub
' The handler saves the error number and text and shows a message box; the 481 case must match
' both the number and the exact message text. Resume Next then returns to the statement after the
' failing one, so the remaining cells and pages still print.
ErrStampa:
        ErrNumero = Err.Number
        ErrString = Err.Description
        If _closeAfterPrint Then
            MsgBoxOverrides.MsgBox("Errore sulla costruzione delle Label  :" & ErrNumero & " " & ErrString & "", vbExclamation, "")

        ElseIf ErrNumero = 481 And ErrString = "Non posso accedere al file (non e!) un'immagine" Then
            MsgBoxOverrides.MsgBox("Non posso accedere al file (non e!) un'immagine" & DescrizioneFile & " " & ErrString & "", vbExclamation, "")
        Else
            If trovata Then
                MsgBoxOverrides.MsgBox("Errore sulla costruzione delle Label  :" & ErrNumero & " " & ErrString & "", vbExclamation, "")
            Else
                MsgBoxOverrides.MsgBox("Errore sulla costruzione delle Label  :" & ErrNumero & " " & ErrString & "", vbExclamation, "")
            End If
        End If
        Resume Next
    End Sub
End Class
End Namespace
