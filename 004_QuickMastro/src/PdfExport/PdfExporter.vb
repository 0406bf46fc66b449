' Turns on-screen content into PDF files: a grid or a web browser is handed to QuickMastro.clsPDF,
' while an array of images is laid out directly with PdfSharp, one page per image. The browser
' path first renders the page into a PNG at a temporary path. The image path deletes that same
' temporary path when it finishes, so both rely on one shared file name. Image export is gated by
' a license check and can stamp rotated text on every page for one document type.
Namespace PdfExport
Module PdfExporter
#Region " Ottiene Immagine da Datagridview "

    ''' <summary>
    ''' Forwards the options to rll_CreaPDF unchanged, except that ownerForm is not passed on. An
    ''' omitted headerColor arrives as the default, empty Color structure.
    ''' </summary>
    Public Sub ExportGridToPdf(ByVal ownerForm As System.Windows.Forms.Form, _
                               ByVal grid As System.Windows.Forms.DataGridView, _
                               ByVal filePath As String, _
                               ByVal landscape As Boolean, _
                               Optional ByVal mode As Integer = 1, _
                               Optional ByVal showHeader As Boolean = True, _
                               Optional ByVal headerColor As Color = Nothing, _
                               Optional ByVal title As String = "", _
                               Optional ByVal showGrid As Boolean = True, _
                               Optional showMessages As Boolean = True)

        Dim pdf As New QuickMastro.clsPDF

        ' The ninth argument is fixed to False, so callers of this wrapper cannot set it.
        pdf.rll_CreaPDF(grid, _
                        filePath, _
                        landscape, _
                        mode, _
                        showHeader, _
                        headerColor, _
                        title, _
                        showGrid, _
                        False, _
                        showMessages)

    End Sub


    ''' <summary>
    '''     Stampa un Browser in un PDF 
    ''' </summary>
    Public Sub ExportBrowserToPdf(ByVal ownerForm As System.Windows.Forms.Form, _
                                  ByVal browser As System.Windows.Forms.WebBrowser, _
                                  ByVal filePath As String, _
                                  ByVal landscape As Boolean, _
                                  Optional showMessages As Boolean = True)

        ' Built from the user's temp folder plus a string-table name; SaveImagesAsPdf builds the
        ' identical path.
        Dim tempImagePath As String = System.IO.Path.GetTempPath() & Resources2.StringTable.GetString2(16906)

        'Gestisce le immagini della pagina prima di creare il PDF
        'Ridimensiona il browser
        browser.Width = browser.Document.Body.ScrollRectangle.Width
        browser.Height = browser.Document.Body.ScrollRectangle.Height
        ' Caps the capture height: for example, a 5000 px tall page yields a 3000 px bitmap, and
        ' the lower part is not captured.
        If browser.Height > 3000 Then browser.Height = 3000

        Dim bitmap As New System.Drawing.Bitmap(browser.Width, browser.Height)

        'Estrae la risoluzione verticale ed orizzontale
        Dim RisX As Integer = bitmap.HorizontalResolution
        Dim Risy As Integer = bitmap.VerticalResolution

        ' Must follow the resize above, since the rectangle uses the new width and height.
        browser.DrawToBitmap(bitmap, New Rectangle(0, 0, browser.Width, browser.Height))

        'Salva l'immagine del browser per poi inserirla nel PDF

        'Prima cancella l'immagine
        If System.IO.File.Exists(tempImagePath) = True Then System.IO.File.Delete(tempImagePath)

        ' Saved as PNG before the PDF call, after any earlier copy has been removed.
        bitmap.Save(tempImagePath, System.Drawing.Imaging.ImageFormat.Png)
        ' Releases the GDI bitmap once its pixels are on disk.
        bitmap.Dispose()

        Dim pdf As New QuickMastro.clsPDF

        pdf.rll_CreaPDF_FromDoc(browser, _
                                filePath, _
                                landscape, _
                                showMessages, _
                                "", _
                                True, _
                                True)

    End Sub

    ''' <summary>
    '''     Trasforma un array di immagini in un PDF a pagine multiple
    ''' </summary>
    Public Sub SaveImagesAsPdf(ByVal filePath As String, _
                               ByRef images() As System.Drawing.Image, _
                               ByVal landscape As Boolean, _
                               Optional ByVal showMessages As Boolean = True)

        ' Returns silently, writing no file, when the license check refuses.
        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(16882), False) = False Then Exit Sub

        Dim Doc As New MigraDoc.DocumentObjectModel.Document

        'Gestisce l'orientamento del foglio
        If landscape = True Then
            Doc.DefaultPageSetup.Orientation = MigraDoc.DocumentObjectModel.Orientation.Landscape
        Else
            Doc.DefaultPageSetup.Orientation = MigraDoc.DocumentObjectModel.Orientation.Portrait
        End If

        Dim tempImagePath As String

        tempImagePath = System.IO.Path.GetTempPath() & Resources2.StringTable.GetString2(16906)

        'Cancella l'immagine temporanea 
        Try
            ' Using disposes the PdfSharp document even if saving throws.
            Using document As New PdfSharp.Pdf.PdfDocument

                If images Is Nothing = False Then

                    'Aggiunge le varie pagine
                    For imageIndex As Integer = 1 To images.Length - 1

                        If images(imageIndex) Is Nothing = False Then

                            Dim Page As New PdfSharp.Pdf.PdfPage()

                            Dim ResX As Integer = images(imageIndex).HorizontalResolution
                            Dim ResY As Integer = images(imageIndex).VerticalResolution

                            ' Page size in inches is pixels divided by DPI, so a 960 px wide image
                            ' at 96 DPI gives 10 inches, or 720 points, and the image fills the
                            ' page at its native size. The resolutions are stored as Integer, so a
                            ' fractional DPI is rounded first.
                            Page.Width = PdfSharp.Drawing.XUnit.FromInch(images(imageIndex).Width / ResX)
                            Page.Height = PdfSharp.Drawing.XUnit.FromInch(images(imageIndex).Height / ResY)

                            document.Pages.Add(Page)

                            'Ora aggiunge l'immagine
                            Dim graph As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(Page)

                            Dim imageStream As New System.IO.MemoryStream()
                            images(imageIndex).Save(imageStream, System.Drawing.Imaging.ImageFormat.Png)
                            ' Save leaves the stream at its end; rewinding lets FromStream read
                            ' the PNG from the start.
                            imageStream.Position = 0
                            Dim x1 As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromStream(imageStream)

                            ' Drawn at the top-left corner with no scaling, matching the page size
                            ' computed above.
                            graph.DrawImage(x1, _
                                0, _
                                0)

                            ' The extra text is stamped only when the license document type
                            ' matches this string-table entry.
                            If Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(690) Then

                                Dim watermarkFont As New PdfSharp.Drawing.XFont(Resources2.StringTable.GetString2(929370), 18, PdfSharp.Drawing.XFontStyleEx.Regular)

                                Dim Brush As PdfSharp.Drawing.XBrush = PdfSharp.Drawing.XBrushes.Black

                                ' Rotates 45 degrees about the page origin, so the string drawn at
                                ' (30,30), padded with ten leading spaces, runs diagonally down
                                ' and to the right.
                                graph.RotateTransform(45)

                                graph.DrawString(Space(10) & Resources2.StringTable.GetString2(700), _
                                                 watermarkFont, _
                                                 Brush, _
                                                 30, _
                                                 30)

                                ' Restores the unrotated transform on this page's graphics.
                                graph.RotateTransform(-45)

                            End If

                        End If

                    Next

                End If

                ' Save the document...
                document.Save(filePath)
                ' Save writes the file; Close then ends the document before Using disposes it.
                document.Close()

            End Using

        Catch ex As Exception
            ' A failure is shown only when showMessages is True; otherwise it is swallowed and the
            ' caller gets no signal.
            If showMessages = True Then QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, Resources2.StringTable.GetString2(16938), "")
        Finally
            ' Runs on success and failure alike, removing the shared temporary image path.
            If System.IO.File.Exists(tempImagePath) = True Then System.IO.File.Delete(tempImagePath)
        End Try

    End Sub


#End Region


End Module
End Namespace
