' Holds the module's shared settings: the per-file sheet limit used by the split logic, and the
' license key passed to SpreadsheetInfo.SetLicense. It also holds the entry points that load files
' into grids, print workbooks and grids, and turn images into PDF pages. Loading reads the first
' worksheet into a DataTable of strings and passes the grid tab-joined lines through AddItems.
' Printing either applies print options to each visible sheet of an existing file, or first
' exports the grid to a temporary workbook through ExportGridToFile, reloads it and deletes the
' temporary file before printing. Image export wraps images in PictureBox objects and lets
' SavePicturesToPdf build one sheet per picture and save the result as PDF.
Imports System.IO
Imports GemBox.Spreadsheet

Namespace CsvSupport
    Partial Module ExcelExport

        ''' <summary>
        ''' The sheet limit per file used by WriteGridToWorksheet. A file is split once it has more
        ''' than this count plus one, and a file that already holds this many sheets sends new
        ''' sheets to the next numbered file. Declared with Dim and no type, it is private to the
        ''' module and typed Object.
        ''' </summary>
        Dim MaxSheetsPerFile = 140
        ''' <summary>
        ''' Passed to SpreadsheetInfo.SetLicense before workbooks are loaded or created.
        ''' </summary>
        Public LicenseKey As String = "YOUR-GEMBOX-LICENSE-KEY"

        ''' <summary>
        ''' Loads the first worksheet of an Excel or CSV file into the grid as text, using the first
        ''' row as table headers when bHeader is True. Returns True on success. Otherwise it shows
        ''' the error, or deletes the file for one specific missing-sheet message, and returns
        ''' False.
        ''' </summary>
        Public Function LoadFileIntoGrid(ByVal sFile As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bHeader As Boolean = True, Optional ByVal cSeparator As Char = ";"c) As Boolean

            Try
                If File.Exists(sFile) = False Then
                    'Provo con la cartella di default
                    Dim sCTMP As String = sFile.ToUpper.Replace(".XLSX", "99.LOG2")
                    ' The fallback path is the upper-cased path with ".XLSX" replaced by
                    ' "99.LOG2", so "C:\A\Mod.xlsx" becomes "C:\A\MOD99.LOG2".
                    If File.Exists(sCTMP) = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox("ATTENZIONE: impossibile trovare il File " & sFile, MsgBoxStyle.Critical, "File mancante")
                        Return False
                    Else
                        Dim bf As Boolean = False
                        ' The fallback is copied over sFile only for paths containing one of the
                        ' names UtenteA to UtenteG. For any other path the file stays missing, and
                        ' the load below fails into the Catch.
                        If sFile.Contains("UtenteA") Or sFile.Contains("UtenteB") Or sFile.Contains("UtenteC") Then bf = True
                        If sFile.Contains("UtenteD") Or sFile.Contains("UtenteE") Or sFile.Contains("UtenteF") Or sFile.Contains("UtenteG") Then bf = True
                        If bf Then File.Copy(sCTMP, sFile, True)
                    End If

                End If

                Dim ef As ExcelFile
                SpreadsheetInfo.SetLicense(LicenseKey)

                ' CSV files are read with cSeparator as the field separator; every other extension
                ' loads with XlsDefault options.
                If sFile.ToUpper.EndsWith(".CSV") Then
                    Dim CvsL As New CsvLoadOptions(cSeparator) 'Separatore
                    ef = ExcelFile.Load(sFile, CvsL)
                Else
                    ef = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                End If

                ' Only the first worksheet is read, whatever the file holds.
                Dim ews As ExcelWorksheet = ef.Worksheets(0)

                Dim imaxcols As Integer = ews.CalculateMaxUsedColumns()

                Dim istartrow As Integer = 0 ' 0= nessuna colonna di intestazione  , 1 = 1° colonna è di intestazione

                ' Find range according to data and specified start indexes.
                Dim dtt As Object = ews.CreateDataTable(New CreateDataTableOptions With {.ColumnHeaders = bHeader, .StartRow = istartrow, .NumberOfColumns = imaxcols, .NumberOfRows = ews.Rows.Count - istartrow, .Resolution = ColumnTypeResolution.AutoPreferString})

                ' Each sheet row becomes one string with its values joined by tabs, as AddItems splits them.
                ' AutoPreferString makes every cell text, so ToString returns the text as read.
                Dim lr As List(Of String) = New List(Of String)
                Dim iln As Integer = 0
                With grid
                    .FixedRows = 0
                    ' One fixed grid row is kept when the file has headers.
                    If bHeader = True Then .FixedRows = 1
                    ' Su un datatable creato con AutoPreferString tutto è string
                    For Each dr As DataRow In dtt.Rows
                        Dim sT As String = ""

                        If dr.ItemArray.Length > iln Then iln = dr.ItemArray.Length

                        For si = 0 To dr.ItemArray.Length - 1
                            ' A tab is the join separator, so it is removed from each value
                            ' first: "a<tab>b" is stored as "ab".
                            Dim sTi As String = dr(si).ToString.Replace(vbTab, "")
                            If si = 0 Then sT = sTi Else sT = sT & vbTab & sTi
                        Next
                        lr.Add(sT)

                    Next

                    ' Grid rows are cleared and the column count is set to the widest row before
                    ' the lines are added.
                    .RowCount = 0
                    .ColumnCount = iln
                    .AddItems(lr, -1)

                End With

                Return True
            Catch ex As Exception
                If ex.Message.Contains("Impossibile trovare un elemento del foglio di lavoro 'MODULO'.") And File.Exists(sFile) Then
                    File.Delete(sFile) ' Se non esiste modulo va ricopiato daccapo ( penso sia un bug impossibile da correggere)
                Else
                    ' Other errors are shown with the path on a second line; in both cases the
                    ' result is False.
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & vbCrLf & sFile, vbExclamation, "Errore")
                End If

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Loads a workbook in the format GemBox infers from the extension. Returns Nothing after a
        ''' message box when the load fails.
        ''' </summary>
        Public Function LoadExcelFile(ByVal sFile As String) As ExcelFile

            Dim ef As ExcelFile
            SpreadsheetInfo.SetLicense(LicenseKey)
            Try
                ef = ExcelFile.Load(sFile)
            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & vbCrLf & sFile, vbExclamation, "Errore")
                ef = Nothing
            End Try

            Return ef
        End Function

        ''' <summary>
        ''' Returns the worksheet at index iSheet, or Nothing after a message box when loading fails
        ''' or the index is out of range.
        ''' </summary>
        Public Function LoadWorksheet(ByVal sFile As String, Optional ByVal iSheet As Integer = 0) As ExcelWorksheet

            Dim ews As ExcelWorksheet
            Dim ef As ExcelFile

            SpreadsheetInfo.SetLicense(LicenseKey)

            Try
                ' XLSM e XLSX standard

                ef = ExcelFile.Load(sFile)
                ews = ef.Worksheets.Item(iSheet)

            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & vbCrLf & sFile, vbExclamation, "Errore")
                ews = Nothing
            End Try

            Return ews
        End Function

        ''' <summary>
        ''' Prints every visible sheet of a file with shared margins and scaling, optional gridline
        ''' borders and an optional page-number footer. Pages are numbered from iStartPage, and the
        ''' return value is the last page number. With sPrinter empty, a print dialog chooses the
        ''' printer, and Cancel returns -1.
        ''' </summary>
        Public Function PrintExcelFile(ByVal sFile As String, Optional ByVal iStartPage As Integer = 1, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bNumeric As Boolean = False, Optional ByVal bGridlines As Boolean = False, Optional ByVal bPageNumbers As Boolean = True, Optional ByVal bLandscape As Boolean = False, Optional ByVal sPrinter As String = "") As Integer
            If sPrinter = "" Then
                Dim pd As New PrintDialog
                If pd.ShowDialog = DialogResult.OK Then
                    sPrinter = pd.PrinterSettings.PrinterName
                Else
                    Return -1
                End If
            End If

            Dim ef As ExcelFile

            SpreadsheetInfo.SetLicense(LicenseKey)
            ef = ExcelFile.Load(sFile)

            Dim TotalPages As Integer = 0
            ' Slot 0 keeps the start page. The following slots take one page count per visible,
            ' non-empty sheet, with one slot for every sheet of the file.
            Dim iPages(ef.Worksheets.Count) As Integer
            iPages(0) = iStartPage 'Saltati
            Dim ipagesrif As Integer = 1
            Dim ipgnumstart As Integer = iStartPage ' pagina di start

            For Each ws As ExcelWorksheet In ef.Worksheets

                ' Hidden sheets keep their own settings and take no page slot.
                If ws.Visibility <> SheetVisibility.Visible Then Continue For

                With ws.PrintOptions
                    .HorizontalCentered = True
                    .VerticalCentered = False
                    .PrintHeadings = False
                    .UseStartPageNumber = True
                    .StartPageNumber = ipgnumstart
                    .FitWorksheetWidthToPages = 1
                    .LeftMargin = 0.25
                    .RightMargin = 0.25
                    .BottomMargin = 0.5
                    .TopMargin = 0.5
                    .HeaderMargin = 0.25
                    .FooterMargin = 0.25
                    .PrintHeadings = False
                    .HorizontalCentered = True 'forza orizz
                    .VerticalCentered = False 'forza vert al centro vero
                    .PrintHeadings = False  'forza messaggio
                    If bGridlines = True Then .PrintGridlines = True Else .PrintGridlines = False ' forza messaggio su stampa e su anteprima NO
                    If bLandscape = True Then .Portrait = False Else .Portrait = True ' forza orizz
                    .PrintNotesSheetEnd = False
                End With

                ' CENTRO
                If bPageNumbers = True Then
                    With ws.HeadersFooters
                        With .DefaultPage.Footer.RightSection
                            .Append("Pag.")
                            .Append(HeaderFooterFieldType.PageNumber)

                        End With
                    End With
                End If

                Dim iMaxRow As Integer = ws.Rows.Count
                Dim iLastColumn As Integer = ws.CalculateMaxUsedColumns() 'Fondamentale, talvolta non lo tiene in considerazione in caso di trasferte etc.

                ' Empty sheets still receive the options but are not counted.
                If iMaxRow > 0 Then

                    ' Bordini table
                    If bGridlines Then
                        ' Borders run from row 0 to the last row and from column 0 to the last
                        ' used column, with at least column A.
                        Dim oRange As Object = ws.Cells.GetSubrangeAbsolute(0, 0, iMaxRow - 1, Math.Max(iLastColumn - 1, 0))
                        oRange.Style.Borders.SetBorders(MultipleBorders.Outside Or
                                      MultipleBorders.Inside, Color.FromArgb(240, 240, 240), LineStyle.Thin)
                    End If

                    Dim ri As Integer = ws.Rows.Count
                    Dim ci As Integer = ws.CalculateMaxUsedColumns()

                    ' The sheet is made active before paginating. The paginator's page count is
                    ' added to the running start number, and its difference from the running total
                    ' goes into this sheet's slot. For example, start 1 with counts 3 and then 5
                    ' gives slots 3 and 2 and a return value of 1 + 3 + 5 - 1 = 8.
                    ef.Worksheets.ActiveWorksheet = ws
                    ipgnumstart += Math.Abs(ef.GetPaginator().Pages.Count)
                    iPages(ipagesrif) = Math.Abs(ef.GetPaginator().Pages.Count - TotalPages)
                    TotalPages += iPages(ipagesrif)
                    ipagesrif += 1

                End If

            Next

            Dim oPO As New PrintOptions()
            oPO.SelectionType = SelectionType.EntireFile
            ef.Print(sPrinter, oPO)

            'Totale Pagine Stampate
            Return ipgnumstart - 1

        End Function

        ''' <summary>
        ''' Prints a copy of the grid with its coloured cells repainted light grey (240, 240, 240).
        ''' Traced through the tests below, only cells with an empty colour keep it. White and
        ''' Transparent have equal channels above 50 and count as grey, and any other colour fails
        ''' the White, Transparent or Empty test, so both are repainted. Returns
        ''' PrintGridToPrinter's result.
        ''' </summary>
        Public Function PrintGridWithoutBackground(ByVal grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bNumeric As Boolean = False) As Boolean
            Dim dgv As UC_FLEXGRID.UC_DataGridView = New UC_FLEXGRID.UC_DataGridView
            dgv.Clone(grid)
            For rw As Integer = 0 To dgv.RowCount - 1
                For cl As Integer = 0 To dgv.ColumnCount - 1
                    Dim cc As System.Drawing.Color = dgv.CellBackColor(rw, cl, rw, cl)
                    Dim iR As Integer = cc.R
                    Dim iB As Integer = cc.B
                    Dim iG As Integer = cc.G
                    Dim fGrigio As Boolean = False
                    If iR > 50 And iR = iB And iR = iG And iG = iB Then fGrigio = True

                    If fGrigio = False And (cc = Color.White Or cc = Color.Transparent Or cc.IsEmpty) Then Continue For

                    dgv.CellBack(rw, cl, rw, cl) = Color.FromArgb(240, 240, 240)
                Next
            Next

            ' Sent with page 0, no company text and no page footer.
            Dim heX As Boolean = PrintGridToPrinter(dgv, bLandscape, sHeadLeft, sHeadCenter, sHeadRight, sFootLeft, sFootCenter, sFootRight, 0, "", False, bNumeric)
            Return heX

        End Function

        ''' <summary>
        ''' Exports the grid to a temporary workbook, reloads it and deletes it. It then sets
        ''' orientation, centring, gridlines, an optional page footer and borders on each sheet
        ''' before printing the whole file. Returns False when the print dialog is cancelled and
        ''' True after printing.
        ''' </summary>
        Public Function PrintGridToPrinter(ByRef grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal iPage As Integer = 0, Optional ByVal sCompany As String = "", Optional ByVal bPageFooter As Boolean = False, Optional ByVal bNumeric As Boolean = False) As Boolean

            Dim sprintername As String = Nothing
            Dim pd As New PrintDialog
            If pd.ShowDialog = DialogResult.OK Then
                sprintername = pd.PrinterSettings.PrinterName
            Else
                Return False
            End If

            SpreadsheetInfo.SetLicense(LicenseKey)
            ' ALTERNATIVO senza uso di DGV
            Dim ef As ExcelFile
            ' A random name with its extension swapped for .xlsm, in the temp folder:
            ' "abcd1234.xyz" becomes "abcd1234.xlsm".
            Dim sTemp As String = System.IO.Path.GetRandomFileName
            sTemp = System.IO.Path.GetFileNameWithoutExtension(sTemp) & ".xlsm"
            sTemp = System.IO.Path.GetTempPath() & sTemp

            ' iSheetIndex stays at -1, so the export creates a one-sheet workbook and saves it
            ' with Excel options.
            ExportGridToFile(sTemp, grid, bLandscape, sHeadLeft, sHeadCenter, sHeadRight, sFootLeft, sFootCenter, sFootRight, bNumeric)

            ef = ExcelFile.Load(sTemp)
            ' After Load the workbook is in memory, so the temporary file can be removed at once.
            File.Delete(sTemp)

            For Each ws As ExcelWorksheet In ef.Worksheets
                Dim oPO As ExcelPrintOptions = ws.PrintOptions

                If bLandscape Then
                    oPO.Portrait = False
                Else
                    oPO.Portrait = True
                End If
                oPO.HorizontalCentered = True 'forza orizz
                oPO.VerticalCentered = False 'forza vert al centro vero
                oPO.PrintHeadings = False  'forza messaggio
                oPO.PrintGridlines = True ' forza messaggio su stampa e su anteprima

                ' CENTRO
                If bPageFooter Then
                    ' A destra

                    With ws.HeadersFooters
                        With .DefaultPage.Footer.RightSection
                            Dim oFont As New ExcelFont
                            ' 160 twentieths of a point gives an 8 pt footer font.
                            oFont.Size = 160
                            oFont.Name = "BROADWAY BT"
                            .Append("Pag.", oFont)
                            If sCompany <> "" Then

                                .Append(sCompany, oFont) ' Ditta
                                ' With a company text, the footer shows "Pag.", the company text
                                ' and iPage padded to three digits (5 gives "005"); without one,
                                ' it shows iPage unpadded. The number is fixed text rather than a
                                ' page field, so every page shows the same value.
                                .Append((0 + iPage).ToString("000"), oFont)

                            Else
                                .Append((0 + iPage).ToString(), oFont) ' Numero pagina
                            End If
                        End With
                    End With
                End If

                Dim MyHl As Color = grid.GridColor

                Dim iMaxRow As Integer = ws.Rows.Count
                Dim iLastColumn As Integer = ws.CalculateMaxUsedColumns() 'Fondamentale, talvolta non lo tiene in considerazione in caso di trasferte etc.
                ' The range covers the used rows and the used columns, as absolute inclusive
                ' indices.
                Dim MyBo As Object = ws.Cells.GetSubrangeAbsolute(0, 0, Math.Max(iMaxRow - 1, 0), Math.Max(iLastColumn - 1, 0))

                ' Thin borders are drawn inside and around the used range in the grid's line
                ' colour.
                MyBo.Style.Borders.SetBorders(MultipleBorders.Outside Or MultipleBorders.Inside, MyHl, LineStyle.Thin)

            Next

            'Stampa
            Dim oPrintOpt As New PrintOptions()
            oPrintOpt.SelectionType = SelectionType.EntireFile
            ef.Print(sprintername, oPrintOpt)
            Return True

        End Function

        ''' <summary>
        ''' Wraps each non-null image in a PictureBox and passes them to SavePicturesToPdf. Returns
        ''' False for an empty array or for a path without .PDF, .XLS or .CSV; otherwise returns the
        ''' PDF result.
        ''' </summary>
        Public Function ExportImagesToPdf(ByVal sPath As String, ByRef images() As Image, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bOption As Boolean = False, Optional ByVal margins As System.Windows.Thickness = Nothing, Optional ByVal bFitHeight As Boolean = False, Optional ByVal lstTesti As List(Of QuickMastro.classTestoPDF) = Nothing) As Boolean
            Dim iDim As Integer = images.Length
            If iDim > 0 Then

                ' The array has Length + 1 slots, and a null image leaves its slot as Nothing.
                ' SavePicturesToPdf skips Nothing entries, so they add no page.
                Dim PbX(iDim) As PictureBox
                Dim iR As Integer = 0
                For Each img As Image In images
                    If img IsNot Nothing Then
                        PbX(iR) = New PictureBox
                        PbX(iR).Image = img
                    End If
                    iR += 1
                Next
                If sPath.ToUpper.Contains(".PDF") = False And sPath.ToUpper.Contains(".XLS") = False And sPath.ToUpper.Contains(".XLSX") = False And sPath.ToUpper.Contains(".CSV") = False Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Il percorso di salvataggio deve terminare con .PDF,.XLS o .CSV: " & sPath, vbInformation, "Errore")
                    Return False
                End If
                Return SavePicturesToPdf(sPath, PbX, bLandscape, sHeadLeft, sHeadCenter, sHeadRight, sFootLeft, sFootCenter, sFootRight, margins, bFitHeight, lstTesti)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same path check as above; the pictures then go to SavePicturesToPdf unchanged, with no
        ''' height fitting and no text overlays.
        ''' </summary>
        Public Function ExportPicturesToPdf(ByVal sPath As String, ByRef pictures() As PictureBox, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bOption As Boolean = False, Optional ByVal margins As System.Windows.Thickness = Nothing) As Boolean

            If sPath.ToUpper.Contains(".PDF") = False And sPath.ToUpper.Contains(".XLS") = False And sPath.ToUpper.Contains(".XLSX") = False And sPath.ToUpper.Contains(".CSV") = False Then
                QuickMastro.MsgBoxOverrides.MsgBox("Il percorso di salvataggio deve terminare con .PDF,.XLS o .CSV: " & sPath, vbInformation, "Errore")
                Return False
            End If

            Return SavePicturesToPdf(sPath, pictures, bLandscape, sHeadLeft, sHeadCenter, sHeadRight, sFootLeft, sFootCenter, sFootRight, margins)

        End Function

        ''' <summary>
        ''' Builds a new workbook with one A4 sheet per non-null picture, named Sheet1, Sheet2 and
        ''' so on by pictures actually added. It is saved as PDF whatever the extension of sPath.
        ''' Returns False after a message box when the save fails.
        ''' </summary>
        Private Function SavePicturesToPdf(ByVal sPath As String, ByRef pictures() As PictureBox, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal margins As System.Windows.Thickness = Nothing, Optional ByVal bFitHeight As Boolean = False, Optional ByVal lstTesti As List(Of QuickMastro.classTestoPDF) = Nothing) As Boolean
            SpreadsheetInfo.SetLicense(LicenseKey)

            Dim ef2 As New ExcelFile()
            Dim iInd As Integer = 0
            For Each pic As PictureBox In pictures
                If pic IsNot Nothing Then
                    ' GetTempFileName creates an empty temp file and returns its path, and adding
                    ' ".png" gives a second path for the image. Both files are deleted once the
                    ' picture is in the sheet.
                    Dim sXXX As String = IO.Path.GetTempFileName + ".png"
                    pic.Image.Save(sXXX, System.Drawing.Imaging.ImageFormat.Png)
                    iInd += 1
                    Dim ws As ExcelWorksheet = ef2.Worksheets.Add("Sheet" & iInd.ToString)
                    ws.PrintOptions.PaperType = PaperType.A4
                    If bLandscape Then ws.PrintOptions.Portrait = False 'tengo i margini con l'uso di Thickness etc. Quindi non li tocco
                    If bFitHeight Then
                        ws.PrintOptions.FitWorksheetHeightToPages = 1
                    Else
                        ws.PrintOptions.FitWorksheetWidthToPages = 1
                    End If

                    ' GESTIONE MARGINI
                    If margins.Equals(New System.Windows.Thickness) Then
                        ' A default Thickness, with every side zero, selects these fixed margins.
                        ' Any other value is used side by side as given, and the header and footer
                        ' margins are left at their defaults.
                        ws.PrintOptions.LeftMargin = 0.2
                        ws.PrintOptions.RightMargin = 0.2
                        ws.PrintOptions.BottomMargin = 0.1
                        ws.PrintOptions.TopMargin = 0.1
                        ws.PrintOptions.HeaderMargin = 0.25
                        ws.PrintOptions.FooterMargin = 0.25
                    Else
                        ws.PrintOptions.LeftMargin = margins.Left
                        ws.PrintOptions.RightMargin = margins.Right
                        ws.PrintOptions.BottomMargin = margins.Bottom
                        ws.PrintOptions.TopMargin = margins.Top
                    End If
                    ws.PrintOptions.StartPageNumber = 1
                    ws.PrintOptions.UseStartPageNumber = True
                    ws.PrintOptions.PrintHeadings = False
                    ws.PrintOptions.PrintNotesSheetEnd = False

                    Dim paperWidth As Double = 210
                    Dim paperHeight As Double = 297
                    ' A4 size in points: 210 mm / 25.4 × 72 ≈ 595.3, and 297 mm gives ≈ 841.9.
                    Dim Wi As Double = (paperWidth / 25.4) * 72
                    Dim Hi As Double = (paperHeight / 25.4) * 72

                    Dim iColonne As Integer = 150
                    Dim iRighe As Integer = 100

                    If lstTesti IsNot Nothing Then
                        ' The picture is anchored at the top-left cell. Then 150 columns and 101
                        ' rows are sized before the texts are placed.
                        ws.Pictures.Add(sXXX, 0, 0, LengthUnit.Centimeter)

                        ' Calcola il numero massimo di colonne e righe richieste
                        For c1 = 0 To iColonne - 1
                            ws.Columns(c1).Width = 976
                        Next
                        For r2 = 0 To iRighe
                            ws.Rows(r2).Height = 730
                        Next

                        ' Popola il viewport con gli elementi di sTesto
                        For Each tx As QuickMastro.classTestoPDF In lstTesti
                            ' Each text is placed inside its own Try, so a failing entry is
                            ' skipped and the remaining ones are still placed.
                            Try
                                ' Coordinates map to cells by division and rounding to Integer:
                                ' iRiga 100 gives row 9 (from 9.44), and iColonna 50 gives column
                                ' 7 (from 7.35).
                                Dim r As Integer = tx.iRiga / 10.59
                                Dim cl As Integer = tx.iColonna / 6.8

                                ws.Rows(r).Cells(cl).Style.Font.Name = "Arial Narrow"
                                ' 544 twentieths of a point gives a 27.2 pt font.
                                ws.Rows(r).Cells(cl).Style.Font.Size = 544
                                ws.Rows(r).Cells(cl).Style.WrapText = False
                                ws.Rows(r).Cells(cl).Value = tx.sTesto
                                ws.Rows(r).Cells(cl).Style.Borders.SetBorders(MultipleBorders.Outside Or MultipleBorders.Inside, SpreadsheetColor.FromArgb(0, 0, 0), LineStyle.None)
                                ws.Rows(r).Cells(cl).Style.Font.Color = SpreadsheetColor.FromName(ColorName.Black)

                            Catch ex As Exception

                            End Try

                        Next
                    Else
                        ws.Pictures.Add(sXXX, 0, 0, LengthUnit.Centimeter)

                    End If
                    IO.File.Delete(sXXX)
                    ' Removing the last 4 characters (".png") gives back the empty file that
                    ' GetTempFileName created.
                    IO.File.Delete(sXXX.Remove(sXXX.Length - 4))
                End If

            Next

            Dim pdfSaveOptions1 As New PdfSaveOptions()
            pdfSaveOptions1.SelectionType = SelectionType.EntireFile

            Try
                ' Saved with PDF options whatever the extension of sPath; a failure shows a
                ' message and returns False.
                ef2.Save(sPath, pdfSaveOptions1)
            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, vbExclamation, "File mancante")
                Return False
            End Try

            Return True
        End Function
    End Module

End Namespace
