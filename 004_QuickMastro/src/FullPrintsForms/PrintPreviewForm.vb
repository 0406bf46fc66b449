' Shows a print preview of a report that is either a set of page bitmaps or a grid, prints those
' page bitmaps through PrintDocument1, and hands them to an export helper that writes a PDF.
' Callers fill aBMPDoc and PageCount before BuildPreviewImage or printing. Both read the pages
' from index 1 to PageCount. For grid output, LoadGridLayout must run first: it fills the parallel
' column lists and widths that AddHeader and AddRow then read. PrintPage keeps its page position
' in m_currentPageIndex between calls, and the constructor is the only place that sets it back to
' 0.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing.Printing
Imports RalveTra
Imports Resources2
Imports SessionState
Imports Activation
Imports ControlTheming
Imports AmountTools
Imports CsvSupport

Namespace FullPrintsForms
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PdfSharp document that AggiungiPagina appends to. Each new page is addressed as
    ''' iNumeroPagina - 1, so callers must add pages in order starting from 1.
    ''' </summary>
    Private pdfDocumentVB As New PdfDocument()

    Public FileName As String = ""
    ''' <summary>
    ''' Page images, read from index 1 through PageCount by BuildPreviewImage and PrintPage.
    ''' </summary>
    Public aBMPDoc() As Image
    ''' <summary>
    ''' Chooses which control CenterOnScreen shows and whether PrintPage draws page images.
    ''' BuildPreviewImage sets it to True.
    ''' </summary>
    Public IsImagePreview As Boolean = False
    Public PageCount As Integer = 1
    Public ReportTitle As String
    Public RowCounter As Integer
    Public Caption As String
    Public Label As String
    Public Prefix As String
    Public Suffix As String
    Public _accumulator As Object
    Public RowPrefix As String
    ''' <summary>
    ''' Held as text and read back with CBool in OnPrintRow, so it must contain text CBool accepts;
    ''' Form_Load stores CStr(False).
    ''' </summary>
    Public AutoPrintFlag As String
    Public ShowRowNumbers As Boolean

    Private m_LicenseMatched As Boolean
    ''' <summary>
    ''' One-based index of the page PrintPage last printed; it is incremented before use.
    ''' </summary>
    Dim m_currentPageIndex As Integer

    Public Records As List(Of QuickMastro.classTestoPDF)

    Private m_Headers() As String
    Private m_Widths() As String
    ''' <summary>
    ''' m_ColX and m_ColW are parallel lists with one entry per column. m_ColX holds each column's
    ''' cumulative left edge and m_ColW its padded width.
    ''' </summary>
    Private m_ColX As New ArrayList()
    Private m_ColW As New ArrayList()
    ''' <summary>
    ''' LoadGridLayout replaces this with a measured height only while it is below 11, so the first
    ''' measured height stays for later layouts on the same form.
    ''' </summary>
    Private m_HeaderHeight As Integer = 5
    Private m_StartY As Integer = 0
    Private m_StartX As Integer = 0
    Private m_Reserved As Short

    Public RowHeight As Integer = 40
    Public Offset As Integer = 0
    Public TopMargin As Integer = 50
    Public BottomMargin As Integer = 50
    Public RightMargin As Integer = 40
    Public Orientation As String = StringTable.GetString2(82)
    Public FontName As String = StringTable.GetString2(196698)
    Public FontSize As Integer = 6
    Public HeaderBackColor As Color = Color.LightGray

    ''' <summary>
    ''' Horizontal padding is added twice to each column width; vertical padding is added twice to
    ''' header and row heights.
    ''' </summary>
    Private m_CellPaddingX As Integer = 5
    Private m_CellPaddingY As Integer = 8
    Private m_TotalOffset As Integer

    Public Sub New()

        Call InitializeComponent()

        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        m_currentPageIndex = 0

    End Sub

    Public Sub Reset()
    End Sub

    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Dim PaperSizeA4 As New PaperSize()
        ' Printing margins are in hundredths of an inch, so this sets a quarter inch on every
        ' side.
        Dim NewMargins As New Printing.Margins(25, 25, 25, 25)
        PrintDocument1.DefaultPageSettings.Margins = NewMargins
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            ' Print raises PrintPage once per page until the handler sets HasMorePages to False.
            PrintDocument1.Print()
        End If
        ' The form closes whether the print dialog was confirmed or cancelled.
        Me.Close()

    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()

    End Sub

    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles PdfButton.Click
        ' Any runtime error below jumps to ErrorHandler, which shows the error description.
        On Error GoTo ErrorHandler

        ' Leaves without any message when the licence check refuses this feature.
        If Not LicenseChecks.IsFieldEditable(StringTable.GetString2(16882), False) Then Exit Sub

        Dim pSaveFD As New SaveFileDialog()
        Dim strFileName As String

        With pSaveFD
            .Title = "Traspone dati su file excel ?...Già predisposto xlsx nella cartella file esterne"
            .FileName = FileName
            ' The default name joins DefaultFileName, a table string and parts of WorkDate. It
            ' takes characters 7-10, then 4-5, then 1-2, so a day/month/year text with
            ' one-character separators comes out in year-month-day order.
            If FileName.Trim = "" Then .FileName = AppState.DefaultFileName & StringTable.GetString2(1308) & Mid(AppState.WorkDate, 7, 4) & Mid(AppState.WorkDate, 4, 2) & Mid(AppState.WorkDate, 1, 2)
            .DefaultExt = "pdf"
            .Filter = "PDF (*.pdf)|*.pdf"
            .ShowDialog(Me)
            strFileName = .FileName.Trim
        End With

        ' Export happens only when the dialog leaves a non-blank name.
        If strFileName = "" Then Exit Sub

        Dim CellSpacing As New System.Windows.Thickness(0.2, 0.2, 0, 0.2)
        Dim bOption As Boolean = True
        ' The export helper receives the page images and Records. Only when it returns True is the
        ' user offered to open the written file.
        If ExcelExport.ExportImagesToPdf(strFileName, aBMPDoc, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, CellSpacing, bOption, Records) Then
            If MsgBoxOverrides.MsgBox("Avvio excel per traspositura Dati ? excel deve essere predisposto", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Avvio Excel..") = MsgBoxResult.Yes Then AppHelpers.OpenFileExternally(strFileName, "")
        End If

        ' Stops normal flow from falling into the error handler.
        Exit Sub
ErrorHandler:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "ERRORE in ESPORTA PDF")
    End Sub

    ''' <summary>
    ''' Adds one page to pdfDocumentVB, saves the image to a temporary PNG and reloads it, then
    ''' scales the image and draws it onto that page.
    ''' </summary>
    Private Sub AggiungiPagina(ByVal pImage As System.Drawing.Image, ByVal iNumeroPagina As Integer)
        Dim iPage As Integer = iNumeroPagina - 1
        Dim pasVBPDFPAGE As New PdfPage()
        ' The width and height set below come from the RA4 size and replace what the A4 Size
        ' setting gave.
        Dim pPageSize As PdfSharp.Drawing.XSize = PageSizeConverter.ToSize(PageSize.RA4)
        pasVBPDFPAGE.Size = PageSize.A4
        pasVBPDFPAGE.Orientation = PageOrientation.Portrait
        pasVBPDFPAGE.Width = pPageSize.Width
        pasVBPDFPAGE.Height = pPageSize.Height

        ' The PDF page orientation follows the landscape setting of PrintDocument1.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            pasVBPDFPAGE.Orientation = PageOrientation.Landscape
        End If

        pasVBPDFPAGE.TrimMargins.Top = 5
        pasVBPDFPAGE.TrimMargins.Right = 5
        pasVBPDFPAGE.TrimMargins.Bottom = 5
        pasVBPDFPAGE.TrimMargins.Left = 5

        pdfDocumentVB.Pages.Add(pasVBPDFPAGE)

        Dim gfxVB As XGraphics = XGraphics.FromPdfPage(pdfDocumentVB.Pages(iPage))
        ' Now.Ticks makes the temporary name differ between calls. The path is relative, so the
        ' file goes in the current working directory.
        Dim aFilePNG As String = AppState.LicenseOwner & AppState.DefaultFileName.Replace(".", "") & StringTable.GetString2(1308) & Now.Ticks.ToString & ".png"
        pImage.Save(aFilePNG)
        Dim PB_Fatture As Image

        ' Image.FromFile keeps the file open until the image is disposed, which is why Dispose
        ' comes before File.Delete.
        PB_Fatture = Image.FromFile(aFilePNG)

        Try
            Dim wi As XUnit = pdfDocumentVB.Pages(iPage).Width
            Dim he As XUnit = pdfDocumentVB.Pages(iPage).Height
            Dim pngStream As New System.IO.MemoryStream()
            ' Arguments are passed as height then width to match ResizeImage. The stream is
            ' rewound so XImage reads the PNG from its first byte.
            ResizeImage(PB_Fatture, CInt(he), CInt(wi)).Save(pngStream, System.Drawing.Imaging.ImageFormat.Png) : pngStream.Position = 0
            Dim tmpIm As XImage = XImage.FromStream(pngStream)
            ' Draws into the full page rectangle, so the resized bitmap is stretched to the page
            ' size here.
            gfxVB.DrawImage(tmpIm, 0, 0, wi, he)

        Catch ex As Exception

        End Try

        ' Failures while disposing or deleting are swallowed, so a leftover temporary file raises
        ' no error.
        Try ' cancella l'immagine PNG dal disco
            PB_Fatture.Dispose()
            System.IO.File.Delete(aFilePNG)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fits the image within the box while keeping its aspect ratio. Example with maxHeight 842 and
    ''' maxWidth 595: a 2000x1000 image first gets width 1684, which is over 595, so the width
    ''' becomes 595 and the height CInt(297.5) = 298. A 1240x1754 image stays at 595x842.
    ''' </summary>
    Public Function ResizeImage(ByVal img As Image, ByVal maxHeight As Integer, ByVal maxWidth As Integer) As Bitmap
        Dim newHeight As Integer = maxHeight
        Dim newWidth As Integer = CInt(newHeight / img.Height * img.Width)
        If newWidth > maxWidth Then
            newWidth = maxWidth
            newHeight = CInt(newWidth / img.Width * img.Height)
        End If
        Return New Bitmap(img, newWidth, newHeight)
    End Function

    ''' <summary>
    ''' Sizes the form to the main screen less 100 pixels, with width capped at 1200. It places the
    ''' option frame at the right edge, fills the rest with the scrolling panel, and shows either
    ''' the picture box or the grid.
    ''' </summary>
    Public Sub CenterOnScreen()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 100
        If Me.Width > 1200 Then Me.Width = 1200
        Dim rArea As Rectangle
        Dim posX, posY As Object
        rArea = AppUtilities.PositionForm(Me, 0, 0, True)
        frameOption.Left = Me.Width - (frameOption.Width + 20)
        PanelScrolling.Width = Me.Width - (frameOption.Width + 30)
        PanelScrolling.Height = Me.Height - 40
        ' IsImagePreview must be set before this runs, which happens during Form_Load.
        If IsImagePreview Then
            FlexStampa.Visible = False
            PB_Stampa.Visible = True
        Else
            FlexStampa.Width = PanelScrolling.Width
            FlexStampa.Height = PanelScrolling.Height
            PB_Stampa.Visible = False
            FlexStampa.Visible = True
        End If
        posX = rArea.Right / 2
        posY = rArea.Bottom / 2
        posX = posX - Me.Width / 2
        posY = posY - Me.Height / 2
        If posX < 0 Then posX = 0
        If posY < 0 Then posY = 0
    End Sub

    Public Sub CheckState()
        ' Sets the flag but never clears it; Form_Load is where it is set back to False.
        If LicenseChecks.DocumentType = StringTable.GetString2(690) Then m_LicenseMatched = True
    End Sub

    ''' <summary>
    ''' Resets the row-printing state each time the form loads, then lays out the form.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_LicenseMatched = False
        ShowRowNumbers = False
        AutoPrintFlag = CStr(False)
        Prefix = ""
        Label = ""
        RowPrefix = ""
        Suffix = ""
        Caption = ""
        ' Starts the accumulator as an empty string so the concatenation in OnPrintRow operates on
        ' text.
        _accumulator = ""
        CenterOnScreen()
    End Sub

    ''' <summary>
    ''' Stacks every page image vertically into one tall bitmap for the picture box. Example: an
    ''' 827x1169 portrait paper size with PageCount 3 gives an 827x3507 bitmap, with page 2 pasted
    ''' at y = 1169.
    ''' </summary>
    Public Sub BuildPreviewImage()
        IsImagePreview = True
        Dim iPageHeight As Integer = PrintDocument1.DefaultPageSettings.PaperSize.Height
        Dim iPageWidth As Integer = PrintDocument1.DefaultPageSettings.PaperSize.Width
        ' In landscape the paper dimensions are swapped so each page bitmap is wider than tall.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            iPageHeight = PrintDocument1.DefaultPageSettings.PaperSize.Width
            iPageWidth = PrintDocument1.DefaultPageSettings.PaperSize.Height
        End If
        Dim bmpAll As Object = New Bitmap(iPageWidth, iPageHeight * PageCount)
        Dim gAll As Graphics = Graphics.FromImage(bmpAll)
        Dim iPage As Integer
        For iPage = 1 To PageCount
            Dim bmpPage As Image = New Bitmap(iPageWidth, iPageHeight)
            Using gPage As Graphics = Graphics.FromImage(bmpPage)
                gPage.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                ' Each source image is scaled to a full page with bicubic interpolation before it
                ' is pasted.
                gPage.DrawImage(aBMPDoc(iPage), 0, 0, iPageWidth, iPageHeight)
            End Using
            gAll.DrawImage(bmpPage, 0, iPageHeight * (iPage - 1))
        Next
        PB_Stampa.Image = bmpAll
        gAll.Dispose()
    End Sub

    Private Sub btnPageSetup_Click(sender As Object, e As EventArgs) Handles btnPageSetup.Click
        With PageSetupDialog1
            .Document = PrintDocument1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With
        ' Page settings change only when the dialog is confirmed.
        If PageSetupDialog1.ShowDialog() = DialogResult.OK Then PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
    End Sub

    ''' <summary>
    ''' Prints one page per call. The page margins and line count are computed, but drawing happens
    ''' only in image-preview mode.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim fntPrint As New Font("Tahoma", 24)
        m_currentPageIndex += 1
        Dim iHeight, iWidth, iLeft, iTop, iLines As Integer
        Dim rectPrint As RectangleF
        Dim sfPrint As StringFormat
        Dim iOffset As Integer = 0
        With PrintDocument1.DefaultPageSettings
            iHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            iWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            iLeft = .Margins.Left
            iTop = .Margins.Top
        End With
        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim iTemp As Integer = iHeight
            iHeight = iWidth
            iWidth = iTemp
        End If
        iLines = CInt(iHeight / fntPrint.Height)
        rectPrint = New RectangleF(iLeft, iTop, iWidth, iHeight)
        sfPrint = New StringFormat(StringFormatFlags.LineLimit)
        If IsImagePreview Then
            ' m_currentPageIndex was just incremented, so the first call reads aBMPDoc(1).
            Dim imgPage As Image = aBMPDoc(m_currentPageIndex)
            Dim bmpPage As New Bitmap(imgPage, e.PageBounds.Width, e.PageBounds.Height)
            Dim iMarginsX, iMarginsY As Integer
            Dim iX As Integer = e.PageSettings.Margins.Left
            Dim iY As Integer = e.PageSettings.Margins.Top
            iMarginsX = e.PageSettings.Margins.Left + e.PageSettings.Margins.Right
            iMarginsY = e.PageSettings.Margins.Top + e.PageSettings.Margins.Bottom
            Dim iW As Integer = e.PageBounds.Width - iMarginsX
            Dim iH As Integer = e.PageBounds.Height - iMarginsY
            ' Draws the unscaled source image into the page bounds minus margins. For example,
            ' 827x1169 bounds with 25 on every side give a 777x1119 area at (25, 25).
            e.Graphics.DrawImage(imgPage, iX, iY, iW, iH)
        End If
        m_TotalOffset = m_TotalOffset + iOffset
        ' With PageCount 2, the first call sees index 1 and asks for more pages; the second sees 2
        ' and ends the job.
        If m_currentPageIndex < PageCount Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    ''' <summary>
    ''' Runs CheckState, then builds a numbered row label and advances RowCounter by one when row
    ''' numbers are on.
    ''' </summary>
    Private Sub OnPrintRowNumber(sender As Object, e As EventArgs)
        CheckState()
        If ShowRowNumbers Then
            Dim sNumber As String = RowCounter.ToString(StringTable.GetString2(894))
            Dim sRow As String = RowPrefix & sNumber & Space(13)
            RowCounter += 1
        End If
    End Sub

    ''' <summary>
    ''' When AutoPrintFlag and ShowRowNumbers are both set, RowCounter advances by two in one call.
    ''' </summary>
    Private Sub OnPrintRow(sender As Object, e As EventArgs)
        If CBool(AutoPrintFlag) Then
            Dim sNumber As String = RowCounter.ToString(StringTable.GetString2(894))
            Dim sRow As String = CStr(_accumulator + sNumber + Space(13))
            RowCounter += 1
        End If
        If ShowRowNumbers Then
            Dim sNumber2 As String = RowCounter.ToString(StringTable.GetString2(894))
            Dim sRow2 As String = RowPrefix & sNumber2 & Space(13)
            RowCounter += 1
        End If
    End Sub

    ''' <summary>
    ''' Draws the text and returns the height of a fixed measured string laid out at width 100, not
    ''' the height of sText. It returns 0 if anything throws.
    ''' </summary>
    Public Function DrawTextMeasureHeight(ByRef g As Graphics, ByVal iX As Integer, ByVal iY As Integer, ByVal sText As String, Optional ByVal iSize As Integer = 22, Optional ByVal sFontName As String = "Lucida Console") As Integer
        Dim iResult As Integer
        Try
            Dim fnt As New Font(sFontName, iSize, FontStyle.Regular)
            Dim sf As StringFormat = StringFormat.GenericTypographic
            sf.Alignment = StringAlignment.Near
            g.DrawString(sText, fnt, New SolidBrush(Color.Black), iX, iY, sf)
            Dim iHeight As Integer = CInt(g.MeasureString(StringTable.GetString2(1129748), fnt, 100).Height)
            iResult = iHeight
        Catch ex As Exception
        End Try
        Return iResult
    End Function

    ''' <summary>
    ''' Works like DrawTextMeasureHeight but sizes the font in points and switches g to anti-aliased
    ''' text, which stays in effect after return.
    ''' </summary>
    Public Function DrawTextAntiAliasedHeight(ByRef g As Graphics, ByVal iX As Integer, ByVal iY As Integer, ByVal sText As String, Optional ByVal iSize As Integer = 22, Optional ByVal sFontName As String = "Lucida Console") As Integer
        Dim iResult As Integer
        Try
            Dim fnt As New Font(sFontName, iSize, FontStyle.Regular, GraphicsUnit.Point)
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            Dim sf As StringFormat = StringFormat.GenericTypographic
            sf.Alignment = StringAlignment.Near
            g.DrawString(sText, fnt, New SolidBrush(Color.Black), iX, iY, sf)
            Dim iHeight As Integer = CInt(g.MeasureString(StringTable.GetString2(1129748), fnt, 100).Height)
            iResult = iHeight
        Catch ex As Exception
        End Try
        Return iResult
    End Function

    ''' <summary>
    ''' Puts a table separator string between consecutive characters, so "ABC" becomes A, separator,
    ''' B, separator, C before it is drawn. Empty text draws an empty string.
    ''' </summary>
    Public Sub DrawVerticalText(ByRef g As Graphics, ByVal iX As Integer, ByVal iY As Integer, ByVal sText As String, Optional ByVal iSize As Integer = 22, Optional ByVal sFontName As String = "Lucida Console")
        Dim sVertical As String = ""
        Dim i As Integer
        For i = 1 To Len(sText)
            If i = 1 Then
                sVertical = Mid(sText, i, 1)
            Else
                sVertical = sVertical & StringTable.GetString2(480) & Mid(sText, i, 1)
            End If
        Next
        DrawTextMeasureHeight(g, iX, iY, sVertical, iSize, sFontName)
    End Sub

    Public Sub LoadGridLayout(ByRef g As Graphics, ByVal bmp As Bitmap, ByVal sWidths As String, ByVal sHeaders As String, Optional ByVal iPosY As Integer = 0, Optional ByVal iPosX As Integer = 0, Optional ByVal sFontName As String = "ARIAL", Optional ByVal iFontSize As Integer = 6)
        ' Compares against the same table entry as the default Orientation, so an unchanged
        ' Orientation selects landscape.
        If Orientation = StringTable.GetString2(82) Then
            PrintDocument1.PrinterSettings.DefaultPageSettings.Landscape = True
            PrintDocument1.DefaultPageSettings.Landscape = True
        Else
            PrintDocument1.PrinterSettings.DefaultPageSettings.Landscape = False
            PrintDocument1.DefaultPageSettings.Landscape = False
        End If
        m_StartY = iPosY
        m_StartX = iPosX
        m_Headers = sHeaders.Split("|"c)
        m_Widths = sWidths.Split("|"c)
        FontName = sFontName
        FontSize = iFontSize
        Dim fnt As New Font(sFontName, iFontSize)
        ' On a count mismatch the error is shown and the existing column lists are left as they
        ' were.
        If Not (m_Widths.Length = m_Headers.Length) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(1129764), MsgBoxStyle.Critical, StringTable.GetString2(1129822) & Me.Name)
        Else
            m_ColX.Clear()
            m_ColW.Clear()
            For iCol As Integer = 0 To m_Headers.Length - 1
                ' Strips four marker strings from the width text and reads the number with Val, so
                ' text with no leading number gives 0. AddHeader and AddRow check the same markers
                ' in m_Widths to choose how to place text.
                Dim iColWidth As Integer = CInt(Val(m_Widths(iCol).Replace(StringTable.GetString2(1744), "").Replace(StringTable.GetString2(1938), "").Replace(StringTable.GetString2(426690), "").Replace(StringTable.GetString2(480), "")))
                ' Zero-width columns still get a position entry but take no space, and AddHeader
                ' and AddRow skip them.
                If iColWidth > 0 Then
                    ' Example: width "80" with padding 5 becomes 90, so the next column starts 90
                    ' units further right.
                    iColWidth = iColWidth + m_CellPaddingX * 2
                    If m_HeaderHeight < 11 Then m_HeaderHeight = CInt(g.MeasureString(StringTable.GetString2(1129844), fnt, 200).Height + m_CellPaddingY * 2)
                End If
                m_ColX.Add(iPosX)
                m_ColW.Add(iColWidth)
                iPosX = iPosX + iColWidth
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws the filled, bordered header cells at m_StartY using the texts from m_Headers. strCelle
    ''' decides only how many columns are drawn. Returns m_HeaderHeight.
    ''' </summary>
    Public Function AddHeader(ByRef g As Graphics, ByVal strCelle As String) As Integer
        Dim iResult As Integer
        Try
            Dim fnt As New Font(FontName, FontSize, FontStyle.Regular, GraphicsUnit.Point)
            Dim aCelle() As String = strCelle.Split("|"c)
            iResult = m_HeaderHeight
            For iCol As Integer = 0 To aCelle.Length - 1
                ' Extra cells beyond the laid-out columns are ignored.
                If Not (m_ColX.Count > iCol) Then
                    Exit For
                End If
                If m_ColW(iCol) > 0 Then
                    g.FillRectangle(New SolidBrush(HeaderBackColor), New Rectangle(CInt(m_ColX(iCol)), m_StartY, CInt(m_ColW(iCol)), m_HeaderHeight))
                    Dim sf As StringFormat = StringFormat.GenericDefault
                    sf.Alignment = StringAlignment.Near
                    If m_Widths(iCol).Contains(StringTable.GetString2(1744)) Then sf.Alignment = StringAlignment.Near
                    g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
                    Dim iX As Integer = CInt(m_ColX(iCol))
                    Dim penBorder As New Pen(Color.Black, 2)
                    g.DrawRectangle(penBorder, New Rectangle(CInt(m_ColX(iCol)), m_StartY, CInt(m_ColW(iCol)), m_HeaderHeight))
                    ' The length is kept as a string and converted implicitly. The loop drops one
                    ' trailing character at a time until the text fits the padded column width or
                    ' one character remains.
                    Dim sLen As String = CStr(m_Headers(iCol).Length)
                    Dim sText As String = m_Headers(iCol).Substring(0, sLen)
                    Do
                        If sLen = 1 Then
                            Exit Do
                        End If
                        sText = m_Headers(iCol).Substring(0, sLen)
                        If g.MeasureString(sText, fnt).Width > m_ColW(iCol) Then
                            sLen = sLen - 1
                        Else
                            Exit Do
                        End If
                    Loop
                    g.DrawString(sText, fnt, New SolidBrush(Color.Black), iX + m_CellPaddingX, m_StartY + m_CellPaddingY, sf)
                End If
            Next
        Catch ex As Exception
            ' Errors are shown in a message box, and the height already stored is still returned.
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, StringTable.GetString2(1129864))
        End Try
        Return iResult
    End Function

    ''' <summary>
    ''' Draws one bordered row at iPosY, one cell per value, and returns the row height: a fixed
    ''' string measured at width 200 plus twice the vertical padding. Callers add this to iPosY for
    ''' the next row.
    ''' </summary>
    Public Function AddRow(ByRef g As Graphics, ByVal strCelle As String, ByVal iPosY As Integer) As Integer
        Dim iResult As Integer
        Try
            iResult = 0
            Dim aCelle() As String = strCelle.Split("|"c)
            Dim penBorder As New Pen(Color.Black, 2)
            Dim fnt As New Font(FontName, FontSize, FontStyle.Regular, GraphicsUnit.Point)
            Dim iRowHeight As Integer = CInt(g.MeasureString(StringTable.GetString2(1129886), fnt, 200).Height + m_CellPaddingY * 2)
            Dim iY As Integer = iPosY
            iResult = iRowHeight
            For iCol As Integer = 0 To aCelle.Length - 1
                If Not (m_ColX.Count > iCol) Then
                    Exit For
                End If
                If m_ColW(iCol) > 0 Then
                    Dim iX As Integer = CInt(m_ColX(iCol))
                    Dim sLen, sText As String
                    Dim sf As StringFormat
                    ' Calls, by late binding, a Graphics method whose name comes from the string
                    ' table. It passes the pen and the cell's x, y, width and row height.
                    CallByName(g, StringTable.GetString2(1129904), CallType.Method, penBorder, iX, iY, m_ColW(iCol), iRowHeight)
                    g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
                    sLen = CStr(aCelle(iCol).Length)
                    sText = aCelle(iCol).Substring(0, sLen)
                    Do
                        If sLen = 1 Then
                            Exit Do
                        End If
                        sText = aCelle(iCol).Substring(0, sLen)
                        If g.MeasureString(sText, fnt).Width > m_ColW(iCol) Then
                            sLen = sLen - 1
                        Else
                            Exit Do
                        End If
                    Loop
                    sf = StringFormat.GenericDefault
                    sf.Alignment = StringAlignment.Near
                    If m_Widths(iCol).Contains(StringTable.GetString2(1744)) Then sf.Alignment = StringAlignment.Near
                    ' For width entries with this marker, the text gets 200 leading spaces. The
                    ' loop then drops leading characters one at a time until the text fits, which
                    ' pushes the visible text to the right end of the cell.
                    If m_Widths(iCol).Contains(StringTable.GetString2(1938)) Then
                        sf.Alignment = StringAlignment.Near
                        sText = Space(200) & sText
                        Dim iLen As Integer = sText.Length
                        Do
                            sText = sText.Substring(0, iLen)
                            If g.MeasureString(sText, fnt).Width <= m_ColW(iCol) Or iLen = 1 Then
                                Exit Do
                            End If
                            iLen = iLen - 1
                            sText = sText.Substring(1, iLen)
                        Loop
                    End If
                    If m_Widths(iCol).Contains(StringTable.GetString2(426690)) Then sf.Alignment = StringAlignment.Center
                    ' Text is drawn inset by the cell padding from the cell's top-left corner.
                    g.DrawString(sText, fnt, New SolidBrush(Color.Black), iX + m_CellPaddingX, iY + m_CellPaddingY, StringFormat.GenericDefault)
                End If
            Next
        Catch ex As Exception
            ' Errors are shown in a message box. The return value is the row height if it was
            ' computed before the failure, or 0 otherwise.
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, StringTable.GetString2(1129934))
        End Try
        Return iResult
    End Function
End Class
End Namespace
