' Builds a text key for the current document and renders its stored page images, both as one tall
' preview bitmap and as printed pages. BuildDocumentKey picks a PartitaIva value by DocumentType.
' It orders the key's fields by Category and a per-category AppState setting, and may set
' AppendSuffix and ApplyReplacements to add more fields, before filtering the result through
' StripSpecialCharacters. RenderPreview stacks the non-null entries of
' _printableDocument.pubImages into PB_Stampa, and LayoutForScreen sizes the form around it.
' OnPrintPage prints one image per page, advancing the shared _pageIndex, so printing starts at
' image 1 only if _pageIndex is zero when the print run begins.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits Form

    Private PrintOffset As Integer

    ''' <summary>
    ''' Returns AppState.LicenseOwner followed by the filtered key, and also leaves AppendSuffix and
    ''' ApplyReplacements set as this call chose them.
    ''' </summary>
    Public Function BuildDocumentKey() As String
        Dim sAppoggio, Prefisso, TestoCliente As String
        Dim PartitaIva As String = ""

        ' The tests run in order, so a later match overrides an earlier one. If none match or the
        ' chosen value is empty, AppState.ClientNote is used; a whitespace-only value skips that
        ' fallback and trims to empty.
        If DocumentType = StringTable.GetString2(54278) Then PartitaIva = FirstSource
        If DocumentType = StringTable.GetString2(54286) Then PartitaIva = BankName
        If DocumentType = StringTable.GetString2(50548) Or DocumentType = StringTable.GetString2(50566) Then PartitaIva = PathForCodeThree
        If PartitaIva = "" Then PartitaIva = AppState.ClientNote
        PartitaIva = Trim(PartitaIva)

        ' Category is appended as a number, so Category 3 gives the 113250 entry followed by "3".
        Prefisso = StringTable.GetString2(113250) & CStr(Category)
        ' Default layout: Prefisso, DocumentType, BaseAddress, PartitaIva, joined by the 1308
        ' entry. It stays unchanged when Category is outside 1–4 or the setting matches none of
        ' the tested values.
        TestoCliente = Prefisso & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
        ' Both flags are cleared on every call so a previous key's choice cannot carry into this
        ' one.
        AppendSuffix = False
        ApplyReplacements = False

        'definisce quali campi stampare in base al tipo di documento
        Select Case Category
            ' The four cases read different AppState settings (TaxRegistration, LicenseTag,
            ' SerialNumber, ExpiryText) but test the same five entries with the same outcomes, so
            ' any change must be repeated in all four. Entries 1580 and 16802 give the same order,
            ' with DocumentType before Prefisso. Entry 16796 puts LeadingText first and 46092 puts
            ' HeaderText first.
            Case 1
                If AppState.TaxRegistration = StringTable.GetString2(1580) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.TaxRegistration = StringTable.GetString2(16796) Then TestoCliente = Trim(LeadingText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.TaxRegistration = StringTable.GetString2(16802) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.TaxRegistration = StringTable.GetString2(46092) Then TestoCliente = Trim(HeaderText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                ' This value keeps the default order and only switches on the two extra trailing
                ' fields added after the Select.
                If AppState.TaxRegistration = StringTable.GetString2(44972) Then
                    AppendSuffix = True
                    ApplyReplacements = True
                End If
            Case 2
                If AppState.LicenseTag = StringTable.GetString2(1580) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.LicenseTag = StringTable.GetString2(16796) Then TestoCliente = Trim(LeadingText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.LicenseTag = StringTable.GetString2(16802) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.LicenseTag = StringTable.GetString2(46092) Then TestoCliente = Trim(HeaderText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.LicenseTag = StringTable.GetString2(44972) Then
                    AppendSuffix = True
                    ApplyReplacements = True
                End If
            Case 3
                If AppState.SerialNumber = StringTable.GetString2(1580) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.SerialNumber = StringTable.GetString2(16796) Then TestoCliente = Trim(LeadingText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.SerialNumber = StringTable.GetString2(16802) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.SerialNumber = StringTable.GetString2(46092) Then TestoCliente = Trim(HeaderText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.SerialNumber = StringTable.GetString2(44972) Then
                    AppendSuffix = True
                    ApplyReplacements = True
                End If
            Case 4
                If AppState.ExpiryText = StringTable.GetString2(1580) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.ExpiryText = StringTable.GetString2(16796) Then TestoCliente = Trim(LeadingText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.ExpiryText = StringTable.GetString2(16802) Then TestoCliente = Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.ExpiryText = StringTable.GetString2(46092) Then TestoCliente = Trim(HeaderText) & StringTable.GetString2(1308) & Trim(DocumentType) & StringTable.GetString2(1308) & Prefisso & StringTable.GetString2(1308) & Trim(BaseAddress) & StringTable.GetString2(1308) & PartitaIva
                If AppState.ExpiryText = StringTable.GetString2(44972) Then
                    AppendSuffix = True
                    ApplyReplacements = True
                End If
        End Select

        ' HeaderText is appended before the Code field, so with both flags set the key ends with
        ' PartitaIva, HeaderText, then the adjusted Code.
        If AppendSuffix = True Then TestoCliente = TestoCliente & StringTable.GetString2(1308) & Trim(HeaderText)

        If ApplyReplacements = True Then
            ' Every occurrence of the 584 entry inside Code becomes the separator before Code is
            ' appended.
            sAppoggio = Replace(Code, StringTable.GetString2(584), StringTable.GetString2(1308))
            TestoCliente = TestoCliente & StringTable.GetString2(1308) & Trim(sAppoggio)
        End If

        ' Filtering runs on the fully joined text, so it also applies to the separators inserted
        ' above.
        TestoCliente = StripSpecialCharacters(TestoCliente)

        ' LicenseOwner is prepended after filtering, so its characters are never stripped.
        Return AppState.LicenseOwner & TestoCliente
    End Function
    ''' <summary>
    ''' Replaces with the 1308 entry every character with a code in 32–47, 58–63, 91–96 or 123–255.
    ''' Digits, ASCII letters, '@' and control characters below 32 are kept. For example, "A-B 1"
    ''' becomes A, separator, B, separator, 1. Codes above 127 go through Chr, which maps them using
    ''' the current ANSI code page.
    ''' </summary>
    Public Function StripSpecialCharacters(testo As String) As String
        Dim codice As Integer
        For codice = 32 To 47
            testo = Replace(testo, Chr(codice), StringTable.GetString2(1308))
        Next codice
        For codice = 58 To 63
            testo = Replace(testo, Chr(codice), StringTable.GetString2(1308))
        Next codice
        For codice = 91 To 96
            testo = Replace(testo, Chr(codice), StringTable.GetString2(1308))
        Next codice
        For codice = 123 To 255
            testo = Replace(testo, Chr(codice), StringTable.GetString2(1308))
        Next codice
        Return testo
    End Function
    ''' <summary>
    ''' Stretches to exactly the requested size without keeping the aspect ratio. The caller owns
    ''' and must dispose the new bitmap. A zero or negative size makes the Bitmap constructor throw.
    ''' </summary>
    Public Function ResizeImage(immagine As Image, larghezza As Integer, altezza As Integer) As Image
        Dim risultato As New Bitmap(larghezza, altezza)
        Using g = Graphics.FromImage(risultato)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.CompositingQuality = CompositingQuality.HighQuality
            g.SmoothingMode = SmoothingMode.HighQuality
            g.DrawImage(immagine, 0, 0, larghezza, altezza)
        End Using
        Return risultato
    End Function

    Public Sub RenderPreview()
        With _printableDocument
            PrintDocument1.PrinterSettings.PrinterName = .PrinterName

            ' PaperSize is in hundredths of an inch and is used directly as pixels; A4 gives 827
            ' by 1169 per page. Landscape is not applied here.
            Dim intPageHeight As Integer = PrintDocument1.DefaultPageSettings.PaperSize.Height
            Dim intPageWidth As Integer = PrintDocument1.DefaultPageSettings.PaperSize.Width
            ' Height is reserved for every slot, but null entries are skipped and drawn pages pack
            ' from the top, so leftover rows at the bottom stay transparent.
            Dim ImmagineForPB As New Bitmap(intPageWidth, (intPageHeight * .pubTotImages))
            Dim g As Graphics = Graphics.FromImage(ImmagineForPB)
            Dim i As Integer
            Dim TotSomma As Integer = 0
            ' pubImages is read as a 1-based array from 1 to pubTotImages.
            For i = 1 To .pubTotImages
                If Not .pubImages(i) Is Nothing Then
                    TotSomma = TotSomma + 1
                    ' Each image is scaled into newImage and then redrawn at the same size into
                    ' Bmap. Both are disposed once copied onto the canvas.
                    Dim newImage As Image = ResizeImage(.pubImages(i), (intPageWidth), (intPageHeight))
                    Dim Bmap As Image = New Bitmap(intPageWidth, (intPageHeight))
                    Using gr As Graphics = Graphics.FromImage(Bmap)
                        gr.InterpolationMode = InterpolationMode.HighQualityBicubic
                        gr.DrawImage(newImage, 0, 0, intPageWidth, (intPageHeight))
                    End Using
                    ' TotSomma counts only drawn images, so on A4 the third drawn image lands at y
                    ' = 2 × 1169 = 2338 even if earlier slots were null.
                    g.DrawImage(Bmap, 0, intPageHeight * (TotSomma - 1))
                    Bmap.Dispose()
                    newImage.Dispose()
                End If
            Next i

            ' The canvas stays referenced by PB_Stampa; only its Graphics is released.
            PB_Stampa.Image = ImmagineForPB
            g.Dispose()
        End With
        ' Only shrinks the form to the picture width plus 100; it never widens it.
        If Width > PB_Stampa.Width + 100 Then Width = PB_Stampa.Width + 100
    End Sub

    ''' <summary>
    ''' Resets Annotations to an empty list and sizes the form to the main screen's height less 100.
    ''' Width is capped at 1280. frameOption is docked at the right and the scrolling panel takes
    ''' the rest, with PB_Stampa shown in place of FlexStampa.
    ''' </summary>
    Public Sub LayoutForScreen()
        Annotations = New List(Of classTestoPDF)
        Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Width > 1280 Then Width = 1280
        Dim area As Rectangle = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        frameOption.Left = Width - (frameOption.Width + 20)
        PanelScrolling.Width = Width - (frameOption.Width + 30)
        PanelScrolling.Height = Height - 40
        FlexStampa.Visible = False
        PB_Stampa.Visible = True
    End Sub
    ''' <summary>
    ''' PrintDocument raises this once per page. _pageIndex is incremented first, so the first page
    ''' prints image 1.
    ''' </summary>
    Private Sub OnPrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim stampaFont As Font
        Dim emtxt As Integer
        Dim Pagina As Integer
        Dim rect_string As RectangleF
        Dim fmt As StringFormat
        Dim altezza, larghezza, margineSinistro, margineSuperiore As Integer

        stampaFont = New Font(StringTable.GetString2(26478), 24)
        _pageIndex = _pageIndex + 1

        With PrintDocument1.DefaultPageSettings
            altezza = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            larghezza = .PaperSize.Width - .Margins.Left - .Margins.Right
            margineSinistro = .Margins.Left
            margineSuperiore = .Margins.Top
        End With

        If PrintDocument1.DefaultPageSettings.Landscape Then
            Dim scambio As Integer = altezza
            altezza = larghezza
            larghezza = scambio
        End If
        emtxt = CInt(altezza / stampaFont.Height)
        stampaFont.Dispose()
        rect_string = New RectangleF(margineSinistro, margineSuperiore, larghezza, altezza)
        fmt = New StringFormat(StringFormatFlags.LineLimit)
        Try
            ' An index beyond the array or a Nothing entry raises an exception that is caught and
            ' shown in a message box. That page is left blank, and HasMorePages is still set
            ' below.
            Dim img As Image = _printableDocument.pubImages(_pageIndex)
            Dim copia As New Bitmap(img)
            copia.SetResolution(e.Graphics.DpiX, e.Graphics.DpiY)
            copia.Dispose()

            Dim sinistra As Integer = e.PageSettings.Margins.Left
            Dim alto As Integer = e.PageSettings.Margins.Top
            Dim border_width As Integer = e.PageSettings.Margins.Left + e.PageSettings.Margins.Right
            Dim border_height As Integer = e.PageSettings.Margins.Top + e.PageSettings.Margins.Bottom

            Dim printArea_width As Integer = e.PageBounds.Width - border_width
            Dim printArea_height As Integer = e.PageBounds.Height - border_height

            e.Graphics.CompositingQuality = CompositingQuality.HighQuality
            e.Graphics.InterpolationMode = InterpolationMode.Default
            e.Graphics.PixelOffsetMode = PixelOffsetMode.HighQuality
            e.Graphics.SmoothingMode = SmoothingMode.HighQuality
            ' Stretches the whole source image into the area inside the margins, without keeping
            ' its aspect ratio. A Letter page of 850 by 1100 with 100 margins gets a 650 by 900
            ' box at (100, 100).
            e.Graphics.DrawImage(img, New Rectangle(sinistra, alto, printArea_width, printArea_height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel)

        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(931574))
        End Try

        PrintOffset = PrintOffset + Pagina
        ' Stops once _pageIndex reaches pubTotImages, so null slots still use up a page here,
        ' unlike in RenderPreview.
        If _pageIndex < _printableDocument.pubTotImages Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub
    ''' <summary>
    ''' Anything Val reads as below 1, such as empty text, letters, zero or negatives, is replaced
    ''' with the 16796 entry.
    ''' </summary>
    Private Sub ValidateCopies(sender As Object, e As CancelEventArgs) Handles txtCopie.Validating
        If Val(txtCopie.Text) < 1 Then txtCopie.Text = StringTable.GetString2(16796)
    End Sub
End Class
End Namespace
