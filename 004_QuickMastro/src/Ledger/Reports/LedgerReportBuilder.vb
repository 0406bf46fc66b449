' Builds a two-part financial statement into a grid control: an income section drawn from the
' items in array gl and a balance section drawn from the items in array tl. Report items are
' loaded from two tables. Account balances are then posted onto the leaf items, and each posting
' is also written as a detail row to an indexed work table. The income result and balance-sheet
' group totals are derived next, with an optional cent reconciliation for whole-number output, and
' level totals are rolled up from leaf items. Finally the rows are written, each followed by its
' account detail lines. Every database step depends on the Apollo work area selected just before
' it, so the select/go/read order must be kept.
Imports Resources2
Imports SessionState

Namespace Ledger.Reports
    ''' <summary>
    ''' Holds one long routine; all state is local to it, apart from the AppState values it reads
    ''' and the database areas it opens and closes.
    ''' </summary>
    Module LedgerReportBuilder
        ''' <summary>
        ''' Fills grid and returns 0 on success, or -1 when the balance-sheet builder reports choice
        ''' 3 or when the user declines to retry after a runtime error. dateMode selects between
        ''' today's date and a blank reference date. printMode decides whether the income section is
        ''' written; the balance section is written in either case.
        ''' </summary>
        Public Function NettoBilancio(ByRef grid As UC_FLEXGRID.UC_DataGridView,
                                      dateMode As String,
                                      printMode As String) As Int16
            Dim righeStampate As Integer
            Dim numErrori As Integer
            Dim contoDest As String
            Dim notaCliente As String
            Dim importoTesto As String
            Dim codiceConto As String
            Dim importoP As String
            Dim importoC As String
            Dim primoCar As String
            Dim rigaTesto As String
            Dim rigaInizio As Integer
            Dim indiceTl As Integer
            Dim indiceGl As Integer
            Dim fineCiclo As Integer
            Dim livelloVoce As Integer
            Dim tipoTotale As String
            Dim livelloTesto As String
            Dim centesimiP As Decimal
            Dim centesimiC As Decimal
            Dim livelloGl As String
            Dim residuo1 As Decimal
            Dim residuo2 As Decimal
            Dim residuo3 As Decimal
            Dim residuo4 As Decimal
            Dim interiP As Decimal
            Dim interiC As Decimal
            Dim indiceP As Integer
            Dim prefisso As String
            Dim indiceR As Integer
            Dim interiC_P As Decimal
            Dim interiC_C As Decimal
            Dim arrotPass As Decimal
            Dim arrotAtt As Decimal
            Dim indiceVoce As Integer
            Dim totPassP As Decimal
            Dim totPassC As Decimal
            Dim totAttP As Decimal
            Dim totAttC As Decimal
            Dim importoNorm As String
            Dim prefConto As String
            Dim trovato As Boolean
            Dim tipoSezione As String
            Dim importoDiff As Decimal
            Dim contoAvere2 As String
            Dim contoDare2 As String
            Dim contoAvere As String
            Dim contoDare As String
            Dim progAvere As Decimal
            Dim progDare As Decimal
            Dim descrizione As String
            Dim codice As String
            Dim esitoIndice As Integer
            Dim fileIndice As String
            Dim dataStampa As String
            Dim decimali As Integer
            Dim esitoScelta As Integer
            Dim numVociTl As Integer
            Dim chiaveTl As String
            Dim contaTl As Integer
            Dim numVociGl As Integer
            Dim livelloLetto As String
            Dim campoLetto As String
            Dim contaGl As Integer
            Dim annoPrec As String
            Dim intest6, intest5, intest4, intest3, intest2, intest1, notaQuadra2, notaQuadra1, titolo As String
            Dim wierroz As Integer
            Dim WCCB As System.Drawing.Color = System.Drawing.Color.FromArgb(245, 245, 245)
            Dim WCCN As System.Drawing.Color = System.Drawing.Color.FromArgb(10, 55, 105)
            Dim dataRiferimento As String
            ' Collects one message per account that found no destination item; slots start at 1,
            ' so index 0 is never written, and the loop at 82 blanks the rest.
            Dim ARIGHE(1000) As String

            ' Sends any runtime error to L0, where the user can choose to retry the failing
            ' statement with Resume or abandon the report with -1.
            On Error GoTo L0
            For wierroz = 1 To 1000
                ARIGHE(wierroz) = ""
            Next
            ' Seven columns, of which only 0–3 stay visible; the first is left-aligned for
            ' descriptions and the others right-aligned for amounts.
            grid.Cols = 7
            Dim numVociFuori As Integer
            Dim wtesta As Integer = 10
            Dim wtfondo As Integer = 10
            Dim frmABBB As ProgressDialogs.ProgressForm
            Dim gl(,) As Object
            Dim tl(,) As Object
            Dim chiave, descrAgg, ultimaChiave, nomeIndice As String
            Dim saltaVoce As Boolean
            Dim diffC, diffP, utileC, utileP, totP, totC, sommaC_C, sommaC_P, scartoC, scartoP As Decimal
            Dim sommaB_C, sommaA_C, sommaD_C, sommaE_C, sommaB_P, sommaA_P, sommaD_P, sommaE_P As Decimal
            Dim interiB_C, interiA_C, interiD_C, interiE_C, interiB_P, interiA_P, interiD_P, interiE_P As Decimal
            Dim saldo1P, saldo1C, saldo2C, saldo2P As Decimal
            Dim indiceLiv, lunghezza As Integer
            Dim radice As String
            Dim totLivC, totLivP, centC, centP, centAttC, centAttP, centPassC, centPassP As Decimal
            Dim nonTrovato As Boolean
            Dim importoRiga As Decimal

            With grid
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight

                ' Body and header fonts both use size wtesta (10); font names come from the string
                ' table.
                .Font = New System.Drawing.Font(StringTable.GetString2(26250), wtesta, FontStyle.Regular)
                .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), wtesta, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(196698), wtesta, FontStyle.Regular)
                .ColHidden(4) = True
                .ColHidden(5) = True
                .ColHidden(6) = True
                .IsNewTable = True
            End With

            ' The progress form uses marquee style, so Value only feeds the percentage text in
            ' labelfondo (5, 15 and 17 later) and does not move a bar.
            frmABBB = New ProgressDialogs.ProgressForm
            frmABBB.ProgressBar.Maximum = 100
            frmABBB.ProgressBar.Minimum = 0
            frmABBB.labeltop.Text = StringTable.GetString2(1333540)
            frmABBB.Text = StringTable.GetString2(1333640)
            frmABBB.ProgressBar.Value = 20
            frmABBB.labelfondo.Text = StringTable.GetString2(364170)
            frmABBB.ProgressBar.Style = ProgressBarStyle.Marquee
            frmABBB.Show()
            frmABBB.Refresh()

            ' Opens a batch and reads record 1 of its second cursor for the report title, the two
            ' closing notes used at the end, and the six heading lines printed before the income
            ' section.
            Data.BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
            Apollo.ApolloAPI.sx_Go(1)
            titolo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            notaQuadra1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308520))
            notaQuadra2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308532))
            intest1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308544))
            intest2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308554))
            intest3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308564))
            intest4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308574))
            intest5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308584))
            intest6 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308594))
            Apollo.ApolloAPI.sx_Close()
            ' Turns ClientNote into the number one below it as text, for example "24" gives "23".
            ' A negative result is replaced by a string-table value, and a one-character result
            ' gets a string-table prefix.
            annoPrec = Trim(Str(Val(AppState.ClientNote) - 1))
            If Val(annoPrec) < 0 Then
                annoPrec = StringTable.GetString2(598860)
            End If
            If Len(annoPrec) < 2 Then
                annoPrec = StringTable.GetString2(1580) & annoPrec
            End If
            titolo = Trim(titolo) & StringTable.GetString2(313882)

            ' Both item tables have rows 1–500 and columns 1–7: 1 key, 2 description, 3 C amount,
            ' 4 P amount, 5 level text (blank means a leaf item that receives postings), 6 an
            ' extra field, 7 total type. Row 0 is unused. A 501st qualifying record raises an
            ' index error and goes to L0.
            ReDim gl(500, 7)
            ReDim tl(500, 7)
            ' Seeds the last-expanded key, so that the detail lookup for the first printed item
            ' compares against this string-table value.
            ultimaChiave = StringTable.GetString2(1283156)
            numVociFuori = 0

            ' Voci del conto economico
            Data.BatchRunner.RunOrderedSetBatch("", True)
            ' Walks the table by record number until sx_Eof reports the end, reselecting the area
            ' before each sx_Go so the move applies to this cursor.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            wierroz = 1
            contaGl = 1
            Do
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
                Apollo.ApolloAPI.sx_Go(wierroz)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                chiave = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                ' Only records whose key begins with one of two string-table characters become
                ' income items. These same two characters later decide the sign rules and the side
                ' of each amount.
                If Mid(chiave, 1, 1) = StringTable.GetString2(58) Or Mid(chiave, 1, 1) = StringTable.GetString2(64) Then
                    gl(contaGl, 1) = Mid(chiave & Space(8), 1, 8)
                    gl(contaGl, 2) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254814))
                    campoLetto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254822))
                    livelloLetto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254838))
                    gl(contaGl, 3) = 0
                    gl(contaGl, 4) = 0
                    gl(contaGl, 5) = livelloLetto
                    gl(contaGl, 6) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256386))
                    gl(contaGl, 7) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256406))
                    contaGl = contaGl + 1
                End If
                wierroz = wierroz + 1
            Loop
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            Apollo.ApolloAPI.sx_Close()
            ' contaGl always points one past the last filled row, so the item count is contaGl -
            ' 1, and 0 when nothing qualified.
            numVociGl = contaGl - 1
            frmABBB.ProgressBar.Value = 5
            frmABBB.labelfondo.Text = Str(Int(frmABBB.ProgressBar.Value / frmABBB.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            frmABBB.Show()
            frmABBB.Refresh()

            ' Voci dello stato patrimoniale
            Data.BatchRunner.OpenReportTextColumnTable("", True)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
            wierroz = 1
            contaTl = 1
            Do
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
                Apollo.ApolloAPI.sx_Go(wierroz)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                ' The key is padded to at least ten characters, and only records starting with the
                ' marker character from entry 396 are kept.
                chiave = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)) & Space(8), 1, 10)
                If Mid(chiave, 1, 1) = StringTable.GetString2(396) Then
                    ' Drops the marker character and keeps the next eight characters, so a raw key
                    ' of marker plus "AB12" is stored as "AB12" followed by four spaces, the same
                    ' width used for income keys.
                    chiaveTl = Mid(chiave & Space(8), 2, 8)
                    tl(contaTl, 1) = chiaveTl
                    tl(contaTl, 2) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254814))
                    campoLetto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254822))
                    livelloLetto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254838))
                    tl(contaTl, 3) = 0
                    tl(contaTl, 4) = 0
                    tl(contaTl, 5) = livelloLetto
                    tl(contaTl, 6) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256386))
                    tl(contaTl, 7) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256406))
                    contaTl = contaTl + 1
                End If
                wierroz = wierroz + 1
            Loop
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
            Apollo.ApolloAPI.sx_Close()
            ' numVociTl bounds every later loop over tl; rows beyond it keep their initial Nothing
            ' values.
            numVociTl = contaTl - 1
            esitoScelta = 0
            NettoBilancio = 0
            ' esitoScelta is read back after BuildBalanceSheet. In both date modes a value of 3
            ' closes all areas and the progress form and returns -1 before any grid row is
            ' written.
            If dateMode = StringTable.GetString2(1160272) Then
                dataRiferimento = AppState.CurrentDateTimeText
                ProcessRunner.BalanceReports5.BuildBalanceSheet(esitoScelta, dataRiferimento, StringTable.GetString2(480), False, False, True, False)
                If esitoScelta = 3 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    frmABBB.Close()
                    NettoBilancio = -1
                    Exit Function
                End If
            Else
                dataRiferimento = Space(10)
                ProcessRunner.BalanceReports5.BuildBalanceSheet(esitoScelta, dataRiferimento, StringTable.GetString2(52), False, False, True, False)
                If esitoScelta = 3 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    frmABBB.Close()
                    NettoBilancio = -1
                    Exit Function
                End If
            End If
            ' decimali is 2 on the first run and 99 otherwise. Every later test treats 0 and 99
            ' alike as the whole-number path: amounts are truncated, cents are reconciled, and
            ' totals use the truncated sums.
            If AppState.IsFirstRun Then
                decimali = 2
            Else
                decimali = 99
            End If
            dataStampa = dataRiferimento
            frmABBB.Refresh()
            ' The index file name is built from AppState fields plus a fixed suffix. Deleting any
            ' existing file makes sx_IndexTag below build a fresh index.
            fileIndice = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonDeleteText & AppState.ArchiveKey & StringTable.GetString2(177568)
            If System.IO.File.Exists(fileIndice) Then
                Kill(fileIndice)
            End If
            Data.BatchRunner.OpenReportExtraColumnRTable(StringTable.GetString2(70), True)
            nomeIndice = AppState.ButtonDeleteText & AppState.ArchiveKey
            ' A result of 0 from sx_IndexTag only shows a message with the table name; execution
            ' continues and the order is still set to the tag.
            esitoIndice = Apollo.ApolloAPI.sx_IndexTag(nomeIndice, StringTable.GetString2(30350), StringTable.GetString2(1333714), 0, 0, "")
            If esitoIndice = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1283374) & AppState.ReportExtraColumnR, MsgBoxStyle.OkOnly, "")
            End If
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            ' Empties the detail work table, so only postings from this run are found when detail
            ' lines are printed.
            Apollo.ApolloAPI.sx_Zap()
            ' These two batches prepare the cursors that the posting loop reads, and must run
            ' after the work table is emptied and before that loop.
            Data.BatchRunner.RunOrderedCapture("", True)
            Data.BatchRunner.RunSecondaryOrderPass("", True)

            ' Attribuzione dei saldi dei conti alle voci
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            Apollo.ApolloAPI.sx_GoTop()
            While Not Apollo.ApolloAPI.sx_Eof()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                codice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                progDare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127574)))
                progAvere = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127584)))
                contoDare = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                contoAvere = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                contoDare2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254324))
                contoAvere2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254346))

                ' With ClientNote below 16 and no batch tracking, the code resolver works on the
                ' destination fields. Otherwise only a leading marker character is stripped from
                ' the second pair. Either way the second pair, cut to eight characters, then
                ' replaces the first pair.
                If Val(AppState.ClientNote) < 16 And Not AppState.IsBatchTracked Then
                    App.Reports.CodeResolver.ResolveCodePair(codice, contoDare, contoAvere, contoDare2, contoAvere2)
                Else
                    If Mid(contoDare2, 1, 1) = StringTable.GetString2(396) Then
                        contoDare2 = Mid(contoDare2, 2, 8)
                    End If
                    If Mid(contoAvere2, 1, 1) = StringTable.GetString2(396) Then
                        contoAvere2 = Mid(contoAvere2, 2, 8)
                    End If
                End If
                contoDare2 = Mid(contoDare2, 1, 8)
                contoAvere2 = Mid(contoAvere2, 1, 8)
                contoDare = contoDare2
                contoAvere = contoAvere2
                ' The net amount starts unsigned, for example debit 100 and credit 30 give 70. The
                ' destination rules below decide whether it is posted as +70 or -70.
                importoDiff = Math.Abs(progDare - progAvere)
                saltaVoce = False
                contoDest = ""

                ' Accounts with both progressives at zero are ignored completely and write no
                ' detail row.
                If progDare <> 0 Or progAvere <> 0 Then
                    ' Codes with this first character are counted in numVociFuori, which later
                    ' switches on the second income pass. When their credit exceeds their debit
                    ' they are skipped; when debit is larger they are posted normally.
                    If Mid(codice, 1, 1) = StringTable.GetString2(45954) Then
                        numVociFuori = numVociFuori + 1
                        If progDare < progAvere Then
                            saltaVoce = True
                        End If
                    End If
                    ' Codes starting with the character from entry 46104 are never posted and
                    ' never logged.
                    If Mid(codice, 1, 1) <> StringTable.GetString2(46104) And Not saltaVoce Then
                        If progDare - progAvere <> 0 Then
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                            ' The section record number is the numeric value of the code's first
                            ' character; for example a code starting with "3" reads record 3. A
                            ' non-digit gives Val 0.
                            Apollo.ApolloAPI.sx_Go(CInt(Val(Mid(codice, 1, 1))))
                            tipoSezione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254872))

                            ' Two section types post into the income items. The type checked at
                            ' 339 posts into the balance items. Any other type posts nothing, but
                            ' can still write a detail row at 373.
                            If tipoSezione = StringTable.GetString2(94) Or tipoSezione = StringTable.GetString2(366) Then
                                trovato = False
                                ' A debit balance goes to the debit destination and a credit
                                ' balance to the credit one. The amount turns negative when the
                                ' destination's prefix belongs to the opposite side; for example
                                ' debit 70 sent to an item starting with the entry-64 character is
                                ' posted as -70.
                                If progDare > progAvere Then
                                    contoDest = contoDare
                                    If Mid(contoDest, 1, 1) = StringTable.GetString2(64) Or Mid(contoDest, 1, 2) = StringTable.GetString2(1176628) Then
                                        importoDiff = -1 * importoDiff
                                    End If
                                Else
                                    contoDest = contoAvere
                                    If Mid(contoDest, 1, 1) = StringTable.GetString2(58) Or Mid(contoDest, 1, 2) = StringTable.GetString2(1176636) Then
                                        importoDiff = -1 * importoDiff
                                    End If
                                End If
                                ' Finds the first leaf income item whose key equals the
                                ' destination exactly, adds the amount rounded to two decimals,
                                ' and sets the counter to the upper bound so the For loop ends
                                ' after that match.
                                For wierroz = 1 To numVociGl
                                    If contoDest = gl(wierroz, 1) And contoDest <> "" And Trim(CStr(gl(wierroz, 5))) = "" Then
                                        gl(wierroz, 3) = gl(wierroz, 3) + Math.Round(importoDiff, 2)
                                        wierroz = numVociGl
                                        trovato = True
                                    End If
                                Next
                                ' An unmatched destination adds a message with ClientNote, code
                                ' and description, but only when IsStateAllowed returns true. The
                                ' list is shown once the grid is complete.
                                If Not trovato And AmountTools.AppHelpers.IsStateAllowed() Then
                                    numErrori = numErrori + 1
                                    ARIGHE(numErrori) = StringTable.GetString2(1333776) & AppState.ClientNote & StringTable.GetString2(1155884) & codice & StringTable.GetString2(106850) & descrizione
                                End If
                            End If

                            If tipoSezione = StringTable.GetString2(70) Then
                                trovato = False
                                ' Balance destinations use two-character group prefixes and two
                                ' six-character exceptions. A debit to a group-A or group-D item,
                                ' or to the specific six-character item, is negated unless it is
                                ' the excluded six-character item. A credit to a group-B or
                                ' group-C item, or to either listed six-character item, is
                                ' negated.
                                If progDare > progAvere Then
                                    contoDest = contoDare
                                    prefConto = Mid(contoDest, 1, 2)
                                    If prefConto = StringTable.GetString2(1176746) Or prefConto = StringTable.GetString2(1176754) Or Mid(contoDest, 1, 6) = StringTable.GetString2(1176762) Then
                                        If Mid(contoDest, 1, 6) <> StringTable.GetString2(1176794) Then
                                            importoDiff = -importoDiff
                                        End If
                                    End If
                                Else
                                    contoDest = contoAvere
                                    prefConto = Mid(contoDest, 1, 2)
                                    If prefConto = StringTable.GetString2(1176818) Or prefConto = StringTable.GetString2(1176810) Or Mid(contoDest, 1, 6) = StringTable.GetString2(1176794) Or Mid(contoDest, 1, 6) = StringTable.GetString2(1176834) Then
                                        importoDiff = -importoDiff
                                    End If
                                End If
                                ' A destination with this seven-character prefix is negated once
                                ' more after the rules above, so it can end up with either sign.
                                If Mid(contoDest, 1, 7) = StringTable.GetString2(1333882) Then
                                    importoDiff = -importoDiff
                                End If
                                ' Same first-match search as for income items, over leaf balance
                                ' items only.
                                For wierroz = 1 To numVociTl
                                    If contoDest = tl(wierroz, 1) And contoDest <> "" And Trim(CStr(tl(wierroz, 5))) = "" Then
                                        tl(wierroz, 3) = tl(wierroz, 3) + Math.Round(importoDiff, 2)
                                        wierroz = numVociTl
                                        trovato = True
                                    End If
                                Next
                                If Not trovato And AmountTools.AppHelpers.IsStateAllowed() Then
                                    numErrori = numErrori + 1
                                    ARIGHE(numErrori) = StringTable.GetString2(1333776) & AppState.ClientNote & StringTable.GetString2(1155884) & codice & StringTable.GetString2(106850) & descrizione
                                End If
                            End If
                        End If

                        ' Logs a detail row whenever either second destination is non-blank. If
                        ' the net was zero, or the section type matched neither branch, contoDest
                        ' is still empty and the row carries an empty item key.
                        If contoDare2 <> Space(Len(contoDare2)) Or contoAvere2 <> Space(Len(contoAvere2)) Then
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            ' The seek only positions the indexed table. Its result is not tested,
                            ' and the new row is always appended after it.
                            Apollo.ApolloAPI.sx_Seek(Trim(contoDest) & Trim(codice))
                            ' The signed amount is stored as normalized text, and it is parsed
                            ' back with Val when the detail lines are printed.
                            importoNorm = Formatting.AmountFormatter.NormalizeDecimalText(importoDiff)
                            Apollo.ApolloAPI.sx_AppendBlank()
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(599924), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(contoDest))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(599934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codice))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(599944), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(importoNorm))
                            Apollo.ApolloAPI.sx_Commit()
                        End If
                    End If
                End If
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            ' Closes the section table, which is not used after posting.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
            Apollo.ApolloAPI.sx_Close()
            frmABBB.ProgressBar.Value = 15
            frmABBB.labelfondo.Text = Str(Int(frmABBB.ProgressBar.Value / frmABBB.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            frmABBB.Show()
            frmABBB.Refresh()

            ' Risultato del conto economico
            diffC = 0
            diffP = 0
            utileC = 0
            utileP = 0
            totAttC = 0
            totAttP = 0
            totPassC = 0
            totPassP = 0
            ' At this point only leaf items hold non-zero amounts, because level totals are filled
            ' later. Items with the first prefix add positive amounts to the active side and
            ' negative ones to the passive side; items with the second prefix do the reverse.
            For indiceVoce = 1 To numVociGl
                If Mid(CStr(gl(indiceVoce, 1)), 1, 1) = StringTable.GetString2(58) Then
                    If gl(indiceVoce, 3) < 0 Then
                        totPassC = totPassC + Math.Abs(gl(indiceVoce, 3))
                    Else
                        totAttC = totAttC + gl(indiceVoce, 3)
                    End If
                    If gl(indiceVoce, 4) < 0 Then
                        totPassP = totPassP + Math.Abs(gl(indiceVoce, 4))
                    Else
                        totAttP = totAttP + gl(indiceVoce, 4)
                    End If
                End If
                ' Example: a second-prefix item at -200 adds 200 to totAttC, and one at 150 adds
                ' 150 to totPassC.
                If Mid(CStr(gl(indiceVoce, 1)), 1, 1) = StringTable.GetString2(64) Then
                    If gl(indiceVoce, 3) < 0 Then
                        totAttC = totAttC + Math.Abs(gl(indiceVoce, 3))
                    Else
                        totPassC = totPassC + gl(indiceVoce, 3)
                    End If
                    If gl(indiceVoce, 4) < 0 Then
                        totAttP = totAttP + Math.Abs(gl(indiceVoce, 4))
                    Else
                        totPassP = totPassP + gl(indiceVoce, 4)
                    End If
                End If
            Next
            ' The result is the active side minus the passive side, for example 1000 - 800 = 200.
            ' Both sign branches below add it unchanged, so the item with the key from entry
            ' 1240544 receives the result whatever its sign.
            diffC = Math.Round(totAttC - totPassC, 2)
            diffP = Math.Round(totAttP - totPassP, 2)
            For indiceVoce = 1 To numVociGl
                If diffC >= 0 Then
                    If Mid(CStr(gl(indiceVoce, 1)), 1, 8) = StringTable.GetString2(1240544) Then
                        gl(indiceVoce, 3) = gl(indiceVoce, 3) + diffC
                    End If
                Else
                    If Mid(CStr(gl(indiceVoce, 1)), 1, 8) = StringTable.GetString2(1240544) Then
                        gl(indiceVoce, 3) = gl(indiceVoce, 3) + diffC
                    End If
                End If
                If diffP >= 0 Then
                    If Mid(CStr(gl(indiceVoce, 1)), 1, 8) = StringTable.GetString2(1240544) Then
                        gl(indiceVoce, 4) = gl(indiceVoce, 4) + diffP
                    End If
                Else
                    If Mid(CStr(gl(indiceVoce, 1)), 1, 8) = StringTable.GetString2(1240544) Then
                        gl(indiceVoce, 4) = gl(indiceVoce, 4) + diffP
                    End If
                End If
            Next
            arrotAtt = Math.Round(totAttC, 2)
            arrotPass = Math.Round(totPassC, 2)

            ' Totali dello stato patrimoniale
            scartoC = 0
            scartoP = 0
            totC = 0
            totP = 0
            sommaA_C = 0
            sommaA_P = 0
            sommaB_C = 0
            sommaB_P = 0
            sommaC_C = 0
            sommaC_P = 0
            sommaD_C = 0
            sommaD_P = 0
            sommaE_C = 0
            sommaE_P = 0
            interiA_C = 0
            interiA_P = 0
            interiB_C = 0
            interiB_P = 0
            interiC_C = 0
            interiC_P = 0
            interiD_C = 0
            interiD_P = 0
            interiE_C = 0
            interiE_P = 0
            ' Sums leaf balance items by their two-character group prefix: A and B here, C, D and
            ' E below. Each group keeps an exact sum and a sum of Fix-truncated amounts, where Fix
            ' cuts toward zero (12.75 becomes 12, -12.75 becomes -12).
            For indiceR = 1 To numVociTl
                prefisso = Mid(CStr(tl(indiceR, 1)), 1, 2)
                If Trim(CStr(tl(indiceR, 5))) = "" Then
                    If prefisso = StringTable.GetString2(1176746) Then
                        sommaA_C = sommaA_C + tl(indiceR, 3)
                        sommaA_P = sommaA_P + tl(indiceR, 4)
                        interiA_C = interiA_C + Fix(tl(indiceR, 3))
                        interiA_P = interiA_P + Fix(tl(indiceR, 4))
                    End If
                    If prefisso = StringTable.GetString2(1176818) Then
                        sommaB_C = sommaB_C + tl(indiceR, 3)
                        sommaB_P = sommaB_P + tl(indiceR, 4)
                        interiB_C = interiB_C + Fix(tl(indiceR, 3))
                        interiB_P = interiB_P + Fix(tl(indiceR, 4))
                    End If
                End If
            Next
            ' This loop reuses the leaf test and adds groups C, D and E. It must run before the
            ' totals at 533, which read all five groups.
            For indiceP = 1 To numVociTl
                If Trim(CStr(tl(indiceP, 5))) = "" Then
                    If Mid(CStr(tl(indiceP, 1)), 1, 2) = StringTable.GetString2(1176810) Then
                        sommaC_C = sommaC_C + tl(indiceP, 3)
                        sommaC_P = sommaC_P + tl(indiceP, 4)
                        interiC_C = interiC_C + Fix(tl(indiceP, 3))
                        interiC_P = interiC_P + Fix(tl(indiceP, 4))
                    End If
                    ' Group-D items are added, except that items with the six-character prefix
                    ' from entry 1176794 are subtracted unless they also carry the seven-character
                    ' prefix from 356.
                    If Mid(CStr(tl(indiceP, 1)), 1, 2) = StringTable.GetString2(1176754) Then
                        If Mid(CStr(tl(indiceP, 1)), 1, 6) <> StringTable.GetString2(1176794) Or Mid(CStr(tl(indiceP, 1)), 1, 7) = StringTable.GetString2(1333882) Then
                            sommaD_C = sommaD_C + tl(indiceP, 3)
                            sommaD_P = sommaD_P + tl(indiceP, 4)
                            interiD_C = interiD_C + Fix(tl(indiceP, 3))
                            interiD_P = interiD_P + Fix(tl(indiceP, 4))
                        Else
                            sommaD_C = sommaD_C - tl(indiceP, 3)
                            sommaD_P = sommaD_P - tl(indiceP, 4)
                            interiD_C = interiD_C - Fix(tl(indiceP, 3))
                            interiD_P = interiD_P - Fix(tl(indiceP, 4))
                        End If
                    End If
                    ' Group E works the same way, with the six-character prefix from entry 1176834
                    ' marking the subtracted items.
                    If Mid(CStr(tl(indiceP, 1)), 1, 2) = StringTable.GetString2(1176976) Then
                        If Mid(CStr(tl(indiceP, 1)), 1, 6) <> StringTable.GetString2(1176834) Then
                            sommaE_C = sommaE_C + tl(indiceP, 3)
                            sommaE_P = sommaE_P + tl(indiceP, 4)
                            interiE_C = interiE_C + Fix(tl(indiceP, 3))
                            interiE_P = interiE_P + Fix(tl(indiceP, 4))
                        Else
                            sommaE_C = sommaE_C - tl(indiceP, 3)
                            sommaE_P = sommaE_P - tl(indiceP, 4)
                            interiE_C = interiE_C - Fix(tl(indiceP, 3))
                            interiE_P = interiE_P - Fix(tl(indiceP, 4))
                        End If
                    End If
                End If
            Next
            ' The balance result is A + D + E - B - C, rounded to two decimals. The same formula
            ' applied to the truncated sums gives interiC and interiP.
            totC = Math.Round(sommaA_C + sommaD_C + sommaE_C - sommaB_C - sommaC_C, 2)
            totP = Math.Round(sommaA_P + sommaD_P + sommaE_P - sommaB_P - sommaC_P, 2)
            utileC = totC
            utileP = totP
            interiC = interiA_C + interiD_C + interiE_C - interiB_C - interiC_C
            interiP = interiA_P + interiD_P + interiE_P - interiB_P - interiC_P
            ' scarto is the whole-unit gap created by truncating each item on its own. For
            ' example, two group-A items of 10.60 total 21.20; Fix of that is 21, while the
            ' truncated items add to 20, so scarto is 1.
            scartoC = Fix(totC) - interiC
            scartoP = Fix(totP) - interiP
            ' On the whole-number path both partial balances and the D and E figures come from the
            ' truncated sums. With two decimals they come from the exact sums.
            If decimali = 0 Or decimali = 99 Then
                saldo1C = interiA_C - interiB_C
                saldo1P = interiA_P - interiB_P
                saldo2C = interiA_C + interiD_C + interiE_C - interiB_C
                saldo2P = interiA_P + interiD_P + interiE_P - interiB_P
                sommaD_C = interiD_C
                sommaD_P = interiD_P
                sommaE_C = interiE_C
                sommaE_P = interiE_P
            Else
                saldo1C = sommaA_C - sommaB_C
                saldo1P = sommaA_P - sommaB_P
                saldo2C = sommaA_C + sommaD_C + sommaE_C - sommaB_C
                saldo2P = sommaA_P + sommaD_P + sommaE_P - sommaB_P
            End If
            ' Writes the derived figures into fixed items matched by their eight-character keys:
            ' one item gets the balance result added, and four others are overwritten with the two
            ' partial balances and the D and E totals.
            For indiceR = 1 To numVociTl
                chiave = Mid(CStr(tl(indiceR, 1)), 1, 8)
                If chiave = StringTable.GetString2(1177000) Then
                    tl(indiceR, 3) = tl(indiceR, 3) + utileC
                    tl(indiceR, 4) = tl(indiceR, 4) + utileP
                End If
                ' These four assignments replace any amount the item received from postings, so
                ' they work as computed lines rather than sums.
                If chiave = StringTable.GetString2(1177020) Then
                    tl(indiceR, 3) = saldo1C
                    tl(indiceR, 4) = saldo1P
                End If
                If chiave = StringTable.GetString2(1177040) Then
                    tl(indiceR, 3) = saldo2C
                    tl(indiceR, 4) = saldo2P
                End If
                If chiave = StringTable.GetString2(1170256) Then
                    tl(indiceR, 3) = sommaD_C
                    tl(indiceR, 4) = sommaD_P
                End If
                If chiave = StringTable.GetString2(1177060) Then
                    tl(indiceR, 3) = sommaE_C
                    tl(indiceR, 4) = sommaE_P
                End If
            Next

            ' Quadratura dei centesimi per la stampa senza decimali
            If decimali = 0 Or decimali = 99 Then
                centAttC = 0
                centAttP = 0
                centPassC = 0
                centPassP = 0
                residuo4 = 0
                residuo3 = 0
                residuo2 = 0
                residuo1 = 0
                ' centC is the fractional part after Fix, for example 12.75 gives 0.75 and -12.75
                ' gives -0.75. It is added to the active or passive cents according to the key's
                ' first character.
                For indiceLiv = 1 To numVociGl
                    livelloGl = Trim(CStr(gl(indiceLiv, 5)))
                    chiave = Trim(CStr(gl(indiceLiv, 6)))
                    centC = 0
                    centP = 0
                    If livelloGl = "" And chiave <> "" Then
                        centC = gl(indiceLiv, 3) - Fix(gl(indiceLiv, 3))
                        centP = gl(indiceLiv, 4) - Fix(gl(indiceLiv, 4))
                        If Mid(CStr(gl(indiceLiv, 1)), 1, 1) = StringTable.GetString2(58) Then
                            centAttC = centAttC + centC
                            centAttP = centAttP + centP
                        End If
                        If Mid(CStr(gl(indiceLiv, 1)), 1, 1) = StringTable.GetString2(64) Then
                            centPassC = centPassC + centC
                            centPassP = centPassP + centP
                        End If
                    End If
                Next
                ' Int rounds down, so cents 1.40 passive and 0.75 active give 1 - 0 = 1, while a
                ' passive total of -0.30 gives Int -1.
                centesimiC = Int(CDbl(centPassC)) - Int(CDbl(centAttC))
                centesimiP = Int(centPassP) - Int(centAttP)
                nonTrovato = True
                ' Only the first item with the key from entry 1239840 receives the cent
                ' difference.
                For indiceR = 1 To numVociGl
                    If Mid(CStr(gl(indiceR, 1)), 1, 8) = StringTable.GetString2(1239840) Then
                        gl(indiceR, 3) = gl(indiceR, 3) + centesimiC
                        gl(indiceR, 4) = gl(indiceR, 4) + centesimiP
                        nonTrovato = False
                        Exit For
                    End If
                Next
                ' Without such an item, any non-zero difference is shown in a message with both
                ' figures and left unapplied.
                If nonTrovato And (centesimiC <> 0 Or centesimiP <> 0) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1333900) & Str(centesimiC) & StringTable.GetString2(2238) & Str(centesimiP), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
                ' A positive gap from 539 is added to the item with key 1233860, and a negative
                ' gap is added as an absolute value to the item with key 1234740.
                For indiceR = 1 To numVociTl
                    If Mid(CStr(tl(indiceR, 1)), 1, 8) = StringTable.GetString2(1233860) Then
                        If scartoC > 0 Then
                            tl(indiceR, 3) = tl(indiceR, 3) + scartoC
                        End If
                        If scartoP > 0 Then
                            tl(indiceR, 4) = tl(indiceR, 4) + scartoP
                        End If
                    End If
                    If Mid(CStr(tl(indiceR, 1)), 1, 8) = StringTable.GetString2(1234740) Then
                        If scartoC < 0 Then
                            tl(indiceR, 3) = tl(indiceR, 3) + Math.Abs(scartoC)
                        End If
                        If scartoP < 0 Then
                            tl(indiceR, 4) = tl(indiceR, 4) + Math.Abs(scartoP)
                        End If
                    End If
                Next
            End If

            ' Totali di livello del conto economico
            For indiceLiv = numVociGl To 1 Step -1
                livelloTesto = Trim(CStr(gl(indiceLiv, 5)))
                lunghezza = CInt(Val(livelloTesto))
                tipoTotale = Trim(CStr(gl(indiceLiv, 7)))
                ' Because only leaf items are summed, each total here does not depend on the other
                ' totals. A non-numeric level text gives Val 0, so such an item is treated as a
                ' leaf.
                If livelloTesto <> "" And lunghezza > 0 Then
                    radice = Mid(Trim(CStr(gl(indiceLiv, 1))) & Space(lunghezza), 1, lunghezza)
                    totLivP = 0
                    totLivC = 0
                    For indiceVoce = 1 To numVociGl
                        livelloVoce = CInt(Val(Trim(CStr(gl(indiceVoce, 5)))))
                        ' The item being totalled is excluded by index, and leaf keys are padded
                        ' to L characters before the comparison so that short keys do not fail
                        ' Mid.
                        If livelloVoce = 0 And Not (indiceVoce = indiceLiv) And Mid(gl(indiceVoce, 1) + Space(lunghezza), 1, lunghezza) = radice Then
                            If decimali = 0 Or decimali = 99 Then
                                totLivC = totLivC + Fix(gl(indiceVoce, 3))
                                totLivP = totLivP + Fix(gl(indiceVoce, 4))
                            Else
                                totLivC = totLivC + gl(indiceVoce, 3)
                                totLivP = totLivP + gl(indiceVoce, 4)
                            End If
                        End If
                    Next
                    ' Items whose total type equals entry 112 keep their existing amount and are
                    ' not overwritten by the rolled-up sum.
                    If tipoTotale <> StringTable.GetString2(112) Then
                        gl(indiceLiv, 3) = totLivC
                        gl(indiceLiv, 4) = totLivP
                    End If
                End If
            Next

            ' Totali di livello dello stato patrimoniale
            For indiceLiv = numVociTl To 1 Step -1
                livelloTesto = Trim(CStr(tl(indiceLiv, 5)))
                tipoTotale = Trim(CStr(tl(indiceLiv, 7)))
                lunghezza = CInt(Val(livelloTesto))
                If tipoTotale <> StringTable.GetString2(112) Then
                    If livelloTesto <> "" And lunghezza > 0 Then
                        radice = Mid(Trim(CStr(tl(indiceLiv, 1))) & Space(lunghezza), 1, lunghezza)
                        totLivP = 0
                        totLivC = 0
                        chiave = Mid(CStr(tl(indiceLiv, 1)), 1, 8)
                        If chiave = StringTable.GetString2(1177326) Or chiave = StringTable.GetString2(1177346) Then
                            If chiave = StringTable.GetString2(1177326) Then
                                If decimali = 0 Or decimali = 99 Then
                                    tl(indiceLiv, 3) = interiD_C
                                    tl(indiceLiv, 4) = interiD_P
                                Else
                                    tl(indiceLiv, 3) = sommaD_C
                                    tl(indiceLiv, 4) = sommaD_P
                                End If
                            End If
                            If chiave = StringTable.GetString2(1177346) Then
                                If decimali = 0 Or decimali = 99 Then
                                    tl(indiceLiv, 3) = interiE_C
                                    tl(indiceLiv, 4) = interiE_P
                                Else
                                    tl(indiceLiv, 3) = sommaE_C
                                    tl(indiceLiv, 4) = sommaE_P
                                End If
                            End If
                        Else
                            ' The sum logic matches the income rollup: leaf items only, the item
                            ' itself excluded, and truncated amounts on the whole-number path.
                            If Mid(CStr(tl(indiceLiv, 1)), 1, 1) = StringTable.GetString2(1580) Then
                                For indiceVoce = 1 To numVociTl
                                    livelloVoce = CInt(Val(Trim(CStr(tl(indiceVoce, 5)))))
                                    If livelloVoce = 0 And Not (indiceVoce = indiceLiv) And Mid(tl(indiceVoce, 1) + Space(lunghezza), 1, lunghezza) = radice Then
                                        If decimali = 0 Or decimali = 99 Then
                                            totLivC = totLivC + Fix(tl(indiceVoce, 3))
                                            totLivP = totLivP + Fix(tl(indiceVoce, 4))
                                        Else
                                            totLivC = totLivC + tl(indiceVoce, 3)
                                            totLivP = totLivP + tl(indiceVoce, 4)
                                        End If
                                    End If
                                Next
                                tl(indiceLiv, 3) = totLivC
                                tl(indiceLiv, 4) = totLivP
                            End If
                        End If
                    End If
                End If
            Next

            ' Stampa del conto economico
            esitoScelta = 0
            fineCiclo = 0
            indiceGl = 1
            indiceTl = 1
            rigaInizio = 1
            Dim rigaVoce As Object
            Dim rigaNota As Integer
            ' The heading lines and the whole income section are written only for this print mode;
            ' otherwise the grid starts directly with the balance heading.
            If printMode = StringTable.GetString2(738048) Then
                With grid
                    rigaTesto = intest1
                    .AddItem(rigaTesto, -1)
                    rigaTesto = intest2
                    .AddItem(rigaTesto, -1)
                    rigaTesto = intest3
                    .AddItem(rigaTesto, -1)
                    rigaTesto = intest4
                    .AddItem(rigaTesto, -1)
                    rigaTesto = intest5
                    .AddItem(rigaTesto, -1)
                    rigaTesto = intest6
                    .AddItem(rigaTesto, -1)
                    rigaTesto = Space(132)
                    .AddItem("", -1)
                    .AddItem(StringTable.GetString2(1334148), -1)
                    .AddItem(StringTable.GetString2(671020) & AppState.CurrencyCode & StringTable.GetString2(533510) & dataStampa, -1)
                    .AddItem("", -1)
                    grid.AddItem("", -1)
                    rigaTesto = StringTable.GetString2(11550) & dataStampa & StringTable.GetString2(1334232)
                    .AddItem(rigaTesto, -1)
                End With
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                Apollo.ApolloAPI.sx_GoTop()
                ' First income pass: it prints every item except those keyed with the entry-366
                ' character, which are left for the second pass at 819.
                Do
                    chiave = ""
                    descrAgg = ""
                    primoCar = Mid(CStr(gl(indiceGl, 1)), 1, 1)
                    ' Ending the loop here, once indiceGl exceeds numVociGl, is what stops this
                    ' Do.
                    If Not (indiceGl > numVociGl) Then
                        importoC = Space(15)
                        importoP = Space(15)
                        primoCar = Mid(CStr(gl(indiceGl, 1)), 1, 1)
                        ' Each amount is formatted into a 15-character field using decimali. On
                        ' the whole-number path that value is 99.
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(gl(indiceGl, 3)), importoC, 15, CShort(decimali))
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(gl(indiceGl, 4)), importoP, 15, CShort(decimali))
                        chiave = CStr(gl(indiceGl, 1))
                        descrAgg = CStr(gl(indiceGl, 6))
                        ' The row layout is a 77-character description, the 15-character C amount
                        ' at positions 78–92, a space, and the P amount at 94–108. The AddItem
                        ' call below cuts it at 1–78, 79–93 and 95–109 and joins the pieces with
                        ' the table separator.
                        rigaTesto = Mid(gl(indiceGl, 2) + Space(77), 1, 77) & Space(0) & importoC & Space(1) & importoP & Space(132)
                    Else
                        Exit Do
                    End If
                    ' Total items, with a non-blank level, are shown in bold dark blue; a light
                    ' grey background is added unless their total type equals entry 112.
                    If Mid(chiave, 1, 1) <> StringTable.GetString2(366) Then
                        rigaVoce = grid.AddItem(Mid(rigaTesto, 1, 78) & StringTable.GetString2(11550) & Mid(rigaTesto, 79, 15) & StringTable.GetString2(11550) & Mid(rigaTesto, 95, 15), -1)
                        If Trim(CStr(gl(indiceGl, 5))) <> "" Then
                            grid.CellFore(rigaVoce, 0, rigaVoce, grid.ColumnCount - 1) = WCCN
                            grid.CellFont(rigaVoce, 0, rigaVoce, grid.ColumnCount - 1, wtfondo) = FontStyle.Bold
                            If Trim(CStr(gl(indiceGl, 7))) <> StringTable.GetString2(112) Then
                                grid.CellBack(rigaVoce, 0, rigaVoce, grid.ColumnCount - 1) = WCCB
                            End If
                        End If
                    End If
                    righeStampate = righeStampate + 1
                    ' Detail lines follow each printed item whose key has rows in the work table.
                    If gl(indiceGl, 1) <> "" And Mid(chiave, 1, 1) <> StringTable.GetString2(366) Then
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                        Apollo.ApolloAPI.sx_GoTop()
                        ' ultimaChiave keeps two consecutive items with the same key from
                        ' repeating the same detail block.
                        If Apollo.ApolloAPI.sx_Seek(Trim(CStr(gl(indiceGl, 1)))) And gl(indiceGl, 1) <> ultimaChiave Then
                            ultimaChiave = CStr(gl(indiceGl, 1))
                            Do
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                ' Reading stops at the first work-table row whose item key
                                ' differs, or at the end of the table, because the index keeps one
                                ' item's rows together.
                                If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599924)).Trim() <> Trim(CStr(gl(indiceGl, 1))) Or Apollo.ApolloAPI.sx_Eof() Then
                                    Exit Do
                                End If
                                codiceConto = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599934)))
                                importoTesto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599944))
                                importoRiga = CDec(Val(importoTesto))
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                                Apollo.ApolloAPI.sx_GoTop()
                                ' The account code is looked up again in the account cursor to get
                                ' its description. Codes that are not found are skipped silently.
                                If Apollo.ApolloAPI.sx_Seek(codiceConto) <> 0 Then
                                    descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                    importoC = Space(15)
                                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(importoRiga), importoC, 15, 2)
                                    ' Detail rows are indented by ten spaces plus three. Their
                                    ' amount always uses two decimals and sits in the second
                                    ' amount cell, and the account code is added as a fourth
                                    ' piece.
                                    rigaTesto = Space(3) & Mid(descrizione & Space(77), 1, 76) & Space(15) & importoC & Space(132)
                                    grid.AddItem(Space(10) & Mid(rigaTesto, 1, 78) & StringTable.GetString2(11550) & Mid(rigaTesto, 79, 15) & StringTable.GetString2(11550) & Mid(rigaTesto, 95, 15) & StringTable.GetString2(11550) & codiceConto, -1)
                                    righeStampate = righeStampate + 1
                                End If
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                Apollo.ApolloAPI.sx_Skip(1)
                            Loop
                        End If
                    End If
                    indiceGl = indiceGl + 1
                    If fineCiclo = 1 Then
                        Exit Do
                    End If
                Loop
                With grid
                    .AddItem("", -1)
                    .AddItem("", -1)
                End With
                ' The second income pass runs only if some posted account had the prefix counted
                ' at 301. It restarts from the first item and prints only the items keyed with the
                ' entry-366 character, under their own heading.
                If numVociFuori > 0 Then
                    fineCiclo = 0
                    indiceGl = 1
                    rigaInizio = 1
                    ' Resets the last-expanded key so the items in this pass show their detail
                    ' lines even if the first pass ended on the same key.
                    ultimaChiave = StringTable.GetString2(1334276)
                    With grid
                        .AddItem(StringTable.GetString2(480), -1)
                        .AddItem(StringTable.GetString2(480), -1)
                        .AddItem(StringTable.GetString2(480), -1)
                        rigaTesto = StringTable.GetString2(1177420) & AppState.CurrencyCode & StringTable.GetString2(1177490) & dataStampa
                        .AddItem(rigaTesto, -1)
                    End With
                    rigaTesto = StringTable.GetString2(11550) & dataStampa & StringTable.GetString2(1334294)
                    grid.AddItem(rigaTesto, -1)
                    grid.AddItem(StringTable.GetString2(480), -1)
                    Do
                        chiave = ""
                        descrAgg = ""
                        primoCar = Mid(CStr(gl(indiceGl, 1)), 1, 1)
                        If Not (indiceGl > numVociGl) Then
                            importoC = Space(15)
                            importoP = Space(15)
                            primoCar = Mid(CStr(gl(indiceGl, 1)), 1, 1)
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(gl(indiceGl, 3)), importoC, 15, CShort(decimali))
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(gl(indiceGl, 4)), importoP, 15, CShort(decimali))
                            chiave = CStr(gl(indiceGl, 1))
                            descrAgg = CStr(gl(indiceGl, 6))
                            rigaTesto = Mid(gl(indiceGl, 2) + Space(77), 1, 77) & Space(0) & importoC & Space(1) & importoP & Space(132)
                        Else
                            Exit Do
                        End If
                        ' The styling and detail-line rules here mirror the first pass, with the
                        ' prefix test reversed.
                        If Mid(chiave, 1, 1) = StringTable.GetString2(366) Then
                            rigaNota = grid.AddItem(Mid(rigaTesto, 1, 78) & StringTable.GetString2(11550) & Mid(rigaTesto, 79, 15) & StringTable.GetString2(11550) & Mid(rigaTesto, 95, 15), -1)
                            If Trim(CStr(gl(indiceGl, 5))) <> "" Then
                                grid.CellFore(rigaNota, 0, rigaNota, grid.ColumnCount - 1) = WCCN
                                grid.CellFont(rigaNota, 0, rigaNota, grid.ColumnCount - 1, wtfondo) = FontStyle.Bold
                                If Trim(CStr(gl(indiceGl, 7))) <> StringTable.GetString2(112) Then
                                    grid.CellBack(rigaNota, 0, rigaNota, grid.ColumnCount - 1) = WCCB
                                End If
                            End If
                        End If
                        If gl(indiceGl, 1) <> "" And Mid(chiave, 1, 1) = StringTable.GetString2(366) Then
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            Apollo.ApolloAPI.sx_GoTop()
                            If Apollo.ApolloAPI.sx_Seek(Trim(CStr(gl(indiceGl, 1)))) And gl(indiceGl, 1) <> ultimaChiave Then
                                ultimaChiave = CStr(gl(indiceGl, 1))
                                Do
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                    If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599924)).Trim() <> Trim(CStr(gl(indiceGl, 1))) Or Apollo.ApolloAPI.sx_Eof() Then
                                        Exit Do
                                    End If
                                    codiceConto = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599934)))
                                    importoTesto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599944))
                                    importoRiga = CDec(Val(importoTesto))
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                                    Apollo.ApolloAPI.sx_GoTop()
                                    If Apollo.ApolloAPI.sx_Seek(codiceConto) <> 0 Then
                                        descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                        importoC = Space(15)
                                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(importoRiga), importoC, 15, 2)
                                        rigaTesto = Space(3) & Mid(descrizione & Space(77), 1, 76) & Space(15) & importoC & Space(132)
                                        grid.AddItem(Space(10) & Mid(rigaTesto, 1, 78) & StringTable.GetString2(11550) & Mid(rigaTesto, 79, 15) & StringTable.GetString2(11550) & Mid(rigaTesto, 95, 15) & StringTable.GetString2(11550) & codiceConto, -1)
                                        righeStampate = righeStampate + 1
                                    End If
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop
                            End If
                        End If
                        indiceGl = indiceGl + 1
                        If fineCiclo = 1 Then
                            Exit Do
                        End If
                    Loop
                    grid.AddItem("", -1)
                End If
                With grid
                    .AddItem("", -1)
                    .AddItem("", -1)
                End With
            End If
            frmABBB.ProgressBar.Value = 17
            frmABBB.labelfondo.Text = Str(Int(frmABBB.ProgressBar.Value / frmABBB.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            frmABBB.Show()
            frmABBB.Refresh()

            ' Stampa dello stato patrimoniale
            indiceTl = 1
            ' The balance heading depends on CacheMinutes being 7, which selects between two
            ' string-table texts. The balance section is written whatever the print mode.
            If AppState.CacheMinutes = 7 Then
                rigaTesto = StringTable.GetString2(1177508) & AppState.CurrencyCode & StringTable.GetString2(533510) & dataStampa
            Else
                rigaTesto = StringTable.GetString2(1177604) & AppState.CurrencyCode & StringTable.GetString2(1177490) & dataStampa
            End If
            With grid
                .AddItem(rigaTesto, -1)
            End With
            rigaTesto = StringTable.GetString2(11550) & dataStampa & StringTable.GetString2(1334232)
            grid.AddItem(rigaTesto, -1)
            grid.AddItem("", -1)
            ' righeStampate restarts at 3 for the three heading rows just added; it is only
            ' counted and never read.
            righeStampate = 3
            fineCiclo = 0
            ' Every balance item is printed in order; there is no prefix filter like the one used
            ' for income.
            Do
                chiave = ""
                descrAgg = ""
                If Not (indiceTl > numVociTl) Then
                    importoC = Space(15)
                    importoP = Space(15)
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(tl(indiceTl, 3)), importoC, 15, CShort(decimali))
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(tl(indiceTl, 4)), importoP, 15, CShort(decimali))
                    chiave = CStr(tl(indiceTl, 1))
                    descrAgg = CStr(tl(indiceTl, 6))
                    rigaTesto = Mid(tl(indiceTl, 2) + Space(77), 1, 77) & Space(0) & importoC & Space(1) & importoP & Space(132)
                Else
                    Exit Do
                End If
                ' The row layout, cut positions and total styling are the same as for income rows.
                Dim rigaSp As Integer = grid.AddItem(Mid(rigaTesto, 1, 78) & StringTable.GetString2(11550) & Mid(rigaTesto, 79, 15) & StringTable.GetString2(11550) & Mid(rigaTesto, 95, 15), -1)
                righeStampate = righeStampate + 1
                If Trim(CStr(tl(indiceTl, 5))) <> "" Then
                    grid.CellFore(rigaSp, 0, rigaSp, grid.ColumnCount - 1) = WCCN
                    grid.CellFont(rigaSp, 0, rigaSp, grid.ColumnCount - 1, wtfondo) = FontStyle.Bold
                    If Trim(CStr(tl(indiceTl, 7))) <> StringTable.GetString2(112) Then
                        grid.CellBack(rigaSp, 0, rigaSp, grid.ColumnCount - 1) = WCCB
                    End If
                End If
                ' ultimaChiave still holds the last key expanded in the income pass, so a balance
                ' item with that same key does not get its detail lines.
                If tl(indiceTl, 1) <> "" Then
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                    Apollo.ApolloAPI.sx_GoTop()
                    If Apollo.ApolloAPI.sx_Seek(Trim(CStr(tl(indiceTl, 1)))) And tl(indiceTl, 1) <> ultimaChiave Then
                        ultimaChiave = CStr(tl(indiceTl, 1))
                        Do
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            ' This inner loop stops only when the item key of the current row
                            ' changes.
                            If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599924)).Trim() <> Trim(CStr(tl(indiceTl, 1))) Then
                                Exit Do
                            End If
                            codiceConto = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599934)))
                            importoTesto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(599944))
                            importoRiga = CDec(Val(importoTesto))
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                            Apollo.ApolloAPI.sx_GoTop()
                            If Apollo.ApolloAPI.sx_Seek(codiceConto) <> 0 Then
                                descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                importoC = Space(15)
                                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(importoRiga), importoC, 15, 2)
                                ' Balance detail rows use a four-space indent and fourteen spaces
                                ' before the amount, instead of three and fifteen.
                                rigaTesto = Space(4) & Mid(descrizione & Space(77), 1, 76) & Space(14) & importoC & Space(132)
                                grid.AddItem(Space(10) & Mid(rigaTesto, 1, 78) & StringTable.GetString2(11550) & Mid(rigaTesto, 79, 15) & StringTable.GetString2(11550) & Mid(rigaTesto, 95, 15) & StringTable.GetString2(11550) & codiceConto, -1)
                                righeStampate = righeStampate + 1
                            End If
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            Apollo.ApolloAPI.sx_Skip(1)
                        Loop
                    End If
                End If
                ' A blank row follows the item holding the second partial balance written at 566.
                If Mid(chiave, 1, 8) = StringTable.GetString2(1177040) Then
                    grid.AddItem("", -1)
                End If
                indiceTl = indiceTl + 1
            Loop
            grid.AddItem("", -1)
            righeStampate = righeStampate + 1
            ' When the income result from 430 equals the balance result from 535, the two closing
            ' notes read at the start are printed. Otherwise a one-line message built with
            ' ClientNote is printed, with its text chosen by CacheMinutes.
            If Math.Round(diffC, 2) = Math.Round(utileC, 2) Then
                rigaTesto = Space(10) & notaQuadra1
                grid.AddItem(rigaTesto, -1)
                rigaTesto = Space(10) & notaQuadra2
                grid.AddItem(rigaTesto, -1)
                righeStampate = righeStampate + 2
            Else
                notaCliente = AppState.ClientNote
                If AppState.CacheMinutes = 7 Then
                    rigaTesto = StringTable.GetString2(1177686) & notaCliente
                Else
                    rigaTesto = StringTable.GetString2(1177796) & notaCliente
                End If
                grid.AddItem(Mid(rigaTesto, 1, 78) & StringTable.GetString2(11550) & Mid(rigaTesto, 79, 15) & StringTable.GetString2(11550) & Mid(rigaTesto, 95, 15), -1)
                righeStampate = righeStampate + 1
            End If
            frmABBB.Refresh()
            ' All work areas and the progress form are closed before the error dialog, which
            ' blocks until dismissed.
            Apollo.ApolloAPI.sx_CloseAll()
            frmABBB.Close()

            ' Conti senza voce di destinazione
            If numErrori > 0 Then
                Dim frmErrori As New MessageLists.MessageListForm
                With frmErrori
                    .AddGridRow(StringTable.GetString2(1160210), "", False)
                    .AddGridRow(StringTable.GetString2(566496), "", False)
                    For wierroz = 1 To numErrori
                        .AddGridRow(ARIGHE(wierroz), "", False)
                    Next
                    .AddGridRow(StringTable.GetString2(566496), "", False)
                    .AddGridRow(StringTable.GetString2(1157462), "", False)
                    .AddGridRow(StringTable.GetString2(1177900), "", False)
                    .AddGridRow(StringTable.GetString2(1157664), "", False)
                    .AddGridRow("", "", False)
                    .AddGridRow(StringTable.GetString2(1177996), "", False)
                    .AddGridRow(StringTable.GetString2(1157962), "", False)
                    .AddGridRow(StringTable.GetString2(1158210), "", False)
                    .AddGridRow(StringTable.GetString2(566496), "", False)
                    .ShowDialog()
                End With
                frmErrori.Dispose()
            End If
            ' Normal completion returns 0. Exit Function keeps control from falling into the error
            ' handler.
            NettoBilancio = 0
            Exit Function
' Error handler: it shows the error description and number and offers a retry.
L0:
            ' Yes resumes at the failing statement, which fails again if its cause is still
            ' present. No falls through to cleanup.
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1064936) & Err.Description & StringTable.GetString2(480) & CStr(Err.Number) & StringTable.GetString2(489566), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Resume
            End If
            Apollo.ApolloAPI.sx_CloseAll()
            If frmABBB IsNot Nothing AndAlso Not frmABBB.IsDisposed Then
                frmABBB.Close()
            End If
            NettoBilancio = -1
        End Function
    End Module
End Namespace
