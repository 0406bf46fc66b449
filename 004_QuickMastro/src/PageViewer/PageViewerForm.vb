' Shows a set of page images one at a time and lets the user print them, save them as a PDF or
' send a PDF by e-mail. Each page is a PictureBox in the Immagini array (slots 0 to 500),
' addressed by page number from 1. Each load method fills one slot from an image file. The two
' text methods draw onto the slot at _pageCount, so text lands on the page AddPageImage appended
' last. The caller loads pages before the form is shown; the Shown handler then sets the page
' selector to 1.._minPageNumber and displays page 1, and later selector changes call ShowPage.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.IO
Imports QuickMastro
Imports SessionState

Namespace PageViewer
Friend Class PageViewerForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by LoadAlternatePage; when true, cmdSendEmail uses the "Delega2" attachment name, which
    ''' wins over the first-file flag.
    ''' </summary>
    Public _isSecondFileLoaded As Boolean
    ''' <summary>
    ''' Set by LoadPreviewImage and AddPageImage; selects the "Delega1" attachment name unless the
    ''' second-file flag is also set.
    ''' </summary>
    Public _isFirstFileLoaded As Boolean
    ''' <summary>
    ''' Appended to the trimmed _baseFileName by SavePages, so base "Doc" with index 1 gives
    ''' "Doc1.pdf".
    ''' </summary>
    Public _fileIndex As Short
    Public _baseFileName As String
    ''' <summary>
    ''' Written by CheckVersion as the given year plus one, and read by AddPageImage as a folder
    ''' name and version test, so CheckVersion must run first.
    ''' </summary>
    Public _fileVersionText As String
    ''' Immagini per tutte le pagine
    Dim Immagini(500) As PictureBox
    ''' <summary>
    ''' Raised by LoadPageImage to the highest page number it has loaded; the Shown handler uses it
    ''' as the selector maximum.
    ''' </summary>
    Public _minPageNumber As Integer = 1
    ''' <summary>
    ''' Index of the last appended page. AddPageImage increments it before filling the slot, so from
    ''' the initial 1 the first appended page goes to slot 2. DrawPageText and ResizeImages read it
    ''' too.
    ''' </summary>
    Public _pageCount As Integer = 1
    ''' <summary>
    ''' Its PrintPage handler renders one image per printed page; btnStampa_Click configures and
    ''' starts it.
    ''' </summary>
    Private WithEvents prvPrintDoc As New PrintDocument
    ''' <summary>
    ''' Page numbers kept as text: PaginaDOC is the page being printed and TotalePagineDOC the last
    ''' one; the print handler compares and advances them.
    ''' </summary>
    Private PaginaDOC As String = CStr(1)
    Private TotalePagineDOC As String = CStr(1)

    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Theming runs after InitializeComponent so the designer's controls already exist.
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        _isFirstFileLoaded = False
        _isSecondFileLoaded = False
        _fileIndex = 1
        ' The selector stays fixed at 1..1 until the Shown handler widens it.
        NUP_Pagina.Maximum = CDec(1)
        NUP_Pagina.Minimum = CDec(1)
    End Sub

    ''' <summary>
    ''' Uses the main screen height less 60 pixels and the screen width, capped at 1400 pixels, then
    ''' lets PositionForm place the form.
    ''' </summary>
    Public Sub FitToScreen()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1400 Then Me.Width = 1400
        Dim formBounds As Rectangle
        formBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

	''' <summary>
	''' Runs on every activation, so the form is resized and repositioned each time it regains
	''' focus.
	''' </summary>
	Private Sub EU_AnteprimaDocuCliFisc_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated
		FitToScreen()
	End Sub

    ''' <summary>
    ''' Draws black text onto the image in slot _pageCount, so that page must already be loaded.
    ''' Positions arrive as strings and Val reads their leading number: "120.5mm" gives 120.5, and a
    ''' non-numeric string gives 0.
    ''' </summary>
    Public Sub DrawPageText(ByVal sTesto As String, Optional ByRef asBold As Boolean = True, Optional ByRef iFont As Short = 22, Optional ByRef xTipo As Short = 12, Optional ByVal vPosY As String = "0", Optional ByVal vPosX As String = "0")

        On Error GoTo ErrorHandler

        Dim FontTipo As String
        Dim adoFont As Font
        Dim solidBrush As SolidBrush
        Dim Graphic As Graphics

        Dim isPosX As Single
        Dim isPosY As Single

        isPosX = Val(vPosX)
        isPosY = Val(vPosY)

        ' xTipo picks a font family by code 1 to 12; any other value falls back to the family of
        ' code 1.
        Select Case xTipo
            Case 1 : FontTipo = "AR DESTINE"
            Case 2 : FontTipo = "Microsoft Sans Serif"
            Case 3 : FontTipo = "BankGothic"
            Case 4 : FontTipo = "Courier New"
            Case 5 : FontTipo = "Holly Good"
            Case 6 : FontTipo = "Arial"
            Case 7 : FontTipo = "LineDraw BT"
            Case 8 : FontTipo = "Symbol"
            Case 9 : FontTipo = "MICR"
            Case 10 : FontTipo = "OCR-A"
            Case 11 : FontTipo = "OCR-B"
            Case 12 : FontTipo = "VIC-HEAD2"
            Case Else : FontTipo = "AR DESTINE"
        End Select

        If asBold Then
            adoFont = New Font(FontTipo, iFont, FontStyle.Bold)
        Else
            adoFont = New Font(FontTipo, iFont, FontStyle.Regular)
        End If
        solidBrush = New SolidBrush(Color.Black)

		' This works because the loaders store 32-bit ARGB copies; Graphics.FromImage throws for
		' indexed pixel formats.
		Graphic = Graphics.FromImage(Immagini(_pageCount).Image)
		Graphic.TextRenderingHint = TextRenderingHint.AntiAlias
		Graphic.DrawString(sTesto, adoFont, solidBrush, isPosX, isPosY)
		If Not Graphic Is Nothing Then Graphic.Dispose()
		If Not adoFont Is Nothing Then adoFont.Dispose()
		If Not solidBrush Is Nothing Then solidBrush.Dispose()

		Exit Sub

ErrorHandler: 
		MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "")
		' Resume Next continues with the statement after the failing one, so the remaining draw
		' and dispose steps still run after the message.
		Resume Next

	End Sub

	''' <summary>
	''' Same as DrawPageText except for the defaults: size 20 and font code 11 instead of 22 and 12.
	''' </summary>
	Public Sub DrawPageTextSmall(ByVal sTesto As String, Optional ByRef asBold As Boolean = True, Optional ByRef iFont As Short = 20, Optional ByRef xTipo As Short = 11, Optional ByVal vPosY As String = "0", Optional ByVal vPosX As String = "0")

		On Error GoTo ErrorHandler

		Dim FontTipo As String
		Dim adoFont As Font
		Dim solidBrush As SolidBrush
        Dim Graphic As Graphics

        Dim isPosX As Single
        Dim isPosY As Single

        isPosX = Val(vPosX)
        isPosY = Val(vPosY)


        Select Case xTipo
            Case 1 : FontTipo = "AR DESTINE"
            Case 2 : FontTipo = "Microsoft Sans Serif"
            Case 3 : FontTipo = "BankGothic"
            Case 4 : FontTipo = "Courier New"
            Case 5 : FontTipo = "Holly Good"
            Case 6 : FontTipo = "Arial"
            Case 7 : FontTipo = "LineDraw BT"
            Case 8 : FontTipo = "Symbol"
            Case 9 : FontTipo = "MICR"
            Case 10 : FontTipo = "OCR-A"
            Case 11 : FontTipo = "OCR-B"
            Case 12 : FontTipo = "VIC-HEAD2"
            Case Else : FontTipo = "AR DESTINE"
        End Select

        If asBold Then
            adoFont = New Font(FontTipo, iFont, FontStyle.Bold)
        Else
            adoFont = New Font(FontTipo, iFont, FontStyle.Regular)
        End If

        solidBrush = New SolidBrush(Color.Black)

        Graphic = Graphics.FromImage(Immagini(_pageCount).Image)
        Graphic.TextRenderingHint = TextRenderingHint.AntiAlias
        Graphic.DrawString(sTesto, adoFont, solidBrush, isPosX, isPosY)
        If Not Graphic Is Nothing Then Graphic.Dispose()
        If Not adoFont Is Nothing Then adoFont.Dispose()
        If Not solidBrush Is Nothing Then solidBrush.Dispose()

        Exit Sub

ErrorHandler: 
		MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "")
		Resume Next

	End Sub

	''' <summary>
	''' Puts a new PictureBox in slot xpag and fills it from a label image chosen by page number and
	''' xSfondo. Only pages 1 to 3 have a path; for other pages PathSfondo stays Nothing,
	''' File.Exists returns False, and the blank bitmap is used.
	''' </summary>
	Public Sub LoadPageImage(ByVal xpag As Short, ByVal xSfondo As Boolean)

		Dim PathSfondo As String

		On Error GoTo ErrorHandler

		Dim portraitImage As Boolean = False

		Immagini(xpag) = New PictureBox()

		If Not xSfondo Then

			Select Case xpag
				Case 1
					PathSfondo = AppState.PrintLabel
				Case 2
					PathSfondo = AppState.EmailLabel
				Case 3
					PathSfondo = AppState.ArchiveLabel
			End Select

		Else

			Select Case xpag

				Case 1
					PathSfondo = AppState.DeleteLabel
				Case 2
					PathSfondo = AppState.EditLabel
				Case 3
					PathSfondo = AppState.CreateLabel

			End Select

		End If

		'A4 150dpi
		Dim nDPI As Integer = 150
		' The blank page is 1240 x 1704 pixels tagged at 150 DPI; a file that is found keeps its
		' own size instead.
		Dim Wd As Integer = 1240
		Dim Hd As Integer = 1704
		Dim nMx As Integer = 50
		Dim nMy As Integer = 50

		Dim oBmp As New Bitmap(Wd, Hd) ' is a System.Drawing.Bitmap
		oBmp.SetResolution(nDPI, nDPI)

		If File.Exists(PathSfondo) Then
			' Image.FromFile keeps the file locked while the image lives; copying into a new
			' bitmap lets the original be disposed at once.
			Dim image_bmp As Image = Image.FromFile(PathSfondo, False)

			' Create a transparent bitmap.
			Dim bm As New Bitmap(image_bmp.Width, image_bmp.Height, Imaging.PixelFormat.Format32bppArgb)

			' Draw the result onto the bitmap.
			Dim gr As Graphics = Graphics.FromImage(bm)
			gr.DrawImage(image_bmp, 0, 0)
			gr.Dispose()
			image_bmp.Dispose()
			' Make the transparent color transparent.
			bm.MakeTransparent(System.Drawing.Color.White)
			' The blank bitmap is not needed once a file was found.
			oBmp.Dispose()

			' White pixels are made transparent, so this back colour shows through them on screen.
			Immagini(xpag).BackColor = System.Drawing.Color.White

			Immagini(xpag).Image = bm
			portraitImage = True
		Else
			Immagini(xpag).Image = oBmp
		End If

        ' While no page above 1 has been loaded, the selector maximum stays at 1. After that,
        ' _minPageNumber only rises, becoming xpag whenever xpag is at least its current value.
        If _minPageNumber = 1 Then
            NUP_Pagina.Maximum = CDec(1)
        End If
		If Not xpag < _minPageNumber Then
			_minPageNumber = xpag
		End If

		Exit Sub

' Any failure ends the method after the message, and the slot may then hold a PictureBox with no
' image.
ErrorHandler: 
        MsgBoxOverrides.MsgBox("Errore DX:" & CStr(Err.Number) & " / " & Err.Description, MsgBoxStyle.Exclamation, "")

	End Sub

	''' <summary>
	''' Hides the form and forces a repaint before closing it.
	''' </summary>
	Private Sub cmdPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdPrint.Click

		Me.Visible = False
		Me.Refresh()

        Dim a As Boolean = True
        Close()

	End Sub

	Private Sub cmdExit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdExit.Click
		Close()
	End Sub

    ''' <summary>
    ''' Picks the PDF name from the load flags and reads customer and mail-account fields through
    ''' the sx_ data calls. It then opens the e-mail form with the PDF attached, deletes the PDF and
    ''' closes this form.
    ''' </summary>
    Private Sub cmdSendEmail_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSendEmail.Click

        Dim nomeFile As String = ""

        If _isFirstFileLoaded Then nomeFile = "Delega1"
        If _isSecondFileLoaded Then nomeFile = "Delega2"

        ' With neither load flag set, nomeFile stays empty and the name keeps only its surrounding
        ' parts.
        Dim pathName As String = AppState.LicenseOwner & AppState.DefaultFileName & "\" & AppState.ArchiveDocumentType & "_" & nomeFile & AppState.ClientNote & ".pdf"

        ' The batch and sx_Go(1) run before any sx_GetString call, and sx_CloseAll is called only
        ' after the last field has been read.
        Data.BatchRunner.RunUnorderedBatch("", True)

        'Esegui query e o preleva i dati
        Apollo.ApolloAPI.sx_Go(1)

        'Preleva i dati
        Dim nomePersona As String = Apollo.ApolloAPI.sx_GetString("CUSPER_1").Trim
        Dim terminePagamento As String = Apollo.ApolloAPI.sx_GetString("ORDSALPAG_14").Trim
        Dim email As String = Apollo.ApolloAPI.sx_GetString("CUSCNT_2").Trim
        Dim account As String = Apollo.ApolloAPI.sx_GetString("ACCCOMMUN_14V").Trim
        Dim smtpServer As String = Apollo.ApolloAPI.sx_GetString("ACCCOMMUN_16V").Trim
        Dim risposta As String = Apollo.ApolloAPI.sx_GetString("ACCCOMMUN_17V").Trim
        Dim codiceOrigine As String = Apollo.ApolloAPI.sx_GetString("CUSCNT_3").Trim
        Dim codiceFiscale As String = Trim(CodeValues.DataHelper.DecodeFiscalCode(codiceOrigine, False))

        Apollo.ApolloAPI.sx_CloseAll()

        Dim BodyHTML As String = ""

        'Invio documento via e-mail
        With My.Forms.EmailSenderForm
            ' The account address serves as both sender and CC; recipient and subject are left for
            ' the user.
            .txtCC.Text = account
            .textSenderEmail.Text = account

            .textSubject.Text = ""

            .listAttachments.Items.Add(pathName)
            .textToEmail.Text = ""

            .textSMTPServer.Text = smtpServer
        End With


        My.Forms.EmailSenderForm.ShowDialog()

        ' ShowDialog blocks, so the attachment is deleted only after the e-mail form closes.
        If System.IO.File.Exists(pathName) Then Kill(pathName)

        Close()

    End Sub

    ''' <summary>
    ''' Loads page xpag from the PDF folder under the application directory. Without xSfondo the
    ''' name gets "PDF" before the page number (page 2 ends in "PDF2.JPG"); with it, the name ends
    ''' in "2.JPG". A missing file leaves the slot unchanged.
    ''' </summary>
    Public Sub LoadPreviewImage(ByVal xpag As Short, ByVal xSfondo As Boolean)

        _isFirstFileLoaded = True

        Dim xSpecPDF As String
        Dim nDPI As Integer
        Dim portraitImage As Boolean
        Dim TrovaPath As Boolean
        Dim PathSfondo As String
        Dim oBmp As Image = New Bitmap(1, 1)

        On Error GoTo ErrorHandler

        ' Only a call for page 1 hides the three labels.
        If xpag = 1 Then
            Label1.Visible = False
            Label2.Visible = False
            Label3.Visible = False
        End If

        portraitImage = False

        nDPI = 150

        If Not xSfondo Then nDPI = 250

        Application.DoEvents()

        TrovaPath = False

        xSpecPDF = ""

        If Not xSfondo Then
            xSpecPDF = "PDF"
        End If

        PathSfondo = My.Application.Info.DirectoryPath & "\PDF\" & AppState.DefaultPageLabel & AppState.ReportCaptionText & xSpecPDF & CStr(xpag) & ".JPG"
        oBmp = Nothing
        If CodeValues.DataHelper.FileExists(PathSfondo) Then
            oBmp = Image.FromFile(PathSfondo)
            ' New Bitmap makes an independent copy, so disposing the loaded image releases the
            ' file.
            Immagini(xpag) = New PictureBox With {.Image = New Bitmap(oBmp)}
            oBmp.Dispose()
            TrovaPath = True
        End If

        Exit Sub
ErrorHandler:
        MsgBoxOverrides.MsgBox("Errore DX:" & CStr(Err.Number) & " / " & Err.Description, MsgBoxStyle.Exclamation, "")
    End Sub


    ''' <summary>
    ''' Shrinks every page, then exports the whole Immagini array with 0.01 margins; an error shows
    ''' the message plus the file name and returns False.
    ''' </summary>
    Public Function SavePages() As Boolean

        SavePages = False
        On Error GoTo ErrorHandler

        Dim sImage As String

        Dim nl As Integer

        ' Mid from position 1 over the full length returns the whole string, so only the Trim
        ' changes it.
        nl = Len(_baseFileName)
        sImage = Mid(_baseFileName, 1, nl).Trim & CStr(_fileIndex) & ".pdf"

        Dim Margins = New System.Windows.Thickness(0.01, 0.01, 0.01, 0.01)

        ' Resizing replaces this form's images in place, so later views and exports use the
        ' smaller pages.
        ResizeImages()

        If CsvSupport.ExcelExport.ExportPicturesToPdf(sImage, Immagini, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, Margins) Then
            SavePages = True
        End If

        ' True is returned only when the export reports success.
        Return SavePages
ErrorHandler:
        MsgBoxOverrides.MsgBox(Err.Description & sImage, MsgBoxStyle.Critical, "")

        Return SavePages
    End Function

    ''' <summary>
    ''' Scales pages 1 to _pageCount to 70% of page 1's size (1240 x 1704 becomes 868 x 1193) into a
    ''' 16-bit RGB bitmap cleared to white. Transparent areas therefore turn white, and each page
    ''' needs half the bytes of 32-bit ARGB. Page 1 must be loaded, because the size is read before
    ''' the loop's Try.
    ''' </summary>
    Private Sub ResizeImages()
        Dim ResizedImageWidth As Integer = CInt(Immagini(1).Image.Width * 0.7)
        Dim ResizedImageHigh As Integer = CInt(Immagini(1).Image.Height * 0.7)
        Dim PaginaCorrente As Integer
        PaginaCorrente = _pageCount

        'resizing image per evitare memory exception
        For i As Integer = 1 To PaginaCorrente
            Try
                If Not Immagini(i) Is Nothing Then
                    Using smallerBitmap As New Bitmap(ResizedImageWidth, ResizedImageHigh, System.Drawing.Imaging.PixelFormat.Format16bppRgb565)
                        Using g As Graphics = Graphics.FromImage(smallerBitmap)
                            g.Clear(Color.White)
                            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                            g.InterpolationMode = Drawing2D.InterpolationMode.High
                            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                            g.DrawImage(Immagini(i).Image, 0, 0, ResizedImageWidth, ResizedImageHigh)
                        End Using
                        ' The old image is disposed only after its replacement is set. The
                        ' replacement is a copy because smallerBitmap is disposed when its Using
                        ' block ends.
                        Dim oldImage As Image = Immagini(i).Image
                        Immagini(i).Image = New Bitmap(smallerBitmap)
                        oldImage.Dispose()
                    End Using
                End If
            Catch ex As OutOfMemoryException
                MessageBox.Show("Memoria insufficiente - pagina: " + CStr(i), "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As Exception
                MessageBox.Show("Errore durante il ridimensionamento - pagina: " + CStr(i) + " - " & ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next
    End Sub


    ''' <summary>
    ''' Like LoadPreviewImage, but it marks the second file as loaded, hides the labels for every
    ''' page, and uses the name without the "PDF" part.
    ''' </summary>
    Public Sub LoadAlternatePage(ByVal xpag As Short, ByVal xSfondo As Boolean)

        _isSecondFileLoaded = True

        Dim portraitImage As Boolean
        Dim PathSfondo As String
        Dim oBmp As Image = New Bitmap(1, 1)

        On Error GoTo ErrorHandler

        Label1.Visible = False
        Label2.Visible = False
        Label3.Visible = False

        portraitImage = False

        PathSfondo = My.Application.Info.DirectoryPath & "\PDF\" & AppState.DefaultPageLabel &
            AppState.ReportCaptionText & "" & CStr(xpag) & ".JPG"
        If Not xSfondo Then
            PathSfondo = My.Application.Info.DirectoryPath & "\PDF\" & AppState.DefaultPageLabel &
                AppState.ReportCaptionText & "" & CStr(xpag) & ".JPG"
        End If
        oBmp = Nothing
        If CodeValues.DataHelper.FileExists(PathSfondo) Then
            oBmp = Image.FromFile(PathSfondo)
            Immagini(xpag) = New PictureBox With {.Image = New Bitmap(oBmp)}
            oBmp.Dispose()
            portraitImage = True
        End If


        Exit Sub
ErrorHandler:
        MsgBoxOverrides.MsgBox("Errore DX:" & CStr(Err.Number) & " / " & Err.Description, MsgBoxStyle.Exclamation, "")

    End Sub


    ''' <summary>
    ''' Returns True whenever building the name succeeds; only an error there gives False.
    ''' </summary>
    Public Function ValidateFileName() As Boolean

        ValidateFileName = False
        On Error GoTo ErrorHandler

        Dim sImage As String

        Dim nl As Integer

        nl = Len(_baseFileName)
        sImage = Mid(_baseFileName, 1, nl) & ".pdf"

        Return True

ErrorHandler:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "")
        Return ValidateFileName
    End Function

    ''' <summary>
    ''' Stores the year plus one as text (2023 gives "2024") even when the year is rejected. Years
    ''' below 2014 get a message and False.
    ''' </summary>
    Public Function CheckVersion(ByVal annoVersione As Short) As Boolean
        Dim esito As Boolean = True
        _fileVersionText = (Val(CStr(annoVersione)) + 1).ToString("")
        If Val(CStr(annoVersione)) < 2014 Then
            MsgBoxOverrides.MsgBox("", MsgBoxStyle.Information, "")
            esito = False
        End If
        Return esito
    End Function

    ''' <summary>
    ''' Appends a page: increments _pageCount, then loads page xpag from a folder named by
    ''' _fileVersionText under the client and label parts of AppState. Below 2025 the file gets
    ''' ".JPG", so version "2024" and page 3 end in "2024\3.JPG"; otherwise the bare page number is
    ''' the file name.
    ''' </summary>
    Public Function AddPageImage(ByVal xpag As Short, Optional ByVal xSfondo As Boolean = False) As Boolean

        AddPageImage = True

        _pageCount = _pageCount + 1
        _isFirstFileLoaded = True

        Dim marcaIstruttoria As String
        Dim nDPI As Integer
        Dim TrovaPath As Boolean
        Dim PathSfondo As String
        Dim oBmp As New Bitmap(1, 1)

        On Error GoTo ErrorHandler

        If xpag = 1 Then
            Label1.Visible = False
            Label2.Visible = False
            Label3.Visible = False
        End If

        nDPI = 250

        Application.DoEvents()

        TrovaPath = False

        marcaIstruttoria = _fileVersionText

        If Val(marcaIstruttoria) < 2025 Then
            PathSfondo = AppState.ClientCode & AppState.ClientRegion & AppState.DefaultPageLabel & AppState.ReportCaptionText & marcaIstruttoria & "\" & CStr(xpag) & ".JPG"
        Else
            PathSfondo = AppState.ClientCode & AppState.ClientRegion & AppState.DefaultPageLabel & AppState.ReportCaptionText & marcaIstruttoria & "\" & CStr(xpag)
        End If

        ' The slot is created before the file check. On a missing file the count has still risen,
        ' the slot holds a PictureBox with no image, and the method returns False.
        Immagini(_pageCount) = New PictureBox()

        If File.Exists(PathSfondo) Then

            Dim original As Image = Image.FromFile(PathSfondo)
            ' Drawing with an explicit width and height makes the copy fill the bitmap whatever
            ' DPI the source file carries.
            Using bm As New Bitmap(original.Width, original.Height, Imaging.PixelFormat.Format32bppArgb)
                Using gr As Graphics = Graphics.FromImage(bm)
                    gr.DrawImage(original, 0, 0, bm.Width, bm.Height)
                End Using
                bm.MakeTransparent(System.Drawing.Color.White)

                ' Clone is needed because bm is disposed at the end of its Using block.
                Immagini(_pageCount).BackColor = Color.White
                'Stampa immagine trasparente 
                Immagini(_pageCount).Image = CType(bm.Clone(), Image)
            End Using

            original.Dispose()

            ' Forces a full garbage collection after each appended page.
            GC.Collect()

            TrovaPath = True

        Else

            MsgBoxOverrides.MsgBox("Path Immagine ancora non creata: " & PathSfondo, MsgBoxStyle.Critical, "")

            AddPageImage = False
        End If

        Exit Function

ErrorHandler:
        MsgBoxOverrides.MsgBox("Errore DX:" & CStr(Err.Number) & " / " & Err.Description, MsgBoxStyle.Exclamation, "")
        AddPageImage = False
        ' Resume Next continues after the failing statement, with the result already set to False.
        Resume Next
    End Function

    ''' <summary>
    ''' Replaces whatever mainPanel holds with a new scrolling panel holding page xpag's PictureBox;
    ''' an unloaded page makes the SizeMode line throw.
    ''' </summary>
    Public Sub ShowPage(ByVal xpag As Integer)

        Dim c As Panel

        For Each ctlItem As Control In mainPanel.Controls
            mainPanel.Controls.Remove(ctlItem)
            ' Clearing the children first detaches the page PictureBox, so disposing the old panel
            ' does not dispose a box still kept in Immagini.
            ctlItem.Controls.Clear()
            ctlItem.Dispose()
        Next

        ' AutoSize makes the box as large as its image, so the AutoScroll panel can scroll over
        ' the whole page.
        Immagini(xpag).SizeMode = PictureBoxSizeMode.AutoSize

        c = New Panel

        c.Location = New Point(0, 0)
        c.AutoScroll = True
        c.Controls.Add(Immagini(xpag))

        c.Dock = DockStyle.Fill

        mainPanel.Controls.Add(c)

        mainPanel.Refresh()

    End Sub

    Private Sub cmdUscita_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnUscita.Click
        Close()
    End Sub

    ''' <summary>
    ''' Paper size and margins are in hundredths of an inch. With the 827 x 1169 paper and 50
    ''' margins set by btnStampa_Click, the usable area is 727 x 1069.
    ''' </summary>
    Private Sub PD_AnteprimaLib_PrintPage(sender As Object, e As PrintPageEventArgs) Handles prvPrintDoc.PrintPage
        Dim currentImage As Image
        Dim availableWidth As Integer = e.PageSettings.PaperSize.Width _
               - (e.PageSettings.Margins.Left + e.PageSettings.Margins.Right)
        Dim availableHeight As Integer = e.PageSettings.PaperSize.Height - (e.PageSettings.Margins.Bottom +
                                        e.PageSettings.Margins.Top)

        currentImage = ControlTheming.AppUtilities.ResizeImage(Immagini(CInt(PaginaDOC)).Image, availableWidth, availableHeight)
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        e.Graphics.PixelOffsetMode = PixelOffsetMode.HighQuality
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
        e.Graphics.DrawImage(currentImage, e.MarginBounds.Left, e.MarginBounds.Top)
        ' Setting HasMorePages to True makes the print document raise this event again for the
        ' next page number.
        If PaginaDOC >= TotalePagineDOC Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
            PaginaDOC += 1
        End If
    End Sub

    ''' <summary>
    ''' After the print dialog is confirmed, prints pages 1 to 3 in portrait on A4-sized paper with
    ''' 50-hundredths margins. The counters are reset on each click.
    ''' </summary>
    Private Sub btnStampa_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnStampa.Click
        PaginaDOC = CStr(1)
        TotalePagineDOC = CStr(3)

        Dim printDlg As New PrintDialog
        Dim formatoPagina As New PaperSize("", 827, 1169)

        prvPrintDoc.DefaultPageSettings.PaperSize = formatoPagina
        prvPrintDoc.DefaultPageSettings.Margins.Top = 50
        prvPrintDoc.DefaultPageSettings.Margins.Bottom = 50
        prvPrintDoc.DefaultPageSettings.Margins.Left = 50
        prvPrintDoc.DefaultPageSettings.Margins.Right = 50
        prvPrintDoc.DefaultPageSettings.Landscape = False

        printDlg.Document = prvPrintDoc

        If printDlg.ShowDialog() = DialogResult.OK Then
            prvPrintDoc.Print()
        End If
    End Sub

    Private Sub btnPDF_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles PdfToolButton.Click
        Dim saveDlg As New SaveFileDialog

        ' The default name is DefaultFileName, an underscore, and characters 1–2, 4–5 and 7–10 of
        ' CurrentDateTimeText, skipping positions 3 and 6.
        saveDlg.FileName = AppState.DefaultFileName & "_" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        saveDlg.Filter = ""
        saveDlg.Title = "PDF"

        ' From here on any failure, including in the export, is reported in a message.
        On Error GoTo ErrorHandler

        Dim risultato As DialogResult = saveDlg.ShowDialog()

        If risultato = DialogResult.OK And saveDlg.FileName.Trim <> "" Then
            ' Exports the images without the ResizeImages step used by SavePages, then offers to
            ' open the file.
            If CsvSupport.ExcelExport.ExportPicturesToPdf(saveDlg.FileName, Immagini, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, Nothing) Then
                If MsgBoxOverrides.MsgBox("", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                    AmountTools.AppHelpers.OpenFileExternally(saveDlg.FileName, "")
                End If
            End If
        End If
        Exit Sub
ErrorHandler:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "")
    End Sub

    ''' <summary>
    ''' The Visible check stops value changes made before the form is shown from calling ShowPage.
    ''' </summary>
    Private Sub NUP_ValueChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles NUP_Pagina.ValueChanged
        If Me.Visible Then
            ShowPage(Convert.ToInt32(NUP_Pagina.Value))
        End If
    End Sub

    Private Sub PD_AnteprimaLib_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub PD_AnteprimaLib_MouseDown(ByVal eventSender As Object, ByVal eventArgs As Windows.Forms.MouseEventArgs) Handles Me.MouseDown
    End Sub

    ''' <summary>
    ''' The value is set while the range is still 1..1, and only then does the maximum widen to
    ''' _minPageNumber. Page 1 is shown directly, since the value may not change and so may not
    ''' raise ValueChanged.
    ''' </summary>
    Private Sub EU_AnteprimaDocuCliFisc_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        NUP_Pagina.Value = CDec(1)
        NUP_Pagina.Minimum = CDec(1)
        NUP_Pagina.Maximum = CDec(_minPageNumber)

        ShowPage(1)
    End Sub
End Class
End Namespace
