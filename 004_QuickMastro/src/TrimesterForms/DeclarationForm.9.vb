' Renders a declaration as page images and shows them in a print-preview dialog. PrintDeclaration
' first fills a front-page image with the form's text boxes at fixed pixel positions. It then
' walks two period code strings, 12 positions of _codeFormatA and then 5 of _codeFormatB, and adds
' one page for each marked position, filled from the fields and grid returned by
' ReadVpFields/GetVpGrid or ReadTrimFields/GetTrimGrid. Amounts on those pages go through
' DrawAmount. All pages are stored in the preview form's aBMPDoc array before the page count and
' file name are set and the preview is built and shown modally.
Imports Resources2

Namespace TrimesterForms
Partial Friend Class DeclarationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps must run in this order. Pages are drawn and stored first, then PageCount and
    ''' FileName are set, and only then is BuildPreviewImage called. The preview form is disposed
    ''' only after its modal dialog closes.
    ''' </summary>
    Private Sub PrintDeclaration()
        Dim stampa As New FullPrintsForms.PrintPreviewForm
        Dim NomePDF As String

        stampa.IsImagePreview = True
        With stampa.PB_Stampa

            Dim cpi As Bitmap
            Try
                ' Copying into a new Bitmap inside Using releases the loaded Image, and the file
                ' Image.FromFile keeps open, at once, while cpi stays usable. On any failure the
                ' user sees the message and a 1×1 bitmap is used instead, so the drawing calls
                ' below still run but show nothing.
                Using img As Image = Image.FromFile(SessionState.AppState.ConfirmDialogTitle)
                    cpi = New Bitmap(img)
                End Using
            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                cpi = New Bitmap(1, 1)
            End Try
            ' The variable gr is reused later for every module page. This first Graphics is
            ' disposed once the optional watermark is drawn.
            Dim gr As Graphics = Graphics.FromImage(cpi)
            gr.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            gr.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            gr.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            Dim dx As Integer
            Dim dy As Integer
            ' Worked value: dy is still 0, so dy = 0 is True, and CInt(True) is -1 in VB. So dx is
            ' -1 and every x coordinate below moves one pixel left, while y is unchanged.
            dx = CInt(dy = 0)
            Dim Codice_Fiscale_soggetto_che_effettua_le_liquidazioni As String = FormatText(txtCodFiscaleContrib.Text, -1)
            Dim Inizio_Anno_della_presentazione As String = FormatText(txtAnnoImposta.Text, 4)

            Dim Partita_Iva_Riferita_al_contribuente As String = FormatText(txtPartitaIVAContrib.Text, 11)

            Dim Partita_Iva_Riferita_al_soggetto_Controllante As String = FormatText(txtPartitaIVAControllante.Text, 11)

            Dim Ultimo_Mese_Di_Liquidazione As String = FormatText(txtUltimoMese.Text, -1)
            Dim Liquidazioni_Del_Gruppo As String = FormatText(txtLiqDelGruppo.Text, 1)
            Dim Codice_Fiscale_Del_Dichiarante As String = FormatText(txtCodFiscaleDichiarante.Text, -1)
            Dim Codice_Carica As String = FormatText(txtCodCaricaDic.Text, -1)
            Dim Codice_Fiscale_Società_Dichiarante As String = FormatText(txtCodFiscSocDichiarante.Text, 11)


            Dim Codice_Fiscale_intermediario As String = FormatText(txtCodFiscaleIntermediario.Text, 16)
            Dim Data_dell_impegno As String = FormatText(txtDataImpegno.Text, -1)
            ' The date is blanked to 10 spaces only when all three hold. The test reads the raw
            ' trimmed text box, not the formatted intermediary code.
            If RB_PredContrib.Checked And txtCodFiscaleIntermediario.Text.Trim = "" And Not chkFirmaInterm.Checked Then
                Data_dell_impegno = Space(10)
            End If
            ' The replacement runs after the optional blanking, so it applies to both the typed
            ' date and the blank one.
            Data_dell_impegno = Replace(Data_dell_impegno, StringTable.GetString2(666), StringTable.GetString2(480))

            Dim Quadro_2 As String = StringTable.GetString2(480)
            ' Quadro_2 keeps its default only when the formatted intermediary code is exactly the
            ' empty string. Any other value picks one of two marks, depending on RB_PredContrib.
            Select Case Codice_Fiscale_intermediario
                Case ""
                Case Else
                    Select Case RB_PredContrib.Checked
                        Case True
                            Quadro_2 = StringTable.GetString2(16796)
                        Case Else
                            Quadro_2 = StringTable.GetString2(16802)
                    End Select
            End Select

            ' Every front-page field uses size 22 and the font name from entry 76956. Coordinates
            ' are pixels on the loaded front-page image, so a different image size would misplace
            ' them.
            stampa.DrawVerticalText(gr, 565 + dx, 70 + dy, Codice_Fiscale_soggetto_che_effettua_le_liquidazioni, 22, StringTable.GetString2(76956))
            stampa.DrawVerticalText(gr, 370 + dx, 280 + dy, Inizio_Anno_della_presentazione, 22, StringTable.GetString2(76956))

            stampa.DrawVerticalText(gr, 450 + dx, 365 + dy, Partita_Iva_Riferita_al_contribuente, 22, StringTable.GetString2(76956))

            stampa.DrawVerticalText(gr, 450 + dx, 420 + dy, Partita_Iva_Riferita_al_soggetto_Controllante, 22, StringTable.GetString2(76956))
            stampa.DrawVerticalText(gr, 990 + dx, 420 + dy, Ultimo_Mese_Di_Liquidazione, 22, StringTable.GetString2(76956))
            stampa.DrawTextMeasureHeight(gr, 1260 + dx, 420 + dy, Liquidazioni_Del_Gruppo, 22, StringTable.GetString2(76956))
            stampa.DrawVerticalText(gr, 400 + dx, 510 + dy, Codice_Fiscale_Del_Dichiarante, 22, StringTable.GetString2(76956))
            stampa.DrawTextMeasureHeight(gr, 1260 + dx, 510 + dy, Codice_Carica, 22, StringTable.GetString2(76956))

            stampa.DrawVerticalText(gr, 400 + dx, 565 + dy, Codice_Fiscale_Società_Dichiarante, 22, StringTable.GetString2(76956))

            stampa.DrawTextMeasureHeight(gr, 640 + dx, 650 + dy, "", 22, StringTable.GetString2(76956))

            stampa.DrawVerticalText(gr, 470 + dx, 710 + dy, Codice_Fiscale_intermediario, 22, StringTable.GetString2(76956))
            stampa.DrawTextMeasureHeight(gr, 430 + dx, 770 + dy, Quadro_2, 22, StringTable.GetString2(76956)) 'firma intermediario delegante

            stampa.DrawTextMeasureHeight(gr, 375 + dx, 885 + dy, Data_dell_impegno, 22, StringTable.GetString2(76956))
            stampa.DrawTextMeasureHeight(gr, 820 + dx, 885 + dy, StringTable.GetString2(480), 22, StringTable.GetString2(76956))


            ' ReDim drops any earlier pages and gives slots 0 to 15. Slot 0 is never filled, the
            ' front page takes slot 1 and module pages follow from slot 2.
            ReDim stampa.aBMPDoc(15)

            ' The array holds a reference to cpi, so the watermark drawn through gr after this
            ' assignment still appears on the stored page.
            stampa.aBMPDoc(1) = cpi

            ' The watermark is drawn only for one license document type. Rotating by 45 degrees
            ' and then by -45 returns gr to its unrotated state. The 20 leading spaces push the
            ' text along the slanted baseline away from (50, 50).
            If Activation.LicenseChecks.DocumentType = StringTable.GetString2(690) Then
                gr.RotateTransform(45.0F)
                Dim fnt As New Font(StringTable.GetString2(196698), 18, FontStyle.Regular)
                Dim frm As StringFormat = StringFormat.GenericTypographic
                frm.Alignment = StringAlignment.Near
                gr.DrawString(Space(20) & StringTable.GetString2(700), fnt, New SolidBrush(System.Drawing.Color.Black), 50, 50, frm)
                gr.RotateTransform(-45.0F)
            End If
            gr.Dispose()

            ' The values conta and gg are the bounds of the period loop, and they are set from
            ' Ripetizione at the start of each pass.
            Dim conta As Integer
            Dim gg As Integer
            Dim contaModuli As Integer = 0

            ' The Do loop runs exactly two passes. The first uses entry 88 over positions 1 to 12
            ' of _codeFormatA. The second switches to entry 112 over positions 1 to 5 of
            ' _codeFormatB, and the loop exits after it.
            Dim Ripetizione As String = StringTable.GetString2(88)
            Do
                If Ripetizione = StringTable.GetString2(88) Then

                    conta = 1
                    gg = 12
                End If
                If Ripetizione = StringTable.GetString2(112) Then
                    conta = 1
                    gg = 5
                End If
                For igg = conta To gg
                    Dim salta As Boolean
                    salta = False
                    If Ripetizione = StringTable.GetString2(112) Then
                        ' Mid returns an empty string for a position past the end of the code, so
                        ' a code shorter than the range leaves those periods unmarked.
                        If Mid(_codeFormatB, igg, 1) = StringTable.GetString2(16796) Then
                            salta = True
                        End If
                    End If

                    If Ripetizione = StringTable.GetString2(88) Then
                        If Mid(_codeFormatA, igg, 1) = StringTable.GetString2(16796) Then
                            salta = True
                        End If
                    End If


                    ' contaModuli counts only marked positions, so page numbers run on without
                    ' gaps. For example, marks at positions 3 and 7 of the first pass become
                    ' modules 1 and 2, stored in slots 2 and 3.
                    If salta = True Then
                        ' C01 to C15 start at zero for each module. A blank grid cell leaves its
                        ' amount at 0, which hides it on the page except for C02 and C04.
                        Dim C01 As New Decimal
                        Dim C02 As New Decimal
                        Dim C03 As New Decimal
                        Dim C04 As New Decimal
                        Dim C05 As New Decimal
                        Dim C06 As New Decimal
                        Dim C07 As New Decimal
                        Dim C08 As New Decimal
                        Dim C09 As New Decimal
                        Dim C10 As New Decimal
                        Dim C11 As New Decimal
                        Dim C12 As New Decimal
                        Dim C13 As New Decimal
                        Dim C14 As New Decimal
                        Dim C15 As New Decimal

                        contaModuli = contaModuli + 1


                        ' These strings start empty for each module and are drawn as they stand
                        ' after the Read call below, so any field left unset prints nothing.
                        Dim Prima_Quota_Mensile As String = ""
                        Dim Seconda_Quota_Mensile As String = ""
                        Dim Terza_Quota_Mensile As String = ""
                        Dim Quota_Semestrale As String = ""
                        Dim Condizione_Prima_Liquidazione As String = ""

                        Dim SCA_A_PARTIZ_stringa As String = ""
                        Dim SCC_A_PARTIZ_stringa As String = ""
                        Dim SCA_B_PARTIZ_stringa As String = ""
                        Dim SCC_B_PARTIZ_stringa As String = ""
                        Dim SCA_C_stringa As String = ""
                        Dim SCC_A_4_PARTIZIONE As String = ""
                        Dim SCA_C_Terzo_PARTIZIONE As String = ""
                        Dim SCC_A_Terzo_PARTIZIONE As String = ""
                        Dim SCC_A_Secondo_PARTIZIONE As String = ""
                        Dim SCC_A_Primo_PARTIZIONE As String = ""
                        Dim SCC_B_Terzo_PARTIZIONE As String = ""
                        Dim SCP_Terzo_Trimestre As String = ""
                        Dim cod_30 As String = ""
                        Dim eccedenza_cred_trim_cod_30 As String = ""
                        Dim SCR_Debiti_Trimestre_precedente As String = ""
                        Dim SOMMA_V_COD_31 As String = ""

                        ' AdvDim gets its value only from GetVpGrid or GetTrimGrid below, and its
                        ' cells are read right after.
                        Dim AdvDim As UC_FLEXGRID.UC_DataGridView

                        If Ripetizione = StringTable.GetString2(88) Then

                            ReadVpFields(igg, Prima_Quota_Mensile, Seconda_Quota_Mensile, Terza_Quota_Mensile, Quota_Semestrale, Condizione_Prima_Liquidazione)

                            GetVpGrid(AdvDim, igg)

                        End If
                        If Ripetizione = StringTable.GetString2(112) Then

                            ReadTrimFields(igg, Prima_Quota_Mensile, Seconda_Quota_Mensile, Terza_Quota_Mensile, Quota_Semestrale, Condizione_Prima_Liquidazione)

                            GetTrimGrid(AdvDim, igg)

                        End If

                        Dim cella As String
                        Dim immagine3_1 As Bitmap

                        With AdvDim
                            ' Cells are read from fixed rows 0 to 12 in column 3 or 5. Each
                            ' non-blank cell goes through FormatPaddedNumber with 2 and then CDbl,
                            ' and the Double is converted to Decimal on assignment. If the
                            ' formatted text is not numeric, CDbl throws InvalidCastException.
                            cella = .TextMatrix(0, 3).Trim
                            If cella <> "" Then
                                SCA_A_PARTIZ_stringa = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C01 = CDbl(SCA_A_PARTIZ_stringa)
                            End If
                            cella = .TextMatrix(1, 5).Trim
                            If cella <> "" Then
                                SCC_A_PARTIZ_stringa = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C02 = CDbl(SCC_A_PARTIZ_stringa)
                            End If
                            cella = .TextMatrix(2, 3).Trim
                            If cella <> "" Then
                                SCA_B_PARTIZ_stringa = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C03 = CDbl(SCA_B_PARTIZ_stringa)
                            End If
                            cella = .TextMatrix(3, 5).Trim
                            If cella <> "" Then
                                SCC_B_PARTIZ_stringa = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C04 = CDbl(SCC_B_PARTIZ_stringa)
                            End If
                            cella = .TextMatrix(4, 3).Trim
                            If cella <> "" Then
                                SCA_C_stringa = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C05 = CDbl(SCA_C_stringa)
                            End If
                            cella = .TextMatrix(4, 5).Trim
                            If cella <> "" Then
                                SCC_A_4_PARTIZIONE = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C06 = CDbl(SCC_A_4_PARTIZIONE)
                            End If
                            cella = .TextMatrix(5, 3).Trim
                            If cella <> "" Then
                                SCA_C_Terzo_PARTIZIONE = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C07 = CDbl(SCA_C_Terzo_PARTIZIONE)
                            End If
                            cella = .TextMatrix(6, 5).Trim
                            If cella <> "" Then
                                SCC_A_Terzo_PARTIZIONE = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C08 = CDbl(SCC_A_Terzo_PARTIZIONE)
                            End If
                            cella = .TextMatrix(7, 5).Trim
                            If cella <> "" Then
                                SCC_A_Secondo_PARTIZIONE = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C09 = CDbl(SCC_A_Secondo_PARTIZIONE)
                            End If
                            cella = .TextMatrix(8, 5).Trim
                            If cella <> "" Then
                                SCC_A_Primo_PARTIZIONE = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C10 = CDbl(SCC_A_Primo_PARTIZIONE)
                            End If
                            cella = .TextMatrix(9, 5).Trim
                            If cella <> "" Then
                                SCC_B_Terzo_PARTIZIONE = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C11 = CDbl(SCC_B_Terzo_PARTIZIONE)
                            End If
                            cella = .TextMatrix(10, 3).Trim
                            If cella <> "" Then
                                SCP_Terzo_Trimestre = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C12 = CDbl(SCP_Terzo_Trimestre)
                            End If

                            ' Row 11, column 3 is the only cell kept as raw trimmed text. It is
                            ' drawn as text later, not through DrawAmount.
                            cella = .TextMatrix(11, 3).Trim
                            If cella <> "" Then
                                eccedenza_cred_trim_cod_30 = cella
                            End If
                            cella = .TextMatrix(11, 5).Trim
                            If cella <> "" Then
                                cod_30 = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C13 = CDbl(cod_30)
                            End If
                            cella = .TextMatrix(12, 3).Trim
                            If cella <> "" Then
                                SCR_Debiti_Trimestre_precedente = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C14 = CDbl(SCR_Debiti_Trimestre_precedente)
                            End If
                            cella = .TextMatrix(12, 5).Trim
                            If cella <> "" Then
                                SOMMA_V_COD_31 = AmountTools.AppHelpers.FormatPaddedNumber(cella, 2)
                                C15 = CDbl(SOMMA_V_COD_31)
                            End If
                        End With
                        Try
                            ' A fresh bitmap is loaded for every module, so each stored page is
                            ' its own image. A load failure shows the message and leaves a blank
                            ' 1×1 page for that module.
                            Using img As Image = Image.FromFile(SessionState.AppState.PeriodPageImagePath)
                                immagine3_1 = New Bitmap(img)
                            End Using
                        Catch ex As Exception
                            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                            immagine3_1 = New Bitmap(1, 1)
                        End Try
                        ' gr now draws on this module's page. The previous Graphics was disposed
                        ' before this point.
                        gr = Graphics.FromImage(immagine3_1)
                        ' The taxpayer code is repeated on every module page, at x 570 here
                        ' against 565 on the front page.
                        stampa.DrawVerticalText(gr, 570 + dx, 70 + dy, Codice_Fiscale_soggetto_che_effettua_le_liquidazioni, 22, StringTable.GetString2(76956))

                        ' The page number is the running contaModuli, formatted with entry 498.
                        stampa.DrawVerticalText(gr, 1055 + dx, 190 + dy, contaModuli.ToString(StringTable.GetString2(498)), 22, StringTable.GetString2(76956))

                        stampa.DrawVerticalText(gr, 320 + dx, 310 + dy, Prima_Quota_Mensile, 22, StringTable.GetString2(76956))
                        stampa.DrawTextMeasureHeight(gr, 525 + dx, 310 + dy, Seconda_Quota_Mensile, 22, StringTable.GetString2(76956))
                        stampa.DrawTextMeasureHeight(gr, 725 + dx, 310 + dy, Terza_Quota_Mensile, 22, StringTable.GetString2(76956))
                        stampa.DrawTextMeasureHeight(gr, 920 + dx, 310 + dy, Quota_Semestrale, 22, StringTable.GetString2(76956))
                        stampa.DrawTextMeasureHeight(gr, 1110 + dx, 310 + dy, Condizione_Prima_Liquidazione, 22, StringTable.GetString2(76956))
                        ' Amounts sit in a left column at x 700 and a right column at x 1045. C02
                        ' and C04 are always drawn, so they show a zero amount when their cell was
                        ' blank. Every other amount is drawn only when it is nonzero.
                        If C01 <> 0 Then
                            DrawAmount(gr, 700 + dx, 370 + dy, C01)
                        End If
                        DrawAmount(gr, 1045 + dx, 430 + dy, C02)
                        If C03 <> 0 Then
                            DrawAmount(gr, 700 + dx, 485 + dy, C03)
                        End If

                        DrawAmount(gr, 1045 + dx, 545 + dy, C04)
                        If C05 <> 0 Then
                            DrawAmount(gr, 700 + dx, 600 + dy, C05)
                        End If
                        If C06 <> 0 Then
                            DrawAmount(gr, 1045 + dx, 600 + dy, C06)
                        End If

                        If C07 <> 0 Then
                            DrawAmount(gr, 700 + dx, 660 + dy, C07)
                        End If
                        If C08 <> 0 Then
                            DrawAmount(gr, 1045 + dx, 715 + dy, C08)
                        End If

                        If C09 <> 0 Then
                            DrawAmount(gr, 1045 + dx, 775 + dy, C09)
                        End If
                        If C10 <> 0 Then
                            DrawAmount(gr, 1045 + dx, 830 + dy, C10)
                        End If
                        If C11 <> 0 Then
                            DrawAmount(gr, 1045 + dx, 890 + dy, C11)
                        End If
                        If C12 <> 0 Then
                            DrawAmount(gr, 700 + dx, 945 + dy, C12)
                        End If
                        ' Unlike the amounts, this raw text is drawn only when the cell was not
                        ' blank, and it goes in the same row as C13.
                        If eccedenza_cred_trim_cod_30 <> "" Then
                            stampa.DrawTextMeasureHeight(gr, 920 + dx, 1005 + dy, eccedenza_cred_trim_cod_30, 22, StringTable.GetString2(76956))
                        End If
                        If C13 <> 0 Then
                            DrawAmount(gr, 1045 + dx, 1005 + dy, C13)
                        End If
                        If C14 <> 0 Then
                            DrawAmount(gr, 700 + dx, 1060 + dy, C14)
                        End If
                        If C15 <> 0 Then
                            DrawAmount(gr, 1045 + dx, 1060 + dy, C15)
                        End If
                        ' Slot contaModuli + 1 places the first module in slot 2, right after the
                        ' front page in slot 1.
                        stampa.aBMPDoc(contaModuli + 1) = immagine3_1

                        ' The same watermark as on the front page is repeated on every module page
                        ' while gr still points at it.
                        If Activation.LicenseChecks.DocumentType = StringTable.GetString2(690) Then
                            gr.RotateTransform(45.0F)
                            Dim fnt As New Font(StringTable.GetString2(196698), 18, FontStyle.Regular)
                            Dim frm As StringFormat = StringFormat.GenericTypographic
                            frm.Alignment = StringAlignment.Near
                            gr.DrawString(Space(20) & StringTable.GetString2(700), fnt, New SolidBrush(System.Drawing.Color.Black), 50, 50, frm)
                            gr.RotateTransform(-45.0F)
                        End If

                        ' Each module's Graphics is released before the next page creates its own.
                        gr.Dispose()

                    End If


                Next

                ' The check comes at the end of a pass. After the first pass, execution falls
                ' through to switch Ripetizione, and after the second pass the loop exits.
                If Ripetizione = StringTable.GetString2(112) Then Exit Do

                Ripetizione = StringTable.GetString2(112)
            Loop

            ' The count covers the front page plus one page per marked period. For example, two
            ' marked periods give 3 pages.
            stampa.PageCount = contaModuli + 1

        End With

        ' InStr gives the 1-based position of the first mark, or 0 when there is none. If both
        ' flags are true, the next line overwrites this name. If neither is true, NomePDF stays
        ' Nothing, which VB joins as empty text.
        If _isAlternateLayout Then NomePDF = InStr(_codeFormatB, StringTable.GetString2(16796)).ToString(StringTable.GetString2(1580)) & StringTable.GetString2(757944)
        If _hasPendingChanges Then NomePDF = InStr(_codeFormatA, StringTable.GetString2(16796)).ToString(StringTable.GetString2(498)) & StringTable.GetString2(757956)

        ' The file name joins the location name, the archive key and NomePDF, using two
        ' string-table separators.
        stampa.FileName = SessionState.AppState.LocationName & StringTable.GetString2(757970) & SessionState.AppState.ArchiveKey & StringTable.GetString2(1308) & NomePDF

        ' ShowDialog blocks until the user closes the preview, so Dispose runs only afterwards.
        stampa.BuildPreviewImage()
        stampa.ShowDialog(Me)
        stampa.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one Decimal at (x, y) with the same font name and size 22 used for the text fields.
    ''' The ByRef Graphics is only drawn on, never replaced.
    ''' </summary>
    Private Sub DrawAmount(ByRef gr As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal importo As Decimal)
        Dim stringa As String
        Dim dec1 As Decimal
        Dim parte_intera = Math.Truncate(importo)
        ' Abs keeps the cents positive, so the sign is carried by the integer part, or by a "-"
        ' put before it when that part is 0. For -12.34, Truncate gives -12 and the cents are still 34.
        dec1 = Math.Abs(importo) - (Math.Abs(parte_intera))
        ' Only the first and second characters of this text are used as the cent digits. Mid
        ' returns an empty string for a position the text does not reach.
        Dim stringa1 As String = (dec1 * 100).ToString(StringTable.GetString2(498))
        ' The string is built from a minus sign (only for a negative amount whose integer part is
        ' 0), the integer part, separator 17202, the first cent digit, entry 480 and the second
        ' cent digit.
        stringa = If(importo < 0 AndAlso parte_intera = 0, "-", "") & Math.Truncate(importo).ToString & StringTable.GetString2(17202) & Mid(stringa1, 1, 1) & StringTable.GetString2(480) & Mid(stringa1, 2, 1)
        Dim lunghezza As Integer = Len(stringa)
        ' The string is padded on the left to 26 characters. A string longer than 26 gives Space a
        ' negative count, which raises an ArgumentException.
        Dim prova_stringa As String = Space(26 - lunghezza) & stringa
        Dim form As New StringFormat
        form.LineAlignment = StringAlignment.Near
        ' The padded string is centred on x with its top at y. Because the blanks sit on the left,
        ' the digits fall on the right side of the centred text.
        form.Alignment = StringAlignment.Center
        form.Trimming = StringTrimming.None
        ' The font and brush exist only for this single draw and are disposed when the Using block
        ' ends.
        Using f3 = New Font(StringTable.GetString2(76956), 22, FontStyle.Regular), br As New SolidBrush(System.Drawing.Color.Black)
            gr.DrawString(prova_stringa, f3, br, x, y, form)
        End Using
    End Sub

End Class
End Namespace
