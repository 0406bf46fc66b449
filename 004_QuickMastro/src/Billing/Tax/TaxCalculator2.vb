' Computes VAT settlement figures for one month and a year-end net amount from table files opened
' through BatchRunner and read with the sx_ record calls. ComputeInvoiceTotals opens three tables
' one after another. Each comes either from a file named after AppState client fields and a
' two-digit year suffix, or from one of BatchRunner's own open routines. It reads an interest
' rate, then per-month adjustment values, then credit and monthly amounts, and returns balance,
' interest and totals through ByRef parameters. SumAnnualTotals keeps two tables open together,
' walks records 1 to 12, and returns the figure built at record 12.
Imports System.IO
Imports Data
Imports SessionState
Imports Resources2

Namespace Billing.Tax
Module TaxCalculator2
    ''' <summary>
    ''' Most ByRef parameters are outputs, but ivaVendite, ivaAcquisti, the two rettifica values,
    ''' versamentiPrec, creditiUtilizzati and percentuale are read as inputs, and ivaVendite is also
    ''' changed in place. Val(mese) is used directly as a record number, so mese is expected to be a
    ''' month from 1 to 12.
    ''' </summary>
    Public Sub ComputeInvoiceTotals(ByVal mese As String, ByRef credito As Decimal, ByRef importoMese As Decimal, ByRef saldo As Decimal, ByRef saldoArrotondato As Decimal, ByRef interessi As Decimal, ByRef totaleDovuto As Decimal, ByRef ivaVendite As Decimal, ByRef ivaAcquisti As Decimal, ByRef saldoConInteressi As Decimal, ByRef quotaDetratta As Decimal, ByRef percentuale As String, ByRef rettificaAcquisti As Decimal, ByRef rettificaVendite As Decimal, ByRef versamentiPrec As Decimal, ByRef creditiUtilizzati As Decimal, Optional ByVal codiceMese As String = "", Optional ByVal esclusione As String = "", Optional ByVal dTotIVAVenSPLIT As Decimal = 0)
        Dim cf As String
        Dim anno As String
        Dim percInteressi As Decimal
        Dim ioap0 As Decimal
        Dim ioap1 As Decimal
        Dim ioap2 As Decimal
        Dim ioap3 As Decimal
        Dim ivaAggiuntiva As Decimal
        ' anno is characters 7 to 10 of CurrencyCode, and Mid(anno, 3, 2) takes its last two
        ' characters as the year suffix that names the per-year files.
        anno = Mid(AppState.CurrencyCode, 7, 4)
        ' When this holds, the table is opened from a file whose name ends in the year suffix.
        ' Otherwise BatchRunner's routine opens the current table. Or evaluates both sides.
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(anno, 3, 2) <> AppState.ClientNote Then
            cf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonStopText & Mid(anno, 3, 2) & StringTable.GetString2(177556)
            ' Dir returns an empty string when no file matches. The method then shows an error and
            ' returns, leaving every output parameter as the caller passed it.
            If Dir(cf) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(331882) & anno & StringTable.GetString2(1180388), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Return
            End If
            BatchRunner.Setting43 = BatchRunner.TryOpenUniqueFile(cf, "", StringTable.GetString2(396))
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Else
            BatchRunner.ProcessFifthQueue("", True)
        End If
        Apollo.ApolloAPI.sx_GoTop()
        percInteressi = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(389292))
        Apollo.ApolloAPI.sx_Close()
        ' A non-empty esclusione zeroes both the sales VAT and the interest rate, so every
        ' interest branch below yields 0.
        percInteressi = Val(percInteressi)
        If esclusione <> "" Then
            ivaVendite = 0
            percInteressi = 0
        End If
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(anno, 3, 2) <> AppState.ClientNote Then
            cf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & Mid(anno, 3, 2) & StringTable.GetString2(177556)
            If Dir(cf) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(331882) & anno & StringTable.GetString2(1180388), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Return
            End If
            BatchRunner.FourthCursor = BatchRunner.TryOpenUniqueFile(cf, "", StringTable.GetString2(396))
        Else
            BatchRunner.OpenReportExtraColumnQTable("", True)
        End If
        ' Record number equals the month. Only ioap0 and ioap2 enter the balance below.
        Apollo.ApolloAPI.sx_Go(Val(mese))
        ioap0 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(942538))
        ioap1 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(942552))
        ioap2 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(942566))
        ioap3 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(942580))
        Apollo.ApolloAPI.sx_Close()
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(anno, 3, 2) <> AppState.ClientNote Then
            ' This file name has no suffix appended and is not checked with Dir before opening.
            cf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(anno, 3, 2)
            BatchRunner.LastIndexFourth = BatchRunner.TryOpenUniqueFile(cf, "", StringTable.GetString2(396))
        Else
            BatchRunner.OpenReportCodeColumnTable("", True)
        End If
        Apollo.ApolloAPI.sx_Go(Val(mese))
        credito = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(270480))
        importoMese = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(674496))
        ivaAggiuntiva = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(753172))
        ' For example, percentuale "10" and ivaVendite 250.00 give quotaDetratta = Round(250 / 100
        ' * 10, 2) = 25.00, leaving ivaVendite at 225.00. A zero or non-numeric percentuale sets
        ' the share to 0.
        If Val(percentuale) > 0 Then
            quotaDetratta = Math.Round(ivaVendite / 100 * Val(percentuale), 2)
            ivaVendite = ivaVendite - quotaDetratta
        Else
            quotaDetratta = 0
        End If
        ' A negative credit whose size reaches the PageMarginInches threshold is dropped to 0.
        ' Smaller negative credits are kept.
        If credito < 0 And Math.Abs(credito) >= AppState.PageMarginInches Then credito = 0
        ' Previous payments and split-payment VAT reduce the purchase side, so they raise the
        ' balance. For example, credito 0, ivaVendite 225, ivaAcquisti 300, versamentiPrec 10, and
        ' zero for the rest give 225 − (300 − 10) = −65.
        saldo = credito + (ivaVendite + rettificaVendite - creditiUtilizzati) - (ivaAcquisti + rettificaAcquisti - (versamentiPrec + dTotIVAVenSPLIT))
        saldo = saldo + ioap0 + ioap2
        saldoArrotondato = Math.Round(saldo, 2)
        ' Outside month 12, interest applies only to a negative balance when VatPeriod matches one
        ' configured value. At rate 1, a saldo of −65 gives −0.65, keeping the balance's sign.
        If Val(mese) <> 12 Then
            If saldo < 0 And AppState.VatPeriod = StringTable.GetString2(16802) Then
                interessi = saldo * (percInteressi / 100)
                interessi = Math.Round(interessi, 2)
            Else
                interessi = 0
            End If
        Else
            ' In month 12 the extra VAT amount joins both the monthly amount and the interest
            ' base. Interest is skipped when codiceMese equals a fixed prefix followed by anno.
            importoMese = importoMese + ivaAggiuntiva
            Dim eTotale As Decimal = saldo + ivaAggiuntiva
            If codiceMese = StringTable.GetString2(273602) & anno Then
                interessi = 0
            Else
                If eTotale < 0 And AppState.VatPeriod = StringTable.GetString2(16802) Then
                    interessi = Math.Round(eTotale * (percInteressi / 100), 2)
                    interessi = Math.Round(interessi, 2)
                Else
                    interessi = 0
                End If
            End If
        End If
        ' Both totals use the unrounded saldo, not saldoArrotondato. With interessi −0.65, saldo
        ' −65 and importoMese 0, totaleDovuto is −65.65.
        totaleDovuto = Math.Round(interessi + saldo + importoMese, 2)
        saldoConInteressi = Math.Round(interessi + saldo, 2)
        ' The third table is selected by its stored handle before closing, because it is the only
        ' one not already closed.
        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
        Apollo.ApolloAPI.sx_Close()
    End Sub


    ''' <summary>
    ''' importoNetto is assigned only on the full path. If either file is missing, the method
    ''' returns and the caller's value is left unchanged.
    ''' </summary>
    Public Sub SumAnnualTotals(ByRef importoNetto As Double)
        Dim totAnnuale As Decimal = 0
        Dim datomese As Decimal = 0
        Dim IvaAcq As Decimal = 0
        Dim IvaVen As Decimal = 0
        Dim imDaVersare As Decimal = 0
        Dim IvaAcqPrec As Decimal = 0
        Dim ImponiAtti As Decimal = 0
        Dim ImponiPrec As Decimal = 0
        Dim IvaVenPrec As Decimal = 0
        Dim imDaVersareCredito As Decimal = 0
        Dim AlqIva As Decimal = 0
        Dim vLiqIvaAcq As Decimal = 0
        Dim vLiqIvaSoc As Decimal = 0
        Dim vLiqIva As Decimal = 0
        Dim datoannuale As Decimal = 0
        Dim ioap3 As String
        Dim ioap2 As String
        Dim ioap1 As String
        Dim ioap0 As String
        Dim ImpUSal As Integer
        Dim ImportoFinale As Decimal = 0
        Dim accreditoIva As Decimal = 0
        Dim totImponiPrec As Decimal = 0
        Dim ALFIVApov As Decimal = 0
        Dim SumTot As Decimal = 0
        Dim IVAAcqSpeseCorr As Decimal = 0
        Dim totACq As Decimal = 0
        Dim totVen As Decimal = 0
        Dim ALFNETot As Decimal = 0
        Dim ALFIVAPlaf As Decimal = 0
        Dim cf As String
        Dim mese2 As String
        Dim anno As String
        ' mese2 is ClientNote minus one, formatted. The test below compares it with the year
        ' suffix minus one, which chooses between the year suffix and mese2 for the file names.
        mese2 = (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))
        anno = Mid(AppState.CurrencyCode, 7, 4)
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Val(Mid(anno, 3, 2)) - 1 <> Val(mese2) Then
            cf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(anno, 3, 2) & StringTable.GetString2(90252)
        Else
            cf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & mese2 & StringTable.GetString2(90252)
        End If
        ' The two resets here and at the next missing-file exit affect only locals, so they have
        ' no effect outside the method.
        If Not File.Exists(cf) Then ' apro file databases del programma
            ALFIVAPlaf = 0
            ALFNETot = 0
            Return
        End If

        BatchRunner.LastIndexFourth = BatchRunner.TryOpenUniqueFile(cf, "", StringTable.GetString2(396))
        totVen = 0
        totACq = 0
        IVAAcqSpeseCorr = 0
        SumTot = 0
        ALFIVApov = 0
        totImponiPrec = 0
        accreditoIva = 0
        ImportoFinale = 0

        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Val(Mid(anno, 3, 2)) - 1 <> Val(mese2) Then
            cf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & Mid(anno, 3, 2) & StringTable.GetString2(177556)
        Else
            cf = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & mese2 & StringTable.GetString2(177556)
        End If

        ' The first table is already open at this point, so it is closed before returning.
        If Not File.Exists(cf) Then ' apro file databases del programma
            ALFIVAPlaf = 0
            ALFNETot = 0
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
            Apollo.ApolloAPI.sx_Close()
            Return
        End If
        BatchRunner.FourthCursor = BatchRunner.UseFileWithRetry(cf, "")
        ' Each pass selects the first table and then the second, positioning both at record
        ' ImpUSal, so that month's ioap values pair with that month's amounts.
        For ImpUSal = 1 To 12 '-- Ciclo delle 12 iterazioni
            Apollo.ApolloAPI.sx_Select(BatchRunner.FourthCursor)
            Apollo.ApolloAPI.sx_Go(ImpUSal)
            ioap0 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(942538))
            ioap1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(942552))
            ioap2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(942566))
            ioap3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(942580))
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
            Apollo.ApolloAPI.sx_Go(ImpUSal)
            ' The ioap fields are read as strings and converted with Val, so non-numeric text
            ' counts as 0.
            datoannuale = Val(ioap0) + Val(ioap1) + Val(ioap3)
            vLiqIva = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(674458))
            vLiqIvaSoc = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(787790))
            vLiqIvaAcq = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(787806))
            AlqIva = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(674496))
            imDaVersareCredito = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(270480))
            IvaVenPrec = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(674480))
            ImponiPrec = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(753410))
            ImponiAtti = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(787856))
            IvaAcqPrec = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(787872))
            imDaVersare = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(787888))
            IvaVen = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(787908))
            IvaAcq = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(787952))
            vLiqIva = vLiqIva * -1
            IvaVenPrec = IvaVenPrec * -1
            ' This deducts IvaVenPrec, after its sign flip, with a floor at zero. AlqIva 100 and
            ' IvaVenPrec 30 give 70, while IvaVenPrec 120 gives 0.
            If AlqIva < IvaVenPrec Then
                AlqIva = 0
            Else
                AlqIva = AlqIva - IvaVenPrec
            End If
            ' A positive credit is added to IVAAcqSpeseCorr only in the month that matches
            ' VatPeriod: 1 → month 1, 2 → month 3, 3 → month 6, 4 → month 12. CDbl raises an error
            ' if VatPeriod is not numeric. Any positive credit still feeds datomese and ALFIVApov
            ' in every month, while a non-positive one is zeroed.
            If imDaVersareCredito > 0 Then
                If CDbl(AppState.VatPeriod) = 1 And ImpUSal = 1 Then
                    accreditoIva = imDaVersareCredito
                    IVAAcqSpeseCorr = IVAAcqSpeseCorr + accreditoIva
                End If
                If CDbl(AppState.VatPeriod) = 2 And ImpUSal = 3 Then
                    accreditoIva = imDaVersareCredito
                    IVAAcqSpeseCorr = IVAAcqSpeseCorr + accreditoIva
                End If
                If CDbl(AppState.VatPeriod) = 3 And ImpUSal = 6 Then
                    accreditoIva = imDaVersareCredito
                    IVAAcqSpeseCorr = IVAAcqSpeseCorr + accreditoIva
                End If
                If CDbl(AppState.VatPeriod) = 4 And ImpUSal = 12 Then
                    accreditoIva = imDaVersareCredito
                    IVAAcqSpeseCorr = IVAAcqSpeseCorr + accreditoIva
                End If
            Else
                imDaVersareCredito = 0
            End If
            datomese = datoannuale + Val(ioap2) + vLiqIvaSoc + imDaVersareCredito - vLiqIvaAcq
            ALFIVApov = ALFIVApov + imDaVersareCredito
            totVen = totVen + vLiqIvaSoc
            totACq = totACq + vLiqIvaAcq
            totImponiPrec = totImponiPrec + ImponiPrec
            totAnnuale = totAnnuale + datoannuale
            SumTot = SumTot + datomese
            ' Only the record-12 value, after these adjustments, becomes the result. Earlier
            ' months' datomese only accumulate into SumTot.
            If ImpUSal = 12 Then
                datomese = datomese + IvaAcqPrec - imDaVersare
                datomese = datomese - ImponiAtti + IvaVen
                datomese = datomese + IvaAcq
                ImportoFinale = datomese
            End If

        Next
        ' CloseAll releases both tables opened above in one call.
        Apollo.ApolloAPI.sx_CloseAll()
        importoNetto = ImportoFinale
    End Sub
End Module
End Namespace
