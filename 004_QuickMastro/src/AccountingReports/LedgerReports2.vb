' Builds a ledger listing for the accounts chosen in clndDD between indexes DataInizio and
' DataFine. It reads one yearly archive per year, from the year in AppState.CurrencyCode to the
' year in AppState.CurrencySymbol. For each year whose file exists, it selects the archive by
' setting AppState.ClientNote and calling FileSetup.rll_setfile, opens the entry and account
' tables, and scans entries in index order from the start date. Each entry record has ten account
' slots plus one extra field. A slot that matches a chosen account and passes the sign, causale,
' date and number checks adds to the running debit and credit totals and may become a grid row on
' myClasseConti.
Option Explicit On
Imports Apollo.ApolloAPI
Imports Calculations
Imports Data
Imports FileServices
Imports Formatting
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports TaxRates


Namespace AccountingReports
Module LedgerReports2
    ''' <summary>
    ''' Returns 0 when at least one grid row was added, and 3 for an inverted index range, a run
    ''' that adds no row, or any runtime error. The first three characters of each clndDD value are
    ''' the account prefix matched against entry slots. myClasseConti receives the rows in FlexConti
    ''' and the totals in its labels.
    ''' </summary>
    Public Function GenerateLedgerReport(ByRef prgold As Object, ByRef clndDD As Object, _
    ByVal DataInizio As Integer, ByVal DataFine As Integer, _
    ByRef myClasseConti As TaxRateForm) As Short
        Dim IndiceSlot As Integer
        Dim i As Integer
        Dim ProgDare As Decimal
        Dim ProgAvere As Decimal
        Dim NumPassi As Integer
        Dim DataDa As String
        Dim DataA As String
        Dim SaldoTxt As String
        Dim DarePrec As Decimal
        Dim AverePrec As Decimal
        Dim TotDare As Decimal
        Dim TotAvere As Decimal
        Dim DiffPrec As Decimal
        Dim DiffTot As Decimal
        Dim SegnoPrec As String
        Dim SegnoTot As String
        Dim AnnoInizio As String
        Dim AnnoFine As String
        Dim AnnoCorrente As String
        Dim AnnoBreve As String
        Dim AnnoSucc As String
        Dim NotaOriginale As String
        Dim Letti As Integer
        Dim Trovate As Short
        Dim RigheAggiunte As Integer
        Dim ContoPrec As String
        Dim DescrConto As String
        Dim ValoreConto1 As String
        Dim ValoreConto2 As String
        Dim frmProgress As ProgressForm
        Dim NomeFile As String
        Dim TotRecord As Integer
        Dim Contatore As Integer
        Dim Percentuale As Integer
        Dim PercPrec As Integer
        Dim DataDoc As String
        Dim DataReg As String
        Dim DataRegCompleta As String
        Dim Importo As Decimal
        Dim Valido As Integer
        Dim Segno As String
        Dim SegnoOrig As String
        Dim NumReg As String
        Dim Descrizione As String
        Dim Conto As String
        Dim DescrAgg As String
        Dim DescrSlot As String
        Dim TipoReg As String
        Dim LenConto As Integer
        Dim NomeCampoDescr As String
        Dim DescrCampo As String
        Dim NomeCampoConto As String
        Dim CampoConto As String
        Dim ContoTrovato As Integer
        Dim Causale As String
        Dim GiornoDa As Integer
        Dim MeseDa As Integer
        Dim AnnoDa As Integer
        Dim GiornoA As Integer
        Dim MeseA As Integer
        Dim AnnoA As Integer
        Dim GiornoReg As Integer
        Dim MeseReg As Integer
        Dim AnnoReg As Integer
        Dim EsitoData As Short
        Dim Dopo As Short
        Dim ImportoFmt As String
        Dim SaldoFmt As String
        Dim DareFmt As String
        Dim AvereFmt As String
        Dim TipoConto As String
        Dim fm As New DateFormatter

        On Error GoTo ErrorHandler

        ' An inverted range is refused before any state or archive is touched, so nothing needs
        ' restoring.
        If DataInizio > DataFine Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(1225186), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            GenerateLedgerReport = 3
            Exit Function
        End If

        ' The caller's prgold is reset to 0, and nothing later in the function writes it.
        prgold = 0

        Dim TitoloConti As String = StringTable.GetString2(1225266)

        ' The frame title is the base text followed by every chosen clndDD value, each preceded by
        ' string 684.
        For i = DataInizio To DataFine
            TitoloConti = TitoloConti + StringTable.GetString2(684) + clndDD(i)
        Next

        ProgAvere = 0
        ProgDare = 0
        NumPassi = 0
        ' Both bounds are read by position: day in characters 1-2, month in 4-5 and year in 7-10.
        ' For example, "15/03/2023" gives year 2023.
        DataDa = AppState.CurrencyCode
        DataA = AppState.CurrencySymbol
        SaldoTxt = CStr(0)
        DarePrec = 0
        AverePrec = 0
        TotDare = 0
        TotAvere = 0
        ' Each difference is kept as a magnitude with its side in a separate sign string: a
        ' negative value is flipped and marked with string 46, otherwise string 64 is used.
        DiffPrec = DarePrec - AverePrec
        DiffTot = TotDare - TotAvere
        If DiffPrec < 0 Then
            DiffPrec = AverePrec - DarePrec
            SegnoPrec = StringTable.GetString2(46)
        Else
            SegnoPrec = StringTable.GetString2(64)
        End If
        If DiffTot < 0 Then
            DiffTot = TotAvere - TotDare
            SegnoTot = StringTable.GetString2(46)
        Else
            SegnoTot = StringTable.GetString2(64)
        End If
        AnnoInizio = Mid(DataDa, 7, 4)
        AnnoFine = Mid(DataA, 7, 4)
        AnnoCorrente = AnnoInizio
        ' The current note is saved because the year loop overwrites AppState.ClientNote to pick
        ' each archive. It is also compared later with each entry's two-digit year to decide which
        ' entries become rows.
        NotaOriginale = AppState.ClientNote
        Letti = 0
        Trovate = 0
        RigheAggiunte = 0
        ' ContoPrec starts at a string-table value so the first matched account triggers an
        ' account-table lookup; later lookups happen only when the account changes.
        ContoPrec = StringTable.GetString2(1107134)
        DescrConto = Space(30)
        ValoreConto1 = StringTable.GetString2(480)
        ValoreConto2 = StringTable.GetString2(480)

        frmProgress = New ProgressForm()
        frmProgress.ProgressBar.Maximum = 100
        frmProgress.ProgressBar.Minimum = 0
        frmProgress.labeltop.Text = StringTable.GetString2(1225306)
        frmProgress.Text = StringTable.GetString2(1225380)
        frmProgress.ProgressBar.Value = 20
        frmProgress.labelfondo.Text = ""
        frmProgress.ProgressBar.Style = ProgressBarStyle.Marquee
        frmProgress.Show()
        frmProgress.Refresh()

        Do
            ' The two-digit year picks the archive file, so "2023" gives "23". A year whose file
            ' is missing is skipped without error.
            AnnoBreve = Mid(AnnoCorrente, 3, 2)
            NomeFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & AnnoBreve & StringTable.GetString2(90252)
            If System.IO.File.Exists(NomeFile) Then
                frmProgress.labeltop.Text = StringTable.GetString2(1225438) & Trim(AnnoCorrente)
                frmProgress.Text = StringTable.GetString2(1225380)
                frmProgress.Refresh()

                ' Switching the note and archive key before rll_setfile points the following table
                ' opens at this year's archive.
                AppState.ClientNote = AnnoBreve
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                BatchRunner.OpenReportTertiaryTable("", True)
                BatchRunner.OpenAccounts("", True)

                TotRecord = sx_RecCount()
                Contatore = 0
                Percentuale = 0
                PercPrec = 0

                ' Positioning tries the start date as yyyymmdd, then yyyymm, then yyyy, and falls
                ' back to the first record. For "15/03/2023" the keys are "20230315", "202303" and
                ' "2023". Only the outcome of the yyyymm seek decides whether the coarser
                ' fallbacks run.
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                sx_Select(BatchRunner.LastIndexThird)
                sx_SetTurboRead(-1)
                sx_Seek(Mid(DataDa, 7, 4) & Mid(DataDa, 4, 2) & Mid(DataDa, 1, 2))
                If sx_Seek(Mid(DataDa, 7, 4) & Mid(DataDa, 4, 2)) = 0 Then
                    If sx_Seek(Mid(DataDa, 7, 4)) = 0 Then
                        sx_GoTop()
                    End If
                End If

                Do
                    ' The loop runs once per visit, and a record with several matching slots is
                    ' visited once per slot. So Letti and Contatore count visits rather than
                    ' records, and Contatore can pass TotRecord; this is why the percentage is
                    ' clamped to 100.
                    Letti = Letti + 1
                    Contatore = Contatore + 1
                    If Contatore > 1 Or PercPrec <> Percentuale Then
                        ' With 400 records, visit 3 gives Int(0.75) = 0, which is raised to 1, and
                        ' visit 8 gives 2. The form is redrawn only when the whole percentage
                        ' changes.
                        Percentuale = Int(Contatore / TotRecord * 100)
                        If Percentuale = 0 Then
                            Percentuale = 1
                        End If
                        If Percentuale > 100 Then
                            Percentuale = 100
                        End If
                        If Percentuale <> PercPrec Then
                            frmProgress.ProgressBar.Maximum = 100
                            frmProgress.ProgressBar.Value = Percentuale
                            frmProgress.labeltop.Text = StringTable.GetString2(1225570) & Trim(AnnoCorrente)
                            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                            PercPrec = Percentuale
                            frmProgress.Show()
                            frmProgress.Refresh()
                        End If
                    End If

                    sx_Select(BatchRunner.LastIndexThird)
                    If sx_Eof() <> 0 Then
                        Exit Do
                    End If

                    ' Walks the slots of the current record from IndiceSlot until one yields a
                    ' usable amount. IndiceSlot survives between visits, so a return to the same
                    ' record resumes at the next slot. The loop exits with Valido = 1 for a usable
                    ' slot, or with IndiceSlot = 11 once the record is used up or its date is out
                    ' of range.
                    Do
                        DataDoc = Space(6)
                        DataReg = Space(6)
                        DataRegCompleta = Space(6)
                        Importo = 0
                        Valido = 0
                        Segno = StringTable.GetString2(480)
                        SegnoOrig = StringTable.GetString2(480)
                        NumReg = Space(5)
                        Descrizione = Space(25)
                        Conto = Space(7)
                        DescrAgg = Space(25)
                        DescrSlot = Space(25)
                        TipoReg = StringTable.GetString2(360)
                        Valido = 0
                        ' 11 marks a finished record, so resetting it starts the next record at
                        ' slot 0.
                        If IndiceSlot > 10 Then
                            IndiceSlot = 0
                        End If

                        sx_Select(BatchRunner.LastIndexThird)
                        LenConto = 3
                        ' Slots 0 to 9 are fields named by a prefix plus the slot number, each
                        ' with a matching description field.
                        If IndiceSlot < 10 Then
                            NomeCampoDescr = StringTable.GetString2(134940) & Trim(Str(IndiceSlot))
                            DescrCampo = sx_GetString(NomeCampoDescr)
                            NomeCampoConto = StringTable.GetString2(134930) & Trim(Str(IndiceSlot))
                            CampoConto = sx_GetString(NomeCampoConto)
                            ContoTrovato = 0
                            ' A slot whose first three characters are blank is skipped. Otherwise
                            ' its prefix must equal the first three characters of one chosen
                            ' clndDD value.
                            If Mid(CampoConto, 1, LenConto) <> Space(LenConto) Then
                                For i = DataInizio To DataFine
                                    If Mid(CampoConto, 1, LenConto) = Mid(CStr(clndDD(i)), 1, LenConto) Then
                                        ContoTrovato = 1
                                        Exit For
                                    End If
                                Next
                                If ContoTrovato = 1 Then
                                    ' The slot text holds the account in characters 1-7, the
                                    ' encoded amount in 8-16 and a one-character sign in 17. The
                                    ' amount is decoded by AmountFormatter and rounded to cents.
                                    Conto = Mid(CampoConto, 1, 7)
                                    Segno = Mid(CampoConto, 17, 1)
                                    SegnoOrig = Segno
                                    Importo = Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(CampoConto, 8, 9))), 2)
                                    If IndiceSlot = 0 Then
                                        DescrSlot = Space(25)
                                    Else
                                        DescrSlot = DescrCampo
                                    End If
                                    ' Account description and the two formatted values are fetched
                                    ' only when the account differs from the previous match, so
                                    ' consecutive slots on one account reuse them.
                                    If ContoPrec <> Conto Then
                                        ContoPrec = Conto
                                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        If sx_Seek(Conto) <> 0 Then
                                            DescrConto = sx_GetString(StringTable.GetString2(44606))
                                            ValoreConto1 = fm.Format(sx_GetDouble(StringTable.GetString2(127594)), StringTable.GetString2(607444))
                                            ValoreConto2 = fm.Format(sx_GetDouble(StringTable.GetString2(127614)), StringTable.GetString2(607444))
                                        End If
                                    End If
                                    Valido = 1
                                End If
                            End If
                            ' The slot index advances even when the slot did not match, so the
                            ' next pass of this loop tries the following slot.
                            IndiceSlot = IndiceSlot + 1
                        Else
                            ' Slot 10 is a single extra field. It counts only with a non-zero
                            ' amount, gets a blank 14-character suffix, and finishes the record by
                            ' setting IndiceSlot to 11.
                            Valido = 0
                            CampoConto = sx_GetString(StringTable.GetString2(134958))
                            For i = DataInizio To DataFine
                                If Mid(CampoConto, 1, LenConto) = Mid(CStr(clndDD(i)), 1, LenConto) Then
                                    Conto = Mid(CampoConto, 1, 7)
                                    Segno = Mid(CampoConto, 17, 1)
                                    SegnoOrig = Segno
                                    Importo = Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(CampoConto, 8, 9))), 2)
                                    DescrSlot = Space(14)
                                    If Math.Abs(Importo) > 0 Then
                                        Valido = 1
                                    End If
                                    Exit For
                                End If
                            Next
                            IndiceSlot = 11
                        End If

                        sx_Select(BatchRunner.LastIndexThird)
                        ' The header fields are shared by all slots of the record, so they are
                        ' read again for each slot.
                        NumReg = AmountFormatter.NormalizeTextSafe(sx_GetString(StringTable.GetString2(134854)))
                        DataDoc = sx_GetString(StringTable.GetString2(134866))
                        DataReg = sx_GetString(StringTable.GetString2(134882))
                        Descrizione = sx_GetString(StringTable.GetString2(132866))
                        Causale = sx_GetString(StringTable.GetString2(134900))
                        If Trim(DescrSlot) <> "" Then
                            Descrizione = Trim(Descrizione) & StringTable.GetString2(480) & DescrSlot
                        End If
                        ' Only slots whose sign equals string 46, compared in upper case, stay
                        ' valid.
                        If UCase(Segno) <> StringTable.GetString2(46) Then
                            Valido = 0
                        End If
                        Causale = Causale & Space(1)
                        ' Entries whose causale starts with either excluded prefix are dropped
                        ' without a date check; all others must fall inside the date range.
                        If Mid(Causale, 1, 4) = StringTable.GetString2(265920) Or Mid(Causale, 1, 5) = StringTable.GetString2(515286) Then
                            Valido = 0
                        Else
                            GiornoDa = CInt(Val(Mid(DataDa, 1, 2)))
                            MeseDa = CInt(Val(Mid(DataDa, 4, 2)))
                            AnnoDa = CInt(Val(Mid(DataDa, 7, 4)))
                            GiornoA = CInt(Val(Mid(DataA, 1, 2)))
                            MeseA = CInt(Val(Mid(DataA, 4, 2)))
                            AnnoA = CInt(Val(Mid(DataA, 7, 4)))
                            ' DataReg is read as ddmmyyyy without separators, unlike the bounds.
                            ' For example, "15032023" gives day 15, month 3, year 2023.
                            GiornoReg = CInt(Val(Mid(DataReg, 1, 2)))
                            MeseReg = CInt(Val(Mid(DataReg, 3, 2)))
                            AnnoReg = CInt(Val(Mid(DataReg, 5, 4)))
                            EsitoData = 0
                            DateChecks.IsDatePartsInRange(EsitoData, AnnoReg, MeseReg, GiornoReg, AnnoDa, MeseDa, GiornoDa, AnnoA, MeseA, GiornoA)
                            ' An out-of-range date ends the record at once, so none of its
                            ' remaining slots are tried.
                            If EsitoData = 0 Then
                                Valido = 0
                                IndiceSlot = 11
                                Exit Do
                            End If
                        End If
                        ' A valid negative amount is stored as its magnitude with the sign
                        ' flipped. For example, sign 46 with -50.00 becomes sign 64 with 50.00;
                        ' this adds to the debit total but, no longer having sign 46, produces no
                        ' grid row.
                        If Valido = 1 And Importo < 0 Then
                            If Segno = StringTable.GetString2(46) Then
                                Segno = StringTable.GetString2(64)
                            Else
                                Segno = StringTable.GetString2(46)
                            End If
                            Importo = Math.Abs(Importo)
                        End If
                        Importo = Math.Round(Importo, 2)
                        ' The full date is kept for the end-of-range test, while both dates are
                        ' shortened to ddmmyy, so "15032023" becomes "150323".
                        DataRegCompleta = DataReg
                        DataReg = Mid(DataReg, 1, 4) & Mid(DataReg, 7, 2)
                        DataDoc = Mid(DataDoc, 1, 4) & Mid(DataDoc, 7, 2)
                        If Val(NumReg) < 0 Then
                            Valido = 0
                        End If
                        If Valido = 1 Then
                            Exit Do
                        End If
                        If IndiceSlot = 11 Then
                            Exit Do
                        End If
                    Loop

                    ' When the registration date is later than the end bound, the scan of this
                    ' year stops, relying on the index order by date. On the out-of-range exit,
                    ' DataRegCompleta still holds the six spaces set at the top of the slot loop.
                    Dopo = 0
                    DateChecks.IsSecondDateLater(Dopo, DataA, DataRegCompleta)
                    If Dopo = 1 Then
                        Exit Do
                    End If

                    ' This branch sees Valido = 0 only when the record is finished, so the pointer
                    ' moves on; the other branch always has Valido = 1.
                    If Valido = 0 And IndiceSlot = 11 Then
                        sx_Select(BatchRunner.LastIndexThird)
                        sx_Skip(1)
                    Else
                        Trovate = Trovate + 1
                        sx_Select(BatchRunner.LastIndexThird)
                        TipoReg = sx_GetString(StringTable.GetString2(134916))
                        TipoReg = Mid(TipoReg, 1, 1)
                        ' Starting from zero totals sets one side to the amount and the other to
                        ' zero, which gives the same result as adding. String 64 is the debit side
                        ' and any other sign the credit side.
                        If ProgDare = 0 And ProgAvere = 0 Then
                            If Segno = StringTable.GetString2(64) Then
                                ProgDare = Importo
                                ProgAvere = 0
                            Else
                                ProgAvere = Importo
                                ProgDare = 0
                            End If
                        Else
                            If Segno = StringTable.GetString2(64) Then
                                ProgDare = ProgDare + Importo
                            Else
                                ProgAvere = ProgAvere + Importo
                            End If
                        End If
                        ' The row amount is positive for debit and negative for credit, and the
                        ' balance is debit minus credit.
                        If Segno = StringTable.GetString2(64) Then
                            ImportoFmt = fm.Format(Importo, StringTable.GetString2(60400))
                        Else
                            ImportoFmt = fm.Format(Importo * -1, StringTable.GetString2(60400))
                        End If
                        SaldoFmt = fm.Format(ProgDare - ProgAvere, StringTable.GetString2(60400))
                        DareFmt = fm.Format(ProgDare, StringTable.GetString2(60400))
                        AvereFmt = fm.Format(ProgAvere, StringTable.GetString2(60400))
                        If Mid(Conto, 1, 3) = StringTable.GetString2(363966) Then
                            TipoConto = StringTable.GetString2(364526)
                        Else
                            TipoConto = StringTable.GetString2(607460)
                        End If
                        ' A row is added only when the entry's two-digit registration year equals
                        ' the saved note and its sign is still string 46; other valid entries
                        ' count only in the totals and Trovate. Fields are joined with string
                        ' 11550, and the account description is padded or cut to 50 characters.
                        If NotaOriginale = Mid(DataReg, 5, 2) And Segno = StringTable.GetString2(46) Then
                            myClasseConti.FlexConti.AddItem(StringTable.GetString2(392098) & Conto & StringTable.GetString2(11550) & Mid(DescrConto & Space(50), 1, 50) & StringTable.GetString2(11550) & fm.Format(DataDoc, StringTable.GetString2(515300)) & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & ImportoFmt & StringTable.GetString2(11550) & ValoreConto1 & StringTable.GetString2(11550) & TipoConto & StringTable.GetString2(11550) & ValoreConto2 & StringTable.GetString2(11550) & NumReg, -1)
                            RigheAggiunte = RigheAggiunte + 1
                        End If
                        sx_Select(BatchRunner.LastIndexThird)
                        ' The record pointer moves only when the record is finished. Otherwise the
                        ' next visit stays on the record and the slot loop resumes at the
                        ' following slot.
                        If IndiceSlot = 11 Then
                            sx_Skip(1)
                        End If
                        If sx_Eof() <> 0 Then
                            Exit Do
                        End If
                    End If
                Loop

                ' Turbo read is turned off and both areas are closed so the next year's opens
                ' start afresh.
                sx_Select(BatchRunner.LastIndexThird)
                sx_SetTurboRead(0)
                sx_Close()
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                sx_Close()
            End If

            ' Years are compared as strings, which orders four-digit years correctly. The loop
            ' advances even when a year's file was missing.
            If AnnoCorrente >= AnnoFine Then
                Exit Do
            End If
            ' For example, "2023" becomes 2024, then "2024" once Trim removes the leading space
            ' Str puts before a positive number.
            AnnoSucc = CStr(Val(AnnoCorrente) + 1)
            AnnoCorrente = Trim(Str(AnnoSucc))
            frmProgress.Refresh()
        Loop

        ' Restoring the saved note and calling rll_setfile points the session back at the archive
        ' it had before the run.
        AppState.ClientNote = NotaOriginale
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()

        myClasseConti.Frame.Text = TitoloConti
        myClasseConti.lblProgDare.Text = fm.Format(ProgDare, StringTable.GetString2(60400))
        myClasseConti.lblProgAvere.Text = fm.Format(ProgAvere, StringTable.GetString2(60400))
        myClasseConti.lblTotDare.Text = fm.Format(TotDare, StringTable.GetString2(60400))
        myClasseConti.lblTotAvere.Text = fm.Format(TotAvere, StringTable.GetString2(60400))
        myClasseConti.lblProgDiff.Text = fm.Format(ProgDare - ProgAvere, StringTable.GetString2(60400))
        myClasseConti.lblTotDiff.Text = fm.Format(TotDare - TotAvere, StringTable.GetString2(60400))
        ' Trovate counts accepted slots across all years, and Letti counts visits, including each
        ' visit that finds end of file.
        myClasseConti.lblTrovate.Text = fm.Format(Trovate, StringTable.GetString2(534858))
        myClasseConti.lblLette.Text = fm.Format(Letti, StringTable.GetString2(534858))
        frmProgress.Refresh()
        frmProgress.Close()

        ' No added row counts as failure: all areas are closed and 3 is returned even if totals
        ' were accumulated.
        If RigheAggiunte = 0 Then
            sx_CloseAll()
            GenerateLedgerReport = 3
            Exit Function
        End If

        GenerateLedgerReport = 0
        Exit Function

' All areas are closed and the result is set to 3. The progress window is closed and the
' original note put back, as the normal end does, before the function exits.
ErrorHandler:
        sx_CloseAll()
        GenerateLedgerReport = 3
        ' The message joins the error description and the error number with string 1866.
        MsgBoxOverrides.MsgBox(Err.Description & StringTable.GetString2(1866) & CStr(Err.Number), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        ' The progress window is made after the note is saved, so it shows that the note may have changed.
        If Not frmProgress Is Nothing Then frmProgress.Close() : AppState.ClientNote = NotaOriginale : AppState.ArchiveKey = AppState.ClientNote : FileSetup.rll_setfile()
        Exit Function

    End Function

End Module

End Namespace
