' Turns the receipt rows in flexGriglia into a paginated set of bitmaps and shows them in a
' PrintPreviewForm. GenerateReport first reads the heading fields from record 1 of one table. It
' then walks the grid rows and, for each row whose first column holds a given code, looks up the
' customer and two coded records, draws the row and adds its amount to a running total. It also
' writes today's date into the matching record of the extra-column area. A new page begins
' whenever the drawing position nears the bottom. After the last row it draws the total, hands the
' pages to the preview and disposes every drawing resource. FitToScreen sizes the form to the main
' screen.
Imports Apollo
Imports AmountTools
Imports ApolloFormatting
Imports CodeValues
Imports ControlTheming
Imports Data
Imports FullPrintsForms
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace App.Receipts
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The click only delegates; all checks, messages and data writes happen inside GenerateReport.
    ''' </summary>
    Private Sub GenerateButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStampaRiba2.Click
        GenerateReport()
    End Sub

    ''' <summary>
    ''' Must run on the UI thread, since it shows message boxes and a modal preview; it reads grid
    ''' cells by column index, so the grid's column order is a precondition.
    ''' </summary>
    Public Sub GenerateReport()

        Dim _CompanyName As String, _CompanyAddress As String, _CompanyCity As String, _CompanyCAP As String, _CompanyProv As String
        Dim _CompanyPIva As String

        Dim dateFmt As New DateFormatter

        'Valorizzazione dell'intestazione
        Call BatchRunner.RunUnorderedBatch("", True)
        ' Positions on record 1 of the area opened just above; all six heading fields come from
        ' that single record, and the area is closed before the report tables are opened.
        Call ApolloAPI.sx_Go(1)
        _CompanyName = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
        _CompanyProv = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
        _CompanyPIva = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
        _CompanyAddress = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
        _CompanyCAP = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
        _CompanyCity = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
        Call ApolloAPI.sx_Close()

        Dim _pdf As New PrintPreviewForm
        _showWarnings = True

        Dim RSpagat As String, Codice1 As String, Str_Ind As String, Str_Citta As String, Str_Tel As String
        Dim Stringa As String
        Dim posizioneXpunto As Integer
        Dim posizioneYpunto As Integer
        Dim gPDF As Graphics = Nothing

        ' An empty grid stops here, after the heading read but before any report table is opened
        ' or any page is allocated.
        If flexGriglia.RowCount = 0 Then
            MsgBox(StringTable.GetString2(207558), vbInformation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' These tables must be open before the loop, because the per-row lookups select their
        ' cursors, including ReportExtraColumnBIArea for the date stamp.
        Call BatchRunner.OpenReportLabelTextTable("", True)
        Call BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)
        Call BatchRunner.RunOrderedPageBatch("", True)

        _pdf.ReportTitle = StringTable.GetString2(207618)

        _pdf.RowHeight = 40
        _pdf.Offset = 0
        _pdf.TopMargin = 50
        _pdf.BottomMargin = 50
        _pdf.RightMargin = 40

        Dim indiceRiga As Integer = 0
        ' Starts at -1 so the first page creation increments it to 0, matching the index of the
        ' first bitmap added to _pag.
        Dim indicePag As Integer = -1

        Dim creaPagina As Boolean = True

        Dim pdfOrientamento As Integer = 30

        ' Pages are 1704 pixels wide by 1240 high at 144 dpi, about 11.8 by 8.6 inches; driis also
        ' drives the footer position and the page-break threshold.
        Dim res As Integer = 144
        Dim driis As Integer = 1240
        Dim drimis As Integer = 1704
        Dim _pag As New List(Of Bitmap)

        _pdf.Orientation = StringTable.GetString2(82)
        Dim addHeader As Boolean = True
        Dim fontCellSize As Integer = 10
        Dim fontFooterSize As Integer = 8
        Dim myImg = StringTable.GetString2(196698)
        Dim rigaYPunto As Integer = 50
        Dim rigaXPunto As Integer = 50

        Dim stTotale As String
        Dim totaleLiquid_M As Decimal = 0
        Dim mNumRates As Integer = 0

        Dim primaRata As Boolean = False

        ' One pass per grid row; a page is created lazily at the top of a pass, so a break flagged
        ' on one row takes effect before the next row draws.
        While True

            If creaPagina Then

                indicePag = indicePag + 1
                creaPagina = False
                posizioneXpunto = rigaXPunto
                posizioneYpunto = rigaYPunto

                Dim _Pic = New Bitmap(drimis, driis)

                _Pic.SetResolution(res, res)

                _pag.Add(_Pic)

                ' Only the previous Graphics is disposed; its bitmap stays in _pag until the final
                ' cleanup.
                If gPDF IsNot Nothing Then gPDF.Dispose()
                gPDF = Graphics.FromImage(_pag(indicePag))
                gPDF.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                gPDF.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                gPDF.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                gPDF.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                ' Draws the 1-based page number near the bottom-right corner, at x 1604 and y 1220
                ' for the default page size.
                _pdf.DrawTextAntiAliasedHeight(gPDF, drimis - 100, driis - 20, StringTable.GetString2(207630) & (indicePag + 1).ToString(StringTable.GetString2(1586)), fontFooterSize, myImg)
            End If

            ' Reset on every pass, so a failed bank lookup leaves these blank instead of carrying
            ' over the previous row's bank.
            Dim xBanca As String = ""
            Dim xAgenzia As String = ""
            Dim xCABDescrizione1 As String = ""
            Dim xCABDescrizione2 As String = ""
            Dim xCABDescrizioneAgenzia As String = ""

            Dim Spese As String = flexGriglia.TextMatrix(indiceRiga, 7)
            Dim CauPagam As String = flexGriglia.TextMatrix(indiceRiga, 8)
            Dim NumFatt As String = flexGriglia.TextMatrix(indiceRiga, 9)
            Dim BancaAzi As String = flexGriglia.TextMatrix(indiceRiga, 11)
            Dim ABI As String = flexGriglia.TextMatrix(indiceRiga, 12)
            Dim BancaCAB As String = flexGriglia.TextMatrix(indiceRiga, 13)
            Dim xDataFatt As String = flexGriglia.TextMatrix(indiceRiga, 1)
            Dim IDCliente As String = flexGriglia.TextMatrix(indiceRiga, 2)
            Dim xNumProt As String = flexGriglia.TextMatrix(indiceRiga, 4)
            Dim xDataSqu As String = flexGriglia.TextMatrix(indiceRiga, 5)

            Dim importoTesto As String = flexGriglia.TextMatrix(indiceRiga, 6)
            ' Math.Round on a Decimal rounds half to even, so a parsed 10.005 becomes 10.00 and
            ' 10.015 becomes 10.02; the total sums these rounded values.
            Dim importoRata As Decimal = Math.Round(Formatting.AmountFormatter.ParseAmount(importoTesto), 2)

            Dim DataScad As String = flexGriglia.TextMatrix(indiceRiga, 14)
            Dim NumRata As String = flexGriglia.TextMatrix(indiceRiga, 15)
            Dim Codice As String = Trim(flexGriglia.TextMatrix(indiceRiga, 0))

            ' Keeps characters 1-6 and 9-10, turning a dd/mm/yyyy value into dd/mm/yy.
            xDataFatt = Mid(xDataFatt, 1, 6) & Mid(xDataFatt, 9, 2)
            xDataSqu = Mid(xDataSqu, 1, 6) & Mid(xDataSqu, 9, 2)

            Dim mvrDenom2 As String = ""

            ' Only rows whose trimmed first column equals this code are drawn, totalled and
            ' date-stamped; other rows just advance the index and the page check.
            If Codice = StringTable.GetString2(8578) Then

                mNumRates = mNumRates + 1

                Dim mvrDenom As String
                Dim mvrRSoc As String, mvrCitySoc As String, mvrAddSoc2 As String, mvrRSpag As String, mvrCapSoc As String
                Dim mvrProvSoc As String, Phon As String, mvrAddSoc As String
                Dim _cellularPhone As String, _PhysicPhone As String, _FaxNumber As String
                Dim _mio_x_Nome As String, _mio_x_Cognome As String, _mio_x_CodeTit As String, _CodiceFiscale As String

                Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                ' On a miss, a warning is shown unless the ID equals a given value; every customer
                ' field is then blanked, and mvrDenom2 keeps its empty initial value.
                If Not ApolloAPI.sx_Seek(IDCliente) Then

                    If StringTable.GetString2(127722) <> Trim(IDCliente) Then MsgBox(StringTable.GetString2(207642) & IDCliente, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))

                    mvrDenom = ""
                    mvrRSoc = ""
                    mvrCitySoc = ""
                    mvrAddSoc2 = ""
                    mvrRSpag = ""
                    mvrCapSoc = ""
                    Phon = ""
                    mvrAddSoc = ""
                    _PhysicPhone = ""
                    _FaxNumber = ""
                    _mio_x_Cognome = ""
                    _mio_x_CodeTit = ""
                    _mio_x_Nome = ""
                    _CodiceFiscale = ""
                    mvrProvSoc = ""
                Else

                    mvrDenom = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31548)))
                    mvrDenom2 = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(132184)))
                    mvrRSoc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31592)))
                    mvrCitySoc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31608)))
                    mvrAddSoc2 = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31624)))
                    mvrRSpag = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31632)))
                    mvrCapSoc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31616)))
                    mvrProvSoc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(151604)))
                    Phon = ApolloAPI.sx_GetString(StringTable.GetString2(94174)).Trim
                    mvrAddSoc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31600)))

                    _cellularPhone = ApolloAPI.sx_GetString(StringTable.GetString2(94182)).Trim
                    _PhysicPhone = ApolloAPI.sx_GetString(StringTable.GetString2(94190)).Trim
                    _FaxNumber = ApolloAPI.sx_GetString(StringTable.GetString2(94212)).Trim

                    _mio_x_Nome = ApolloAPI.sx_GetString(StringTable.GetString2(85458)).Trim
                    _mio_x_Cognome = ApolloAPI.sx_GetString(StringTable.GetString2(9270)).Trim
                    _mio_x_CodeTit = ApolloAPI.sx_GetString(StringTable.GetString2(9280)).Trim
                    _CodiceFiscale = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(9258)).Trim)

                End If

                ' The key is Spese and CauPagam concatenated; the lookup is skipped when both are
                ' blank.
                Dim _idAzione As String = Spese & CauPagam

                Dim xCodCausa As String = ""
                Dim xTipoCausa As String = ""
                Dim xCausaleRiba As String = ""
                Dim xCausaleRibaDesc As String = ""

                If Trim(_idAzione) <> "" Then
                    Call ApolloAPI.sx_Select(BatchRunner.Setting142)

                    ' A nonzero seek result means found; on a miss the fields stay empty.
                    If ApolloAPI.sx_Seek(_idAzione) <> 0 Then
                        xCodCausa = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                        xTipoCausa = ApolloAPI.sx_GetString(StringTable.GetString2(193824)).Trim
                        xCausaleRiba = ApolloAPI.sx_GetString(StringTable.GetString2(193846)).Trim
                        xCausaleRibaDesc = ApolloAPI.sx_GetString(StringTable.GetString2(4880)).Trim & StringTable.GetString2(480) & ApolloAPI.sx_GetString(StringTable.GetString2(193860)).Trim
                    Else
                        ' _showWarnings is shared by both lookups, so in one run only the first
                        ' failed lookup of either kind shows a message.
                        If _showWarnings Then
                            _showWarnings = False
                            MsgBox(StringTable.GetString2(207752) & Trim(mvrDenom) & StringTable.GetString2(207828) & Spese & StringTable.GetString2(207916) & CauPagam & StringTable.GetString2(209072), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If

                        xCodCausa = ""
                        xTipoCausa = ""
                        xCausaleRiba = ""
                        xCausaleRibaDesc = ""
                    End If
                End If

                ' Same area as the lookup above but keyed by BancaAzi and ABI concatenated; a miss
                ' leaves the bank fields as reset at the top of the pass.
                Dim _idBanca As String = BancaAzi & ABI

                If Trim(_idBanca) <> "" Then
                    Call ApolloAPI.sx_Select(BatchRunner.Setting142)

                    If ApolloAPI.sx_Seek(_idBanca) <> 0 Then

                        xBanca = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim
                        xAgenzia = ApolloAPI.sx_GetString(StringTable.GetString2(193824)).Trim
                        xCABDescrizione1 = ApolloAPI.sx_GetString(StringTable.GetString2(193846)).Trim
                        xCABDescrizione2 = ApolloAPI.sx_GetString(StringTable.GetString2(4880)).Trim & StringTable.GetString2(480) & ApolloAPI.sx_GetString(StringTable.GetString2(193860)).Trim
                        xCABDescrizioneAgenzia = StringTable.GetString2(207932) & ApolloAPI.sx_GetString(StringTable.GetString2(9270)).Trim & StringTable.GetString2(207946) & ApolloAPI.sx_GetString(StringTable.GetString2(9280)).Trim
                    Else

                        If _showWarnings Then
                            _showWarnings = False
                            MsgBox(
                            StringTable.GetString2(207966) & BancaAzi & StringTable.GetString2(207916) & ABI & StringTable.GetString2(209072), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If

                    End If
                End If

                ' Unchecking the option blanks the bank fields, so the heading block still draws
                ' its bank lines, but as empty text.
                If Not CheckIntestaBanca.CheckState = CheckState.Checked Then
                    xBanca = ""
                    xAgenzia = ""
                    xCABDescrizione1 = ""
                    xCABDescrizione2 = ""
                    xCABDescrizioneAgenzia = ""
                End If

                ' mNumRates is 1 only on the first matching row, so the heading block is drawn
                ' once per report at the current position of that page. Each draw call returns a
                ' height that is added to y, which stacks the lines.
                If mNumRates = 1 Then
                    _pdf.Font = VB6.Support.FontChangeBold(_pdf.Font, True)

                    ' When unchecked, the block uses the company fields read at the start of the
                    ' method.
                    If CheckIntestaCliente.Checked = True Then
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, mvrDenom & mvrDenom2, fontCellSize, myImg)
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, RSpagat & StringTable.GetString2(480) & mvrProvSoc, fontCellSize, myImg)
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, Codice1 & StringTable.GetString2(480) & Str_Ind, fontCellSize, myImg)
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, StringTable.GetString2(208240) & Str_Citta & StringTable.GetString2(208256) & Str_Tel, fontCellSize, myImg)
                    Else
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, _CompanyName, fontCellSize, myImg)
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, _CompanyAddress, fontCellSize, myImg)
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, _CompanyCAP & StringTable.GetString2(480) & _CompanyCity, fontCellSize, myImg)
                        posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, StringTable.GetString2(208240) & _CompanyProv & StringTable.GetString2(208256) & _CompanyPIva, fontCellSize, myImg)
                    End If

                    ' The empty-text calls act as spacers between blocks; the advance is whatever
                    ' height the call returns.
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, "", fontCellSize, myImg)
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, xBanca, fontCellSize, myImg)
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, xAgenzia, fontCellSize, myImg)
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, xCABDescrizione1, fontCellSize, myImg)
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, xCABDescrizione2, fontCellSize, myImg)
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, xCABDescrizioneAgenzia, fontCellSize, myImg)
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, "", fontCellSize, myImg)

                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, StringTable.GetString2(209140), fontCellSize, myImg)
                    posizioneYpunto = posizioneYpunto + _pdf.DrawTextAntiAliasedHeight(gPDF, posizioneXpunto, posizioneYpunto, "", fontCellSize, myImg)
                End If

                Dim descExp As String = ""

                ' A separator is inserted between the two name parts only when the second part is
                ' not blank.
                If Trim(mvrDenom2) <> "" Then descExp = StringTable.GetString2(480)

                primaRata = True
                totaleLiquid_M = totaleLiquid_M + importoRata

                ' The amount is formatted through the DateFormatter instance with a format taken
                ' from the string table; the total at the end uses the same format.
                stTotale = dateFmt.Format(importoRata, StringTable.GetString2(60400))

                ' addHeader is set again at each page break, so the column header repeats once at
                ' the top of every page that holds a matching row.
                If addHeader Then
                    addHeader = False

                    Dim stRiga As String
                    Dim stCellette As String

                    stCellette = StringTable.GetString2(209244)

                    'inserisce l'intestazione

                    stRiga = StringTable.GetString2(209516)

                    ' The grid layout has to be loaded before AddHeader and AddRow, which draw
                    ' against it starting at the current y.
                    Call _pdf.LoadGridLayout(gPDF, _pag(indicePag), stRiga, stCellette, posizioneYpunto, 20, _
                                 StringTable.GetString2(196698), 6)

                    posizioneYpunto = posizioneYpunto + _pdf.AddHeader(gPDF, stCellette)

                End If

                ' The fields are joined with separators from the string table; their order must
                ' match the cell layout loaded with the header, or values land under the wrong
                ' columns.
                Stringa = StringTable.GetString2(209642) & _
                        mvrDenom & descExp & mvrDenom2 & StringTable.GetString2(31402) & mvrCitySoc & StringTable.GetString2(480) & mvrProvSoc & StringTable.GetString2(208798) & mvrCapSoc & StringTable.GetString2(208798) & mvrAddSoc2 & StringTable.GetString2(31402) & mvrAddSoc & _
                        StringTable.GetString2(31402) & mvrRSoc & StringTable.GetString2(31402) & xCodCausa & StringTable.GetString2(31402) & Spese & StringTable.GetString2(31402) & CauPagam & StringTable.GetString2(31402) & _CodiceFiscale & _
                        StringTable.GetString2(31402) & xDataSqu & StringTable.GetString2(31402) & xNumProt & StringTable.GetString2(31402) & xDataFatt & StringTable.GetString2(31402) & stTotale

                posizioneYpunto = posizioneYpunto + _pdf.AddRow(gPDF, Stringa, posizioneYpunto)

                ' Keyed by due date and instalment number; a matching record gets today's date
                ' written and committed immediately, even if the preview is later closed without
                ' printing.
                Dim stNumDataSqu As String = DataScad & NumRata

                Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBIArea)
                If ApolloAPI.sx_Seek(stNumDataSqu) <> 0 Then

                    Dim DataPaga As String = dateFmt.Format(Today, StringTable.GetString2(1090))
                    ' Keeps characters 1-2, 4-5 and 7-10, so a ten-character date with separators
                    ' at positions 3 and 6 becomes eight digits with no separators.
                    DataPaga = Mid(DataPaga, 1, 2) & Mid(DataPaga, 4, 2) & Mid(DataPaga, 7, 4)

                    Call ApolloAPI.sx_Replace(StringTable.GetString2(110800), 1024, ByteConverter.ToDefaultBytes(DataPaga))
                    Call ApolloAPI.sx_Commit()
                End If

            End If

            ' The page breaks once y reaches 1180 (1240 minus 60); the row just drawn stays on the
            ' current page.
            If (posizioneYpunto >= (driis - 60)) Then

                creaPagina = True
                addHeader = True

            End If
            indiceRiga = indiceRiga + 1

            If indiceRiga > flexGriglia.RowCount - 1 Then Exit While

        End While

        ' If the last row flagged a break, a fresh page is made here so the total row has room.
        If creaPagina Then

            indicePag = indicePag + 1

            creaPagina = False

            posizioneXpunto = rigaXPunto
            posizioneYpunto = rigaYPunto

            Dim _Pic = New Bitmap(drimis, driis)

            _Pic.SetResolution(res, res)

            _pag.Add(_Pic)

            If gPDF IsNot Nothing Then gPDF.Dispose()
            gPDF = Graphics.FromImage(_pag(indicePag))
            gPDF.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            gPDF.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            gPDF.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            gPDF.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            _pdf.DrawTextAntiAliasedHeight(gPDF, drimis - 100, driis - 20, StringTable.GetString2(207630) & (indicePag + 1).ToString(StringTable.GetString2(1586)), fontFooterSize, myImg)

        End If

        ' An Integer used as a condition is True when nonzero, so the total row appears only if at
        ' least one matching row was counted.
        If mNumRates Then
            Dim _totale As String

            _totale = dateFmt.Format(totaleLiquid_M, StringTable.GetString2(60400))
            stTotale = StringTable.GetString2(209650) & _totale
            posizioneYpunto = _pdf.AddRow(gPDF, stTotale, posizioneYpunto)
        End If

        ' ReDim to Count gives indices 0 to Count, and the loop fills from 1; with three pages,
        ' elements 1-3 hold the bitmaps and element 0 is unused.
        ReDim _pdf.aBMPDoc(_pag.Count)

        Dim _indice As Integer = 1

        For Each _elem In _pag
            _pdf.aBMPDoc(_indice) = _elem
            _indice = _indice + 1
        Next

        ' The page count is set before BuildPreviewImage, which runs after every page has been
        ' placed in aBMPDoc.
        _pdf.PageCount = _pag.Count

        _pdf.BuildPreviewImage()

        ' All areas are closed before the modal dialog; the date stamps were already committed row
        ' by row.
        Call ApolloAPI.sx_CloseAll()

        ' With no matching rows, pages are still built but only a message is shown.
        If mNumRates Then
            _pdf.ShowDialog()
        Else
            MsgBox(StringTable.GetString2(208948), vbInformation, StringTable.GetString2(1720))
        End If

        ' The same bitmap objects are referenced by aBMPDoc, so they are disposed only after the
        ' form has been closed and disposed.
        _pdf.Close()
        _pdf.Dispose()
        If gPDF IsNot Nothing Then gPDF.Dispose()
        For Each _bmp As Bitmap In _pag
            _bmp.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Height is the screen height minus 80; width is the screen width minus 60, capped at 1400, so
    ''' a 1920-pixel screen gives 1860, then 1400. PositionForm then places the form.
    ''' </summary>
    Private Sub FitToScreen()
        Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 80
        Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width - 60

        If Me.Width > 1400 Then
            Me.Width = 1400
        End If
        Dim formRect As Rectangle
        formRect = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

End Class
End Namespace
