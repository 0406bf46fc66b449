' Computes account balances for a reporting period from a movement table whose records carry a
' main row plus ten indexed line fields, each a fixed-width text with an account code, an encoded
' amount and a side code. BuildBalanceSheet nets these per account into a dictionary and writes
' the results into a working copy of the balance table. BuildCostCenterBalances nets them per cost
' centre and account, and rll_FasaldiMovSaldati groups consecutive records by reference and
' offsets class 3 and 4 lines against grouped lines; GetBalancesForForm hands that result to a
' hidden form grid. RefreshBalanceTable adds gross amounts straight into the table's two side
' columns. The period travels through ByRef arguments and AppState.PeriodStartText and
' AppState.SpecialInstructions, testa is the shared status (3 aborts, 0 proceeds), and every sx_
' call acts on the current work area, so the order of opens, selects and closes decides which
' table each call touches.
Imports Apollo.ApolloAPI
Imports Calculations
Imports Connections
Imports Data
Imports FileUtilities
Imports Formatting
Imports LedgerBalances
Imports PromptDialogs
Imports QuickMastro
Imports Resources2.StringTable
Imports SessionState

Namespace ProcessRunner
    Module BalanceReports5

        ''' <summary>
        ''' Returns one strcFaSaldi per seven-character account code, holding the period's net
        ''' balance on a single side: Amount8 when the GetString2(64) side outweighs the other,
        ''' otherwise Amount9. On any abort the returned dictionary is empty and testa is 3. On an
        ''' unexpected exception it holds whatever had been accumulated before the failure.
        ''' </summary>
        Public Function BuildBalanceSheet(ByRef testa As Integer, ByRef mesata2 As String, sTipo As String, Optional bDecimali As Boolean = False, Optional bDataPeriodo As Boolean = False, Optional bEscludiChiusure As Boolean = False, Optional bIsFromMenu As Boolean = False) As Dictionary(Of String, strcFaSaldi)
            ' Reads three special account codes from named fields of the first record of the
            ' amount-column table, then closes that table before the movement table is opened, so
            ' the later sx_ calls cannot land on it.
            BatchRunner.OpenReportAmountColumnTable("", True)
            sx_Go(1)
            Dim sCampo As String
            Dim nIndice As Integer
            Dim wFlagRiga, wDescrRiga, wDaAvRiga As String
            Dim wImportoRiga As Double
            Dim wContoRiga, wRiga, wNumdoc, wRiferimento, wDescr, wDatacar, wDataval, wDescrMov, wCodiva, wCodpaga, wDareott, wSegno, wAvereott, wCodice As String
            Dim wFlag1, wFlag2, wFlag3, wFlag4, wFlag5, wFlag6, wCoAg3, wCoAg2, wMastroRip, wDataScad As String
            Dim k As Integer
            Dim wDataN, NomeBase3, NomeBaseCopia, wDataReg, wDataSaldi As String
            Dim wok As Short
            Dim wImportoDare, wImportoAvere As Double
            Dim sContoSpeciale1 As String = sx_GetString(GetString2(264380))
            Dim sContoSpeciale2 As String = sx_GetString(GetString2(264340))
            Dim sContoSpeciale3 As String = sx_GetString(GetString2(264300))
            sx_Close()
            Dim dictConti As New Dictionary(Of String, strcFaSaldi)

            dictConti.Clear()
            Try
                ' Only the sTipo matching GetString2(52) asks the user for the period. The start
                ' defaults to AppState.CurrencyCode and the end to AppState.CurrentDateTimeText
                ' before the prompt may change them. Any other sTipo keeps the caller's mesata2 as
                ' the end and still takes the start from AppState.CurrencyCode.
                If sTipo = GetString2(52) Then
                    wDataSaldi = AppState.CurrencyCode
                    mesata2 = AppState.CurrentDateTimeText
                    testa = 0
                    ' bDataPeriodo chooses a prompt for both endpoints; otherwise only the end is
                    ' asked for. A prompt that sets testa to 3 counts as cancelled and returns the
                    ' empty dictionary before any file is touched.
                    If bDataPeriodo Then
                        DialogPrompts.PromptForPeriod(wDataSaldi, mesata2, testa, bDecimali, bIsFromMenu, False)
                        If testa = 3 Then
                            Return dictConti
                        End If
                    Else
                        DialogPrompts.PromptForText(mesata2, testa, bDecimali, bIsFromMenu)
                        If testa = 3 Then
                            Return dictConti
                        End If
                    End If
                Else
                    wDataSaldi = AppState.CurrencyCode
                End If
                ' Stores the chosen period in AppState, so that BuildCostCenterBalances called
                ' with the sTipo matching GetString2(779666) can reuse it without prompting. This
                ' must happen before that call.
                AppState.PeriodStartText = wDataSaldi
                AppState.SpecialInstructions = mesata2
                wDataN = AppState.ClientNote
                ' Both names share the client code, region, spacer, period note and suffix, and
                ' differ only in the middle segment. NomeBase3 is the source table and
                ' NomeBaseCopia the copy that is overwritten from it below.
                NomeBase3 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportTargetText + wDataN + GetString2(90252)
                NomeBaseCopia = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonCalculateText + wDataN + GetString2(90252)
                ' A missing source aborts with testa = 3 and an empty result. No copy is
                ' attempted.
                If IO.File.Exists(NomeBase3) = False Then
                    MsgBoxOverrides.MsgBox(GetString2(129744) + Trim(NomeBase3) + GetString2(153056), MsgBoxStyle.Critical, GetString2(1720))
                    testa = 3
                    Return dictConti
                End If
                Try
                    ' Overwrites any earlier copy, so each run starts from the current source. If
                    ' the copy throws, its message is shown and the method aborts with testa = 3
                    ' instead of falling into the outer handler.
                    IO.File.Copy(NomeBase3, NomeBaseCopia, True)
                Catch exCopia As Exception
                    MsgBoxOverrides.MsgBox(exCopia.Message, MsgBoxStyle.Exclamation, GetString2(1720))
                    testa = 3
                    Return dictConti
                End Try
                testa = 0
                ' Arrays are declared with upper bound 10 and used from index 1, so slot k holds
                ' the line field whose name ends in k-1.
                Dim conto(10), conto2(10), DaAv(10) As String
                Dim imp(10) As Double
                Dim SS_Conto1(10) As String
                Dim Condicchi2(5, 10) As String
                ' Fills every slot with defaults before the scan. Each in-range record then
                ' overwrites all ten account, amount, side, text and flag slots, so no line value
                ' carries over from a previous record.
                For k = 1 To 10
                    conto(k) = Space(30)
                    conto2(k) = Space(7)
                    DaAv(k) = GetString2(64)
                    imp(k) = 0
                    SS_Conto1(k) = GetString2(360)
                    Condicchi2(1, k) = GetString2(360)
                    Condicchi2(2, k) = GetString2(360)
                    Condicchi2(3, k) = GetString2(360)
                    Condicchi2(4, k) = GetString2(360)
                    Condicchi2(5, k) = GetString2(360)
                Next k
                wDataScad = Space(5)
                wMastroRip = Space(25)
                wCoAg2 = Space(2)
                wCoAg3 = GetString2(36966)
                wFlag1 = Space(3)
                wFlag2 = Space(3)
                wFlag3 = Space(3)
                wFlag4 = Space(3)
                wFlag5 = Space(3)
                wFlag6 = Space(3)
                wCodice = Space(7)
                wAvereott = Space(30)
                wSegno = GetString2(88)
                wCodice = Space(7)
                wDareott = Space(30)
                wCodpaga = Space(5)
                wCodiva = Space(5)
                wDescrMov = Space(25)
                wDataval = Space(7)
                wDatacar = Space(7)
                wDescr = Space(30)
                ' Scans the movement table from the top. The end-of-file test comes after the
                ' skip, so the first record is processed before any end check is made.
                If BatchRunner.OpenReportQuantityColumnTable("", True) Then
                    sx_GoTop()
                    Do
                        Dim wCausale As String = sx_GetString(GetString2(134900))
                        wRiferimento = sx_GetString(GetString2(134854))
                        wNumdoc = sx_GetString(GetString2(134866))
                        wDataReg = sx_GetString(GetString2(134882))
                        wok = 0
                        ' IsDateInRange sets wok to 1 when the registration date falls between
                        ' wDataSaldi and mesata2. wok is reset to 0 first, so each record starts
                        ' out excluded.
                        DateChecks.IsDateInRange(wDataReg, wDataSaldi, mesata2, wok)
                        ' With bEscludiChiusure, a causale exactly equal to GetString2(515286) is
                        ' excluded even when its date is in range.
                        If bEscludiChiusure And wCausale = GetString2(515286) Then wok = 0
                        If wok = 1 Then
                            wDescrMov = sx_GetString(GetString2(132866))
                            wRiga = sx_GetString(GetString2(134958))
                            ' The main row is fixed-width: characters 1-7 hold the account, 8-16
                            ' an amount decoded by AmountFormatter.DecodeAmountText, 17 the side
                            ' code, 18-31 a text and 32 a flag. The ten line fields read below use
                            ' the same layout.
                            wContoRiga = Mid(wRiga, 1, 7)
                            Dim wContoPrinc As String
                            ' Val stops at the first character it cannot read, so a blank or
                            ' malformed amount contributes 0 rather than raising an error.
                            wImportoRiga = Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9)))
                            wDaAvRiga = Mid(wRiga, 17, 1)
                            wDescrRiga = Mid(wRiga, 18, 14)
                            wFlagRiga = Mid(wRiga, 32, 1)
                            For k = 1 To 10
                                nIndice = k - 1
                                ' Field names are the GetString2(134930) prefix plus the index 0
                                ' to 9. Str puts a leading space before non-negative numbers and
                                ' Trim removes it, so k = 3 reads the field whose name ends in 2.
                                sCampo = GetString2(134930) + Trim(Str(nIndice))
                                wRiga = sx_GetString(sCampo)
                                conto2(k) = Mid(wRiga, 1, 7)
                                imp(k) = Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9)))
                                DaAv(k) = Mid(wRiga, 17, 1)
                                conto(k) = Mid(wRiga, 18, 14)
                                SS_Conto1(k) = Mid(wRiga, 32, 1)
                                ' Unless the causale starts with one of the two exempt prefixes, a
                                ' line posted to the first or third special account stops the
                                ' whole run. The table is closed, the account, amount and
                                ' reference are shown, testa becomes 3 and the dictionary is
                                ' cleared, so balances already accumulated from earlier records
                                ' are discarded.
                                If Not wCausale.StartsWith(GetString2(515286)) And Not wCausale.StartsWith(GetString2(265920)) Then
                                    If conto2(k) = sContoSpeciale1 Or conto2(k) = sContoSpeciale3 Then
                                        sx_Close()
                                        MsgBoxOverrides.MsgBox(GetString2(1212718) + conto2(k) + GetString2(392578) + imp(k).ToString(GetString2(1490)) + GetString2(1212856) + wRiferimento, MsgBoxStyle.Exclamation, GetString2(1720))
                                        testa = 3
                                        dictConti.Clear()
                                        Return dictConti
                                    End If
                                End If
                            Next k
                            ' Nets each non-blank line into its account. wImportoDare starts as
                            ' the line amount and wImportoAvere at 0. On the GetString2(64) side
                            ' the stored Amount8 joins the line and Amount9 opposes it; for any
                            ' other side code the roles swap. The larger total minus the smaller
                            ' goes back to its side and the other side is zeroed. Example: stored
                            ' Amount8 = 100 and a line of 30 on the other side give 30 against
                            ' 100, so Amount8 becomes 70 and Amount9 stays 0.
                            For k = 1 To 10
                                Dim wConto As String = Mid(conto2(k), 1, 7)
                                ' A field shorter than seven characters yields a shorter code that
                                ' does not equal seven spaces. An empty field therefore passes
                                ' this test and is keyed under the empty string.
                                If wConto <> Space(7) Then
                                    wImportoDare = imp(k)
                                    wImportoAvere = 0
                                    Dim objcConto As New strcFaSaldi
                                    ' TryGetValue replaces the freshly created objcConto with the
                                    ' stored entry, so the netting below works on the accumulated
                                    ' amounts. The entry is then stored again under the same key.
                                    If dictConti.TryGetValue(wConto, objcConto) Then
                                        If Mid(DaAv(k), 1, 1) = GetString2(64) Then
                                            wImportoDare += CDbl(objcConto.Amount8)
                                            wImportoAvere += CDbl(objcConto.Amount9)
                                            objcConto.Amount8 = 0
                                            objcConto.Amount9 = 0
                                            ' On equal totals the Else branch writes zero, leaving
                                            ' both sides at 0.
                                            If wImportoDare > wImportoAvere Then
                                                objcConto.Amount8 = CDec(wImportoDare - wImportoAvere)
                                            Else
                                                objcConto.Amount9 = CDec(wImportoAvere - wImportoDare)
                                            End If
                                        Else
                                            wImportoAvere += CDbl(objcConto.Amount8)
                                            wImportoDare += CDbl(objcConto.Amount9)
                                            objcConto.Amount8 = 0
                                            objcConto.Amount9 = 0
                                            If wImportoDare > wImportoAvere Then
                                                objcConto.Amount9 = CDec(wImportoDare - wImportoAvere)
                                            Else
                                                objcConto.Amount8 = CDec(wImportoAvere - wImportoDare)
                                            End If
                                        End If
                                        dictConti(wConto) = objcConto
                                    Else
                                        ' A first posting keeps only the line amount. On the
                                        ' GetString2(64) side a positive amount lands in Amount8;
                                        ' on any other side it lands in Amount9.
                                        objcConto = New strcFaSaldi
                                        objcConto.strConto = wConto
                                        If Mid(DaAv(k), 1, 1) = GetString2(64) Then
                                            If wImportoDare > wImportoAvere Then
                                                objcConto.Amount8 = CDec(wImportoDare - wImportoAvere)
                                            Else
                                                objcConto.Amount9 = CDec(wImportoAvere - wImportoDare)
                                            End If
                                        Else
                                            If wImportoDare > wImportoAvere Then
                                                objcConto.Amount9 = CDec(wImportoDare - wImportoAvere)
                                            Else
                                                objcConto.Amount8 = CDec(wImportoAvere - wImportoDare)
                                            End If
                                        End If
                                        dictConti.Add(wConto, objcConto)
                                    End If
                                End If
                            Next k
                            ' The main row's account is netted after its ten lines, by the same
                            ' rule, using the main row's own amount and side code.
                            wContoPrinc = Mid(wContoRiga, 1, 7)
                            If wContoPrinc <> Space(7) Then
                                Dim objcContoPrinc As New strcFaSaldi
                                If dictConti.TryGetValue(wContoPrinc, objcContoPrinc) Then
                                    If Mid(wDaAvRiga, 1, 1) = GetString2(64) Then
                                        wImportoDare = CDbl(objcContoPrinc.Amount8)
                                        wImportoAvere = CDbl(objcContoPrinc.Amount9)
                                        wImportoDare += wImportoRiga
                                        objcContoPrinc.Amount8 = 0
                                        objcContoPrinc.Amount9 = 0
                                        If wImportoDare > wImportoAvere Then
                                            objcContoPrinc.Amount8 = CDec(wImportoDare - wImportoAvere)
                                        Else
                                            objcContoPrinc.Amount9 = CDec(wImportoAvere - wImportoDare)
                                        End If
                                    Else
                                        wImportoAvere = CDbl(objcContoPrinc.Amount8)
                                        wImportoDare = CDbl(objcContoPrinc.Amount9)
                                        wImportoDare += wImportoRiga
                                        objcContoPrinc.Amount8 = 0
                                        objcContoPrinc.Amount9 = 0
                                        If wImportoDare > wImportoAvere Then
                                            objcContoPrinc.Amount9 = CDec(wImportoDare - wImportoAvere)
                                        Else
                                            objcContoPrinc.Amount8 = CDec(wImportoAvere - wImportoDare)
                                        End If
                                    End If
                                    dictConti(wContoPrinc) = objcContoPrinc
                                Else
                                    objcContoPrinc = New strcFaSaldi
                                    objcContoPrinc.strConto = wContoPrinc
                                    If Mid(wDaAvRiga, 1, 1) = GetString2(64) Then
                                        wImportoAvere = 0
                                        wImportoDare = wImportoRiga
                                        If wImportoDare > wImportoAvere Then
                                            objcContoPrinc.Amount8 = CDec(wImportoDare - wImportoAvere)
                                        Else
                                            objcContoPrinc.Amount9 = CDec(wImportoAvere - wImportoDare)
                                        End If
                                    Else
                                        ' For a new entry on the other side, the starting values
                                        ' are read from the freshly created object. When those
                                        ' start at zero, the result is the row amount in Amount9.
                                        wImportoAvere = CDbl(objcContoPrinc.Amount8)
                                        wImportoDare = CDbl(objcContoPrinc.Amount9)
                                        wImportoDare += wImportoRiga
                                        If wImportoDare > wImportoAvere Then
                                            objcContoPrinc.Amount9 = CDec(wImportoDare - wImportoAvere)
                                        Else
                                            objcContoPrinc.Amount8 = CDec(wImportoAvere - wImportoDare)
                                        End If
                                    End If
                                    dictConti.Add(wContoPrinc, objcContoPrinc)
                                End If
                            End If
                        End If
                        ' Records outside the period also reach this skip. The loop ends once Eof
                        ' reports nonzero.
                        sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do
                    Loop
                    sx_Close()
                End If
                ' LicenseVerifier.RunProcess receives the same name segment used for the copy,
                ' before any table is opened for writing.
                LicenseVerifier.RunProcess(AppState.ButtonCalculateText, False, False, False)
                ' When RunSecondaryOrderPass opens its table, every record's four balance fields
                ' are first set to 0. Accounts with no movement in the period therefore end with
                ' zeros rather than the values carried over from the source.
                If BatchRunner.RunSecondaryOrderPass(GetString2(70), True) Then
                    sx_GoTop()
                    Do While Not sx_Eof()
                        sx_PutDouble(GetString2(127554), 0)
                        sx_PutDouble(GetString2(127564), 0)
                        sx_PutDouble(GetString2(127574), 0)
                        sx_PutDouble(GetString2(127584), 0)
                        sx_Skip(1)
                    Loop
                    ' Each dictionary entry is written by seeking its account code. Codes the
                    ' table does not hold are left out of the table but remain in the returned
                    ' dictionary. The net sides go to GetString2(127574) and GetString2(127584),
                    ' the same two fields that RefreshBalanceTable adds gross amounts into.
                    For Each wRslt As KeyValuePair(Of String, strcFaSaldi) In dictConti
                        Dim objcSaldo As strcFaSaldi = wRslt.Value
                        If sx_Seek(objcSaldo.strConto) <> 0 Then
                            sx_PutDouble(GetString2(127554), CDbl(objcSaldo.Amount3))
                            sx_PutDouble(GetString2(127564), CDbl(objcSaldo.Amount4))
                            sx_PutDouble(GetString2(127574), CDbl(objcSaldo.Amount8))
                            sx_PutDouble(GetString2(127584), CDbl(objcSaldo.Amount9))
                        End If
                    Next
                    sx_Close()
                End If
            Catch ex As Exception
                ' Any exception selects and closes BatchRunner.LastIndexThird, shows the message
                ' and falls through to return the partly built dictionary. testa keeps whatever
                ' value it had, which can be 0.
                sx_Select(BatchRunner.LastIndexThird)
                sx_Close()
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, GetString2(1212922))
            End Try
            Return dictConti
        End Function

        ''' <summary>
        ''' Builds net balances per cost centre and account, keyed by the cost centre text followed
        ''' by the seven-character account. Only lines whose cost centre code is above 99 and whose
        ''' account starts with one of four prefixes count. It uses the netting rule of
        ''' BuildBalanceSheet, but it ignores the main row, makes no special-account check and
        ''' writes nothing back to any table.
        ''' </summary>
        Public Function BuildCostCenterBalances(ByRef testa As Integer, ByRef mesata2 As String, sTipo As String, Optional bDecimali As Boolean = False, Optional bDataPeriodo As Boolean = False, Optional bIsFromMenu As Boolean = False) As Dictionary(Of String, strcFaSaldi)
            Dim sCampo, wFlagRiga, wDescrRiga, wDaAvRiga As String
            Dim wImportoRiga As Double
            Dim wContoRiga, wRiga, wNumdoc, wRiferimento, wDescr, wCodice, wDatacar, wDescrMov, wDataFine, wDataInizio, wCodiva, wCodpaga, wSegno, wDareott, wAvereott As String
            Dim wFlag6, wFlag5, wFlag4, wFlag3, wFlag2, wFlag1, wCoAg3, wCoAg2, wMastroRip, wDataScad As String
            Dim k As Integer
            Dim wDataN, NomeBase3, NomeBaseCopia, wDataReg, wDataSaldi As String
            Dim wok As Short
            Dim wImportoDare, wImportoAvere As Double
            Dim dictConti As New Dictionary(Of String, strcFaSaldi)

            dictConti.Clear()
            Try
                ' The sTipo matching GetString2(779666) reuses the period that a previous call
                ' stored in AppState, with no prompt and without storing it again. The other
                ' branches mirror BuildBalanceSheet and do store the period.
                If sTipo = GetString2(779666) Then
                    wDataSaldi = AppState.PeriodStartText
                    mesata2 = AppState.SpecialInstructions
                Else
                    If sTipo = GetString2(52) Then
                        wDataSaldi = AppState.CurrencyCode
                        mesata2 = AppState.CurrentDateTimeText
                        testa = 0
                        If bDataPeriodo Then
                            DialogPrompts.PromptForPeriod(wDataSaldi, mesata2, testa, bDecimali, bIsFromMenu, False)
                            If testa = 3 Then
                                Return dictConti
                            End If
                        Else
                            DialogPrompts.PromptForText(mesata2, testa, bDecimali, bIsFromMenu)
                            If testa = 3 Then
                                Return dictConti
                            End If
                        End If
                    Else
                        wDataSaldi = AppState.CurrencyCode
                    End If
                    AppState.PeriodStartText = wDataSaldi
                    AppState.SpecialInstructions = mesata2
                End If
                wDataN = AppState.ClientNote
                NomeBase3 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportTargetText + wDataN + GetString2(90252)
                NomeBaseCopia = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonCalculateText + wDataN + GetString2(90252)
                ' The same existence check and copy as in BuildBalanceSheet run here, with the
                ' same abort to testa = 3, before the movement table is scanned.
                If IO.File.Exists(NomeBase3) = False Then
                    MsgBoxOverrides.MsgBox(GetString2(129744) + Trim(NomeBase3) + GetString2(153056), MsgBoxStyle.Critical, GetString2(1720))
                    testa = 3
                    Return dictConti
                End If
                Try
                    IO.File.Copy(NomeBase3, NomeBaseCopia, True)
                Catch exCopia As Exception
                    MsgBoxOverrides.MsgBox(exCopia.Message, MsgBoxStyle.Exclamation, GetString2(1720))
                    testa = 3
                    Return dictConti
                End Try
                testa = 0
                Dim conto(10), conto2(10), DaAv(10) As String
                Dim imp(10) As Double
                Dim SS_Conto1(10) As String
                Dim Condicchi2(5, 10) As String
                Dim CentroCosto(10) As String
                For k = 1 To 10
                    conto(k) = Space(30)
                    conto2(k) = Space(7)
                    DaAv(k) = GetString2(64)
                    imp(k) = 0
                    SS_Conto1(k) = GetString2(360)
                    Condicchi2(1, k) = GetString2(360)
                    Condicchi2(2, k) = GetString2(360)
                    Condicchi2(3, k) = GetString2(360)
                    Condicchi2(4, k) = GetString2(360)
                    Condicchi2(5, k) = GetString2(360)
                    CentroCosto(k) = ""
                Next k
                wDataScad = Space(5)
                wMastroRip = Space(25)
                wCoAg2 = Space(2)
                wCoAg3 = GetString2(36966)
                wFlag1 = Space(3)
                wFlag2 = Space(3)
                wFlag3 = Space(3)
                wFlag4 = Space(3)
                wFlag5 = Space(3)
                wFlag6 = Space(3)
                wAvereott = Space(7)
                wDareott = Space(30)
                wSegno = GetString2(88)
                wAvereott = Space(7)
                wCodpaga = Space(30)
                wCodiva = Space(5)
                wDataInizio = Space(8)
                wDataFine = Space(8)
                wDescrMov = Space(25)
                wDatacar = Space(7)
                wDataInizio = AppState.CurrentDateTimeText
                wDataFine = AppState.CurrentDateTimeText
                wCodice = Space(7)
                wDescr = Space(30)
                If BatchRunner.OpenReportQuantityColumnTable("", True) Then
                    sx_GoTop()
                    Do
                        wRiferimento = sx_GetString(GetString2(134854))
                        wNumdoc = sx_GetString(GetString2(134866))
                        wDataReg = sx_GetString(GetString2(134882))
                        Dim wCausale As String = sx_GetString(GetString2(134900))
                        wok = 0
                        DateChecks.IsDateInRange(wDataReg, wDataSaldi, mesata2, wok)
                        ' Records dated outside the period, and those whose causale equals
                        ' GetString2(515286), are excluded here with no flag to include them.
                        If wok = 1 And wCausale <> GetString2(515286) Then
                            wDescrMov = sx_GetString(GetString2(132866))
                            wRiga = sx_GetString(GetString2(134958))
                            wContoRiga = Mid(wRiga, 1, 7)
                            wImportoRiga = Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9)))
                            wDaAvRiga = Mid(wRiga, 17, 1)
                            wDescrRiga = Mid(wRiga, 18, 14)
                            wFlagRiga = Mid(wRiga, 32, 1)
                            For k = 1 To 10
                                sCampo = GetString2(134930) + Trim(Str(k - 1))
                                wRiga = sx_GetString(sCampo)
                                conto2(k) = Mid(wRiga, 1, 7)
                                imp(k) = Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9)))
                                DaAv(k) = Mid(wRiga, 17, 1)
                                conto(k) = Mid(wRiga, 18, 14)
                                SS_Conto1(k) = Mid(wRiga, 32, 1)
                                ' CentroCosto is reset for each line, so a line without a valid
                                ' code never inherits one from the record before.
                                CentroCosto(k) = ""
                                ' The cost centre comes from a companion field with the same index
                                ' suffix. It is accepted only when the delimiter GetString2(1474)
                                ' appears twice, exactly four positions apart, and the three
                                ' characters between read as a number above 99. Example: with
                                ' delimiters at positions 2 and 6, the text at 3-5 is parsed. 123
                                ' is kept, 045 reads as 45 and is dropped, and letters read as 0
                                ' and are dropped.
                                Dim sCampoCdC As String = GetString2(134940) + Trim(Str(k - 1))
                                Dim sRigaCdC As String = sx_GetString(sCampoCdC)
                                Dim nPos1 As Integer = sRigaCdC.IndexOf(GetString2(1474))
                                If nPos1 >= 0 Then
                                    Dim nPos2 As Integer = sRigaCdC.IndexOf(GetString2(1474), nPos1 + 1)
                                    If nPos2 = nPos1 + 4 Then
                                        Dim nCdC As Integer = CInt(Val(sRigaCdC.Substring(nPos1 + 1, 3)))
                                        If nCdC > 99 Then CentroCosto(k) = Str(nCdC)
                                    End If
                                End If
                            Next k
                            For k = 1 To 10
                                Dim wConto As String = Mid(conto2(k), 1, 7)
                                ' Trimming removes the leading space that Str added, so cost
                                ' centre 123 forms keys of 123 followed by the account code.
                                Dim sCdC As String = CentroCosto(k).Trim()
                                If wConto <> Space(7) And sCdC <> "" Then
                                    ' Only accounts beginning with one of these four prefixes are
                                    ' accumulated. Lines without a valid cost centre were already
                                    ' excluded by the test above.
                                    If wConto.StartsWith(GetString2(16796)) Or wConto.StartsWith(GetString2(16802)) Or wConto.StartsWith(GetString2(46092)) Or wConto.StartsWith(GetString2(44972)) Then
                                        wImportoDare = imp(k)
                                        wImportoAvere = 0
                                        Dim objcConto As New strcFaSaldi
                                        ' The composite key lets one account appear under several
                                        ' cost centres, each with its own net balance computed by
                                        ' the same Amount8/Amount9 rule as in BuildBalanceSheet.
                                        If dictConti.TryGetValue(sCdC + wConto, objcConto) Then
                                            If Mid(DaAv(k), 1, 1) = GetString2(64) Then
                                                wImportoDare += CDbl(objcConto.Amount8)
                                                wImportoAvere += CDbl(objcConto.Amount9)
                                                objcConto.Amount8 = 0
                                                objcConto.Amount9 = 0
                                                If wImportoDare > wImportoAvere Then
                                                    objcConto.Amount8 = CDec(wImportoDare - wImportoAvere)
                                                Else
                                                    objcConto.Amount9 = CDec(wImportoAvere - wImportoDare)
                                                End If
                                            Else
                                                wImportoAvere += CDbl(objcConto.Amount8)
                                                wImportoDare += CDbl(objcConto.Amount9)
                                                objcConto.Amount8 = 0
                                                objcConto.Amount9 = 0
                                                If wImportoDare > wImportoAvere Then
                                                    objcConto.Amount9 = CDec(wImportoDare - wImportoAvere)
                                                Else
                                                    objcConto.Amount8 = CDec(wImportoAvere - wImportoDare)
                                                End If
                                            End If
                                            dictConti(sCdC + wConto) = objcConto
                                        Else
                                            ' A new entry records the account and the cost centre
                                            ' separately, so callers can read both without
                                            ' splitting the key.
                                            objcConto = New strcFaSaldi
                                            objcConto.strConto = wConto
                                            objcConto.strCentroCosto = sCdC
                                            If Mid(DaAv(k), 1, 1) = GetString2(64) Then
                                                If wImportoDare > wImportoAvere Then
                                                    objcConto.Amount8 = CDec(wImportoDare - wImportoAvere)
                                                Else
                                                    objcConto.Amount9 = CDec(wImportoAvere - wImportoDare)
                                                End If
                                            Else
                                                If wImportoDare > wImportoAvere Then
                                                    objcConto.Amount9 = CDec(wImportoDare - wImportoAvere)
                                                Else
                                                    objcConto.Amount8 = CDec(wImportoAvere - wImportoDare)
                                                End If
                                            End If
                                            dictConti.Add(sCdC + wConto, objcConto)
                                        End If
                                    End If
                                End If
                            Next k
                        End If
                        sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do
                    Loop
                    sx_Close()
                End If
            Catch ex As Exception
                ' On an exception the handling matches BuildBalanceSheet: close LastIndexThird,
                ' show the message and return the partial dictionary.
                sx_Select(BatchRunner.LastIndexThird)
                sx_Close()
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, GetString2(1212940))
            End Try
            Return dictConti
        End Function

        ''' <summary>
        ''' Computes grouped balances through rll_FasaldiMovSaldati, starting from an empty
        ''' dictionary. It then feeds them twice into LoadGrid of a hidden LedgerBalanceForm with
        ''' filtering off, once per mode string, and returns the dictionary. lstContiNoIncPG, testa
        ''' and mesata2 pass through by reference, so the caller sees the prompt result and the
        ''' accumulated list. The grid calls run whatever testa comes back as.
        ''' </summary>
        Public Function GetBalancesForForm(ByRef lstContiNoIncPG As List(Of classConti), ByRef testa As Integer, mesata As String, ByRef mesata2 As String, bAskData As Boolean, Optional bDecimali As Boolean = False, Optional bDataPeriodo As Boolean = False, Optional sAnnoArchivi As String = "", Optional bIsFromMenu As Boolean = False) As Dictionary(Of String, strcFaSaldi)

            Dim oDDS_LineaBilancio As New UC_FLEXGRID.UC_DataGridView
            Dim dictSaldi As New Dictionary(Of String, strcFaSaldi)
            ' rll_FasaldiMovSaldati returns the dictionary it was given as Object on every path,
            ' and this assignment converts it back.
            dictSaldi = rll_FasaldiMovSaldati(dictSaldi, lstContiNoIncPG, testa, mesata, mesata2, bAskData, bDecimali, bDataPeriodo, sAnnoArchivi, bIsFromMenu)

            Dim theForm As New LedgerBalanceForm
            theForm.IsBusy = bIsFromMenu
            theForm.Visible = False
            theForm.chkHideSaldate.Checked = False
            theForm.txtCodConto.Text = ""
            theForm._isFilterEnabled = False

            ' The same grid control and data are loaded first for the GetString2(58) mode and then
            ' for the GetString2(330) mode, each with both period endpoints.
            theForm.LoadGrid(dictSaldi, oDDS_LineaBilancio, GetString2(58), mesata, mesata2, False)
            theForm.LoadGrid(dictSaldi, oDDS_LineaBilancio, GetString2(330), mesata, mesata2, False)
            Return dictSaldi

        End Function

        ''' <summary>
        ''' Seeds dictSaldi with every account of the balance table, then scans the movement table
        ''' in groups of consecutive records sharing one reference. A group counts only if its first
        ''' record is unflagged, dated in the period and not of causale GetString2(515286), and if
        ''' it holds a class 3 or 4 line. Without a recognised group code, its lines are netted into
        ''' lstContiNoIncPG. With one, class 3 and 4 lines are offset against the group lines, and
        ''' only the offset amounts reach dictSaldi.
        ''' </summary>
        Public Function rll_FasaldiMovSaldati(ByRef dictSaldi As Dictionary(Of String, strcFaSaldi), ByRef lstContiNoIncPG As List(Of classConti), ByRef testa As Integer, mesata As String, ByRef mesata2 As String, bAskData As Boolean, Optional bDecimali As Boolean = False, Optional bDataPeriodo As Boolean = False, Optional sAnnoArchivi As String = "", Optional bIsFromMenu As Boolean = False) As Object
            Dim dictGruppi As New Dictionary(Of String, strcFaSaldi)
            Dim sCampo, wFlagRiga, wDescrRiga, wDaAvRiga As String
            Dim wImportoRiga As Decimal
            Dim wContoRiga, wRiga, wNumdoc, wRiferimento, wDatacar, wCodConto_Saldo, wDaredue, wDescrMov, wDareun, wAveretre, wDareott, wAvereott, wAvereun As String
            Dim contp2 As Integer
            Dim zTipoPeriodo, NomeBase3, wDataReg As String
            Dim wok As Short
            Dim dImpDare, dImpAvere As Decimal
            Dim COD(), FUNC(), Tipoconto() As String
            Dim VALORE() As Decimal
            Dim DareAvere() As String
            Dim NomeBase1 As Object
            Dim nArea1 As Integer
            Dim NomeBase2 As Object
            Dim nArea2 As Integer
            Dim NomeBase4 As Object
            Dim nArea3 As Integer
            Dim wUltimoRif, wCausale As String
            Dim nFlag, nRighe As Integer
            Dim bTrovatoGruppo, btrovatoConto As Boolean
            Dim nTrovato As Integer
            Dim bConti34, bMascheraCodconto As Boolean
            Dim wRifSucc As String
            Dim nK As Integer
            Dim wGruppo As String
            Dim nClasse As Integer
            Dim wGruppoConto As String
            Dim nIndice As Integer
            Dim lstGruppi As List(Of classConti)
            Dim wGruppoSub As String
            Dim nIndiceSub As Integer

            Try
                ' With bAskData false, the caller's mesata and mesata2 are used as given. With it
                ' true but bDataPeriodo false, only the end is prompted and mesata stays the
                ' caller's start. Unlike the first two methods, the period is not stored in
                ' AppState.
                If bAskData = True Then
                    testa = 0
                    If bDataPeriodo = True Then
                        mesata = AppState.CurrencyCode : mesata2 = AppState.CurrentDateTimeText
                        DialogPrompts.PromptForPeriod(mesata, mesata2, testa, bDecimali, bIsFromMenu, False)
                        If testa = 3 Then Return dictSaldi
                    Else
                        DialogPrompts.PromptForText(mesata2, testa, bDecimali, bIsFromMenu)
                        If testa = 3 Then Return dictSaldi
                    End If
                Else
                    'prendo le 2 date che mi sono arrivate
                End If
                zTipoPeriodo = AppState.ClientNote
                ' A non-empty sAnnoArchivi replaces AppState.ClientNote in all three file names
                ' built below.
                If sAnnoArchivi <> "" Then zTipoPeriodo = sAnnoArchivi
                NomeBase3 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportTargetText + zTipoPeriodo + GetString2(90252)
                If IO.File.Exists(NomeBase3) = False Then
                    MsgBoxOverrides.MsgBox(GetString2(129744) + Trim(NomeBase3) + GetString2(153056), MsgBoxStyle.Critical, GetString2(1720))
                    testa = 3
                    Return dictSaldi
                End If
                testa = 0
                ' The line buffers hold up to 3000 entries from index 1, and a group adds ten per
                ' record. A group of more than 300 consecutive records sharing a reference
                ' therefore runs past the bound, and the resulting exception ends the scan through
                ' the outer handler.
                ReDim COD(3000)
                ReDim FUNC(3000)
                ReDim Tipoconto(3000)
                ReDim VALORE(3000)
                ReDim DareAvere(3000)

                For contp2 = 1 To 3000
                    COD(contp2) = Space(30)
                    FUNC(contp2) = Space(7)
                    Tipoconto(contp2) = GetString2(64)
                    VALORE(contp2) = 0
                    DareAvere(contp2) = GetString2(360)
                Next contp2
                wAvereun = Space(5)
                wAvereott = Space(7)
                wDareott = Space(30)
                wAvereott = Space(7)
                wAveretre = Space(30)
                wDareun = Space(5)
                wDescrMov = Space(25)
                wDaredue = Space(7)
                wCodConto_Saldo = Space(7)
                wDatacar = Space(30)

                ' The first file lists group codes. Only records whose third field equals
                ' GetString2(82) or GetString2(94) enter dictGruppi, keyed by code, and a repeated
                ' code makes Add throw. The loop reads before testing Eof and skips afterwards.
                NomeBase1 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.SupportEmail + zTipoPeriodo + GetString2(90252)
                nArea1 = BatchRunner.TryOpenUniqueFile(NomeBase1, "", GetString2(1212962))
                ' When TryOpenUniqueFile does not return a positive area, dictGruppi stays empty.
                ' No group is then recognised, and every qualifying group takes the
                ' lstContiNoIncPG path.
                If nArea1 > 0 Then
                    Do
                        Dim NewDictionaryItem2 As New strcFaSaldi
                        NewDictionaryItem2.strConto = sx_GetString(GetString2(79034)).Trim
                        NewDictionaryItem2.strDeskConto = sx_GetString(GetString2(79042)).Trim
                        NewDictionaryItem2.strCentroCosto = sx_GetString(GetString2(79050)).Trim
                        If NewDictionaryItem2.strCentroCosto = GetString2(82) Or NewDictionaryItem2.strCentroCosto = GetString2(94) Then dictGruppi.Add(NewDictionaryItem2.strConto, NewDictionaryItem2)
                        If sx_Eof() <> 0 Then Exit Do
                        sx_Skip(1)
                    Loop
                    sx_Close()
                End If

                ' The balance table seeds dictSaldi for every non-blank account, with
                ' descriptions, the third field and four eight-character fields. Eof is tested
                ' before each read here. Because the caller's dictionary is added to, a key
                ' already present makes Add throw into the outer handler.
                NomeBase2 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportTargetText + zTipoPeriodo + GetString2(90252)
                nArea2 = BatchRunner.TryOpenUniqueFile(NomeBase2, "", GetString2(1212982))
                If nArea2 > 0 Then
                    Do
                        If sx_Eof() <> 0 Then Exit Do
                        Dim NewDictionaryItem As New strcFaSaldi
                        NewDictionaryItem.strConto = sx_GetString(GetString2(127532)).Trim
                        NewDictionaryItem.strDeskConto = sx_GetString(GetString2(44606)).Trim
                        NewDictionaryItem.strCentroCosto = sx_GetString(GetString2(127542)).Trim
                        NewDictionaryItem.strCee1 = Mid(sx_GetString(GetString2(131136)), 1, 8)
                        NewDictionaryItem.strCee2 = Mid(sx_GetString(GetString2(131148)), 1, 8)
                        NewDictionaryItem.strCee1_Abb = Mid(sx_GetString(GetString2(151282)), 1, 8)
                        NewDictionaryItem.strCee2_Abb = Mid(sx_GetString(GetString2(151304)), 1, 8)
                        If NewDictionaryItem.strConto.Trim <> "" Then dictSaldi.Add(NewDictionaryItem.strConto, NewDictionaryItem)
                        sx_Skip(1)
                    Loop
                    sx_Close()
                End If

                ' The movement table for this method is a third file, named with
                ' AppState.ReportNotesText in the middle segment.
                NomeBase4 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportNotesText + zTipoPeriodo + GetString2(90252)
                nArea3 = BatchRunner.TryOpenUniqueFile(NomeBase4, "", GetString2(1213002))
                If nArea3 > 0 Then
                    sx_GoTop()
                    wUltimoRif = GetString2(8578)
                    Do
                        wCausale = sx_GetString(GetString2(134900))
                        wRiferimento = sx_GetString(GetString2(134854))
                        wNumdoc = sx_GetString(GetString2(134866))
                        wDataReg = sx_GetString(GetString2(134882))
                        nFlag = sx_GetInteger(GetString2(134974))
                        wok = 0
                        DateChecks.IsDateInRange(wDataReg, mesata, mesata2, wok)
                        ' Only the first record of a group is tested. The inner loop takes the
                        ' following records with the same reference without checking their flag,
                        ' date or causale.
                        If nFlag = 0 And wok = 1 And wCausale <> GetString2(515286) Then
                            wUltimoRif = wRiferimento
                            nRighe = 0
                            bTrovatoGruppo = False
                            btrovatoConto = True
                            nTrovato = 0
                            wDescrMov = sx_GetString(GetString2(132866))
                            wRiga = sx_GetString(GetString2(134958))
                            wContoRiga = Mid(wRiga, 1, 7)
                            ' Amounts here are kept in Decimal. BuildBalanceSheet and
                            ' BuildCostCenterBalances add in Double and convert with CDec only
                            ' when storing.
                            wImportoRiga = CDec(Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9))))
                            wDaAvRiga = Mid(wRiga, 17, 1)
                            wDescrRiga = Mid(wRiga, 18, 14)
                            wFlagRiga = Mid(wRiga, 32, 1)
                            ' Collects ten line fields per record into the buffers, then skips.
                            ' The group ends at end of file or when the next record's reference
                            ' differs. The cursor is then already on the next group's first
                            ' record, so only the Else branch below skips.
                            Do
                                For contp2 = 1 To 10
                                    nRighe += 1
                                    sCampo = GetString2(134930) + Trim(Str(contp2 - 1))
                                    wRiga = sx_GetString(sCampo)
                                    FUNC(nRighe) = Mid(wRiga, 1, 7)
                                    VALORE(nRighe) = CDec(Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9))))
                                    Tipoconto(nRighe) = Mid(wRiga, 17, 1)
                                    COD(nRighe) = Mid(wRiga, 18, 14)
                                    DareAvere(nRighe) = Mid(wRiga, 32, 1)
                                Next contp2
                                sx_Skip(1)
                                If sx_Eof() = 0 Then
                                    wRifSucc = sx_GetString(GetString2(134854))
                                    If wRifSucc <> wRiferimento Then
                                        Exit Do
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop
                            bConti34 = False
                            bMascheraCodconto = False
                            bTrovatoGruppo = False
                            ' Scans all collected lines. A class is the numeric value of the
                            ' account's first character, so a blank account gives class 0.
                            ' bTrovatoGruppo becomes true at the first three-character prefix
                            ' found in dictGruppi.
                            For nK = 1 To nRighe
                                wGruppo = Mid(FUNC(nK), 1, 3)
                                nClasse = CInt(Val(wGruppo.Substring(0, 1)))
                                If nClasse = 3 Or nClasse = 4 Then bConti34 = True
                                If wGruppo <> Space(3) And Not bTrovatoGruppo Then
                                    Dim objGruppo As New strcFaSaldi
                                    If dictGruppi.TryGetValue(wGruppo, objGruppo) Then bTrovatoGruppo = True
                                End If
                            Next nK
                            ' With no group code and at least one class 3 or 4 line, every
                            ' non-blank line of any class is netted into lstContiNoIncPG by
                            ' account. The list belongs to the caller and is never cleared here,
                            ' so it grows across groups and across calls.
                            If Not bTrovatoGruppo And bConti34 Then
                                For contp2 = 1 To nRighe
                                    Dim sCodiceConto As String = Mid(FUNC(contp2), 1, 7)
                                    If sCodiceConto.Trim = "" Then Continue For
                                    wGruppoConto = Mid(sCodiceConto, 1, 3)
                                    ' Matching is by exact seven-character code through FindIndex,
                                    ' a linear search of the whole list for each line.
                                    nIndice = lstContiNoIncPG.FindIndex(Function(cc) cc.sCodice = sCodiceConto)
                                    If nIndice >= 0 Then
                                        ' For an existing entry, the GetString2(46) side adds to
                                        ' dAvere and any other code adds to dDare. The smaller
                                        ' side is then subtracted from the larger and zeroed.
                                        ' Example: dDare 50, dAvere 0 and a line of 80 on the
                                        ' GetString2(46) side leave dAvere 30 and dDare 0.
                                        If Tipoconto(contp2) = GetString2(46) Then
                                            lstContiNoIncPG(nIndice).dAvere = lstContiNoIncPG(nIndice).dAvere + VALORE(contp2)
                                        Else
                                            lstContiNoIncPG(nIndice).dDare = lstContiNoIncPG(nIndice).dDare + VALORE(contp2)
                                        End If
                                        If lstContiNoIncPG(nIndice).dAvere > lstContiNoIncPG(nIndice).dDare Then
                                            lstContiNoIncPG(nIndice).dAvere = lstContiNoIncPG(nIndice).dAvere - lstContiNoIncPG(nIndice).dDare
                                            lstContiNoIncPG(nIndice).dDare = 0
                                        Else
                                            lstContiNoIncPG(nIndice).dDare = lstContiNoIncPG(nIndice).dDare - lstContiNoIncPG(nIndice).dAvere
                                            lstContiNoIncPG(nIndice).dAvere = 0
                                        End If
                                    Else
                                        ' A new entry keeps the line's own side code in
                                        ' sDareAvere. Its amount goes to dDare for the
                                        ' GetString2(64) code and to dAvere otherwise, without
                                        ' netting.
                                        Dim objContoNoIncPG As New classConti
                                        objContoNoIncPG.sCodice = sCodiceConto
                                        objContoNoIncPG.sDareAvere = Tipoconto(contp2)
                                        If Tipoconto(contp2) = GetString2(64) Then
                                            objContoNoIncPG.dDare = objContoNoIncPG.dDare + VALORE(contp2)
                                        Else
                                            objContoNoIncPG.dAvere = objContoNoIncPG.dAvere + VALORE(contp2)
                                        End If
                                        lstContiNoIncPG.Add(objContoNoIncPG)
                                    End If
                                Next contp2
                            End If
                            ' For a recognised group with class 3 or 4 lines, lstGruppi is rebuilt
                            ' for this group only. It takes lines whose prefix maps to a
                            ' dictGruppi entry marked GetString2(82). Entries marked
                            ' GetString2(94) help recognise the group but contribute no lines
                            ' here.
                            If bTrovatoGruppo And bConti34 Then
                                lstGruppi = New List(Of classConti)
                                For contp2 = 1 To nRighe
                                    Dim sCodiceSub As String = Mid(FUNC(contp2), 1, 7)
                                    wGruppoSub = Mid(sCodiceSub, 1, 3)
                                    ' ContainsKey guards the lookup, so prefixes missing from
                                    ' dictGruppi are left out of lstGruppi instead of throwing.
                                    If sCodiceSub.Trim <> "" AndAlso dictGruppi.ContainsKey(wGruppoSub) Then
                                        If dictGruppi(wGruppoSub).strCentroCosto = GetString2(82) Then
                                            nIndiceSub = lstGruppi.FindIndex(Function(cc) cc.sCodice = sCodiceSub)
                                            If nIndiceSub >= 0 Then
                                                If Tipoconto(contp2) = GetString2(46) Then
                                                    lstGruppi(nIndiceSub).dAvere = lstGruppi(nIndiceSub).dAvere + VALORE(contp2)
                                                Else
                                                    lstGruppi(nIndiceSub).dDare = lstGruppi(nIndiceSub).dDare + VALORE(contp2)
                                                End If
                                                ' After each addition the entry is netted, and
                                                ' sDareAvere records which side still holds the
                                                ' remainder; the offsetting loops below rely on that
                                                ' mark. A tie is marked with the GetString2(64)
                                                ' code.
                                                If lstGruppi(nIndiceSub).dAvere > lstGruppi(nIndiceSub).dDare Then
                                                    lstGruppi(nIndiceSub).dAvere = lstGruppi(nIndiceSub).dAvere - lstGruppi(nIndiceSub).dDare
                                                    lstGruppi(nIndiceSub).dDare = 0
                                                    lstGruppi(nIndiceSub).sDareAvere = GetString2(46)
                                                Else
                                                    lstGruppi(nIndiceSub).dDare = lstGruppi(nIndiceSub).dDare - lstGruppi(nIndiceSub).dAvere
                                                    lstGruppi(nIndiceSub).dAvere = 0
                                                    lstGruppi(nIndiceSub).sDareAvere = GetString2(64)
                                                End If
                                            Else
                                                Dim objConto As New classConti
                                                objConto.sCodice = sCodiceSub
                                                objConto.sDareAvere = Tipoconto(contp2)
                                                If Tipoconto(contp2) = GetString2(64) Then
                                                    objConto.dDare = objConto.dDare + VALORE(contp2)
                                                Else
                                                    objConto.dAvere = objConto.dAvere + VALORE(contp2)
                                                End If
                                                lstGruppi.Add(objConto)
                                            End If
                                        End If
                                    End If
                                Next contp2
                                ' Each class 3 or 4 line is offset against lstGruppi entries on
                                ' the opposite side, in list order. A line on the GetString2(64)
                                ' side consumes dAvere of entries marked GetString2(46); the other
                                ' side consumes dDare of entries marked GetString2(64). Classes 3
                                ' and 4 follow the same pairing. The amount consumed becomes
                                ' dImpDare or dImpAvere.
                                For contp2 = 1 To nRighe
                                    Dim wContoMov As String = Mid(FUNC(contp2), 1, 7)
                                    Dim wGruppoMov As String = Mid(wContoMov, 1, 3)
                                    ' A blank account has class 0 here and is skipped by the test
                                    ' below.
                                    Dim nClasseMov As Integer = CInt(Val(wContoMov.Substring(0, 1)))
                                    dImpDare = 0
                                    dImpAvere = 0
                                    If wContoMov.Trim <> "" AndAlso (nClasseMov = 3 Or nClasseMov = 4) Then
                                        Dim bCompensato As Boolean = False
                                        If Tipoconto(contp2) = GetString2(64) And nClasseMov = 3 Then
                                            bCompensato = True
                                            ' Example: a line of 150, with A marked GetString2(46)
                                            ' holding dAvere 100 and B holding 80. A cannot cover
                                            ' 150, so 100 is counted, the residue becomes 50, and
                                            ' A is zeroed and remarked. B covers 50 and keeps 30,
                                            ' giving dImpDare = 150.
                                            Dim dResiduo As Decimal = VALORE(contp2)
                                            dImpDare = 0
                                            ' If the pool holds less than the line amount, only
                                            ' what it held is counted and the rest of the line is
                                            ' not carried anywhere. An empty lstGruppi yields 0.
                                            For nG As Integer = 0 To lstGruppi.Count - 1
                                                If lstGruppi(nG).sDareAvere = GetString2(46) And lstGruppi(nG).dAvere > 0 Then
                                                    If lstGruppi(nG).dAvere >= dResiduo Then
                                                        lstGruppi(nG).dAvere = lstGruppi(nG).dAvere - dResiduo
                                                        dImpDare = dImpDare + dResiduo
                                                        Exit For
                                                    End If
                                                    dImpDare = dImpDare + lstGruppi(nG).dAvere
                                                    dResiduo = dResiduo - lstGruppi(nG).dAvere
                                                    lstGruppi(nG).dAvere = 0
                                                    lstGruppi(nG).sDareAvere = GetString2(64)
                                                End If
                                            Next nG
                                        ElseIf Tipoconto(contp2) = GetString2(46) And nClasseMov = 3 Then
                                            bCompensato = True
                                            Dim dResiduo As Decimal = VALORE(contp2)
                                            dImpAvere = 0
                                            For nG As Integer = 0 To lstGruppi.Count - 1
                                                ' This mirrors the loop above with the sides
                                                ' reversed: dDare of entries marked GetString2(64)
                                                ' is consumed and counted in dImpAvere.
                                                If lstGruppi(nG).sDareAvere = GetString2(64) And lstGruppi(nG).dDare > 0 Then
                                                    If lstGruppi(nG).dDare >= dResiduo Then
                                                        lstGruppi(nG).dDare = lstGruppi(nG).dDare - dResiduo
                                                        dImpAvere = dImpAvere + dResiduo
                                                        Exit For
                                                    End If
                                                    dImpAvere = dImpAvere + lstGruppi(nG).dDare
                                                    dResiduo = dResiduo - lstGruppi(nG).dDare
                                                    lstGruppi(nG).dDare = 0
                                                    lstGruppi(nG).sDareAvere = GetString2(46)
                                                End If
                                            Next nG
                                        End If
                                        ' This is a separate If rather than an ElseIf, but
                                        ' nClasseMov cannot be both 3 and 4, so at most one of the
                                        ' two blocks runs for each line.
                                        If Tipoconto(contp2) = GetString2(46) And nClasseMov = 4 Then
                                            bCompensato = True
                                            Dim dResiduo As Decimal = VALORE(contp2)
                                            dImpAvere = 0
                                            For nG As Integer = 0 To lstGruppi.Count - 1
                                                If lstGruppi(nG).sDareAvere = GetString2(64) And lstGruppi(nG).dDare > 0 Then
                                                    If lstGruppi(nG).dDare >= dResiduo Then
                                                        lstGruppi(nG).dDare = lstGruppi(nG).dDare - dResiduo
                                                        dImpAvere = dImpAvere + dResiduo
                                                        Exit For
                                                    End If
                                                    dImpAvere = dImpAvere + lstGruppi(nG).dDare
                                                    dResiduo = dResiduo - lstGruppi(nG).dDare
                                                    lstGruppi(nG).dDare = 0
                                                    lstGruppi(nG).sDareAvere = GetString2(46)
                                                End If
                                            Next nG
                                        ElseIf Tipoconto(contp2) = GetString2(64) And nClasseMov = 4 Then
                                            bCompensato = True
                                            Dim dResiduo As Decimal = VALORE(contp2)
                                            dImpDare = 0
                                            For nG As Integer = 0 To lstGruppi.Count - 1
                                                If lstGruppi(nG).sDareAvere = GetString2(46) And lstGruppi(nG).dAvere > 0 Then
                                                    If lstGruppi(nG).dAvere >= dResiduo Then
                                                        lstGruppi(nG).dAvere = lstGruppi(nG).dAvere - dResiduo
                                                        dImpDare = dImpDare + dResiduo
                                                        Exit For
                                                    End If
                                                    dImpDare = dImpDare + lstGruppi(nG).dAvere
                                                    dResiduo = dResiduo - lstGruppi(nG).dAvere
                                                    lstGruppi(nG).dAvere = 0
                                                    lstGruppi(nG).sDareAvere = GetString2(64)
                                                End If
                                            Next nG
                                        End If
                                        ' bCompensato stays false only for a side code matching
                                        ' neither GetString2(64) nor GetString2(46). Such lines
                                        ' leave dictSaldi unchanged.
                                        If bCompensato Then
                                            ' An existing balance adds its Amount8 to the consumed
                                            ' GetString2(64)-side total and its Amount9 to the
                                            ' other, then keeps only the net. The net goes on
                                            ' Amount8 when the two are equal or Amount8's side is
                                            ' larger. Example: Amount8 0, Amount9 40 and 100
                                            ' consumed give Amount8 60 and Amount9 0.
                                            If dictSaldi.ContainsKey(wContoMov) Then
                                                Dim dSaldoDare As Decimal = dictSaldi(wContoMov).Amount8
                                                Dim dSaldoAvere As Decimal = dictSaldi(wContoMov).Amount9
                                                dImpDare = dImpDare + dSaldoDare
                                                dImpAvere = dImpAvere + dSaldoAvere
                                                If dImpDare >= dImpAvere Then
                                                    dSaldoDare = dImpDare - dImpAvere
                                                    dSaldoAvere = 0
                                                Else
                                                    dSaldoDare = 0
                                                    dSaldoAvere = dImpAvere - dImpDare
                                                End If
                                                dictSaldi(wContoMov).Amount8 = dSaldoDare
                                                dictSaldi(wContoMov).Amount9 = dSaldoAvere
                                            Else
                                                ' A new balance is the net of what was consumed.
                                                ' Equal totals leave both sides at 0 under either
                                                ' branch.
                                                Dim objSaldo As New strcFaSaldi
                                                objSaldo.strConto = wContoMov
                                                If Tipoconto(contp2) = GetString2(64) Then
                                                    If dImpDare >= dImpAvere Then
                                                        objSaldo.Amount8 = dImpDare - dImpAvere
                                                        objSaldo.Amount9 = 0
                                                    Else
                                                        objSaldo.Amount8 = 0
                                                        objSaldo.Amount9 = dImpAvere - dImpDare
                                                    End If
                                                Else
                                                    If dImpDare > dImpAvere Then
                                                        objSaldo.Amount8 = dImpDare - dImpAvere
                                                        objSaldo.Amount9 = 0
                                                    Else
                                                        objSaldo.Amount8 = 0
                                                        objSaldo.Amount9 = dImpAvere - dImpDare
                                                    End If
                                                End If
                                                dictSaldi.Add(wContoMov, objSaldo)
                                            End If
                                        End If
                                    End If
                                Next contp2
                            End If
                        Else
                            ' Records that fail the test are skipped one at a time. Qualifying
                            ' groups have already moved the cursor in the inner loop.
                            sx_Skip(1)
                        End If
                        ' The end check follows both paths, so a group that ran to end of file
                        ' also ends the scan.
                        If sx_Eof() <> 0 Then Exit Do
                    Loop
                    sx_Close()
                End If
            Catch ex As Exception
                ' Any exception closes every open work area, shows the message and returns the
                ' dictionary as far as it was filled.
                sx_CloseAll()
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, GetString2(1213024))
            End Try
            Return dictSaldi
        End Function

        ''' <summary>
        ''' Rebuilds the balance table's side columns directly. It copies the source over the
        ''' working file and zeroes four fields, then adds every in-period line and main-row amount
        ''' to one of two gross columns of the matching account: GetString2(127574) for the
        ''' GetString2(64) side and GetString2(127584) otherwise. It never nets the two columns and
        ''' excludes no causale. The period start (AppState.CurrencyCode) and end (mesata) are
        ''' stored in AppState before any check.
        ''' </summary>
        Public Sub RefreshBalanceTable(ByRef testa As Integer, ByRef mesata As String, Optional bDecimali As Boolean = False)
            Dim NomeBase206, NomeBase207, wNumdoc, wDataReg As String
            Dim wDataInizio As Object = AppState.CurrencyCode
            AppState.PeriodStartText = wDataInizio
            AppState.SpecialInstructions = mesata
            Dim nInRange As Integer
            Dim dSaldo As Decimal
            Dim wAnno As String = AppState.ClientNote

            NomeBase206 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportTargetText + wAnno + GetString2(90252)
            NomeBase207 = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonCalculateText + wAnno + GetString2(90252)
            ' A missing source sets testa to 3 and closes every work area. Apart from the AppState
            ' period, nothing else changes.
            If IO.File.Exists(NomeBase206) = False Then
                MsgBoxOverrides.MsgBox(GetString2(129744) + Trim(NomeBase206) + GetString2(153056), MsgBoxStyle.Critical, GetString2(1720))
                testa = 3
                sx_CloseAll()
            Else
                FileReplacer.ReplaceFile(NomeBase206, NomeBase207, GetString2(70))
                testa = 0
                If BatchRunner.RunSecondaryOrderPass(GetString2(70), True) Then
                    ' From here on, sx_ calls follow an sx_Select of the area they should act on,
                    ' because the movement table and the balance table are open at the same time.
                    sx_Select(BatchRunner.SecondaryPageCursor)
                    sx_GoTop()
                    ' Every record's four balance fields are cleared first, so the totals built
                    ' below come only from this period's movements.
                    Do While Not sx_Eof()
                        sx_PutDouble(GetString2(127554), 0)
                        sx_PutDouble(GetString2(127564), 0)
                        sx_PutDouble(GetString2(127574), 0)
                        sx_PutDouble(GetString2(127584), 0)
                        sx_Skip(1)
                    Loop
                    sx_Select(BatchRunner.SecondaryPageCursor)
                    Dim sIndice As String = AppState.IndexFileName
                    ' Four index tags are built on the balance table in AppState.IndexFileName. If
                    ' any tag returns 0, a message appears but the run continues. The order set
                    ' next uses the first tag, on the same field rll_FasaldiMovSaldati reads as
                    ' strConto, so the seeks below look up account codes.
                    Dim key1 As Integer = sx_IndexTag(sIndice, GetString2(30350), GetString2(127532), 0, 0, "")
                    Dim key22 As Integer = sx_IndexTag(sIndice, GetString2(30080), GetString2(44606), 0, 0, "")
                    Dim key3 As Integer = sx_IndexTag(sIndice, GetString2(46454), GetString2(1132294), 0, 0, "")
                    Dim key4 As Integer = sx_IndexTag(sIndice, GetString2(61350), GetString2(1213070), 0, 0, "")
                    If key1 = 0 Or key22 = 0 Or key3 = 0 Or key4 = 0 Then
                        MsgBoxOverrides.MsgBox(GetString2(561372) + AppState.ReportExtraColumnF, MsgBoxStyle.Critical, GetString2(1720))
                    End If
                    sx_SetOrder(sx_TagArea(GetString2(30350)))
                    Dim conto(10), conto2(10), DaAv(10) As String
                    Dim imp(10) As Decimal
                    Dim SS_Conto1(10) As String
                    Dim Condicchi2(5, 10) As String
                    Dim SS_TipoDoc, SS_NumDoc, SS_CoAg2, SS_CoAg3, SS_RifPart_C, SS_flag7, SS_Giorni, SS_Ripartito, SS_Classe, SS_ValEuro, SS_DataComp, SS_Descr As Object
                    Dim SS_Segno, SS_Imporig, SS_DataScad, SS_DataInizio, SS_DataFine, SS_Prot, SS_MastroRip, SS_GiorniInt, SS_Ripartiz, SS_ContoRip, SS_DescrRip As Object
                    For k As Integer = 1 To 10
                        conto(k) = Space(30)
                        conto2(k) = Space(7)
                        DaAv(k) = GetString2(64)
                        imp(k) = 0
                        SS_Conto1(k) = GetString2(360)
                        Condicchi2(1, k) = GetString2(360)
                        Condicchi2(2, k) = GetString2(360)
                        Condicchi2(3, k) = GetString2(360)
                        Condicchi2(4, k) = GetString2(360)
                        Condicchi2(5, k) = GetString2(360)
                    Next k
                    SS_TipoDoc = Space(5)
                    SS_NumDoc = Space(25)
                    SS_CoAg2 = Space(2)
                    SS_CoAg3 = GetString2(36966)
                    SS_RifPart_C = Space(3)
                    SS_flag7 = Space(3)
                    SS_Giorni = Space(3)
                    SS_Ripartito = Space(3)
                    SS_Classe = Space(3)
                    SS_ValEuro = Space(3)
                    SS_DataComp = Space(7)
                    SS_Descr = Space(30)
                    SS_Segno = GetString2(88)
                    SS_Imporig = Space(30)
                    SS_DataScad = Space(5)
                    SS_DataInizio = AppState.CurrentDateTimeText
                    SS_DataFine = AppState.CurrentDateTimeText
                    SS_Prot = Space(5)
                    SS_MastroRip = Space(25)
                    SS_GiorniInt = Space(7)
                    SS_Ripartiz = 0
                    SS_ContoRip = Space(7)
                    SS_DescrRip = Space(30)
                    BatchRunner.OpenReportQuantityColumnTable("", True)
                    ' The movement table is selected through BatchRunner.LastIndexThird and
                    ' scanned from the top. The end test follows the skip, as in the other scans.
                    sx_Select(BatchRunner.LastIndexThird)
                    sx_GoTop()
                    Do
                        sx_Select(BatchRunner.LastIndexThird)
                        Dim wRiferimento As String = sx_GetString(GetString2(134854))
                        wNumdoc = sx_GetString(GetString2(134866))
                        wDataReg = sx_GetString(GetString2(134882))
                        nInRange = 0
                        ' The date window runs from AppState.CurrencyCode to mesata. There is no
                        ' causale or flag filter here.
                        DateChecks.IsDateInRange(wDataReg, wDataInizio, mesata, nInRange)
                        If nInRange = 1 Then
                            SS_MastroRip = sx_GetString(GetString2(132866))
                            Dim wRiga As String = sx_GetString(GetString2(134958))
                            Dim wContoRiga As String = Mid(wRiga, 1, 7)
                            Dim wImportoRiga As Decimal
                            Dim wDaAvRiga, wDescrRiga, wFlagRiga As String
                            wImportoRiga = CDec(Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9))))
                            wDaAvRiga = Mid(wRiga, 17, 1)
                            wDescrRiga = Mid(wRiga, 18, 14)
                            wFlagRiga = Mid(wRiga, 32, 1)
                            Dim nIndice As Integer
                            Dim sCampo As String
                            For nRiga As Integer = 1 To 10
                                nIndice = nRiga - 1
                                sCampo = GetString2(134930) + Trim(Str(nIndice))
                                wRiga = sx_GetString(sCampo)
                                conto2(nRiga) = Mid(wRiga, 1, 7)
                                imp(nRiga) = CDec(Val(AmountFormatter.DecodeAmountText(Mid(wRiga, 8, 9))))
                                DaAv(nRiga) = Mid(wRiga, 17, 1)
                                conto(nRiga) = Mid(wRiga, 18, 14)
                                SS_Conto1(nRiga) = Mid(wRiga, 32, 1)
                            Next nRiga
                            ' All ten line fields are read first, so the balance table can be
                            ' selected for the seeks without losing the movement record's values.
                            sx_Select(BatchRunner.SecondaryPageCursor)
                            For nRiga As Integer = 1 To 10
                                ' Appending seven spaces before cutting pads short fields. An
                                ' empty field therefore equals seven spaces and is skipped, and
                                ' seek keys are always seven characters.
                                If Mid(conto2(nRiga) + Space(7), 1, 7) <> Space(7) Then
                                    sx_Select(BatchRunner.SecondaryPageCursor)
                                    ' A line whose account is not in the table shows a critical
                                    ' message with the account and the normalised reference, and
                                    ' the run goes on with the next line.
                                    If sx_Seek(Mid(conto2(nRiga) + Space(7), 1, 7)) = 0 Then
                                        MsgBoxOverrides.MsgBox(GetString2(1213166) + conto2(nRiga) + GetString2(1213210) + AmountFormatter.NormalizeTextSafe(wRiferimento), MsgBoxStyle.Critical, GetString2(1720))
                                    Else
                                        ' This is gross accumulation: the line amount is added to
                                        ' one column per side, with no netting. An account with
                                        ' 100 on each side ends with 100 in both columns. The
                                        ' column is read as Double, added in Decimal and written
                                        ' back as Double.
                                        If Mid(DaAv(nRiga), 1, 1) = GetString2(64) Then
                                            dSaldo = CDec(sx_GetDouble(GetString2(127574)))
                                            dSaldo = dSaldo + imp(nRiga)
                                            sx_PutDouble(GetString2(127574), CDbl(dSaldo))
                                        Else
                                            dSaldo = CDec(sx_GetDouble(GetString2(127584)))
                                            dSaldo = dSaldo + imp(nRiga)
                                            sx_PutDouble(GetString2(127584), CDbl(dSaldo))
                                        End If
                                    End If
                                End If
                            Next nRiga
                            ' The main row is posted the same way after its lines. A failed lookup
                            ' is reported only as information, and the seek key is the first seven
                            ' characters without padding.
                            If Mid(wContoRiga + Space(7), 1, 7) <> Space(7) Then
                                sx_Select(BatchRunner.SecondaryPageCursor)
                                If sx_Seek(Mid(wContoRiga, 1, 7)) = 0 Then
                                    MsgBoxOverrides.MsgBox(GetString2(1213244) + wContoRiga + GetString2(1213210) + AmountFormatter.NormalizeTextSafe(wRiferimento), MsgBoxStyle.Information, GetString2(1720))
                                Else
                                    If Mid(wDaAvRiga, 1, 1) = GetString2(64) Then
                                        dSaldo = CDec(sx_GetDouble(GetString2(127574)))
                                        dSaldo = dSaldo + wImportoRiga
                                        sx_PutDouble(GetString2(127574), CDbl(dSaldo))
                                    Else
                                        dSaldo = CDec(sx_GetDouble(GetString2(127584)))
                                        dSaldo = dSaldo + wImportoRiga
                                        sx_PutDouble(GetString2(127584), CDbl(dSaldo))
                                    End If
                                End If
                            End If
                        End If
                        ' The movement table is reselected before skipping; skipping with the
                        ' balance table selected would advance the wrong cursor.
                        sx_Select(BatchRunner.LastIndexThird)
                        sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do
                    Loop
                    ' Both tables are closed, each after selecting its own area, because sx_Close
                    ' acts on the current one.
                    sx_Select(BatchRunner.LastIndexThird)
                    sx_Close()
                    sx_Select(BatchRunner.SecondaryPageCursor)
                    sx_Close()
                End If
            End If
        End Sub

    End Module
End Namespace
