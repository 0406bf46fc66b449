' Handles the e-mail button of the print preview and writes single grid cells onto the printable
' document. ComposeEmail exports the preview images to a PDF. It reads sender and template
' settings from the first two data records, looks up the recipient address by RecordKey, and fills
' an EmailSenderForm with subject, body and attachments. It then shows that form modally, deletes
' the PDF and closes the preview. PrintCell reads position, style, width and format from one row
' of _gridCells, then sets the text on _printableDocument. It also adds an entry to Annotations,
' which ComposeEmail passes to the PDF export.
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO

Namespace ReportPrinting2
Partial Class PrintPreviewForm
    Inherits Form

#Region "Variabili"

#End Region

#Region "Gestione Finestra"

    ''' <summary>
    ''' Nothing happens unless the PDF export succeeds, and in that case the preview form stays
    ''' open.
    ''' </summary>
    Private Sub ComposeEmail(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendEmail.Click
        Dim sTemp$ = ""
        ' The three checks are independent, so the last matching DocumentType decides which extra
        ' field is used; if none matches or the field is empty, ClientNote is used.
        If DocumentType = Resources2.StringTable.GetString2(54278) Then sTemp = FirstSource
        If DocumentType = Resources2.StringTable.GetString2(54286) Then sTemp = BankName
        If DocumentType = Resources2.StringTable.GetString2(50548) Or DocumentType = Resources2.StringTable.GetString2(50566) Then sTemp = PathForCodeThree

        If sTemp = "" Then sTemp = SessionState.AppState.ClientNote
        sTemp = Trim(sTemp)
        ' Six different table strings are each replaced by the same string that joins the parts of
        ' stemp8 below, so sTemp can be placed inside that file name.
        sTemp = Replace(sTemp, Resources2.StringTable.GetString2(666), Resources2.StringTable.GetString2(1308))
        sTemp = Replace(sTemp, Resources2.StringTable.GetString2(1202), Resources2.StringTable.GetString2(1308))
        sTemp = Replace(sTemp, Resources2.StringTable.GetString2(584), Resources2.StringTable.GetString2(1308))
        sTemp = Replace(sTemp, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(1308))
        sTemp = Replace(sTemp, Resources2.StringTable.GetString2(103478), Resources2.StringTable.GetString2(1308))
        sTemp = Replace(sTemp, Resources2.StringTable.GetString2(31402), Resources2.StringTable.GetString2(1308))

        Dim sSalvatoIn$ = Resources2.StringTable.GetString2(113250) & Category
        Dim pg0 As Boolean = True
        Dim oCol As Windows.Thickness = New Windows.Thickness(0.2, 0.2, 0, 0.2)

        ' stemp8 is the PDF path: LicenseOwner and DefaultFileName followed by document type,
        ' saved-in text, BaseAddress and sTemp joined by table string 1308 and ended by table
        ' string 352618; it is the first attachment and is deleted after the dialog closes.
        Dim stemp8$ = SessionState.AppState.LicenseOwner & SessionState.AppState.DefaultFileName & Resources2.StringTable.GetString2(1308) & Trim(DocumentType) & Resources2.StringTable.GetString2(1308) & sSalvatoIn & Resources2.StringTable.GetString2(1308) & Trim(BaseAddress) & Resources2.StringTable.GetString2(1308) & sTemp & Resources2.StringTable.GetString2(352618)

        If CsvSupport.ExcelExport.ExportImagesToPdf(stemp8, _printableDocument.pubImages, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, oCol, pg0, Annotations) = True Then

            ' The batch runs before sx_Go so the settings can be read from record 1 and then
            ' record 2.
            Data.BatchRunner.RunUnorderedBatch("", True)

            Dim iNum% = 1

            ' Anagrafica destinatario
            sx_Go(iNum)
            Dim stemp80$ = sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
            Dim sSub15$ = sx_GetString(Resources2.StringTable.GetString2(154096)).Trim
            Dim sSaluti15$ = sx_GetString(Resources2.StringTable.GetString2(426042)).Trim
            Dim stemp82$ = sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
            Dim strTemplateEmailBody15$ = sx_GetString(Resources2.StringTable.GetString2(426052)).Trim
            Dim strTemplateEmailSubject15$ = sx_GetString(Resources2.StringTable.GetString2(426090)).Trim
            Dim stemp88$ = sx_GetString(Resources2.StringTable.GetString2(426070)).Trim
            Dim sServerSMTP$ = CodeValues.DataHelper.DecodeFiscalCode(stemp88, False)
            sServerSMTP = Trim(sServerSMTP)

            ' Testo messaggio
            sx_Go(2)
            Dim sUsaTemplate15$ = sx_GetString(Resources2.StringTable.GetString2(426134)).Trim
            Dim sBody15$ = sx_GetString(Resources2.StringTable.GetString2(402540)).Trim

            ' All settings are already copied into locals, so the records can be closed before the
            ' recipient lookup.
            sx_CloseAll()

            ' Email destinatario
            Dim sDestinatarioEmail$ = ""

            ' If sx_Seek finds no record for RecordKey, sDestinatarioEmail stays empty and the To
            ' field is left blank.
            Data.BatchRunner.RunOrderedPageBatch("", True)

            ' Controlliamo l'email del cliente
            If sx_Seek(RecordKey) Then
                sDestinatarioEmail = sx_GetString(Resources2.StringTable.GetString2(132118)).Trim
            End If

            sx_Close()

            ' cEmail and fSE refer to the same form instance, and SetData runs before any of its
            ' fields are assigned here.
            Dim cEmail As New EmailSender.EmailSenderForm
            Dim fSE As EmailSender.EmailSenderForm = cEmail
            fSE.SetData()
            Dim strTemp$
            If UseBodyFile = True Then
                ' The body file path joins ClientCode, ClientRegion and SpacerTwenty with a table
                ' string; File.ReadAllText throws if the file is missing, and nothing here catches
                ' it.
                Dim sFileTXT$ = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(771844)
                Dim strTELatex$ = File.ReadAllText(sFileTXT)
                ' Corpo
                fSE.textBody.Text = ReplaceTokens(RecordKey, strTELatex)
            Else
                ' strTemp starts as BaseAddress, and the field for the matching DocumentType is
                ' appended after table string 666 only when that field is not blank.
                strTemp = BaseAddress
                If DocumentType = Resources2.StringTable.GetString2(54278) Then
                    If Trim(FirstSource) <> "" Then strTemp = strTemp & Resources2.StringTable.GetString2(666) & Trim(FirstSource)
                End If
                If DocumentType = Resources2.StringTable.GetString2(54286) Then
                    If Trim(BankName) <> "" Then strTemp = strTemp & Resources2.StringTable.GetString2(666) & Trim(BankName)
                End If
                If DocumentType = Resources2.StringTable.GetString2(50548) Then
                    If Trim(PathForCodeThree) <> "" Then strTemp = strTemp & Resources2.StringTable.GetString2(666) & Trim(PathForCodeThree)
                End If
                If DocumentType = Resources2.StringTable.GetString2(50566) Then
                    If Trim(PathForCodeThree) <> "" Then strTemp = strTemp & Resources2.StringTable.GetString2(666) & Trim(PathForCodeThree)
                End If
                If DocumentType = Resources2.StringTable.GetString2(55262) Or DocumentType = Resources2.StringTable.GetString2(55270) Then
                    If Trim(SessionState.AppState.ClientNote) <> "" Then strTemp = strTemp & Resources2.StringTable.GetString2(666) & SessionState.AppState.ClientNote
                End If
            End If

            Dim s1$ = sBody15
            ' Only the first case-insensitive match is replaced, and the token is taken as 14
            ' characters long. Example: s1 is 30 characters with a match at 5. left keeps
            ' characters 1-4, x is 25, and riplace is Mid of the space-padded text from position
            ' 19.
            Dim posizione% = InStr(1, s1, Resources2.StringTable.GetString2(929188), vbTextCompare)
            If posizione > 0 Then
                Dim left As String = Mid(s1, 1, posizione - 1)
                Dim riplace As String = ""
                Dim daSostituire As String = Trim(strTemp)
                Dim x As Integer = Len(s1) - posizione
                If x > 0 Then riplace = Mid(s1 + Space(1), posizione + 14, x)
                s1 = left & daSostituire & riplace
            End If
            sBody15 = s1

            s1 = sBody15
            ' Same replacement with Address, and the token is taken as 15 characters long.
            posizione = InStr(1, s1, Resources2.StringTable.GetString2(929220), vbTextCompare)
            If posizione > 0 Then
                Dim left As String = Mid(s1, 1, posizione - 1)
                Dim riplace As String = ""
                Dim daSostituire As String = Trim(Address)
                Dim x As Integer = Len(s1) - posizione
                If x > 0 Then riplace = Mid(s1 + Space(1), posizione + 15, x)
                s1 = left & daSostituire & riplace
            End If
            sBody15 = s1

            s1 = sBody15
            ' Same replacement with Department, again skipping 15 characters after the match.
            posizione = InStr(1, s1, Resources2.StringTable.GetString2(929254), vbTextCompare)
            If posizione > 0 Then
                Dim left As String = Mid(s1, 1, posizione - 1)
                Dim riplace As String = ""
                Dim daSostituire As String = Trim(Department)
                Dim x As Integer = Len(s1) - posizione
                If x > 0 Then riplace = Mid(s1 + Space(1), posizione + 15, x)
                s1 = left & daSostituire & riplace
            End If
            sBody15 = s1

            ' The substituted text from record 2 becomes the subject line, not the body.
            fSE.textSubject.Text = sBody15

            ' The same record 1 value fills the CC, sender name and sender e-mail fields.
            fSE.txtCC.Text = stemp82
            fSE.textSenderName.Text = stemp82
            fSE.textSenderEmail.Text = stemp82

            ' Aggiorniamo il corpo del messaggio con alcuni campi sostituiti...

            s1 = fSE.textBody.Text
            ' The same three replacements run on the body text, which comes from the body file or
            ' from whatever SetData left in it.
            posizione = InStr(1, s1, Resources2.StringTable.GetString2(929188), vbTextCompare)
            If posizione > 0 Then
                Dim left As String = Mid(s1, 1, posizione - 1)
                Dim riplace As String = ""
                Dim daSostituire As String = Trim(strTemp)
                Dim x As Integer = Len(s1) - posizione
                If x > 0 Then riplace = Mid(s1 + Space(1), posizione + 14, x)
                s1 = left & daSostituire & riplace
            End If
            fSE.textBody.Text = s1

            s1 = fSE.textBody.Text
            posizione = InStr(1, s1, Resources2.StringTable.GetString2(929220), vbTextCompare)
            If posizione > 0 Then
                Dim left As String = Mid(s1, 1, posizione - 1)
                Dim riplace As String = ""
                Dim daSostituire As String = Trim(Address)
                Dim x As Integer = Len(s1) - posizione
                If x > 0 Then riplace = Mid(s1 + Space(1), posizione + 15, x)
                s1 = left & daSostituire & riplace
            End If
            fSE.textBody.Text = s1

            s1 = fSE.textBody.Text
            posizione = InStr(1, s1, Resources2.StringTable.GetString2(929254), vbTextCompare)
            If posizione > 0 Then
                Dim left As String = Mid(s1, 1, posizione - 1)
                Dim riplace As String = ""
                Dim daSostituire As String = Trim(Department)
                Dim x As Integer = Len(s1) - posizione
                If x > 0 Then riplace = Mid(s1 + Space(1), posizione + 15, x)
                s1 = left & daSostituire & riplace
            End If
            fSE.textBody.Text = s1

            ' Testo template email
            If sUsaTemplate15 <> Resources2.StringTable.GetString2(360) Then
                fSE.textBody.Text = Resources2.StringTable.GetString2(929288) & Department & Resources2.StringTable.GetString2(929108) & strTemp & Resources2.StringTable.GetString2(59834) & Address & Resources2.StringTable.GetString2(929358) & stemp80 & Resources2.StringTable.GetString2(929358) & fSE.textBody.Text

                If sBody15 = "" Then
                    fSE.textSubject.Text = Resources2.StringTable.GetString2(929092) & Department & Resources2.StringTable.GetString2(929108) & strTemp & Resources2.StringTable.GetString2(59834) & Address
                End If
            End If

            ' The generated PDF is always the first attachment; the extra attachment, when not
            ' blank, is added after LoadTemplate.
            fSE.listAttachments.Items.Clear()
            fSE.listAttachments.Items.Add(stemp8)
            fSE.textToEmail.Text = sDestinatarioEmail
            fSE.textSMTPServer.Text = strTemplateEmailBody15

            fSE.helpFatturazione.Visible = True
            fSE.IsToEmailEnabled = True
            If UseBodyFile = True Then fSE.LoadTemplate()

            If ExtraAttachmentPath.Trim <> "" Then fSE.listAttachments.Items.Add(ExtraAttachmentPath)
            ' ShowDialog blocks until the user closes the e-mail form, so the PDF is not deleted
            ' while it may still be sent.
            cEmail.ShowDialog()
            cEmail.Dispose()

            Try
                ' Any error while deleting is swallowed, so the preview still closes even if the
                ' PDF cannot be removed.
                If Dir(stemp8, vbNormal) <> "" Then File.Delete(stemp8)
            Catch ex As Exception

            End Try

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' x1 selects a row of _gridCells whose columns hold Y (1), X (2), width (3), font size (4),
    ''' print flag (5), bold (6), font choice (7) and number format (8). s1 is copied into k, so the
    ''' caller's string is not changed. When sy equals table string 514 the grid coordinates are
    ''' used; otherwise Val(sy) and Val(sx) are used, which give 0 for text that is not numeric.
    ''' </summary>
    Private Sub PrintCell(ByRef s1$, ByRef x1%, Optional ByVal sy$ = "XXX", Optional ByVal sx$ = "XXX")
        ' Scrive sul pdf
        Dim iSpazi%, xSpazi% : Dim l4&, l6&, l2&, k$, sFont$ : Dim iPuntoCarattere As Short = 12

        iPuntoCarattere = 12
        Dim bBold As Boolean = False

        k = s1

        ' Rows whose flag column is not 1 print nothing and add no annotation.
        If Val(_gridCells(x1, 5)) = 1 Then

            With _printableDocument

                If sy = Resources2.StringTable.GetString2(514) Then
                    .CurrentY = Val(_gridCells(x1, 1))
                    .CurrentX = Val(_gridCells(x1, 2))
                    l6 = Val(_gridCells(x1, 1)) ' Riga
                    l4 = Val(_gridCells(x1, 2)) ' Colonna
                Else
                    .CurrentY = Val(sy)
                    .CurrentX = Val(sx)
                    l6 = Val(sy) ' Riga
                    l4 = Val(sx) ' Colonna
                End If

                ' Sposta
                If _lockedX > 0 Then
                    l4 = l4
                    .CurrentX = l4
                End If
                If _columnIndex > 0 Then
                    l6 = l6
                    .CurrentY = l6
                End If

                ' Grassetto
                If Val(_gridCells(x1, 6)) = 1 Then
                    .Font = FontChangeBold(.Font, CBool(_gridCells(x1, 6)))
                    bBold = True
                Else
                    .Font = FontChangeBold(.Font, False)
                End If
                ' Dimensione carattere
                If _gridCells(x1, 4) <> "" And Val(_gridCells(x1, 4)) > 5 Then
                    .Font = FontChangeSize(.Font, CSng(Val(_gridCells(x1, 4))))
                    iPuntoCarattere = Val(_gridCells(x1, 4))
                End If
                ' Tipo carattere
                Select Case Val(_gridCells(x1, 7))
                    Case 1 : sFont = Resources2.StringTable.GetString2(26250)
                    Case 2 : sFont = Resources2.StringTable.GetString2(26478)
                    Case 3 : sFont = Resources2.StringTable.GetString2(63874)
                    Case 4 : sFont = Resources2.StringTable.GetString2(76868)
                    Case 5 : sFont = Resources2.StringTable.GetString2(76888)
                    Case 6 : sFont = Resources2.StringTable.GetString2(14926)
                    Case 7 : sFont = Resources2.StringTable.GetString2(76904)
                    Case 8 : sFont = Resources2.StringTable.GetString2(16392)
                    Case 9 : sFont = Resources2.StringTable.GetString2(76922)
                    Case 10 : sFont = Resources2.StringTable.GetString2(76956)
                    Case 11 : sFont = Resources2.StringTable.GetString2(63258)
                    Case Else : sFont = Resources2.StringTable.GetString2(26250)
                End Select

                ' Imposta il tipo di carattere
                Dim oFS As FontStyle = FontStyle.Regular
                If bBold = True Then oFS = FontStyle.Bold

                ' This new Font replaces the ones built by FontChangeBold and FontChangeSize, so
                ' only bBold and iPuntoCarattere carry their effect forward.
                .Font = New Font(sFont, iPuntoCarattere, oFS)

                ' Controlliamo se dobbiamo formattare il campo
                Dim sTemp$ = _gridCells(x1, 8).Trim

                If sTemp <> "" Then
                    iSpazi = Val(_gridCells(x1, 3))


                    ' La variabile non è stata iniziaizzata
                    If k Is Nothing Then
                        ' An unset text becomes spaces of the cell width, so the Trim calls below
                        ' do not fail.
                        k = Space(iSpazi)
                    End If

                    ' Formattazione ZEROS
                    If sTemp.Contains(Resources2.StringTable.GetString2(210540)) = True Then sTemp = Resources2.StringTable.GetString2(1490)

                    ' Formattazione con la stringa numerica
                    If k.Trim <> "" And AmountTools.AppHelpers.IsFormattedCode(k) Then
                        k = Val(Formatting.AmountFormatter.NormalizeDecimalText(k)).ToString(sTemp)
                    End If

                    ' Giustificazione per numeri
                    k = RSet(k, iSpazi)
                    l2 = 0
                    xSpazi = CInt(.CurrentX)
                    ' With l2 at 0, this step only turns CurrentX into a whole number.
                    Dim lRet% = xSpazi + l2
                    .CurrentX = lRet
                Else
                    ' Aggiungiamo gli spazi finali in funzione della lunghezza
                    If Val(_gridCells(x1, 3)) > 0 Then
                        k = Mid(k & Space(Val(_gridCells(x1, 3))), 1, Val(_gridCells(x1, 3)))
                    Else
                        k = ""
                    End If
                End If

                ' Scriviamo il testo
                If k.Trim <> "" Then
                    ' Il testo viene sempre scritto in alto a sinistra
                    .CurrentX = CInt(.CurrentX * _scaleY)
                    .CurrentY = CInt(.CurrentY * _scaleX)

                    .setText(k)

                    ' Annotation positions use the unscaled l6 and l4: with l6 100 and l4 50 the
                    ' entry gets iRiga 180 and iColonna 100.
                    If Not (Annotations Is Nothing) Then
                        Dim xTesto As New classTestoPDF

                        xTesto.sTesto = k
                        xTesto.iRiga = l6 * 1.8
                        xTesto.iColonna = l4 * 2
                        Annotations.Add(xTesto)
                    End If
                End If

            End With

        End If

    End Sub

#End Region

End Class
End Namespace
