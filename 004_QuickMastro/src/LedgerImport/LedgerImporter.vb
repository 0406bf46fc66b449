' Builds a grid of ledger movements for a set of account codes, and runs an external update step
' over numbered system folders. LoadLedgerMovements walks the yearly movement archives from the
' opening year to the closing year. It reads up to eleven amount slots per record, keeps entries
' that pass account, sign, document-type and date checks, and appends them with running dare/avere
' totals to the caller's form. It switches the shared AppState archive key and the BatchRunner
' work areas for each year, and restores the key at the end. RunLedgerUpdate launches the cvn.xls
' library for each sysNN folder holding catcond.eve, and when the library's log ends in FINE,
' ExportVersionFiles turns that version's semicolon files into worksheets of catcond.aggconti.
Imports Apollo.ApolloAPI
Imports Calculations
Imports CsvSupport
Imports Data
Imports Formatting
Imports ModeRouting
Imports ProgressDialogs
Imports QuickMastro
Imports SessionState
Imports TaxRates
Imports UC_FLEXGRID

Namespace LedgerImport
    Module LedgerImporter
        ''' <summary>
        ''' Account matching compares only the first three characters, so a code beginning with 610
        ''' in conti selects every movement slot that also begins with 610. The final totals and
        ''' counts are written to modulo's labels only after every year has been scanned.
        ''' </summary>
        Public Sub LoadLedgerMovements(ByRef esito As Integer, ByRef conti As Object, ByVal primo As Integer, ByVal ultimo As Integer, ByRef modulo As TaxRateForm)
            ' esito = ritorno che indica l'esito dell'aggiornamento dei conti
            ' esito = 0 conto aggiornato correttamente
            ' esito = 3 nessun movimento trovato

            ' conti = array dei codici conto
            ' primo = primo indice dell'array da leggere
            ' ultimo = ultimo indice dell'array da leggere
            ' modulo = form con la flexgrid da compilare

            If primo > ultimo Then
                ' An inverted range stops before any archive is opened, leaving esito as the
                ' caller passed it.
                MsgBoxOverrides.MsgBox("Errore sul conto magico ,riprova", MsgBoxStyle.Exclamation, AppState.ProductName)
                Exit Sub
            End If
            esito = 0

            Dim msg As String
            Dim contag As Integer

            ' aggiorna il conto di riferimento 
            msg = "Aggiornamento Conti Magici "
            ' The caption lists each selected code on its own line and is shown on modulo.Frame
            ' once the scan finishes.
            For contag = primo To ultimo
                msg = msg + vbLf + conti(contag)
            Next
            Dim progdare As Decimal
            Dim progavere As Decimal
            Dim riga2 As String = Mid(vbNullString + Space(7), 1, 7)

            Dim esitomodo As Integer
            esitomodo = 0

            Dim dtapertura As String
            Dim dtchiusura As String
            ' The opening and closing dates come from these two AppState fields and are parsed by
            ' character position throughout the method.
            dtapertura = AppState.CurrencyCode
            dtchiusura = AppState.CurrencySymbol
            ' Opens the table used below to look up each account's description and percentages by
            ' code; it stays open across all years and is closed after the year loop.
            BatchRunner.OpenReportTertiaryTable("", True) ' step data base 
            sx_Select(BatchRunner.ReportTertiaryTableArea)

            Dim numerocontomastro As String
            Dim tdpstat As Decimal
            Dim tdt0201 As Decimal
            Dim totdare As Decimal
            Dim totavere As Decimal
            Dim difft0201 As Decimal
            Dim difftstat As Decimal
            Dim segno0201 As String
            Dim segnostat As String
            numerocontomastro = 0
            tdpstat = 0
            tdt0201 = 0
            totdare = 0
            totavere = 0
            difft0201 = tdpstat - tdt0201
            difftstat = totdare - totavere

            If difft0201 < 0 Then
                difft0201 = tdt0201 - tdpstat

                segno0201 = "DARE"
            Else
                segno0201 = "AVERE"

            End If

            If difftstat < 0 Then
                difftstat = totavere - totdare

                segnostat = "DARE"
            Else
                segnostat = "AVERE"

            End If

            Dim apertura As String
            ' Characters 7-10 are the year, so "15/03/2023" gives "2023" here and the seek key
            ' "20230315" further down.
            apertura = Mid(dtapertura, 7, 4)
            Dim annochiusura As String = Mid(dtchiusura, 7, 4)
            ' compara apertura con l'anno di chiusura 
            Dim annorif As String
            ' annorif starts at the opening year and advances one year per pass of the outer loop
            ' until it reaches annochiusura.
            annorif = apertura
            ' The archive key at entry is kept so it can be restored after the loop, which
            ' switches AppState.ClientNote to each processed year.
            Dim archiviosalvato As String = AppState.ClientNote

            Dim moffset As Short
            Dim numriga As Short
            Dim righeaggiunte As Integer
            moffset = 0
            numriga = 0
            righeaggiunte = 0
            Dim contoprecedente As String = ""
            Dim descrconto As String = Space(30)
            Dim percentuale As String = " "
            Dim percentuale2 As String = " "
            ' archivioattuale is captured once, so only a year whose two-digit form equals the
            ' archive key at entry passes the file test below; other years only have their areas
            ' closed.
            Dim archivioattuale As String = AppState.ClientNote
            ' One progress form serves all years; it is shown in marquee style and closed at the
            ' end.
            Dim barra As New ProgressForm

            Dim annobreve As String
            Dim percorsotabellag As String
            Dim annosuccessivo As Integer
            Dim indicecampo As Integer
            Dim lunghezza As Integer
            Dim nomecampo As String
            Dim campo As String
            Dim trovato As Integer
            Dim codconto As String
            Dim segno As String
            Dim segnoorig As String
            Dim importostr As String
            Dim importo As Decimal
            Dim riferimento As String
            Dim descr2 As String
            Dim causale As String
            Dim codicenorm As String
            Dim codice As String
            Dim datareg As String
            Dim datacompetenza As String
            Dim datacompetenzaorig As String
            Dim tipodoc As String
            Dim tipoconto As String
            Dim valido As Integer
            Dim percvalore As Decimal
            Dim mastro_m As Integer
            Dim mastro_g As Integer
            Dim mastro_a As Integer
            Dim prcf_m As Integer
            Dim prcf_g As Integer
            Dim prcf_a As Integer
            Dim prpc0 As Integer
            Dim prpc1 As Integer
            Dim prpc2 As Integer
            Dim esitodata As Short
            Dim esitoconfronto As Short
            Dim appoggio As Integer
            Dim importotesto As String
            Dim saldotesto As String
            Dim daretesto As String
            Dim averetesto As String
            Dim gruppo As String
            Dim codiceanagrafica As String
            Dim offsetriga As Integer
            Dim riga As Integer
            Dim descrcausale As String
            Dim descranagrafica As String
            Dim formatodata As DateFormatter
            Dim dettaglio As String
            Dim colonna As Integer

            Do
                ' Two-digit year, e.g. "2023" gives "23", used both in the archive file name and
                ' as the archive key.
                annobreve = Mid(annorif, 3, 2)

                ' The yearly movement file is named from the client path plus the two-digit year
                ' and "tpnr.a$$", so 2023 looks for a file ending in 23tpnr.a$$.
                percorsotabellag = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportNotesText + annobreve + "tpnr.a$$"
                If IO.File.Exists(percorsotabellag) And archivioattuale = annobreve Then
                    barra.ProgressBar.Maximum = 100
                    barra.ProgressBar.Minimum = 0
                    barra.labeltop.Text = "File progressivi : " + Trim(annorif)
                    barra.Text = "Aggiornamento progressivi"
                    barra.ProgressBar.Value = 20
                    barra.ProgressBar.Style = ProgressBarStyle.Marquee
                    barra.Show()
                    barra.Refresh()

                    ' Switching the archive key to this year and rerunning the file setup makes
                    ' the following batch calls open this year's tables; the same steps are
                    ' repeated with the saved key after the loop.
                    AppState.ClientNote = annobreve
                    AppState.ArchiveKey = AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()
                    BatchRunner.RunOrderedPageBatch("", True)
                    BatchRunner.OpenReportOutputTextTable("", True) ' step data base riga 2 caricamento scadenzario 

                    ' Record count of the currently selected area, used only as the divisor for
                    ' the progress percentage.
                    Dim regxaggiornare As Integer = sx_RecCount()
                    Dim numeroregistrazionipnr As Integer = 0
                    Dim progressnew As Integer = 0
                    Dim attuale As Integer = 0

                    ' The seek on tag TK0301 tries the full opening date, then year and month,
                    ' then the year alone, and starts from the top if none of them is found.
                    sx_SetOrder(sx_TagArea("TK0301"))
                    sx_Select(BatchRunner.LastIndexThird)
                    If sx_Seek(Mid(dtapertura, 7, 4) + Mid(dtapertura, 4, 2) + Mid(dtapertura, 1, 2)) = 0 Then
                        If sx_Seek(Mid(dtapertura, 7, 4) + Mid(dtapertura, 4, 2)) = 0 Then
                            If sx_Seek(Mid(dtapertura, 7, 4)) = 0 Then
                                sx_GoTop()
                            End If
                        End If
                    End If

                    ' Each pass handles one record position: moffset counts passes for the
                    ' lblLette label, and the inner loop below consumes the record's slots one at
                    ' a time.
                    Do
                        moffset = moffset + 1
                        numeroregistrazionipnr = numeroregistrazionipnr + 1
                        If numeroregistrazionipnr > 1 Or attuale <> progressnew Then
                            ' Percentage of records reached, clamped to 1..100; for example record
                            ' 3 of 200 gives Int(1.5) = 1, raised to 1.
                            progressnew = CInt(Int(numeroregistrazionipnr / regxaggiornare * 100))
                            If progressnew = 0 Then
                                progressnew = 1
                            End If
                            If progressnew > 100 Then
                                progressnew = 100
                            End If
                            If progressnew <> attuale Then
                                barra.labeltop.Text = "File progressivi : " + Trim(annorif)
                                barra.Refresh()
                            End If
                        End If
                        sx_Select(BatchRunner.LastIndexThird)
                        ' Reaching the end of the yearly table ends this year's scan.
                        If sx_Eof() <> 0 Then Exit Do

                        ' Searches the current record's amount slots for the next acceptable
                        ' entry, exiting with valido = 1 on a hit or once slot 10 has been
                        ' examined.
                        Do
                            datareg = Space(6)
                            datacompetenza = Space(6)
                            datacompetenzaorig = Space(6)
                            importo = 0
                            valido = 0
                            segno = " "
                            segnoorig = " "
                            codicenorm = Space(5)
                            causale = Space(25)
                            codconto = Space(7)
                            descr2 = Space(25)
                            riferimento = Space(25)
                            tipoconto = ""
                            valido = 0
                            ' indicecampo carries over between passes and records: after slot 10
                            ' it is 11, so the next record starts again at slot 0.
                            If indicecampo > 10 Then indicecampo = 0
                            segno = " "

                            ' ---------- riga 1 ------------------------- 
                            sx_Select(BatchRunner.LastIndexThird)
                            lunghezza = 3
                            ' Slots 0-9 come from fields K$1_4_0 to K$1_4_9 (Trim drops the
                            ' leading space Str puts on positive numbers); slot 10 is handled by
                            ' the Else branch.
                            If indicecampo < 10 Then
                                nomecampo = "K$1_4_" + Trim(Str(indicecampo))
                                campo = sx_GetString(nomecampo)
                                trovato = 0
                                ' A slot whose first three characters are blank is treated as
                                ' empty and skipped without checking the account list.
                                If Mid(campo, 1, lunghezza) <> Space(lunghezza) Then
                                    For contag = primo To ultimo
                                        If Mid(campo, 1, lunghezza) = Mid(CStr(conti(contag)), 1, lunghezza) Then
                                            trovato = 1
                                            Exit For
                                        End If
                                    Next
                                    If trovato = 1 Then
                                        ' Each slot is fixed-width text: characters 1-7 the
                                        ' account code, 8-16 the amount text decoded by
                                        ' AmountFormatter, 17 the sign letter.
                                        codconto = Mid(campo, 1, 7)
                                        segno = Mid(campo, 17, 1)
                                        segnoorig = segno
                                        importostr = Mid(campo, 8, 9)
                                        importo = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(importostr)), 2))
                                        ' Slot 0 gets a blank reference; the other slots take the
                                        ' record's K$1_7_0 text.
                                        If indicecampo = 0 Then
                                            riferimento = Space(14)
                                        Else
                                            riferimento = Trim(sx_GetString("K$1_7_0"))
                                        End If
                                        ' Description and percentages are looked up only when the
                                        ' account differs from the last matched one, so
                                        ' consecutive movements on one account reuse the cached
                                        ' values.
                                        If contoprecedente <> codconto Then
                                            contoprecedente = codconto
                                            descrconto = ""
                                            percentuale = ""
                                            percentuale2 = ""
                                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            If sx_Seek(codconto) <> 0 Then

                                                descrconto = sx_GetString("K$3_0_0")
                                                percvalore = CDec(sx_GetDouble("K$3_8_0"))
                                                ' A stored percentage of zero is shown as 100.00.
                                                If percvalore = 0 Then
                                                    percvalore = 100
                                                End If
                                                percentuale = percvalore.ToString("#,##0.00")
                                                percentuale2 = sx_GetDouble("K$3_8_1").ToString("#,##0.00")
                                            End If
                                        End If
                                        valido = 1
                                    End If
                                End If
                                indicecampo = indicecampo + 1
                            Else
                                ' Slot 10 is read from K$1_4_10 and accepted only with a non-zero
                                ' amount; unlike slots 0-9 it has no blank check first.
                                valido = 0
                                campo = sx_GetString("K$1_4_10")

                                For contag = primo To ultimo
                                    If Mid(campo, 1, lunghezza) = Mid(CStr(conti(contag)), 1, lunghezza) Then
                                        codconto = Mid(campo, 1, 7)
                                        segno = Mid(campo, 17, 1)
                                        segnoorig = segno
                                        importostr = Mid(campo, 8, 9)
                                        importo = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(importostr)), 2))
                                        riferimento = Space(14)
                                        If Math.Abs(importo) > 0 Then
                                            valido = 1
                                        End If
                                        Exit For
                                    End If
                                Next
                                ' Marks the record as fully read, so the outer loop moves to the
                                ' next record.
                                indicecampo = 11
                            End If

                            sx_Select(BatchRunner.LastIndexThird)
                            ' The document code is used three ways: normalized for the last grid
                            ' column, as the key for the causal description, and (read again as
                            ' tipodoc) for the type filter.
                            codice = sx_GetString("K$1_3_0")
                            codicenorm = AmountFormatter.NormalizeTextSafe(codice)

                            datareg = sx_GetString("K$1_22_0")
                            datacompetenza = sx_GetString("K$1_23_0")
                            causale = sx_GetString("K$1_5_0")
                            tipodoc = sx_GetString("K$1_3_0")
                            segno = UCase(segno)
                            ' Only slots whose sign letter is S, in either case, stay valid.
                            If UCase(segno) <> "S" Then
                                valido = 0
                            End If
                            tipodoc = tipodoc + Space(1)
                            ' The first four characters of the document code must be one of the
                            ' eight listed types, or the slot is rejected.
                            If Mid(tipodoc, 1, 4) <> "FPR1" And Mid(tipodoc, 1, 4) <> "FPA1" And Mid(tipodoc, 1, 4) <> "FAC1" And Mid(tipodoc, 1, 4) <> "FAA1" And Mid(tipodoc, 1, 4) <> "FNC1" And Mid(tipodoc, 1, 4) <> "FNA1" And Mid(tipodoc, 1, 4) <> "FIR1" And Mid(tipodoc, 1, 4) <> "FIA1" Then
                                valido = 0
                            Else
                                ' Opening and closing dates are split as characters 1-2, 4-5 and
                                ' 7-10, while the competence date is read without separators as
                                ' characters 1-2, 3-4 and 5-8; DateChecks.IsDatePartsInRange
                                ' returns its result through appoggio, and 0 marks the movement as
                                ' outside the period.
                                mastro_m = CInt(Val(Mid(dtapertura, 1, 2)))
                                mastro_g = CInt(Val(Mid(dtapertura, 4, 2)))
                                mastro_a = CInt(Val(Mid(dtapertura, 7, 4)))
                                prcf_m = CInt(Val(Mid(dtchiusura, 1, 2)))
                                prcf_g = CInt(Val(Mid(dtchiusura, 4, 2)))
                                prcf_a = CInt(Val(Mid(dtchiusura, 7, 4)))
                                prpc0 = CInt(Val(Mid(datacompetenza, 1, 2)))
                                prpc1 = CInt(Val(Mid(datacompetenza, 3, 2)))
                                prpc2 = CInt(Val(Mid(datacompetenza, 5, 4)))
                                esitodata = 0
                                appoggio = esitodata
                                DateChecks.IsDatePartsInRange(appoggio, prpc2, prpc1, prpc0, mastro_a, mastro_g, mastro_m, prcf_a, prcf_g, prcf_m)
                                esitodata = CShort(appoggio)
                                If esitodata = 0 Then
                                    valido = 0
                                    ' An out-of-period slot 10 ends the slot search at once,
                                    ' leaving the record to be skipped.
                                    If indicecampo = 11 Then Exit Do
                                End If
                            End If
                            ' Since valido = 1 needs sign S, a negative amount changes segno to
                            ' "DARE" and keeps its absolute value, so an entry of -50.00 is added
                            ' to avere, shown as -50.00, and its row is coloured red below.
                            If valido = 1 And importo < 0 Then
                                If segno = "DARE" Then
                                    segno = "S"
                                Else
                                    segno = "DARE"
                                End If
                                importo = Math.Abs(importo)
                            End If
                            importo = Math.Round(importo, 2)
                            datacompetenzaorig = datacompetenza
                            ' Both dates are cut to six characters by dropping the century, e.g.
                            ' "31122023" becomes "311223"; characters 5-6 then hold the two-digit
                            ' year compared with the archive key below.
                            datacompetenza = Mid(datacompetenza, 1, 4) + Mid(datacompetenza, 7, 2)
                            datareg = Mid(datareg, 1, 4) + Mid(datareg, 7, 2)
                            ' A normalized document code below zero disqualifies the slot.
                            If Val(codicenorm) < 0 Then valido = 0
                            If valido = 1 Then Exit Do
                            If indicecampo = 11 Then Exit Do
                        Loop

                        ' IsSecondDateLater also reports through appoggio; a result of 1 for the
                        ' closing date against the last competence date read ends this year's
                        ' scan, even when that slot was not valid.
                        esitoconfronto = 0
                        appoggio = esitoconfronto
                        DateChecks.IsSecondDateLater(appoggio, dtchiusura, datacompetenzaorig)
                        esitoconfronto = CShort(appoggio)
                        If esitoconfronto = 1 Then Exit Do

                        ' Nothing usable in the record after slot 10: advance to the next record
                        ' without adding a row.
                        If valido = 0 And indicecampo = 11 Then
                            sx_Select(BatchRunner.LastIndexThird)
                            sx_Skip(1)
                        Else
                            ' numriga counts rows added and doubles as the grid row index coloured
                            ' below.
                            numriga = numriga + 1
                            sx_Select(BatchRunner.LastIndexThird)
                            tipoconto = sx_GetString("K$1_6_0")
                            tipoconto = Mid(tipoconto, 1, 1)
                            ' Progressive totals run across all years and accounts; the branch
                            ' taken while both are zero gives the same result as plain
                            ' accumulation.
                            If progdare = 0 And progavere = 0 Then
                                If segno = "S" Then
                                    progdare = importo
                                    progavere = 0
                                Else
                                    progavere = importo
                                    progdare = 0
                                End If
                            Else
                                If segno = "S" Then
                                    progdare = progdare + importo
                                Else
                                    progavere = progavere + importo
                                End If
                            End If
                            ' The amount column shows dare amounts positive and all others
                            ' negative.
                            If segno = "S" Then
                                importotesto = importo.ToString("#,##0.00")
                            Else
                                importotesto = (importo * -1).ToString("#,##0.00")
                            End If
                            saldotesto = (progdare - progavere).ToString("#,##0.00")
                            daretesto = progdare.ToString("#,##0.00")
                            averetesto = progavere.ToString("#,##0.00")
                            ' Account codes starting with "sp_" are grouped as Patrimoniale, all
                            ' others as Economico.
                            If Mid(codconto, 1, 3) = "sp_" Then
                                gruppo = "Patrimoniale"
                            Else
                                gruppo = "Economico"
                            End If
                            campo = sx_GetString("K$1_8_0")
                            codiceanagrafica = Mid(campo, 1, 7)
                            offsetriga = sx_GetInteger("K$1_9_0")
                            descrcausale = Space(20)
                            ' The row value passed to ModeRouter.ApplyMode is
                            ' AppState.HeaderRowHeight plus the record's K$1_9_0 offset; the
                            ' causal description is looked up only when esitomodo comes back 0.
                            riga = AppState.HeaderRowHeight + offsetriga
                            ModeRouter.ApplyMode(riga, esitomodo, " ")
                            If esitomodo = 0 Then
                                ' The Setting144 area is searched by the document code on tag
                                ' TK0301 and closed again after each row.
                                sx_Select(BatchRunner.Setting144)
                                sx_SetOrder(sx_TagArea("TK0301"))
                                If sx_Seek(codice) <> 0 Then descrcausale = Trim(sx_GetString("K$2_1_0"))
                                sx_Close()
                            End If
                            descranagrafica = Space(20)
                            ' The registry description comes from ReportDateColumnArea by the
                            ' first seven characters of K$1_8_0, and stays blank if not found.
                            sx_Select(BatchRunner.ReportDateColumnArea)
                            If sx_Seek(codiceanagrafica) <> 0 Then descranagrafica = Trim(sx_GetString("K$4_1_0"))
                            formatodata = New DateFormatter()
                            ' Reselects the movement table so the later skip and end-of-file
                            ' checks act on it.
                            sx_Select(BatchRunner.LastIndexThird)
                            ' Detail text: the first three characters of the causal code, its
                            ' description, up to 20 characters of the registry name, and the
                            ' reference.
                            dettaglio = Mid(causale, 1, 3) + Trim(descrcausale) + " " + Trim(Mid(descranagrafica, 1, 20)) + " " + Trim(riferimento)
                            ' Appends a nine-column tab-separated row: account, description padded
                            ' or cut to 50 characters, registration date, detail, amount,
                            ' percentage, group, second percentage and normalized document code.
                            modulo.FlexConti.AddItem("" + codconto + vbTab + Mid(descrconto + Space(50), 1, 50) + vbTab + formatodata.Format(datareg, "@@/@@/@@") + vbTab + dettaglio.TrimEnd() + vbTab + importotesto.TrimEnd() + vbTab + percentuale + vbTab + gruppo + vbTab + percentuale2 + vbTab + codicenorm, -1)
                            righeaggiunte = righeaggiunte + 1
                            ' Rows whose competence year differs from the archive key saved at
                            ' entry, or whose sign was turned from S to DARE, are drawn in
                            ' IndianRed across every column.
                            If archiviosalvato <> Mid(datacompetenza, 5, 2) Or segno <> "S" Then
                                With modulo.FlexConti
                                    For colonna = 0 To .Cols - 1
                                        .CellFore(numriga, colonna, numriga, colonna) = Color.IndianRed
                                    Next
                                End With
                            End If
                            sx_Select(BatchRunner.LastIndexThird)
                            ' On this path the record advances only after slot 10; otherwise the
                            ' next pass reads the following slot of the same record.
                            If indicecampo = 11 Then sx_Skip(1)
                            If sx_Eof() <> 0 Then Exit Do
                        End If
                    Loop
                End If

                ' Per-year areas are closed and set to -1 so the next year's batch calls open
                ' fresh ones.
                If BatchRunner.LastIndexThird > 0 Then
                    sx_Select(BatchRunner.LastIndexThird)
                    sx_Close()
                    BatchRunner.LastIndexThird = -1
                End If
                If BatchRunner.ReportDateColumnArea > 0 Then
                    sx_Select(BatchRunner.ReportDateColumnArea)
                    sx_Close()
                    BatchRunner.ReportDateColumnArea = -1
                End If

                ' Years are four-digit strings, so string comparison matches numeric order; the
                ' loop ends after the closing year.
                If annorif >= annochiusura Then Exit Do
                annosuccessivo = CInt(Val(annorif) + 1)
                annorif = Trim(Str(annosuccessivo))

            Loop

            ' Closes the description table and restores the archive key from entry, rerunning file
            ' setup so later code sees the original archive.
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            sx_Close()
            AppState.ClientNote = archiviosalvato
            AppState.ArchiveKey = AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            ' The progressive labels show the final running totals across all years; lblTrovate
            ' gets the rows added and lblLette the record passes.
            modulo.Frame.Text = msg
            modulo.lblProgDare.Text = progdare.ToString("#,##0.00")
            modulo.lblProgAvere.Text = progavere.ToString("#,##0.00")
            modulo.lblTotDare.Text = totdare.ToString("#,##0.00")
            modulo.lblTotAvere.Text = totavere.ToString("#,##0.00")
            modulo.lblProgDiff.Text = (progdare - progavere).ToString("#,##0.00")
            modulo.lblTotDiff.Text = (totdare - totavere).ToString("#,##0.00")
            modulo.lblTrovate.Text = numriga.ToString("0")
            modulo.lblLette.Text = moffset.ToString("0")

            barra.ProgressBar.Maximum = 20
            barra.Show()
            barra.Refresh()
            barra.Close()
            ' With no rows added, all areas are closed and esito becomes 3; otherwise it stays at
            ' the 0 set at the start.
            If righeaggiunte = 0 Then
                sx_CloseAll()
                esito = 3

            End If

        End Sub

        ' The update's work folder (the company's "lavoro", as the run builds it below) and the
        ' updates folder beside the program (where the run finds cvn.xls), with its separator.
        Private ReadOnly Property directorylavoro As String
            Get
                ' SpacerTwenty is trimmed here, unlike in the yearly archive path built by
                ' LoadLedgerMovements.
                Return AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty.Trim() + "/lavoro"
            End Get
        End Property
        Private ReadOnly Property sysdiraggiornamenti As String
            Get
                Return Application.StartupPath + "\aggiornamenti\"
            End Get
        End Property

        ' cerca e carica le ditte nel catcond
        Public Function RunLedgerUpdate(ByRef cespiti As FixedAssetForms.FixedAssets) As String

            ' Both folders are created when missing, so the later file listing and log checks find
            ' a folder.
            If Not IO.Directory.Exists(directorylavoro) Then
                IO.Directory.CreateDirectory(directorylavoro)
            End If
            If Not IO.Directory.Exists(sysdiraggiornamenti) Then
                IO.Directory.CreateDirectory(sysdiraggiornamenti)
            End If
            Dim appdir As String = Application.StartupPath
            ' The library is looked for under the startup path; without it the function returns
            ' "ERRORE" before any version is tried.
            Dim percorsolibreria As String = appdir + "\aggiornamenti\cvn.xls"

            If Not IO.File.Exists(percorsolibreria) Then
                MsgBoxOverrides.MsgBox("Libreria aggiornamenti " + appdir + "\aggiornamenti\cvn.xls", MsgBoxStyle.Critical, AppState.ProductName)
                RunLedgerUpdate = "ERRORE"
                Exit Function
            End If

            ' ucsc records a Cancel in the missing-log prompt; that stops the search and keeps the
            ' .aggconti files in the work folder.
            Dim ucsc As Boolean = False
            Dim barra As New ProgressForm
            barra.Text = "Aggiornamentodeiconti"
            barra.TopMost = True
            barra.ProgressBar.Style = ProgressBarStyle.Marquee
            barra.Show()
            Dim cartellalavoro As String = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty.Trim() + "/lavoro"
            ' Versions are tried as two-digit folder numbers 02 to 30, and a folder counts only
            ' when its sysNN/catcond.eve exists.
            For numero = 2 To 30
                Dim versione As String = numero.ToString("00")

                ' The log is deleted before each version, so a log found later can only come from
                ' this run of the library.
                Dim lograg As String = sysdiraggiornamenti + "logagg.txt"
                If IO.File.Exists(lograg) Then IO.File.Delete(lograg)

                barra.labeltop.Text = "Cerco la versione del conto " + numero.ToString("00")
                barra.labelfondo.Text = "  "
                barra.Refresh()
                If IO.File.Exists(AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty.Trim() + "/sys" + versione + "/catcond.eve") Then
                    Dim myinfo As New ProcessStartInfo
                    myinfo.FileName = percorsolibreria
                    ' The library gets the client path and the two-digit version, separated by a
                    ' semicolon.
                    myinfo.Arguments = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty.Trim() + ";" + versione
                    myinfo.UseShellExecute = True
                    myinfo.WindowStyle = ProcessWindowStyle.Normal
                    ' Waits until the library has exited, so its log is complete. The shell may
                    ' hand the file to a running instance and return no process.
                    Using readprogram As Process = Process.Start(myinfo)
                        If readprogram IsNot Nothing Then readprogram.WaitForExit()
                    End Using

                    If IO.File.Exists(lograg) Then
                        Dim logtext As String = IO.File.ReadAllText(lograg).Trim
                        ' A log ending in FINE means the library completed; the version's files
                        ' are then exported, and a failed export closes the progress form and
                        ' returns "ERRORE".
                        If logtext.EndsWith("FINE") Then
                            If Not ExportVersionFiles(versione, cespiti) Then
                                barra.Close()
                                Return "ERRORE"
                            End If

                        Else

                            ' A log without FINE is shown, and the loop moves on to the next
                            ' version.
                            MsgBoxOverrides.MsgBox(AppState.SpacerTwenty + " Errore in aggiornamento versione " + versione + " : " + logtext, MsgBoxStyle.Critical, "Errore sul file ")
                        End If
                    Else
                        ' With no log at all, OK moves on to the next version and Cancel stops the
                        ' search.
                        If MsgBoxOverrides.MsgBox("Ditta  " + versione + " non trovata, desideri visualizzare un messaggio di pcontabi. premi si per confermare e riprovare. annulla per bloccare le ricerche", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, AppState.ProductName) = MsgBoxResult.Cancel Then
                            ucsc = True
                            Exit For
                        End If

                    End If

                End If
            Next

            ' After an uncancelled run, the .aggconti files in the work folder are removed; the
            ' function assigns no value on this path, so callers get Nothing.
            If Not ucsc Then
                Dim myext As String = "*.aggconti"
                Dim listaggiornamenti() As String = IO.Directory.GetFiles(cartellalavoro, myext)
                For Each stramma As String In listaggiornamenti
                    IO.File.Delete(stramma)
                Next
            End If
            barra.Close()
        End Function

        ''' <summary>
        ''' Converts this version's work-folder files into worksheets of sysNN/catcond.aggconti and
        ''' writes a PIANOCONT sheet to the default file when a source lacks one; it returns False
        ''' after a message if the workbook is not created or any exception occurs.
        ''' </summary>
        Private Function ExportVersionFiles(ByVal versione As String, ByRef cespiti As FixedAssetForms.FixedAssets) As Boolean
            Dim numerofogli As Integer
            Dim fogli As List(Of String)
            Dim cartella As String = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty.Trim() + "/lavoro"
            ' An old catcond.aggconti is deleted first, so its presence after the write below
            ' shows that the write produced it.
            Dim fileagg As String = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty.Trim() + "/sys" + versione + "/catcond.aggconti"
            If IO.File.Exists(fileagg) Then
                IO.File.Delete(fileagg)
            End If
            Try
                Dim filesfound As New List(Of String)
                For Each trovatofile As String In My.Computer.FileSystem.GetFiles(cartella)
                    filesfound.Add(trovatofile)
                Next
                ' Sorting by full path fixes the order in which the sheets are written.
                filesfound.Sort(Function(s1 As String, s2 As String) s1.CompareTo(s2))
                Dim griglia As UC_DataGridView
                For Each parz As String In filesfound
                    Dim lista As String = IO.Path.GetFileNameWithoutExtension(parz)
                    ' Only files whose name without extension begins with the version and a dot,
                    ' such as "05.PIANOCONT", belong to this version.
                    If lista.StartsWith(versione + ".") Then
                        griglia = New UC_DataGridView
                        ExcelExport.LoadFileIntoGrid(parz, griglia, False, ";"c)

                        ' The sheet name comes from the first row, third column; a blank name
                        ' falls back to PIANOCONT only for files whose name contains it, and a
                        ' file left without a name writes no sheet.
                        Dim foglio As String = griglia.TextMatrix(0, 2).Trim()
                        If foglio = "" And lista.ToUpper().Contains("PIANOCONT".ToUpper()) Then
                            foglio = "PIANOCONT"
                        End If

                        Dim risultim As String

                        With griglia
                            ' Fixed rows and columns are dropped so every cell is handled as data
                            ' during the cleanup and the write.
                            .FixedRows = 0
                            .FixedCols = 0
                        End With

                        Dim colonne As Integer = griglia.ColumnCount - 1
                        Dim riga As Integer = griglia.RowCount - 1
                        For piuc As Integer = 0 To colonne

                            ' Cleanup starts at row 2, leaving the first two rows as read.
                            For piul As Integer = 2 To riga
                                ' Semicolons inside a value become commas; the cell is rewritten
                                ' only when it held one.
                                Dim elemento As String = griglia.TextMatrix(piul, piuc).Trim().Replace(";", ",")
                                If griglia.TextMatrix(piul, piuc).Contains(";") Then griglia.TextMatrix(piul, piuc) = elemento

                                ' A 19-character value ending in a midnight time keeps only its
                                ' date part, e.g. "1/2/23 00:00:00.000" becomes "1/2/23".
                                If elemento.Length = 19 And elemento.EndsWith("00:00:00.000") Then
                                    Dim myty As Type = griglia.ColDataType(piuc)
                                    Dim split1 As String() = elemento.Split(" "c)
                                    If split1.Length > 1 Then
                                        griglia.TextMatrix(piul, piuc) = split1(0)

                                    End If
                                End If

                            Next

                        Next

                        If foglio <> "" Then

                            ' ExcelExport.WriteGridToWorksheet writes the cleaned grid as the
                            ' named sheet of the version's catcond.aggconti.
                            ExcelExport.WriteGridToWorksheet(fileagg, foglio, griglia, True, 0, True)
                            Dim safecheck As Integer = 0

                            ' Waits for the file in 200 ms steps, at most five sleeps or about one
                            ' second, before reporting failure.
                            Do While Not IO.File.Exists(fileagg)
                                If safecheck >= 1000 Then Exit Do
                                safecheck = safecheck + 200
                                Threading.Thread.Sleep(200)
                            Loop
                            If Not IO.File.Exists(fileagg) Then
                                MsgBoxOverrides.MsgBox("Errore nella creazione del file aggiornamentoconti " + fileagg + " " + foglio, MsgBoxStyle.Exclamation, AppState.ProductName)
                                Return False

                            End If
                        End If

                        ' The code treats an empty result as success, with the source file's sheet
                        ' names in fogli.
                        risultim = ExcelExport.ReadSheetNames(parz, numerofogli, fogli)

                        If risultim = "" Then

                            Dim seek99p As Integer = fogli.FindIndex(Function(p As String) p.ToUpper().Trim() = "PIANOCONT".ToUpper())

                            ' When the source has no PIANOCONT sheet, cespiti's grid is filled
                            ' from the default file's PIANOCONT sheet, or reset to 5 rows by 13
                            ' columns if that read returns a message, and is then written back
                            ' there.
                            If seek99p < 0 Then

                                cespiti.InitializeGrid()
                                risultim = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, "PIANOCONT", cespiti.flexCespiti)
                                If risultim <> "" Then

                                    cespiti.flexCespiti.Clear()

                                    cespiti.flexCespiti.RowCount = 5

                                    cespiti.flexCespiti.ColumnCount = 13

                                End If

                                ' The first-row values are set before the grid is written back.
                                cespiti.flexCespiti.TextMatrix(0, 0) = "SiTi"
                                cespiti.flexCespiti.TextMatrix(0, 1) = "PIANOCONT"
                                cespiti.flexCespiti.TextMatrix(0, 2) = "PIANOCONT"

                                ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, "PIANOCONT", cespiti.flexCespiti, True, 0, True)
                            End If
                        End If

                    End If

                Next
                ' The shared cespiti grid is emptied after all files, so no sheet data remains in
                ' the form.
                cespiti.flexCespiti.Clear()
                cespiti.flexCespiti.RowCount = 0
                Return True
            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, AppState.ProductName)
            End Try
            Return False
        End Function
    End Module
End Namespace
