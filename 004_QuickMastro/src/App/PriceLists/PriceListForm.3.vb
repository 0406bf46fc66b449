' Fills the FlexConti grid with rows read through the Apollo sx_ calls from work areas opened by
' BatchRunner. The order and filter follow SearchMode, the text filter box, and optionally the
' goods group and the customer price list. LoadFilteredRows builds a query string from
' string-table pieces and either copies one record straight into form fields or positions the
' cursor by shortening the current code. It then walks up to about 50 records, joining each into a
' delimited row string. It closes every area it opened, hands over to LoadGridRows, and reselects
' the grid row matching AppState.CurrentCode. Every sx_ read acts on the currently selected area,
' so each switch of table is preceded by sx_Select.
Imports Data
Imports Formatting
Imports Resources2.StringTable
Imports SessionState

Namespace App.PriceLists
    Partial Friend Class PriceListForm
        Inherits Form

        ''' <summary>
        ''' filtroGruppo keeps only records whose group and code key exists in the PrimaryCursor
        ''' area. When verso equals the GetString2(16796) entry, the early exit of the prefix search
        ''' at 224 is disabled.
        ''' </summary>
        Private Sub LoadFilteredRows(Optional ByVal filtroGruppo As Boolean = False, Optional ByVal verso As String = "0")
            'Carico tutti gli Articoli che corrispondono alla richiesta dell'utente

            InitializeGrid()
            ' The grid is hidden and emptied before loading. Only the found branch near the end
            ' makes it visible again.
            FlexConti.Visible = False
            FlexConti.Refresh()

            ' SkipRefresh stays raised through the load and is lowered only after the grid has
            ' been repositioned.
            SkipRefresh = True

            FlexConti.RowCount = 0

            ' The same string-table entry is compared with CurrentCode at 85, where a code equal
            ' to it is treated as empty.
            AppState.CurrentDescription = GetString2(30560)

            Dim nRigaTrov As Integer
            Dim stRigConti As String
            Dim stPrezzo As String
            Dim deCodOpe As String
            Dim stRigh As String
            Dim coBar As String
            Dim codCli As String
            Dim stRiga As String
            Dim stDaRiportare As String
            Dim dcPerDC As String
            Dim dcTotNettoIva As String
            Dim dcTotNettoImp As Decimal
            Dim dcTotNettoIV As Decimal
            Dim dcTotGrande As Decimal

            Dim dcPreQuaLordo, dcPreTreLordo, dcPreDueLordo, dcPreUnoLordo As String
            Dim dcPreQuaNetto, dcPreTreNetto, dcPreDueNetto, dcPreUnoNetto As String
            Dim dcTotNetto, dcTotLordo, dcValProvv, dcValCss5, dcValCss4, dcValCss3, dcValCss2, dcValCss1 As Decimal
            Dim deCodSta As String
            Dim dcDaRiportare As Decimal
            Dim dcValCss As Decimal
            Dim dcPreCinScor As Decimal
            Dim dcPreCin As Decimal
            Dim dcPreQuaScor As Decimal
            Dim dcPreQua As Decimal
            Dim dcPreTreScor As Decimal
            Dim dcPreTre As Decimal
            Dim dcPreDueScor As Decimal
            Dim dcPreDue As Decimal
            Dim dcPreUnoScor As Decimal
            Dim dcPreUno As Decimal
            Dim deMeThPa As String
            Dim descrOpe As String
            Dim descr As String
            Dim liStat As String
            Dim dcPrezzo As Decimal
            Dim cdArti, cdArtiAlt, stChiave As String
            Dim NumRifCont As Integer
            Dim cdArtiPrec, CR As String
            Dim msk As Boolean
            Dim StrMis As String
            Dim lunStr, h, numero As Integer
            Dim LastCodArti, xx, cdGruppo As String

            ' Pads or cuts the group text to exactly 15 characters. For example, "AB" becomes "AB"
            ' plus 13 spaces. Together with the 13-character code at 311, this forms a
            ' 28-character seek key.
            If filtroGruppo = True Then
                'ESTRAGO SOLO DAL CODICE
                cdGruppo = Mid$(Trim$(cmbGruppo.Text) & Space$(15), 1, 15)
            End If

            ' Opens the tables used below. The top of the area is taken before the primary batch
            ' runs.
            Call BatchRunner.OpenReportExtraColumnAOTable("", True)

            'vado al primo record
            Apollo.ApolloAPI.sx_GoTop()

            ' _isUpdating mirrors the group-filter flag for the rest of the class.
            _isUpdating = filtroGruppo
            Call BatchRunner.RunPrimaryIndexedBatch("", True)

            Call BatchRunner.OpenReportExtraColumnAFTable("", True)

            xx = UCase$(Trim$(txtFiltro.Text))

            If AppState.CurrentCode = GetString2(30560) Then AppState.CurrentCode = ""

            Dim trovato, trovatoC As Boolean
            Dim psFilt As String
            psFilt = ""
            'Apro il file
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            ' In mode 2 the code is padded to 15 characters. A blank code uses a fixed query,
            ' while otherwise the upper-cased code is wrapped in the query pieces.
            If SearchMode = 2 Then
                'IMPOSTO L'ORDINE
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(46454)))
                LastCodArti = Mid$(AppState.CurrentCode & Space$(15), 1, 15)
                If LastCodArti.Trim = "" Then
                    psFilt = GetString2(192202)
                Else
                    psFilt = psFilt & GetString2(116656) & LastCodArti.ToUpper.Trim & GetString2(192240)
                End If
            End If

            ' In mode 3 the query text is fixed and does not include the code. The code is kept
            ' unpadded for seeking.
            If SearchMode = 3 Then
                'IMPOSTO L'ORDINE
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(61350)))
                LastCodArti = AppState.CurrentCode
                psFilt = GetString2(192388)
            End If

            ' In mode 1 the code is padded to 13 characters, and only a non-blank code adds a
            ' clause. For example, "123" becomes "123" plus 10 spaces, then is trimmed again
            ' inside the query.
            If SearchMode = 1 Then
                'IMPOSTO L'ORDINE
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
                LastCodArti = Mid$(AppState.CurrentCode & Space$(13), 1, 13)
                If LastCodArti.Trim <> "" Then
                    psFilt = psFilt & GetString2(116656) & LastCodArti.Trim.ToUpper & GetString2(192340)

                End If
            End If


            ' Upper-casing the key lets the seeks at 142 and 208 match the stored keys.
            LastCodArti = UCase$(LastCodArti)

            If xx <> "" Then

                ' The connector piece is added only when a code clause already exists, so a query
                ' holding only the text clause starts without it.
                If psFilt <> "" Then psFilt = psFilt & GetString2(192426)

                psFilt = psFilt & GetString2(116656) & xx & GetString2(192444)

            End If

            ' With no query the count defaults to 100, so the lookup proceeds. Only a query with
            ' zero matches sets numero to 0 and skips everything below.
            numero = 100

            If psFilt <> "" Then
                h = Apollo.ApolloAPI.sx_Query(psFilt)
                ' sx_QueryRecCount reports how many records match the query just set on the
                ' selected area.
                numero = Apollo.ApolloAPI.sx_QueryRecCount()
            End If

            If numero > 0 Then
                lunStr = Len(LTrim(AppState.CurrentCode))

                ' prima proviamo a fare la ricerca del codice articolo
                If Len(LTrim(AppState.CurrentCode)) = 13 AndAlso Apollo.ApolloAPI.sx_Seek(LastCodArti) Then
                    AccountCode = Apollo.ApolloAPI.sx_GetString(GetString2(31266))
                    Description2 = Apollo.ApolloAPI.sx_GetString(GetString2(31282))
                    Amount = Apollo.ApolloAPI.sx_GetDouble(GetString2(28878))
                    Barcode = Apollo.ApolloAPI.sx_GetString(GetString2(30308))
                    PriceListCode = Apollo.ApolloAPI.sx_GetString(GetString2(31298))

                    ' The current code is replaced with the value read from the record that was
                    ' found.
                    AppState.CurrentCode = AccountCode

                    trovato = False
                    ResultCode = 0
                    StrMis = UCase$(Trim$(Barcode))
                    msk = False
                    ' FoundCode is set when the first two characters match a configured prefix and
                    ' characters 3 to 4 read as a positive number. For example, the prefix
                    ' followed by "05" gives Val("05") = 5.
                    If AppState.IsReportLocked Then
                        If Mid$(StrMis, 1, 2) = GetString2(31878) And Val(Mid$(StrMis, 3, 2)) > 0 Then
                            msk = True
                            FoundCode = GetString2(31886)
                        End If

                    End If
                    If AppState.IsConnected Then
                        If Mid$(StrMis, 1, 2) = GetString2(31918) And Val(Mid$(StrMis, 3, 2)) > 0 Then
                            msk = True
                            FoundCode = GetString2(31926)
                        End If
                    End If

                    ' Val is 0 for a non-blank value that does not start with digits, such as
                    ' "A12", while "12A" gives 12 and skips the lookup. Only non-numeric values
                    ' are looked up in the date-column table.
                    If Val(Barcode) = 0 And Trim(Barcode) <> "" Then
                        Call BatchRunner.OpenReportDateColumnTable("", True)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30080)))
                        If Apollo.ApolloAPI.sx_Seek(Trim(Barcode)) Then
                            FoundCode = Apollo.ApolloAPI.sx_GetString(GetString2(135572)).Trim
                        End If
                        Apollo.ApolloAPI.sx_Close()
                    End If

                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                Else
                    trovato = True
                End If
            Else
                ' Zero query matches leave trovato False, so no rows are loaded and the grid is
                ' not shown again.
                trovato = False
                ResultCode = 0
            End If

            Dim CRSTot As Short
            If trovato = True Then
                'scorro il file
                CR = Space$(3)
                ' CRS flips between 1 and 2 each time a new code starts a full row.
                Dim CRS As Short = 2

                cdArtiPrec = ""

                CRSTot = Len(AppState.CurrentCode)

                ' The scan runs only when the tertiary table opens. That table supplies the lookup
                ' at 340.
                If BatchRunner.OpenReportTertiaryTable("", True) Then

                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    CR = Space$(3)
                    ' NumRifCont counts rows from 1. _rowIndex keeps the starting value so the
                    ' limit at 385 is relative to it.
                    NumRifCont = 1
                    _rowIndex = NumRifCont

                    Dim rs As Boolean
                    ' When verso matches the string-table entry, the cursor seeks LastCodArti and
                    ' falls back to the top on a miss. Otherwise it starts at the top.
                    If verso = GetString2(16796) Then
                        rs = False
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        If Not Apollo.ApolloAPI.sx_Seek(LastCodArti) Then
                            rs = True
                            Apollo.ApolloAPI.sx_GoTop()
                        End If
                    Else
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        'vado al primo record
                        Apollo.ApolloAPI.sx_GoTop()
                    End If

                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)

                    Dim trovat, esciInsert As Boolean
                    Dim ListRigheToAdd As New List(Of String)

                    'Cerco il record corrispondente eliminando i caratteri finali
                    Do While CRSTot >= 1
                        stChiave = Mid$(AppState.CurrentCode & Space$(15), 1, CRSTot)
                        If Apollo.ApolloAPI.sx_Seek(stChiave) And verso <> GetString2(16796) Then
                            Exit Do
                        End If
                        CRSTot = CRSTot - 1
                    Loop

                    ' xx is no longer upper-cased here. InStr with CompareMethod.Text ignores
                    ' case, so the match at 325 is still case-insensitive.
                    xx = Trim$(txtFiltro.Text)
                    If CRSTot = 0 Then Apollo.ApolloAPI.sx_GoTop()

                    'Scorro il file
                    Do While Not Apollo.ApolloAPI.sx_Eof()
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        CR = Apollo.ApolloAPI.sx_GetString(GetString2(31266))
                        cdArtiAlt = Apollo.ApolloAPI.sx_GetString(GetString2(31190)).Trim
                        cdArti = Apollo.ApolloAPI.sx_GetString(GetString2(31282))
                        dcPrezzo = Apollo.ApolloAPI.sx_GetDouble(GetString2(28878))
                        liStat = Apollo.ApolloAPI.sx_GetString(GetString2(30308))
                        descr = Apollo.ApolloAPI.sx_GetString(GetString2(31298))
                        descrOpe = Apollo.ApolloAPI.sx_GetString(GetString2(31342))
                        deMeThPa = Apollo.ApolloAPI.sx_GetString(GetString2(44800))

                        dcPreUno = Apollo.ApolloAPI.sx_GetDouble(GetString2(43632))
                        dcPreUnoScor = Apollo.ApolloAPI.sx_GetDouble(GetString2(43704))
                        dcPreDue = Apollo.ApolloAPI.sx_GetDouble(GetString2(43650))
                        dcPreDueScor = Apollo.ApolloAPI.sx_GetDouble(GetString2(43724))
                        dcPreTre = Apollo.ApolloAPI.sx_GetDouble(GetString2(43668))
                        dcPreTreScor = Apollo.ApolloAPI.sx_GetDouble(GetString2(43744))
                        dcPreQua = Apollo.ApolloAPI.sx_GetDouble(GetString2(43686))
                        dcPreQuaScor = Apollo.ApolloAPI.sx_GetDouble(GetString2(43764))
                        dcPreCin = Apollo.ApolloAPI.sx_GetDouble(GetString2(44760))
                        dcPreCinScor = Apollo.ApolloAPI.sx_GetDouble(GetString2(44716))
                        dcValCss = Apollo.ApolloAPI.sx_GetDouble(GetString2(44738))
                        dcDaRiportare = Apollo.ApolloAPI.sx_GetDouble(GetString2(61236))

                        deCodSta = Apollo.ApolloAPI.sx_GetString(GetString2(29026))
                        dcValCss1 = Apollo.ApolloAPI.sx_GetDouble(GetString2(46510))
                        dcValCss2 = Apollo.ApolloAPI.sx_GetDouble(GetString2(46528))
                        dcValCss3 = Apollo.ApolloAPI.sx_GetDouble(GetString2(46546))
                        dcValCss4 = Apollo.ApolloAPI.sx_GetDouble(GetString2(46564))
                        dcValCss5 = Apollo.ApolloAPI.sx_GetDouble(GetString2(46582))
                        dcValProvv = Apollo.ApolloAPI.sx_GetDouble(GetString2(46602))
                        dcTotLordo = Apollo.ApolloAPI.sx_GetDouble(GetString2(46622))
                        dcTotNetto = Apollo.ApolloAPI.sx_GetDouble(GetString2(46642))

                        dcPreUnoNetto = AmountFormatter.FormatDecimal(dcPreUno - dcPreUnoScor, AppState.PaymentTermsDays)
                        dcPreDueNetto = AmountFormatter.FormatDecimal(dcPreDue - dcPreDueScor, AppState.PaymentTermsDays)
                        dcPreTreNetto = AmountFormatter.FormatDecimal(dcPreTre - dcPreTreScor, AppState.PaymentTermsDays)
                        dcPreQuaNetto = AmountFormatter.FormatDecimal(dcPreQua - dcPreQuaScor, AppState.PaymentTermsDays)
                        dcPreUnoLordo = AmountFormatter.FormatDecimal(dcValCss1 - dcValCss5, AppState.PaymentTermsDays)
                        dcPreDueLordo = AmountFormatter.FormatDecimal(dcValCss2 - dcValProvv, AppState.PaymentTermsDays)
                        dcPreTreLordo = AmountFormatter.FormatDecimal(dcValCss3 - dcTotLordo, AppState.PaymentTermsDays)
                        dcPreQuaLordo = AmountFormatter.FormatDecimal(dcValCss4 - dcTotNetto, AppState.PaymentTermsDays)
                        ' dcTotGrande sums four field differences, and dcTotNettoIV sums the four
                        ' net prices. For example, net values 8, 0, 0, 0 and differences 5 - 1, 0,
                        ' 0, 0 give 8 + 4 = 12 in dcTotNettoImp.
                        dcTotGrande = dcValCss1 - dcValCss5 + (dcValCss2 - dcValProvv) + (dcValCss3 - dcTotLordo) + (dcValCss4 - dcTotNetto)
                        dcTotNettoIV = dcPreUno - dcPreUnoScor + (dcPreDue - dcPreDueScor) + (dcPreTre - dcPreTreScor) + (dcPreQua - dcPreQuaScor)
                        dcTotNettoImp = dcTotNettoIV + dcTotGrande
                        dcTotNettoIva = AmountFormatter.FormatDecimal(dcTotNettoImp, AppState.PaymentTermsDays)
                        dcPerDC = AmountFormatter.FormatDecimal(dcPreCin, 2)
                        stDaRiportare = AmountFormatter.FormatDecimal(dcDaRiportare, 2)

                        stRiga = CR

                        If SearchMode = 2 Then stRiga = deMeThPa
                        If SearchMode = 3 Then stRiga = cdArti
                        If SearchMode = 1 Then stRiga = CR


                        ' With the price-list box checked, the price is replaced by the customer's
                        ' price whenever the key of the customer code plus the 13-character padded
                        ' code is found. For example, "X1" is padded with 11 spaces.
                        If chkListino.Checked = True Then
                            'In questa ricerca effettuo la ricerca anche sul listino
                            Apollo.ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
                            codCli = txtCodCliente.Text

                            coBar = Mid$(CR & Space$(13), 1, 13)
                            If Apollo.ApolloAPI.sx_Seek(codCli & coBar) Then
                                dcPrezzo = Apollo.ApolloAPI.sx_GetDouble(GetString2(31378))
                            End If

                        End If

                        trovatoC = True
                        'Verifico se il record è da trovare nel file filtrando per gruppo merceologico
                        If filtroGruppo = True Then
                            trovatoC = False
                            'ESTRAGO SOLO DAL CODICE
                            cdGruppo = Mid$(Trim$(cmbGruppo.Text) & Space$(15), 1, 15)
                            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                            coBar = Mid$(CR & Space$(13), 1, 13)

                            'chiave di ricerca
                            stRigh = cdGruppo & coBar
                            If Apollo.ApolloAPI.sx_Seek(stRigh) Then
                                trovatoC = True
                            End If
                        Else
                            trovatoC = True
                        End If

                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)

                        If xx <> "" Then
                            If InStr(1, cdArti, xx, CompareMethod.Text) > 0 Then
                                trovat = True
                            Else
                                trovat = False
                            End If
                        Else
                            trovat = True
                        End If

                        ' While SingleRowOnly is False, records with a non-blank value in the
                        ' second code field are excluded.
                        If Not SingleRowOnly And cdArtiAlt <> "" Then
                            trovat = False
                        End If

                        ' A record becomes a row only if it passes the text match and the group
                        ' check and has a non-blank code.
                        If trovat And Trim(CR) <> "" And trovatoC Then
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            ' The tertiary table is keyed by descrOpe. A miss leaves its column
                            ' blank.
                            If Apollo.ApolloAPI.sx_Seek(descrOpe) Then
                                deCodOpe = Apollo.ApolloAPI.sx_GetString(GetString2(46662)).Trim
                            Else
                                deCodOpe = ""
                            End If

                            stPrezzo = AmountFormatter.FormatDecimal(dcPrezzo, AppState.PaymentTermsDays)

                            esciInsert = False
                            ' The first record of each code gets a full row. Consecutive records
                            ' with the same code get a row with several columns left blank. The
                            ' column order must stay aligned with the indexes searched at 447 to
                            ' 455.
                            If CR <> cdArtiPrec Then
                                cdArtiPrec = CR
                                stRigConti = GetString2(48970) & CR & GetString2(11550) & cdArti & GetString2(11550) & stPrezzo & GetString2(11550) & liStat & GetString2(11550) & descr & GetString2(11550) & descrOpe & GetString2(11550) & deCodOpe & GetString2(11550) & CR & descr & GetString2(11550) & CR & GetString2(11550) & deMeThPa & GetString2(11550) & dcPreUnoNetto & GetString2(11550) & dcPreDueNetto & GetString2(11550) & dcPreTreNetto & GetString2(11550) & dcPreQuaNetto & GetString2(11550) & dcPreUnoLordo & GetString2(11550) & dcPreDueLordo & GetString2(11550) & dcPreTreLordo & GetString2(11550) & dcPreQuaLordo & GetString2(11550) & dcTotNettoIva & GetString2(11550) & dcPerDC & GetString2(11550) & stDaRiportare

                                If CRS = 1 Then CRS = 2 Else CRS = 1
                            Else
                                stRigConti = GetString2(48970) & GetString2(11550) & cdArti & GetString2(11550) & GetString2(11550) & GetString2(11550) & descr & GetString2(11550) & GetString2(11550) & GetString2(11550) & CR & descr & GetString2(11550) & CR & GetString2(11550) & deMeThPa & GetString2(11550) & dcPreUnoNetto & GetString2(11550) & dcPreDueNetto & GetString2(11550) & dcPreTreNetto & GetString2(11550) & dcPreQuaNetto & GetString2(11550) & dcPreUnoLordo & GetString2(11550) & dcPreDueLordo & GetString2(11550) & dcPreTreLordo & GetString2(11550) & dcPreQuaLordo & GetString2(11550) & dcTotNettoIva & GetString2(11550) & dcPerDC & GetString2(11550)

                                ' With the single-row box checked, repeated codes are not added.
                                ' The counter is lowered here so the increment below leaves it
                                ' unchanged.
                                If chkRigaSingola.Checked = True Then
                                    esciInsert = True
                                    NumRifCont = NumRifCont - 1
                                End If
                            End If


                            If Len(cdArtiPrec) > 0 And trovatoC And Not esciInsert Then
                                ListRigheToAdd.Add(stRigConti)
                            End If

                            If NumRifCont = 1 And Not trovato Then
                                AppState.CurrentCode = CR
                            End If


                            ' Inside this branch trovato is always True, so with the group filter
                            ' on, the counter is not advanced and the 50-row limit does not stop
                            ' the scan.
                            If filtroGruppo = True Then


                                If Not trovato Then
                                    NumRifCont = NumRifCont + 1
                                End If

                            Else
                                NumRifCont = NumRifCont + 1
                            End If

                        End If
                        ' Stops after 50 rows past the starting count.
                        If NumRifCont >= _rowIndex + 50 Then
                            Exit Do
                        End If
                        'LEGGO SKIPPANDO
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)

                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then
                            ' If the end is reached with no rows and a code was set, the code is
                            ' cleared and the cursor returns to the top. The loop then scans again
                            ' from the first record. Otherwise SkipFilter is raised.
                            If ListRigheToAdd.Count = 0 And AppState.CurrentCode <> "" Then
                                'qui non ci sono articoli, è stata fatta una ricerca che non ha portato nessun risultato
                                AppState.CurrentCode = ""
                                Apollo.ApolloAPI.sx_GoTop()
                            Else
                                SkipFilter = True
                            End If
                        End If
                    Loop
                    ' Only the tertiary area is closed here. The others are closed after the
                    ' branch, so every path closes them.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    Apollo.ApolloAPI.sx_Close()
                    If ListRigheToAdd.Count > 0 Then
                        ' Auto-sizing is turned off before the bulk add of all collected rows in
                        ' one call.
                        FlexConti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                        FlexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                        FlexConti.AddItems(ListRigheToAdd, -1)

                    End If

                End If

            End If

            ' Closes the primary, price-list and main areas on every path, including when the
            ' direct seek succeeded.
            Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
            Apollo.ApolloAPI.sx_Close()

            Apollo.ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
            Apollo.ApolloAPI.sx_Close()

            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            Apollo.ApolloAPI.sx_Close()

            If trovato = True Then


                SkipRefresh = True

                ' -50 is passed as the starting position to LoadGridRows together with the current
                ' code.
                Dim posIni As Integer = -50

                ' Setting the current cell on an empty grid can throw, and the error is ignored.
                Try
                    FlexConti.Row = 0
                    FlexConti.CurrentCell = FlexConti.Item(0, 0)
                Catch ex As Exception

                End Try

                Call LoadGridRows(posIni, AppState.CurrentCode)


                ' Shortens the code again, this time searching the grid column that matches the
                ' mode: column 10 for mode 2, 2 for mode 3 and 1 for mode 1. For example, "ABC12"
                ' may match "ABC" in row 4.
                CRSTot = Len(AppState.CurrentCode)

                Do While CRSTot >= 1
                    stChiave = Mid$(AppState.CurrentCode & Space$(15), 1, CRSTot)
                    'qui provo a cercare
                    If SearchMode = 2 Then
                        nRigaTrov = FlexConti.FindRow(stChiave, -1, 10, False, False)
                    End If

                    If SearchMode = 3 Then
                        nRigaTrov = FlexConti.FindRow(stChiave, -1, 2, False, False)
                    End If

                    If SearchMode = 1 Then
                        nRigaTrov = FlexConti.FindRow(stChiave, -1, 1, False, False)
                    End If


                    If nRigaTrov >= 0 Then
                        ' qui ho trovato il codice ricercato
                        Try

                            FlexConti.CurrentCell = FlexConti.Item(0, nRigaTrov)
                        Catch ex As Exception

                        End Try

                        Exit Do
                    End If

                    CRSTot = CRSTot - 1

                Loop
                ' The top row is set one above the match so the found row has a row of context.
                ' With no match and the cell at row 0, the grid scrolls to the top.
                If FlexConti.CurrentCell.RowIndex > 0 Then
                    FlexConti.TopRow = FlexConti.CurrentCell.RowIndex - 1
                Else
                    If CRSTot = 0 Then
                        FlexConti.TopRow = 0
                    End If
                End If

                ' Highlights the whole row holding the current cell.
                FlexConti.Rows(FlexConti.CurrentCell.RowIndex).Selected = True

                'fine ricerca nella tabella delle righe

                SkipRefresh = False
                FlexConti.Visible = True
                FlexConti.Refresh()
            End If

            ' Moves the current cell to column 5 of the same row, so row 7 becomes cell (5, 7).
            ' Any error is ignored.
            If FlexConti.CurrentCell IsNot Nothing Then
                Try
                    Dim cp As Integer = FlexConti.CurrentCell.RowIndex
                    FlexConti.CurrentCell = FlexConti.Item(5, cp)
                Catch ex As Exception

                End Try
            End If
            ' Focus returns to the grid so the keyboard acts on the selected row.
            FlexConti.Focus()

        End Sub

    End Class
End Namespace
