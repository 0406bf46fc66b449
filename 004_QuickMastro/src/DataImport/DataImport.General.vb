' Turns pending differences into fixed-layout accounting documents and then refreshes balances.
' RunDailyImport first copies the client's database files. It calls PostDifferences to empty and
' refill four work tables, then runs a phase loop: each table in turn is drained into output
' records of nine rows. Between the second and third phase, a block of rows balances TotA against
' TotB. CountStaleRecords is called afterwards to fill a counter stored with the totals. Work
' areas are opened through BatchRunner and left selected for the sx_ calls that follow, so the
' order of open, select and read calls matters throughout.
Imports Apollo.ApolloAPI
Imports Data
Imports SessionState
Imports Formatting
Imports ApolloFormatting
Imports DataFileTools
Imports RecordMaintenance
Imports Connections
Imports FileCopier
Imports ProgressDialogs
Imports ProcessRunner
Imports Resources2

Namespace DataImport
Module ImportModule

    ''' <summary>
    ''' Cod_Cliente and Pv_Finale are sliced at characters 1-2, 4-5 and 7-10, so each is expected as
    ''' a ten-character string with separators at positions 3 and 6; for example "12-34-5678"
    ''' becomes "12345678" in the output header.
    ''' </summary>
    Public Sub RunDailyImport(Cod_Cliente As String, Pv_Finale As String)

        Dim nRecVecchi As Integer
        Dim ImpRiga As Decimal
        Dim Continua As Integer
        Dim Gruppo As Integer
        Dim PosIni As Integer
        Dim NomeCampo As String
        Dim sFlag As String
        Dim sDescr As String
        Dim sSegno As String
        Dim sImporto As String
        Dim sConto As String
        Dim nRiga As Integer
        Dim sData1 As String
        Dim sData2 As String
        Dim Resto As Decimal
        Dim Conto As String
        Dim i As Integer
        Dim Causale As String
        Dim LinkBan As String
        Dim NumDoc As String
        Dim Causale3 As String
        Dim Causale4 As String
        Dim CausaleDiff As String
        Dim Causale1 As String
        Dim Causale2 As String
        Dim Conto3 As String
        Dim Conto2 As String
        Dim Conto1 As String
        Dim DbDest As String
        Dim DbName As String

        ' The progress text is Value divided by Maximum, times 100, truncated by Int; Str adds a
        ' leading space, so with Maximum 100 and Value 5 the label starts with " 5".
        Dim xx As ProgressForm
        xx = New ProgressForm
        xx.labeltop.Text = StringTable.GetString2(1174012)
        xx.Text = StringTable.GetString2(1174012)
        xx.ProgressBar.Value = 1
        xx.labelfondo.Text =
            Str(Int((xx.ProgressBar.Value / xx.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        xx.Show()
        xx.Refresh()

        ' The source and destination paths differ only in the text between the spacer and the
        ' client note; the first source file is required, and when it is missing the run closes
        ' every work area and the progress form before anything is changed.
        DbName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & AppState.ClientNote & StringTable.GetString2(90252)
        DbDest = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & AppState.ClientNote & StringTable.GetString2(90252)
        If Not System.IO.File.Exists(DbName) Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1174044) & DbName, MsgBoxStyle.Critical, StringTable.GetString2(2244))
            sx_CloseAll()
            xx.Close()
            Exit Sub
        Else
            ' Three copies run in order: the required file, then an optional companion with a
            ' different suffix, then the freshly written destination onward to a third location;
            ' the last copy reads the file the first one just wrote, so it must stay after it.
            FileUtilities.FileReplacer.ReplaceFile(DbName, DbDest, StringTable.GetString2(70))
            DbName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & AppState.ClientNote & StringTable.GetString2(177568)
            DbDest = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & AppState.ClientNote & StringTable.GetString2(177568)
            If System.IO.File.Exists(DbName) Then
                FileUtilities.FileReplacer.ReplaceFile(DbName, DbDest, StringTable.GetString2(70))
            End If
            DbName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & AppState.ClientNote & StringTable.GetString2(90252)
            DbDest = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSortText & AppState.ClientNote & StringTable.GetString2(90252)
            FileUtilities.FileReplacer.ReplaceFile(DbName, DbDest, StringTable.GetString2(70))
        End If

        xx.ProgressBar.Value = 5
        xx.labelfondo.Text =
            Str(Int((xx.ProgressBar.Value / xx.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        xx.Show()
        xx.Refresh()
        'INIZIALIZZAZIONI
        PostDifferences()
        BatchRunner.OpenReportAmountColumnTable("", True)
        ' Record 1 of this table supplies the three accounts and five causal texts used for every
        ' row written below.
        sx_Go(1)
        Conto1 = sx_GetString(StringTable.GetString2(264380))
        Conto2 = sx_GetString(StringTable.GetString2(264340))
        Conto3 = sx_GetString(StringTable.GetString2(264300))
        Causale2 = sx_GetString(StringTable.GetString2(374988))
        Causale1 = sx_GetString(StringTable.GetString2(375008))
        CausaleDiff = sx_GetString(StringTable.GetString2(375028))
        Causale4 = sx_GetString(StringTable.GetString2(375048))
        Causale3 = sx_GetString(StringTable.GetString2(375068))
        sx_Close()
        xx.ProgressBar.Value = 14
        xx.labelfondo.Text =
            Str(Int((xx.ProgressBar.Value / xx.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        xx.Show()
        xx.Refresh()
        Dim Elenco As New List(Of FileHelper.RecordEntry)
        ' The last document number is taken from the bottom record, normalised and incremented
        ' once; every record appended in this run carries this same NumDoc, since it is never
        ' reassigned inside the loop.
        BatchRunner.RunDocumentPass("", True)
        sx_GoBottom()
        Dim UltimoNum As String = sx_GetString(StringTable.GetString2(134854))
        NumDoc = AmountFormatter.NormalizeTextSafe(UltimoNum)
        NumDoc = AmountFormatter.IncrementWithLimits(NumDoc)
        ' When the increment produces this particular sentinel string, the run stops after closing
        ' all work areas, before any record is written.
        If NumDoc = StringTable.GetString2(30804) Then
            sx_CloseAll()
            xx.Close()
            Exit Sub
        Else
            sx_Close()
        End If
        LinkBan = StringTable.GetString2(515286)
        sx_CloseAll()

        ' The arrays are declared with indexes 0 to 9, but only 1 to 9 are used: one slot per row
        ' of an output record.
        Dim ArrFlag(9) As String
        Dim ArrConto(9) As String
        Dim ArrSegno(9) As String
        Dim ArrDescr(9) As String
        Dim ArrImporto(9) As Decimal
        ' For each phase letter, Stato is 0 when inactive, 1 when its table still has to be opened
        ' and 2 when open. Rec is the record number being read and Res is the running sum still to
        ' be offset. Fase counts 1 to 6, and the outer loop ends at 6.
        Dim StatoA, Fase, RecA, StatoB, Importo, ResB, StatoC, RecC, RecB, TotA As Decimal
        TotA = 0
        Dim TotB As Decimal
        TotB = 0
        Fase = 1
        RecA = 1
        RecB = 0
        Dim RecD As Decimal
        RecD = 0
        RecC = 0
        StatoA = 1
        StatoB = 0
        Dim StatoD As Decimal
        StatoD = 0
        StatoC = 0
        Dim ResA As Decimal
        ResA = 0
        ResB = 0
        Dim ResD As Decimal
        ResD = 0
        Dim ResC As Decimal
        ResC = 0
        BatchRunner.RunDocumentPass(StringTable.GetString2(70), True)
        Dim nRet As Integer
        ' Each pass of this loop fills the nine row slots from whichever phase is active and
        ' appends exactly one output record, then decides whether to start the next phase.
        Do
            If StatoA <> 0 Then
                Causale = Causale1
                If StatoA = 1 Then
                    BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
                    StatoA = 2
                End If
                ' Every slot is reset to blanks first, so once a phase ends part-way through the
                ' nine slots, the remaining slots are written as empty rows.
                For i = 1 To 9
                    ArrDescr(i) = Space(30)
                    ArrConto(i) = Space(7)
                    ArrSegno(i) = StringTable.GetString2(46)
                    ArrImporto(i) = 0
                    ArrFlag(i) = StringTable.GetString2(360)
                    If StatoA <> 0 Then
                        sx_Select(BatchRunner.ReportExtraColumnBArea)
                        sx_Go(CInt(RecA))
                        ' Past the last record, the slot becomes a counter row on Conto1 with the
                        ' opposite sign, carrying the accumulated ResA. Chunks of RoundingStep are
                        ' emitted while ResA exceeds Increment, and the final remainder closes the
                        ' phase and moves Fase to 2.
                        If sx_Eof() <> 0 Then
                            If RecA <> 0 Then
                                ArrDescr(i) = Causale1
                                ArrConto(i) = Conto1
                                ArrSegno(i) = StringTable.GetString2(64)
                                Importo = ResA
                                If ResA > AppState.Increment Then
                                    ResA = Math.Round(ResA - AppState.RoundingStep, 2)
                                    Importo = Math.Round(AppState.RoundingStep, 2)
                                Else
                                    RecA = 0
                                    StatoA = 0
                                    Fase = 2
                                    sx_Select(BatchRunner.ReportExtraColumnBArea)
                                    sx_Close()
                                End If
                                ArrImporto(i) = Importo
                            End If
                        Else
                            Conto = sx_GetString(StringTable.GetString2(599924))
                            Importo = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                            ' An amount above Increment is cut to one RoundingStep and the rest is
                            ' written back to the record; decrementing RecA cancels the increment
                            ' below, so the same record is read again in the next slot. If both
                            ' settings were 500, an amount of 1200 would give rows of 500, 500 and
                            ' 200.
                            If Importo > AppState.Increment Then
                                Resto = Math.Round(Importo - AppState.RoundingStep, 2)
                                Importo = Math.Round(AppState.RoundingStep, 2)
                                sx_PutDouble(StringTable.GetString2(599944), CDbl(Resto))
                                RecA = RecA - 1
                            End If
                            ArrDescr(i) = Causale1
                            ArrConto(i) = Conto
                            ArrImporto(i) = Importo
                            ' TotA sums only the first phase's rows and TotB only the second's;
                            ' their difference drives the balancing block after the second phase.
                            TotA = Math.Round(TotA + Importo, 2)
                            ResA = Math.Round(ResA + Importo, 2)
                        End If
                    End If
                    ' RecA advances only while the phase is still active, which leaves RecA at 0
                    ' once the phase has closed.
                    If StatoA <> 0 Then RecA = RecA + 1
                Next
            End If
            ' The second phase mirrors the first on its own table, with the signs of normal and
            ' counter rows swapped; when its residual is used up, Fase becomes 3.
            If StatoB <> 0 Then
                Causale = Causale2
                If StatoB = 1 Then
                    BatchRunner.RunPrimaryOrderPass(StringTable.GetString2(70), True)
                    StatoB = 2
                End If
                For i = 1 To 9
                    ArrDescr(i) = Space(30)
                    ArrConto(i) = Space(7)
                    ArrSegno(i) = StringTable.GetString2(64)
                    ArrImporto(i) = 0
                    ArrFlag(i) = StringTable.GetString2(360)
                    If StatoB <> 0 Then
                        sx_Select(BatchRunner.PrimaryPageCursor)
                        sx_Go(CInt(RecB))
                        If sx_Eof() <> 0 Then
                            If RecB <> 0 Then
                                ArrDescr(i) = Causale2
                                ArrConto(i) = Conto1
                                ArrSegno(i) = StringTable.GetString2(46)
                                Importo = ResB
                                If ResB > AppState.Increment Then
                                    ResB = Math.Round(ResB - AppState.RoundingStep, 2)
                                    Importo = Math.Round(AppState.RoundingStep, 2)
                                Else
                                    RecB = 0
                                    StatoB = 0
                                    Fase = 3
                                    sx_Select(BatchRunner.PrimaryPageCursor)
                                    sx_Close()
                                End If
                                ArrImporto(i) = Importo
                            End If
                        Else
                            Conto = sx_GetString(StringTable.GetString2(599924))
                            Importo = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                            If Importo > AppState.Increment Then
                                Resto = Importo - AppState.RoundingStep
                                Importo = AppState.RoundingStep
                                sx_PutDouble(StringTable.GetString2(599944), CDbl(Resto))
                                RecB = RecB - 1
                            End If
                            ArrDescr(i) = Causale2
                            ArrConto(i) = Conto
                            ArrImporto(i) = Importo
                            TotB = TotB + Importo
                            ResB = ResB + Importo
                        End If
                    End If
                    If StatoB <> 0 Then RecB = RecB + 1
                Next
            End If
            ' The third phase follows the same pattern on the table opened by
            ' OpenReportExtraColumnDTable and offsets against Conto3; it keeps no total, and when
            ' finished it sets Fase to 5.
            If StatoC <> 0 Then
                Causale = Causale3
                If StatoC = 1 Then
                    BatchRunner.OpenReportExtraColumnDTable(StringTable.GetString2(70), True)
                    StatoC = 2
                End If
                For i = 1 To 9
                    ArrDescr(i) = Space(30)
                    ArrConto(i) = Space(7)
                    ArrSegno(i) = StringTable.GetString2(64)
                    ArrImporto(i) = 0
                    ArrFlag(i) = StringTable.GetString2(360)
                    If StatoC <> 0 Then
                        sx_Select(BatchRunner.FourthPassCursor)
                        sx_Go(CInt(RecC))
                        If sx_Eof() <> 0 Then
                            If RecC <> 0 Then
                                ArrDescr(i) = Causale3
                                ArrConto(i) = Conto3
                                ArrSegno(i) = StringTable.GetString2(46)
                                Importo = Math.Round(ResC, 2)
                                If ResC > AppState.Increment Then
                                    ResC = Math.Round(ResC - AppState.RoundingStep, 2)
                                    Importo = Math.Round(AppState.RoundingStep, 2)
                                Else
                                    StatoC = 0
                                    RecC = 0
                                    Fase = 5
                                    sx_Select(BatchRunner.FourthPassCursor)
                                    sx_Close()
                                End If
                                ArrImporto(i) = Importo
                            End If
                        Else
                            Conto = sx_GetString(StringTable.GetString2(599924))
                            Importo = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                            If Importo > AppState.Increment Then
                                Resto = Math.Round(Importo - AppState.RoundingStep, 2)
                                Importo = Math.Round(AppState.RoundingStep, 2)
                                sx_PutDouble(StringTable.GetString2(599944), CDbl(Resto))
                                RecC = RecC - 1
                            End If
                            ArrDescr(i) = Causale3
                            ArrConto(i) = Conto
                            ArrImporto(i) = Importo
                            ResC = Math.Round(ResC + Importo, 2)
                        End If
                    End If
                    If StatoC <> 0 Then RecC = RecC + 1
                Next
            End If
            If StatoD <> 0 Then
                Causale = Causale4
                If StatoD = 1 Then
                    BatchRunner.OpenReportExtraColumnCTable(StringTable.GetString2(70), True)
                    StatoD = 2
                End If
                For i = 1 To 9
                    ArrDescr(i) = Space(30)
                    ArrConto(i) = Space(7)
                    ArrSegno(i) = StringTable.GetString2(46)
                    ArrImporto(i) = 0
                    ArrFlag(i) = StringTable.GetString2(360)
                    If StatoD <> 0 Then
                        sx_Select(BatchRunner.ReportExtraColumnCArea)
                        sx_Go(CInt(RecD))
                        ' End of data here is taken either from the EOF flag or from RecD passing
                        ' the table's record count.
                        If sx_Eof() Or RecD > sx_RecCount() Then
                            If RecD <> 0 Then
                                ArrDescr(i) = Causale4
                                ArrConto(i) = Conto3
                                ArrSegno(i) = StringTable.GetString2(64)
                                Importo = ResD
                                If ResD > AppState.Increment Then
                                    ResD = Math.Round(ResD - AppState.RoundingStep, 2)
                                    Importo = Math.Round(AppState.RoundingStep, 2)
                                Else
                                    StatoD = 0
                                    RecD = 0
                                    Fase = 6
                                    sx_Select(BatchRunner.ReportExtraColumnCArea)
                                    sx_Close()
                                End If
                                ArrImporto(i) = Importo
                            End If
                        Else
                            Conto = sx_GetString(StringTable.GetString2(599924))
                            Importo = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                            If Importo > AppState.Increment Then
                                Resto = Math.Round(Importo - AppState.RoundingStep, 2)
                                Importo = Math.Round(AppState.RoundingStep, 2)
                                sx_PutDouble(StringTable.GetString2(599944), CDbl(Resto))
                                RecD = RecD - 1
                            End If
                            ArrDescr(i) = Causale4
                            ArrConto(i) = Conto
                            ArrImporto(i) = Importo
                            ResD = Math.Round(ResD + Importo, 2)
                        End If
                    End If
                    If StatoD <> 0 Then RecD = RecD + 1
                Next
            End If
            ' After the slots are filled, one record is appended to the output area, with the link
            ' text, the formatted document number, both compacted dates and the causal text of the
            ' phase that filled it.
            sx_Select(BatchRunner.LastIndexThird)
            sx_AppendBlank()
            sData2 = Mid(Pv_Finale, 1, 2) & Mid(Pv_Finale, 4, 2) & Mid(Pv_Finale, 7, 4)
            sData1 = Mid(Cod_Cliente, 1, 2) & Mid(Cod_Cliente, 4, 2) & Mid(Cod_Cliente, 7, 4)
            sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(LinkBan))
            sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NumDoc)))
            sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sData2))
            sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData1))
            sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Causale))
            For i = 1 To 9
                nRiga = i - 1
                sConto = Mid(ArrConto(i), 1, 7)
                ' Each row is packed into one 32-character field: account 7, amount 9 (formatted,
                ' trimmed, padded and cut), sign 1, description 14 and flag 1. The field name is
                ' the prefix followed by the row index 0 to 8.
                sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ArrImporto(i), 9)) & Space(9), 1, 9)
                sSegno = Mid(ArrSegno(i), 1, 1)
                sDescr = Mid(ArrDescr(i), 1, 14)
                sFlag = Mid(ArrFlag(i), 1, 1)
                NomeCampo = StringTable.GetString2(134930) & Trim(Str(nRiga))
                sx_Replace(NomeCampo, 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sSegno & sDescr & sFlag))
            Next
            sx_PutDouble(StringTable.GetString2(134974), 0)
            ' In read-only mode, every appended record is also listed in Elenco, which is exported
            ' as an archive after the loop.
            If AppState.IsReadOnly Then
                Dim Rec As New FileHelper.RecordEntry
                Rec.Title = NumDoc
                Rec.Detail = StringTable.GetString2(46)
                Rec.Note = AppState.ArchiveDocumentType
                Elenco.Add(Rec)
            End If
            ' Phase changes are checked only after the current record is appended, so each phase
            ' starts in a fresh record.
            If Fase = 2 And StatoB = 0 Then
                StatoB = 1
                RecB = 1
            ElseIf Fase = 3 Then
                Causale = Causale2
                For i = 1 To 9
                    ArrDescr(i) = Space(30)
                    ArrConto(i) = Space(7)
                    ArrSegno(i) = StringTable.GetString2(64)
                    ArrImporto(i) = 0
                    ArrFlag(i) = StringTable.GetString2(360)
                Next
                Importo = Math.Abs(TotB - TotA)
                If TotB > TotA Then
                    ArrSegno(1) = StringTable.GetString2(64)
                    ArrSegno(2) = StringTable.GetString2(46)
                Else
                    ArrSegno(1) = StringTable.GetString2(46)
                    ArrSegno(2) = StringTable.GetString2(64)
                End If
                ArrDescr(1) = CausaleDiff
                ArrConto(1) = Conto1
                ArrConto(2) = Conto2
                PosIni = 0
                Gruppo = 1
                Continua = 0
                ' PosIni is the last slot already used in the current record, and 0 means a new
                ' record must be appended; Gruppo selects the account and sign, and Continua marks
                ' a group whose amount ran past slot 9.
                Do
                    If PosIni = 0 Then
                        sx_Select(BatchRunner.LastIndexThird)
                        sx_AppendBlank()
                        sData2 = Mid(Pv_Finale, 1, 2) & Mid(Pv_Finale, 4, 2) & Mid(Pv_Finale, 7, 4)
                        sData1 = Mid(Cod_Cliente, 1, 2) & Mid(Cod_Cliente, 4, 2) & Mid(Cod_Cliente, 7, 4)
                        sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(LinkBan))
                        sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NumDoc)))
                        sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sData2))
                        sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData1))
                        sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Causale))
                        sx_PutDouble(StringTable.GetString2(134974), 0)
                        If AppState.IsReadOnly Then
                            Dim RecDiff As New FileHelper.RecordEntry
                            RecDiff.Title = NumDoc
                            RecDiff.Detail = StringTable.GetString2(46)
                            RecDiff.Note = AppState.ArchiveDocumentType
                            Elenco.Add(RecDiff)
                        End If
                    End If
                    ' The full difference is reloaded only when a group starts, not when it
                    ' continues into a new record.
                    If Continua = 0 Then Importo = Math.Abs(Math.Round(TotB - TotA, 2))
                    For i = PosIni + 1 To 9
                        If Importo > AppState.Increment Then
                            ImpRiga = Math.Round(AppState.RoundingStep, 2)
                        Else
                            ImpRiga = Math.Round(Importo, 2)
                        End If
                        Importo = Math.Round(Importo - ImpRiga, 2)
                        ' When slot 9 is written and some amount is left, the next pass appends a
                        ' new record and carries on with the same group.
                        If Importo > 0 And i = 9 Then
                            Continua = 1
                            PosIni = 0
                        End If
                        nRiga = i - 1
                        sConto = Mid(ArrConto(Gruppo), 1, 7)
                        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpRiga, 9)) & Space(9), 1, 9)
                        sSegno = Mid(ArrSegno(Gruppo), 1, 1)
                        sDescr = Mid(ArrDescr(1), 1, 14)
                        sFlag = Mid(ArrFlag(1), 1, 1)
                        NomeCampo = StringTable.GetString2(134930) & Trim(Str(nRiga))
                        sx_Replace(NomeCampo, 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sSegno & sDescr & sFlag))
                        ' A finished group hands its next slot to the following group. If both
                        ' settings were 500, a difference of 1200 fills slots 1-3 on Conto1 and
                        ' 4-6 on Conto2 within one record. A zero difference still writes one zero
                        ' row for each group.
                        If Importo = 0 Then
                            If i = 9 Then
                                PosIni = 0
                            Else
                                PosIni = i
                            End If
                            Continua = 0
                            Gruppo = Gruppo + 1
                            ' Setting i to 10 ends the For loop early, since Next then moves it
                            ' past 9.
                            i = 10
                        End If
                    Next
                Loop Until Continua = 0 And Gruppo > 2
                ' The same difference is appended as a Conto2 row to one of the last two phases'
                ' tables, depending on which total is larger, so that it is posted and offset when
                ' that phase runs.
                Importo = Math.Abs(Math.Round(TotB - TotA, 2))
                If TotB < TotA Then
                    BatchRunner.OpenReportExtraColumnCTable(StringTable.GetString2(70), True)
                    sx_AppendBlank()
                    sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(Conto2))
                    sx_PutDouble(StringTable.GetString2(599944), CDbl(Importo))
                    sx_Close()
                Else
                    BatchRunner.OpenReportExtraColumnDTable(StringTable.GetString2(70), True)
                    sx_AppendBlank()
                    sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(Conto2))
                    sx_PutDouble(StringTable.GetString2(599944), CDbl(Importo))
                    sx_Close()
                End If
                ' Fase 4 matches no branch below, so the third phase runs until it sets Fase to 5.
                StatoC = 1
                RecC = 1
                Fase = 4
            ElseIf Fase = 5 And StatoD = 0 Then
                StatoD = 1
                RecD = 1
            End If
        Loop Until Fase = 6

        xx.ProgressBar.Value = 17
        xx.labelfondo.Text =
            Str(Int((xx.ProgressBar.Value / xx.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        xx.Show()
        xx.Refresh()
        sx_Select(BatchRunner.LastIndexThird)
        sx_Close()
        ' After the loop, the output area is closed. The stale count and the absolute difference
        ' are stored in record 1 of the settings table, with a sign flag telling which total was
        ' larger.
        Importo = Math.Abs(Math.Round(TotB - TotA, 2))
        nRecVecchi = 0
        CountStaleRecords(nRecVecchi)
        LedgerUtilities.RecalculateBalances("")
        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_Replace(StringTable.GetString2(264444), 1024, ByteConverter.ToDefaultBytes(CStr(nRecVecchi)))
        sx_PutDouble(StringTable.GetString2(314600), CDbl(Importo))
        If TotB < TotA Then
            sx_Replace(StringTable.GetString2(314616), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
        Else
            sx_Replace(StringTable.GetString2(314616), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(46)))
        End If
        sx_CloseAll()
        ' The archive of appended records is written only in read-only mode, after every work area
        ' has been closed.
        If AppState.IsReadOnly Then
            Dim NomeArchivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
            FileHelper.ExportRecords(CStr(NomeArchivio), Elenco)
        End If
        xx.ProgressBar.Value = 20
        xx.labelfondo.Text =
            Str(Int((xx.ProgressBar.Value / xx.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        xx.Close()
        nRet = 0
        BalanceReports5.BuildBalanceSheet(nRet, AppState.CurrencySymbol, StringTable.GetString2(58), False, False, False, False)
        LicenseVerifier.RunProcess("", False, False, False)
    End Sub

    ''' <summary>
    ''' CountStaleRecords returns its count through the ByRef argument, which is reset to 0 first,
    ''' so any value the caller passes in is discarded.
    ''' </summary>
    Public Sub CountStaleRecords(ByRef cRecIns As Integer)

        cRecIns = 0
        BatchRunner.OpenReportOwnerColumnTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_Select(BatchRunner.ReportOwnerColumnArea)
            Dim nr As String
            Dim n As String = sx_GetString(StringTable.GetString2(134882))
            nr = sx_GetString(StringTable.GetString2(135036))
            ' The numeric field is reduced by 12 before the test, so a value of 30 becomes 18 and
            ' is counted, while 20 becomes 8. Non-numeric text gives Val 0, which becomes -12.
            nr = Trim(Str(Val(nr) - 12))
            ' A record is also counted when characters 5-8 of its other field, read as a number,
            ' exceed characters 7-10 of AppState.CurrencyCode.
            If Val(nr) > 12 _
            Or Val(Mid(n, 5, 4)) > Val(Mid(AppState.CurrencyCode, 7, 4)) Then
                cRecIns = cRecIns + 1
            End If
            sx_Skip(1)
        Loop
        sx_Close()

    End Sub

    ''' <summary>
    ''' PostDifferences empties the four phase tables. For every source record whose two amounts
    ''' differ, it appends the positive difference to one of them, chosen by a lookup flag and by
    ''' which amount is larger.
    ''' </summary>
    Public Sub PostDifferences()
        BatchRunner.RunOrderedCapture("", True)
        BatchRunner.OpenReportExtraColumnCTable(StringTable.GetString2(70), True)
        sx_Zap()
        BatchRunner.OpenReportExtraColumnDTable(StringTable.GetString2(70), True)
        sx_Zap()
        BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
        sx_Zap()
        BatchRunner.RunPrimaryOrderPass(StringTable.GetString2(70), True)
        sx_Zap()
        Dim Deve_avere As String
        Dim prot As String
        Dim dataddoc As String
        Dim avere As Decimal
        Dim importo As Decimal
        Dim nBase As Decimal
        nBase = 0
        BatchRunner.RunSecondaryOrderPass("", True)
        sx_GoTop()
        Do While Not sx_Eof()
            ' Both amounts are reset per record, so a failed read cannot carry values over from
            ' the previous record.
            importo = 0
            avere = 0
            sx_Select(BatchRunner.SecondaryPageCursor)
            dataddoc = sx_GetString(StringTable.GetString2(127532))
            prot = sx_GetString(StringTable.GetString2(44606))
            importo = CDec(sx_GetDouble(StringTable.GetString2(127574)))
            avere = CDec(sx_GetDouble(StringTable.GetString2(127584)))
            If importo <> 0 Or avere <> 0 Then
                ' Records whose two amounts are equal, or both zero, add nothing to any table.
                If importo - avere <> 0 Then
                    sx_Select(BatchRunner.PrimaryPosition)
                    ' The lookup record number is the numeric value of the first character of
                    ' dataddoc, so "3..." reads record 3. The flag found there selects one pair of
                    ' tables, and a flag matching neither value skips the record.
                    sx_Go(CInt(Val(Mid(dataddoc, 1, 1))))
                    Deve_avere = sx_GetString(StringTable.GetString2(254872))
                    If Deve_avere = StringTable.GetString2(94) Then
                        ' With importo 150 and avere 100, 50 goes to the first table of the pair;
                        ' with the amounts reversed, the same 50 goes to the second.
                        If importo > avere Then
                            sx_Select(BatchRunner.ReportExtraColumnCArea)
                            sx_AppendBlank()
                            nBase = importo - avere
                        Else
                            sx_Select(BatchRunner.FourthPassCursor)
                            sx_AppendBlank()
                            nBase = avere - importo
                        End If
                        ' dataddoc is stored in the field that the phase loop later reads back as
                        ' the row's account.
                        sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(dataddoc))
                        sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(prot))
                        sx_PutDouble(StringTable.GetString2(599944), CDbl(nBase))
                    End If

                    If Deve_avere = StringTable.GetString2(70) Then
                        If importo > avere Then
                            sx_Select(BatchRunner.ReportExtraColumnBArea)
                            sx_AppendBlank()
                            nBase = importo - avere
                        Else
                            sx_Select(BatchRunner.PrimaryPageCursor)
                            sx_AppendBlank()
                            nBase = avere - importo
                        End If
                        sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(dataddoc))
                        sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(prot))
                        sx_PutDouble(StringTable.GetString2(599944), CDbl(nBase))
                    End If
                End If
            End If
            ' Appending leaves another area selected, so the source area is reselected before
            ' skipping; the loop's EOF test then checks the source again.
            sx_Select(BatchRunner.SecondaryPageCursor)
            sx_Skip(1)
        Loop
    End Sub

End Module
End Namespace
