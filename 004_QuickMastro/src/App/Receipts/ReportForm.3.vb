' Builds a printable list of bank receipts from the rows of flexGriglia and shows a row's details
' in the form's fields. GenerateRibaReport reads company data, walks every grid row, looks up
' customer and bank records through ApolloAPI, and draws the marked rows onto page bitmaps that a
' PrintPreviewForm then displays. While drawing, it also writes a processing date back to the
' matching record and commits it. ShowSelectedRow copies one grid row into text boxes, stores
' columns 14 and 15 in CompanyCode and AccountPrefix (the same columns GenerateRibaReport joins
' into its record key), and looks up the bank name. Both methods depend on ApolloAPI's current
' work area, so each sx_Select or table opening has to come before the sx_Seek and sx_GetString
' calls that follow it.
Imports Apollo
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports FullPrintsForms

Namespace App.Receipts
    Partial Friend Class ReportForm
        Inherits System.Windows.Forms.Form

        ' ******************************************************************************
        ' Funzione di stampa Elenco Effetti
        ' ******************************************************************************
        Public Sub GenerateRibaReport()
            Dim totaleTesto As String, dataElaborazione As String, dataOggi As String, chiaveScadenza As String
            Dim ImportoRiga As String
            Dim intestCodFiscale As String, intestPartitaIva As String, intestProvincia As String, intestCitta As String, intestIndirizzo As String
            Dim chiaveAppoggio As String
            Dim bancaLocalita As String, bancaDato2 As String, bancaDato1 As String, bancaNome As String
            Dim chiaveBanca As String
            Dim cliRagSoc As String
            Dim cliCampo1 As String, cliCampo2 As String, cliCampo3 As String, cliCampo4 As String, cliCampo5 As String
            Dim cliCampo6 As String, cliCampo7 As String, cliCampo8 As String, cliCampo9 As String, cliCampo10 As String
            Dim cliCampo11 As String, cliCampo12 As String, cliCampo13 As String
            Dim segno As String
            Dim chiaveParte2 As String, chiaveParte1 As String
            Dim scadenza As String, numDoc As String, codCli As String, dataDoc As String
            Dim appoggioCC As String, appoggioCab As String, appoggioAbi As String
            Dim bancaCC As String, bancaCab As String, bancaAbi As String
            Dim appoggioAbiCab As String, appoggioLocalita As String, appoggioDato2 As String, appoggioDato1 As String, appoggioNome As String
            Dim importo As Decimal, Totale As Decimal
            Dim dscROW As Integer, nrStampati As Integer
            Dim RigaStampata As Boolean
            Dim aziendaProvincia As String, aziendaCitta As String, aziendaIndirizzo As String
            Dim aziendaCodFiscale As String, aziendaPartitaIva As String, aziendaNome As String
            Dim fmt As New QuickMastro.DateFormatter

            ' Company data comes from the first record (sx_Go(1)) of the area that
            ' RunUnorderedBatch leaves current. That area is closed again before any report tables
            ' are opened.
            BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            aziendaNome = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim()
            aziendaPartitaIva = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim()
            aziendaCodFiscale = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim()
            aziendaIndirizzo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim()
            aziendaCitta = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim()
            aziendaProvincia = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim()
            ApolloAPI.sx_Close()

            Dim anteprima As New PrintPreviewForm
            Dim riga As Integer
            Dim RigaNewPage As Boolean
            Dim CurX As Integer, CurY As Integer
            Dim graph As Graphics
            Dim risoluzione As Integer, Altezza As Integer, Largh As Integer
            Dim img As List(Of Bitmap)
            Dim TestoRiga As String
            Dim ScriviIntestazione As Boolean
            Dim dimCarattere As Integer, dimCaratterePagina As Integer
            Dim nomeFont As String
            Dim xIniziale As Integer, yIniziale As Integer, indice As Integer
            Dim importoTesto As String, intestazioneColonne As String, titoloElenco As String

            ' An empty grid stops here with a message. This also guarantees that the Do loop
            ' below, whose body always runs at least once, reads an existing row 0.
            If flexGriglia.RowCount = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(207558), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Else
                BatchRunner.OpenReportLabelTextTable("", True)
                BatchRunner.OpenReportExtraColumnBITable(Resources2.StringTable.GetString2(70), True)
                BatchRunner.RunOrderedPageBatch("", True)

                anteprima.ReportTitle = Resources2.StringTable.GetString2(207618)
                With anteprima
                    .RowHeight = 40
                    .Offset = 0
                    .TopMargin = 50
                    .BottomMargin = 50
                    .RightMargin = 40

                    RigaStampata = False
                    nrStampati = 0
                    dscROW = 0
                    Totale = 0
                    importo = 0
                    ' riga is the index of the current page in img. Starting at -1, together with
                    ' RigaNewPage = True, makes the first loop pass create page index 0.
                    riga = -1
                    RigaNewPage = True
                    ' Each page is a 1704 x 1240 pixel bitmap at 144 dpi, which is about 11.8 x
                    ' 8.6 inches, so it is wider than tall.
                    risoluzione = 144
                    Altezza = 1240               ' image H
                    Largh = 1704                 ' image L
                    img = New List(Of Bitmap)
                    .Orientation = Resources2.StringTable.GetString2(82)
                    ScriviIntestazione = True
                    dimCarattere = 10
                    dimCaratterePagina = 8
                    nomeFont = Resources2.StringTable.GetString2(196698)
                    xIniziale = 50
                    yIniziale = 50

                    Do
                        ' A new page is started when the previous row pushed CurY past the limit,
                        ' and also on the very first row. The cursor returns to the top-left
                        ' margin (50, 50).
                        If RigaNewPage Then
                            riga += 1
                            RigaNewPage = False

                            ' Aggiunge un'altra pagina all'array di immagini
                            CurX = xIniziale
                            CurY = yIniziale

                            Dim page0 As New Bitmap(Largh, Altezza)
                            page0.SetResolution(risoluzione, risoluzione)

                            img.Add(page0)
                            ' Only the drawing surface of the previous page is released here. The
                            ' page bitmaps stay in img until the preview has been shown.
                            If graph IsNot Nothing Then graph.Dispose()
                            graph = Graphics.FromImage(img(riga))
                            graph.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
                            graph.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
                            graph.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
                            graph.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                            ' Writes the page number near the bottom-right corner. riga + 1 turns
                            ' the zero-based index into 1, 2, 3 and so on.
                            .DrawTextAntiAliasedHeight(graph, Largh - 100, Altezza - 20, Resources2.StringTable.GetString2(207630) & (riga + 1).ToString(Resources2.StringTable.GetString2(1586)), dimCaratterePagina, nomeFont)
                        End If

                        ' The intermediary-bank fields are cleared on every row, so a failed
                        ' lookup below prints blanks instead of the previous row's bank.
                        appoggioNome = ""
                        appoggioDato1 = ""
                        appoggioDato2 = ""
                        appoggioLocalita = ""
                        appoggioAbiCab = ""

                        bancaAbi = flexGriglia.TextMatrix(dscROW, 7)           ' ABI Banca del Cliente
                        bancaCab = flexGriglia.TextMatrix(dscROW, 8)           ' CAB Banca del Cliente
                        bancaCC = flexGriglia.TextMatrix(dscROW, 9)            ' cc banca cliente
                        appoggioAbi = flexGriglia.TextMatrix(dscROW, 11)
                        appoggioCab = flexGriglia.TextMatrix(dscROW, 12)
                        appoggioCC = flexGriglia.TextMatrix(dscROW, 13)
                        dataDoc = flexGriglia.TextMatrix(dscROW, 1)
                        codCli = flexGriglia.TextMatrix(dscROW, 2)             ' codice cliente
                        numDoc = flexGriglia.TextMatrix(dscROW, 4)
                        scadenza = flexGriglia.TextMatrix(dscROW, 5)           ' scadenza riba
                        importoTesto = flexGriglia.TextMatrix(dscROW, 6)
                        ' Rounds to two decimals with .NET's default round-half-to-even. For
                        ' example, 0.125 becomes 0.12 and 0.135 becomes 0.14. Totale is therefore
                        ' the sum of the already rounded amounts.
                        importo = Math.Round(Formatting.AmountFormatter.ParseAmount(importoTesto), 2)
                        chiaveParte1 = flexGriglia.TextMatrix(dscROW, 14)
                        chiaveParte2 = flexGriglia.TextMatrix(dscROW, 15)

                        segno = Trim(flexGriglia.TextMatrix(dscROW, 0))

                        ' Only rows whose trimmed column 0 equals this marker are printed and
                        ' counted. Other rows just advance dscROW and still pass through the
                        ' page-break check.
                        If segno = Resources2.StringTable.GetString2(8578) Then
                            nrStampati += 1

                            ' The customer is looked up by the code in column 2. If it is not
                            ' found, every customer field set in this branch is blanked. The
                            ' warning is skipped when the code equals one particular table string.
                            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            If Not ApolloAPI.sx_Seek(codCli) Then
                                If Resources2.StringTable.GetString2(127722) <> Trim(codCli) Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(207642) & codCli, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                cliRagSoc = ""
                                cliCampo1 = ""
                                cliCampo2 = ""
                                cliCampo3 = ""
                                cliCampo4 = ""
                                cliCampo5 = ""
                                cliCampo6 = ""
                                cliCampo7 = ""
                                cliCampo9 = ""
                                cliCampo10 = ""
                                cliCampo11 = ""
                                cliCampo12 = ""
                                cliCampo13 = ""
                            Else
                                cliRagSoc = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)))
                                cliCampo1 = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)))
                                cliCampo2 = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608)))
                                cliCampo3 = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624)))
                                cliCampo4 = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632)))
                                cliCampo5 = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616)))
                                cliCampo6 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94174)).Trim()
                                cliCampo7 = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)))
                                cliCampo8 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182)).Trim()
                                cliCampo9 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94190)).Trim()
                                cliCampo10 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94212)).Trim()
                                cliCampo13 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85458)).Trim()
                                cliCampo11 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).Trim()
                                cliCampo12 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).Trim()
                            End If

                            ' The customer's bank key is ABI followed by CAB. When both are blank,
                            ' no lookup is made.
                            chiaveBanca = bancaAbi & bancaCab
                            If Trim(chiaveBanca) <> "" Then
                                ApolloAPI.sx_Select(BatchRunner.Setting142)
                                If ApolloAPI.sx_Seek(chiaveBanca) Then
                                    bancaNome = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)).Trim()
                                    bancaDato1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(193824)).Trim()
                                    bancaDato2 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(193846)).Trim()
                                    ' The place text joins two fields of the bank record with the
                                    ' same separator string used between city and province further
                                    ' down.
                                    bancaLocalita = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(4880)).Trim() & Resources2.StringTable.GetString2(480) & ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(193860)).Trim()
                                Else
                                    If _showWarnings Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(207752) & Trim(cliRagSoc) & Resources2.StringTable.GetString2(207828) & bancaAbi & Resources2.StringTable.GetString2(207916) & bancaCab, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                                    bancaNome = ""
                                    bancaDato1 = ""
                                    bancaDato2 = ""
                                    bancaLocalita = ""
                                End If
                            End If

                            ' The intermediary bank is looked up the same way in the same area. A
                            ' hit also builds appoggioAbiCab from two labels and two fields of the
                            ' found record.
                            chiaveAppoggio = appoggioAbi & appoggioCab
                            If Trim(chiaveAppoggio) <> "" Then
                                ApolloAPI.sx_Select(BatchRunner.Setting142)
                                If ApolloAPI.sx_Seek(chiaveAppoggio) Then
                                    appoggioNome = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)).Trim()
                                    appoggioDato1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(193824)).Trim()
                                    appoggioDato2 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(193846)).Trim()
                                    appoggioLocalita = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(4880)).Trim() & Resources2.StringTable.GetString2(480) & ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(193860)).Trim()
                                    appoggioAbiCab = Resources2.StringTable.GetString2(207932) & ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).Trim() & Resources2.StringTable.GetString2(207946) & ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).Trim()
                                Else
                                    If _showWarnings Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(207966) & bancaAbi & Resources2.StringTable.GetString2(207916) & bancaCab & Resources2.StringTable.GetString2(208082), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                                End If
                            End If

                            ' The heading block (either the customer or the company, depending on
                            ' CheckIntestaCliente, followed by the intermediary bank) is drawn
                            ' only for the first marked row. It therefore appears once, on the
                            ' first page that has printed rows, above the table.
                            If nrStampati = 1 Then
                                ' stampa informazioni cliente
                                If CheckIntestaCliente.Checked Then
                                    ' DrawTextAntiAliasedHeight returns the height of the text it
                                    ' drew. Adding that height to CurY stacks the lines one under
                                    ' another.
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, cliRagSoc, dimCarattere, nomeFont)
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, intestIndirizzo, dimCarattere, nomeFont)
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, intestCitta & Resources2.StringTable.GetString2(480) & intestProvincia, dimCarattere, nomeFont)
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, Resources2.StringTable.GetString2(208240) & intestPartitaIva & Resources2.StringTable.GetString2(208256) & intestCodFiscale, dimCarattere, nomeFont)
                                Else
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, aziendaNome, dimCarattere, nomeFont)
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, aziendaIndirizzo, dimCarattere, nomeFont)
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, aziendaCitta & Resources2.StringTable.GetString2(480) & aziendaProvincia, dimCarattere, nomeFont)
                                    CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, Resources2.StringTable.GetString2(208240) & aziendaPartitaIva & Resources2.StringTable.GetString2(208256) & aziendaCodFiscale, dimCarattere, nomeFont)
                                End If

                                ' An empty string is drawn only to move CurY down by one line
                                ' height, leaving a blank line.
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, "", dimCarattere, nomeFont)
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, Resources2.StringTable.GetString2(208278), dimCarattere, nomeFont)
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, appoggioNome, dimCarattere, nomeFont)
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, appoggioDato1, dimCarattere, Resources2.StringTable.GetString2(76956))
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, appoggioDato2, dimCarattere, nomeFont)
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, appoggioLocalita, dimCarattere, nomeFont)
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, appoggioAbiCab, dimCarattere, nomeFont)
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, Resources2.StringTable.GetString2(208298), dimCarattere, Resources2.StringTable.GetString2(76956))
                                CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, Resources2.StringTable.GetString2(480), dimCarattere, nomeFont)
                            End If

                            RigaStampata = True
                            Totale = Totale + importo

                            ' The row amount is formatted with a format string taken from the
                            ' table. The same format is used later for the total.
                            ImportoRiga = fmt.Format(importo, Resources2.StringTable.GetString2(60400))

                            ' The table title and column header are drawn once per page. The flag
                            ' starts True and is set True again at every page break, so the header
                            ' is repeated at the top of the next page that gets a marked row.
                            If ScriviIntestazione Then
                                ScriviIntestazione = False
                                intestazioneColonne = Resources2.StringTable.GetString2(208406)
                                titoloElenco = Resources2.StringTable.GetString2(208640)

                                ' The layout is bound to the current page bitmap and starts at the
                                ' current CurY. AddHeader then returns the header height, which
                                ' moves CurY below it.
                                .LoadGridLayout(graph, img(riga), titoloElenco, intestazioneColonne, CurY, 20, Resources2.StringTable.GetString2(196698), 6)

                                CurY = CurY + .AddHeader(graph, intestazioneColonne)
                            End If

                            ' One table row is a single string made of the customer, bank, due
                            ' date, document and amount values joined by separator strings from
                            ' the table. AddRow draws it at CurY and returns its height.
                            TestoRiga = Resources2.StringTable.GetString2(208784) & cliRagSoc & Resources2.StringTable.GetString2(31402) & cliCampo2 & Resources2.StringTable.GetString2(208798) & cliCampo5 & Resources2.StringTable.GetString2(208798) & cliCampo3 & Resources2.StringTable.GetString2(31402) & cliCampo7 & Resources2.StringTable.GetString2(31402) & cliCampo1 & Resources2.StringTable.GetString2(31402) & bancaNome & Resources2.StringTable.GetString2(31402) & bancaAbi & Resources2.StringTable.GetString2(31402) & bancaCab & Resources2.StringTable.GetString2(31402) & scadenza & Resources2.StringTable.GetString2(31402) & numDoc & Resources2.StringTable.GetString2(31402) & dataDoc & Resources2.StringTable.GetString2(31402) & ImportoRiga
                            CurY = CurY + .AddRow(graph, TestoRiga, CurY)

                            ' The key joins grid columns 14 and 15. When a matching record exists
                            ' in ReportExtraColumnBIArea, today's date is written into it and
                            ' committed at once, row by row, before the preview is shown.
                            chiaveScadenza = chiaveParte1 & chiaveParte2
                            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBIArea)
                            If ApolloAPI.sx_Seek(chiaveScadenza) Then
                                dataOggi = fmt.Format(Today, Resources2.StringTable.GetString2(1090))
                                ' Keeps characters 1-2, 4-5 and 7-10 of the formatted date and
                                ' drops positions 3 and 6. For example, a ten-character text
                                ' AB.CD.EFGH becomes ABCDEFGH.
                                dataElaborazione = Mid(dataOggi, 1, 2) & Mid(dataOggi, 4, 2) & Mid(dataOggi, 7, 4)
                                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110800), 1024, ByteConverter.ToDefaultBytes(dataElaborazione))          'data elaborazione
                                ApolloAPI.sx_Commit()
                            End If
                        End If

                        ' The limit is Altezza - 60 = 1180 pixels, checked after the row has been
                        ' drawn. For example, a 40-pixel row starting at CurY 1175 ends at 1215,
                        ' so that row stays on this page and the next row starts a new one.
                        If Not CurY < Altezza - 60 Then
                            RigaNewPage = True
                            ScriviIntestazione = True
                        End If

                        dscROW += 1
                    Loop Until dscROW > flexGriglia.RowCount - 1

                    ' If the last row triggered a page break, a new page is added here so that the
                    ' total is drawn on a fresh page rather than past the limit.
                    If RigaNewPage Then
                        riga += 1
                        RigaNewPage = False

                        ' Aggiunge un'altra pagina all'array di immagini
                        CurX = xIniziale
                        CurY = yIniziale
                        Dim page1 As New Bitmap(Largh, Altezza)
                        page1.SetResolution(risoluzione, risoluzione)
                        img.Add(page1)
                        ' Disegna su nuova pagina
                        If graph IsNot Nothing Then graph.Dispose()
                        graph = Graphics.FromImage(img(riga))
                        graph.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
                        graph.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
                        graph.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
                        graph.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                        .DrawTextAntiAliasedHeight(graph, Largh - 100, Altezza - 20, Resources2.StringTable.GetString2(207630) & (riga + 1).ToString(Resources2.StringTable.GetString2(1586)), dimCaratterePagina, nomeFont)
                    End If

                    ' The total and the closing lines are printed only if at least one row was
                    ' marked.
                    If nrStampati <> 0 Then
                        ' stampa del totale
                        totaleTesto = fmt.Format(Totale, Resources2.StringTable.GetString2(60400))
                        TestoRiga = Resources2.StringTable.GetString2(208808) & totaleTesto

                        CurY = CurY + .AddRow(graph, TestoRiga, CurY)

                        CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, "", dimCarattere, nomeFont)
                        CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, "", dimCarattere, nomeFont)
                        ' appoggioCC still holds the value read from the last grid row processed
                        ' by the loop, whether or not that row was marked.
                        CurY = CurY + .DrawTextAntiAliasedHeight(graph, CurX, CurY, Resources2.StringTable.GetString2(208848) & appoggioCC, dimCarattere, nomeFont)
                    End If

                    ' Closes every open ApolloAPI area, including the ones opened by the
                    ' BatchRunner calls above.
                    ApolloAPI.sx_CloseAll()

                    ' Trasformazione dell'array in immagini
                    .aBMPDoc = New Image(img.Count) {}

                    ' The array is declared with upper bound img.Count, so with 3 pages it has
                    ' indices 0 to 3. Pages are stored from index 1 and slot 0 stays empty.
                    indice = 1
                    For Each page As Bitmap In img
                        .aBMPDoc(indice) = page
                        indice += 1
                    Next

                    ' PageCount has to be set together with aBMPDoc before BuildPreviewImage is
                    ' called.
                    .PageCount = img.Count
                    .BuildPreviewImage()
                End With

                ' The preview is shown only if something was printed. Otherwise a message is
                ' shown, but the page bitmaps have already been built.
                If nrStampati <> 0 Then
                    anteprima.ShowDialog()
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(208948), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If

                ' Cleanup runs on both paths: the preview form, the last drawing surface and every
                ' page bitmap are disposed.
                anteprima.Close()
                anteprima.Dispose()
                If graph IsNot Nothing Then graph.Dispose()
                For Each page As Bitmap In img
                    page.Dispose()
                Next
            End If
        End Sub

        ' ******************************************************************************
        ' Visualizza Dati cliente selezionato
        ' ******************************************************************************
        Private Sub ShowSelectedRow()
            ' The grid is disabled at the start and this method does not enable it again.
            flexGriglia.Enabled = False
            Dim nomeBanca As String, chiaveBanca As String, tipoRiga As String
            Dim importo As Decimal
            Dim scadenza As String, numDoc As String, descCliente As String, codCli As String, dataDoc As String
            ' Every value below comes from row SelectedRow, using the same column positions that
            ' GenerateRibaReport uses.
            Dim rwa As Integer = SelectedRow

            lblNomeBanca.Text = ""
            With flexGriglia
                txtABIBanca.Text = flexGriglia.TextMatrix(rwa, 7)           ' ABI Banca del Cliente
                txtCABBanca.Text = flexGriglia.TextMatrix(rwa, 8)           ' CAB Banca del Cliente
                txtCCBanca.Text = flexGriglia.TextMatrix(rwa, 9)            ' CC Banca del Cliente

                dataDoc = flexGriglia.TextMatrix(rwa, 1)
                codCli = flexGriglia.TextMatrix(rwa, 2)
                descCliente = flexGriglia.TextMatrix(rwa, 3)
                numDoc = flexGriglia.TextMatrix(rwa, 4)
                scadenza = flexGriglia.TextMatrix(rwa, 5)
                ' The cell text is decoded by AmountFormatter, converted with Val and CDec, and
                ' shown again with two decimals.
                importo = CDec(Val(AmountFormatter.DecodeAmountText(flexGriglia.TextMatrix(rwa, 6))))

                ' Columns 14 and 15 are the two parts that GenerateRibaReport joins into its key
                ' for ReportExtraColumnBIArea.
                CompanyCode = flexGriglia.TextMatrix(rwa, 14)
                AccountPrefix = flexGriglia.TextMatrix(rwa, 15)

                tipoRiga = Trim(flexGriglia.TextMatrix(rwa, 0))

                txtShowCodCliente.Text = codCli
                txtShowDeskCliente.Text = descCliente
                txtShowNumFT.Text = numDoc
                txtShowDataDoc.Text = dataDoc
                txtScadenzaRIBA.Text = scadenza
                txtImportoRIBA.Text = AmountFormatter.FormatDecimal(importo, 2)
            End With

            ' The bank name is looked up with ABI followed by CAB, using the same key form as the
            ' report. The seek runs on the area left current by OpenReportLabelTextTable. If there
            ' is no match, the label stays cleared.
            BatchRunner.OpenReportLabelTextTable("", True)
            chiaveBanca = txtABIBanca.Text & txtCABBanca.Text
            If ApolloAPI.sx_Seek(chiaveBanca) Then
                nomeBanca = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926))
                lblNomeBanca.Text = nomeBanca
            End If

            ' Closes the area opened for the lookup, whether or not the seek found a record.
            ApolloAPI.sx_Close()
        End Sub

    End Class
End Namespace
