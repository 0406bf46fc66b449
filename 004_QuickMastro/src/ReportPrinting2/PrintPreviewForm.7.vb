' Handles the two buttons of the print preview form: closing, and saving the previewed pages as a
' PDF. Closing sets AppState.cancellato before closing the form. Saving first builds a suggested
' file name from the document type, Category, one AppState field chosen by Category, and several
' form values. It then asks the user for a path and paints each page image onto a white bitmap. If
' a path was chosen, it exports the pages to PDF, places any ExtraAttachmentPath file next to the
' PDF, and offers to open the results.
Option Explicit On

Imports System.ComponentModel
Imports QuickMastro
Imports SessionState
Imports Activation
Imports CsvSupport
Imports AmountTools

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    Private Sub OnCloseClicked(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' The flag is set before Close, so it already holds True while the form is closing.
        AppState.cancellato = True
        Me.Close()
    End Sub

    Private Sub OnSaveClicked(sender As Object, e As EventArgs) Handles PdfButton.Click

        ' When this call returns False, the handler exits before any name, dialog or file is
        ' produced.
        If Not LicenseChecks.IsFieldEditable("Stai per generare un formato PDF: procedere?", False) Then Exit Sub

        Dim bodycenterblock As String
        Dim nbase As String
        Dim nbase1 As String
        Dim DescrStampGen As String = ""
        Dim Titolo As String


        ' DescrStampGen takes its value from a different field for each of PRV, FTA, and FTD/FTI.
        If DocumentType = "PRV" Then DescrStampGen = FirstSource
        If DocumentType = "FTA" Then DescrStampGen = BankName
        If DocumentType = "FTD" Or DocumentType = "FTI" Then DescrStampGen = PathForCodeThree


        ' This fallback applies both to other document types and to a matched type whose field was
        ' empty.
        If DescrStampGen = "" Then DescrStampGen = AppState.ClientNote
        DescrStampGen = Trim(DescrStampGen)

        ' Category is appended with no separator, so Category 3 gives "Numero scheda3".
        bodycenterblock = "Numero scheda" & Category

        ' This default name stays in use when Category is not 1 to 4, or when the chosen AppState
        ' field matches none of the five strings below.
        nbase1 = AppState.DefaultFileName & "-" & bodycenterblock & "-" & Trim(DocumentType) & "-" & Trim(BaseAddress) & "-" & DescrStampGen


        ' nbase is Address with double quotes removed, and only the "Tessera laboratorio" layouts
        ' use it.
        nbase = Replace(Address, Chr(34), "")

        ' Category only selects which AppState field is compared: TaxRegistration, LicenseTag,
        ' SerialNumber or ExpiryText. The five string tests and the layouts they build are the
        ' same in every case.
        Select Case Category
            Case 1
                If AppState.TaxRegistration = "Provvisoria" Then nbase1 = AppState.DefaultFileName & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.TaxRegistration = "Ordine" Then nbase1 = Trim(LeadingText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.TaxRegistration = "Documento di trasporto" Then nbase1 = Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.TaxRegistration = "Fattura" Then nbase1 = Trim(HeaderText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.TaxRegistration = "Tessera laboratorio" Then
                    ' Unlike the other layouts, there is no dash between DocumentType and
                    ' bodycenterblock, and nbase is appended. AppendSuffix and ApplyReplacements
                    ' are fields and are never cleared in this method, so a True set here is still
                    ' True after this call.
                    nbase1 = Trim(DocumentType) & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen & "-" & nbase
                    AppendSuffix = True
                    ApplyReplacements = True
                End If

            Case 2
                If AppState.LicenseTag = "Provvisoria" Then nbase1 = AppState.DefaultFileName & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.LicenseTag = "Ordine" Then nbase1 = Trim(LeadingText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.LicenseTag = "Documento di trasporto" Then nbase1 = Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.LicenseTag = "Fattura" Then nbase1 = Trim(HeaderText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.LicenseTag = "Tessera laboratorio" Then
                    nbase1 = Trim(DocumentType) & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen & "-" & nbase
                    AppendSuffix = True
                    ApplyReplacements = True
                End If
            Case 3
                If AppState.SerialNumber = "Provvisoria" Then nbase1 = AppState.DefaultFileName & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.SerialNumber = "Ordine" Then nbase1 = Trim(LeadingText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.SerialNumber = "Documento di trasporto" Then nbase1 = Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.SerialNumber = "Fattura" Then nbase1 = Trim(HeaderText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.SerialNumber = "Tessera laboratorio" Then
                    nbase1 = Trim(DocumentType) & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen & "-" & nbase
                    AppendSuffix = True
                    ApplyReplacements = True
                End If
            Case 4
                If AppState.ExpiryText = "Provvisoria" Then nbase1 = AppState.DefaultFileName & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.ExpiryText = "Ordine" Then nbase1 = Trim(LeadingText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.ExpiryText = "Documento di trasporto" Then nbase1 = Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.ExpiryText = "Fattura" Then nbase1 = Trim(HeaderText) & "-" & Trim(DocumentType) & "-" & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen
                If AppState.ExpiryText = "Tessera laboratorio" Then
                    nbase1 = Trim(DocumentType) & bodycenterblock & "-" & Trim(BaseAddress) & "-" & DescrStampGen & "-" & nbase
                    AppendSuffix = True
                    ApplyReplacements = True
                End If
        End Select


        ' When AppendSuffix is set, the trimmed HeaderText is added as the last part of the name.
        If AppendSuffix Then nbase1 = nbase1 & "-" & Trim(HeaderText)

        If ApplyReplacements Then
            ' CRLF is replaced before a lone LF so that each line break becomes one dash rather
            ' than two; "A" CRLF "B" gives "A-B". A lone CR is left unchanged.
            Titolo = Replace(Code, Chr(13) & Chr(10), "-")
            Titolo = Replace(Titolo, Chr(10), "-")

            nbase1 = nbase1 & "-" & Trim(Titolo)

        End If

        ' The finished name passes through StripSpecialCharacters before it is offered as the
        ' dialog's default file name.
        nbase1 = StripSpecialCharacters(nbase1)

        ' margin and smallFont are only passed to ExportImagesToPdf below.
        Dim margin As New System.Windows.Thickness(0.2, 0.2, 0, 0.2)
        Dim smallFont As Boolean = True
        ' A SaveFileDialog to get the file name
        Dim saveFileDialog1 As New SaveFileDialog()
        Dim result1 As DialogResult

        Try
            saveFileDialog1.DefaultExt = "PDF file (*.pdf)|*.pdf"
            saveFileDialog1.Filter = "PDF file (*.pdf)|*.pdf"
            saveFileDialog1.FileName = nbase1

            result1 = saveFileDialog1.ShowDialog(Me)
        Catch ex As Exception
            ' Clearing FileName makes the check before export fail. result1 also keeps its default
            ' value, which is not OK.
            MsgBoxOverrides.MsgBox(ex.Message, vbCritical, "Attezione")
            saveFileDialog1.FileName = ""

        End Try

        Dim d As Integer

        d = 0

        ' This loop runs whether or not the user chose a file. Each non-null page is drawn onto a
        ' same-sized bitmap first cleared to white, so transparent areas become white in the
        ' output.
        For Each oImage As Image In _printableDocument.pubImages
            If Not oImage Is Nothing Then
                Dim bmp1 As New Bitmap(oImage.Width, oImage.Height)

                Using gr As Graphics = Graphics.FromImage(bmp1)

                    gr.Clear(Color.White)

                    gr.DrawImage(oImage, 0, 0, oImage.Width, oImage.Height)
                End Using
                ' d is incremented before the store, so the nth non-null image is written to index
                ' n of pubImages.
                d = d + 1
                _printableDocument.pubImages(d) = bmp1
            End If
        Next


        ' Export happens only when the dialog returned OK and the chosen name is not blank.
        If result1 = DialogResult.OK And saveFileDialog1.FileName.Trim <> "" Then
            ' The attachment handling and the open prompt run only when this export returns True.
            If ExcelExport.ExportImagesToPdf(saveFileDialog1.FileName, _printableDocument.pubImages, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, margin, smallFont, Annotations) Then
                Dim ImgFileDest As String = ""

                If ExtraAttachmentPath <> "" Then
                    Dim pathDest As String = System.IO.Path.GetDirectoryName(saveFileDialog1.FileName)

                    ' The attachment is named after the PDF plus its own file name, in the same
                    ' folder; for example, C:\out\Rep.pdf with mail.txt gives C:\out\Rep-mail.txt.
                    ImgFileDest = pathDest & ChrW(92) & System.IO.Path.GetFileNameWithoutExtension(saveFileDialog1.FileName) & "-" & System.IO.Path.GetFileName(ExtraAttachmentPath)

                    ' The extension test is case-insensitive. Mail files are not copied; instead,
                    ' SetPrintOptionsAndSave is called with a destination ending in .pdf.
                    If ExtraAttachmentPath.ToUpper.EndsWith(".EML") Or ExtraAttachmentPath.ToUpper.EndsWith(".MSG") Then
                        ImgFileDest = pathDest & ChrW(92) & System.IO.Path.GetFileNameWithoutExtension(saveFileDialog1.FileName) & "-" & System.IO.Path.GetFileNameWithoutExtension(ExtraAttachmentPath) & ".pdf"

                        Dim maggiori As Boolean = False

                        ' The maggiori flag passed on is True only when ReplaceMode is exactly
                        ' "N".
                        If ReplaceMode = "N" Then maggiori = True

                        ExcelExport.SetPrintOptionsAndSave(ExtraAttachmentPath, ImgFileDest, maggiori, 1, 0)

                    Else
                        ' File.Copy with the overwrite argument replaces the destination if it
                        ' already exists.
                        System.IO.File.Copy(ExtraAttachmentPath, ImgFileDest, True)
                    End If
                End If

                ' The No button is the default, so pressing Enter leaves the files unopened.
                If MsgBoxOverrides.MsgBox("Generato correttamente il file PDF: vuoi aprirlo?", vbYesNo + vbQuestion + vbDefaultButton2) = vbYes Then
                    AppHelpers.OpenFileExternally(saveFileDialog1.FileName, "")
                    ' ImgFileDest is set whenever ExtraAttachmentPath is not empty, so the
                    ' attachment copy or its converted PDF is opened together with the main PDF.
                    If ExtraAttachmentPath <> "" Then AppHelpers.OpenFileExternally(ImgFileDest, "")
                End If
            End If
        End If
    End Sub

End Class
End Namespace
