' Builds a two-sided balance report in the grid dgv from a table of template rows and two sets of
' account balances, then rebuilds the summary grid dgvMov. Template rows are loaded into a list of
' Record objects whose RowIndex equals their list position. Prior-period balances are added into
' each row's UnitPrice and current-period balances into its Quantity, matched through each
' account's target codes strCee1_Abb and strCee2_Abb. Totals are then rolled up and derived at
' fixed row indexes, written to the left half (columns 0-4) or right half (columns 5-9) of dgv by
' code prefix, optionally expanded with per-account detail rows, and compacted or hidden where
' empty. Accounts that matched no template row are collected and listed in a warning dialog at the
' end.
Imports QuickMastro

Namespace Filters
    Partial Module FilterPredicates

        ''' <summary>
        ''' Returns the end date string used in the column headers, which is also written back into
        ''' strDataScrittura, or a fixed resource string when a balance query reports code 3.
        ''' chkzeri only decides whether the missing-file message is shown. chkNoStacco hides the
        ''' second amount column on each side, collects detail rows and turns on row compaction.
        ''' chkAsseAff appends the account code to detail descriptions. OrigineMenu goes to the
        ''' prior-period query and to the unassigned-accounts dialog. dgv must already have at least
        ''' ten columns and rows 0 to 4, because they are addressed directly.
        ''' </summary>
        Public Function FillBalanceGrids(ByRef dgv As UC_FLEXGRID.UC_DataGridView,
        ByRef dgvMov As UC_FLEXGRID.UC_DataGridView,
        ByVal pubnZmastro As String,
        ByRef strDataScrittura As String,
        Optional ByVal chkzeri As Boolean = True,
        Optional ByVal chkNoStacco As Boolean = False,
        Optional ByVal chkAsseAff As Boolean = True,
        Optional ByVal OrigineMenu As Boolean = False
        ) As String
            Dim wcdc As String = Nothing
            Dim AppCong As String = Nothing
            Dim AppCing As String = Nothing
            Dim intRet As Short
            Dim intcol As Integer
            ' Amounts read from records 1 and 2 of the report amount table near the end. They stay
            ' 0 when that table cannot be opened, and the summary grid then shows zeros.
            Dim ScrP1, ScrP3, ScrP2, ScrP4, ScrP11, ScrP13, ScrP12, ScrP14 As Double
            Dim S As String
            ' Template rows in table order. Quantity accumulates the current-period amount and
            ' UnitPrice the prior-period amount. Both are written to the grid as AppCing and
            ' AppCong.
            Dim arrRigaStampaIntera As New List(Of Record)
            ' Per-account detail rows. They are filled only when chkNoStacco is set and are later
            ' inserted under the grid row of their target code.
            Dim arrRiga As New List(Of Record)
            ' Mode passed to every FormatFixedDoubleAlt call. It is 2 on first run and 99
            ' otherwise, and 99 also triggers the truncation of all template amounts to whole
            ' units.
            Dim intComeApertura As Integer
            Dim wconto As String = Nothing
            Dim ImportoSaldo, Avere, VdD As Decimal
            Dim wdesk As String = Nothing
            Dim arrTemp As String
            ' Decides whether the prior-period pass runs. It starts True and is cleared only when
            ' the prior-period data file is missing.
            Dim AggiungiCompetenza As Boolean = False
            Dim mrecX As Integer
            Dim strAnnoOrdineP As String
            Dim strAnnoOrdineC As String
            Dim Conta As Integer
            Dim cDataFine As String = Nothing
            ' Warning texts for accounts that matched no template row. They are stored from index
            ' 1 upward with intcol as the count, and index 0 is never used. A 1001st warning would
            ' raise IndexOutOfRangeException.
            Dim vettore(1000) As String
            ' Light grey background used for highlighted rows in both grids.
            Dim cColoreResaltaz As Color = Color.FromArgb(245, 245, 245)
            ' Sets slots 1 to 1000 to empty strings, so every slot up to intcol holds text when
            ' the warning list is built.
            For Conta = 1 To 1000
                vettore(Conta) = ""
            Next
            'Titolo conti d'ordine bilancio / impegni
            Dim cdOrdTit1 As String = ""
            Dim cdOrdTit2 As String = ""
            Dim cdOrdTit3 As String = ""
            Dim cdOrdTit4 As String = ""
            Dim cdOrdTit5 As String = ""
            Dim cdOrdTit6 As String = ""
            ' Reads one field from records 1 to 6 of the report amount table as the keys of six
            ' order accounts. If the table does not open, all six stay empty. Keys 2 to 6 are then
            ' skipped by their blank checks, while key 1 is still looked up as it is.
            If Data.BatchRunner.OpenReportAmountColumnTable("", True) Then
                Apollo.ApolloAPI.sx_Go(1)
                cdOrdTit1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410766))
                Apollo.ApolloAPI.sx_Go(2)
                cdOrdTit2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410766))
                Apollo.ApolloAPI.sx_Go(3)
                cdOrdTit3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410766))
                Apollo.ApolloAPI.sx_Go(4)
                cdOrdTit4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410766))
                Apollo.ApolloAPI.sx_Go(5)
                cdOrdTit5 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410766))
                Apollo.ApolloAPI.sx_Go(6)
                cdOrdTit6 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410766))
                Apollo.ApolloAPI.sx_Close()
            End If
            Dim FS As Integer = 9
            Dim frmProgress As ProgressDialogs.ProgressForm
            Dim ImpegniChiusura, ImpegniVarPos As Double
            Dim blnCOCO, trovataUguale As Boolean
            Dim Asse1, Asse2 As String
            Dim arrConOrd1, arrConOrd2 As List(Of classConti)
            Dim cTmpOrd1 As String
            Dim ImpegniApertura, ImpegniVariazione As Double
            Dim arrSaldi1 As Dictionary(Of String, strcFaSaldi)
            Dim contiNonIncPgForm As frm_ETS_ContiNonIncPg
            Dim arrSaldiImp1 As Dictionary(Of String, strcFaSaldi)
            ' Positions of fixed total rows in arrRigaStampaIntera, found by predicates. xi13 to
            ' xi24 use the same predicates as xi1 to xi12, so over the same unchanged list they
            ' hold the same indexes. For example, xi17 is row xi5 and xi19 is row xi7.
            Dim xi1, xi2, xi3, xi4, xi5, xi6, xi7, xi8, xi9, xi10, xi11, xi12, xi13, xi14, xi15, xi16, xi17, xi18, xi19, xi20, xi21, xi22, xi23, xi24, xi25, xi26, wxi As Integer
            Dim DiffDare, DiffAvere As Double
            Dim xi As Integer
            Dim ANNO1 As String
            Dim intRigaInizio As Integer
            ' ccRg is the first data row of dgv below the five header rows. ccRgC1 and ccRgC2 are
            ' separate write cursors for the left and right halves, so the two sides can grow at
            ' different rates.
            Dim ccRg, ccRgC1, ccRgC2 As Integer
            Dim POSI As Integer
            Dim wwb1, wwb2, wwb3, wwb4, wwb5, wwb6, wwb7, wwb8, wwb9, wwb10, wwb11, wwb12 As String
            With dgv
                ' Columns 0, 1, 5 and 6 hold codes and sort keys that later lookups read, so they
                ' are hidden rather than left empty. Columns 4 and 9 are the second amount column
                ' of each side.
                .ColHidden(0) = True
                .ColHidden(1) = True
                .ColHidden(5) = True
                .ColHidden(6) = True
                If chkNoStacco Then
                    .ColHidden(4) = True
                    .ColHidden(9) = True
                Else
                    .ColHidden(4) = False
                    .ColHidden(9) = False
                End If
            End With
            ' The progress form is modeless and updated at fixed steps. The label shows Int(Value
            ' / Maximum * 100) followed by a resource suffix. With a Maximum of 100 and a Value of
            ' 13 it shows " 13", where Str adds the leading space for the sign.
            frmProgress = New ProgressDialogs.ProgressForm()
            frmProgress.labeltop.Text = Resources2.StringTable.GetString2(1155586)
            CType(frmProgress, Form).Text = Resources2.StringTable.GetString2(1064506)
            frmProgress.ProgressBar.Value = 1
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()
            ' The previous-period number is ClientNote minus one, as text. For example, "5" gives
            ' "4", which is shorter than two characters and so gets the resource prefix. An empty
            ' ClientNote gives Val 0, so the result is -1, and that negative value is replaced by
            ' a fixed resource string.
            strAnnoOrdineP = Trim(Str(Val(SessionState.AppState.ClientNote) - 1))
            If Val(strAnnoOrdineP) < 0 Then strAnnoOrdineP = Resources2.StringTable.GetString2(598860)
            If Len(strAnnoOrdineP) < 2 Then strAnnoOrdineP = Resources2.StringTable.GetString2(1580) & strAnnoOrdineP
            strAnnoOrdineC = Trim(SessionState.AppState.CurrentFile)
            frmProgress.ProgressBar.Value = 5
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()
            ' Loads every record of the template table in record order, starting at 1 and stopping
            ' at Eof. The area is reselected on each iteration, so Go and the field reads always
            ' act on this table.
            If Data.BatchRunner.OpenSecondFileNameTable("", True) Then
                mrecX = 1
                Do
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFileNameArea) : Apollo.ApolloAPI.sx_Go(mrecX)
                    If Apollo.ApolloAPI.sx_Eof Then Exit Do
                    Dim wCodice As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                    Dim oAll As New Record
                    ' The code is padded with spaces and then cut to exactly 8 characters, so
                    ' every prefix and equality test later compares 8-character strings. For
                    ' example, "AB1" becomes "AB1" followed by five spaces, and a 10-character
                    ' code loses its last two characters.
                    oAll.Code = Mid(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034)) & Space(8), 1, 8)
                    oAll.Note = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254814)).TrimEnd
                    oAll.Unit = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254822))
                    oAll.Reference = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254838))
                    ' Quantity and UnitPrice start as Nothing. The balance passes only ever add to
                    ' them, and the later sums read them directly.
                    oAll.Quantity = Nothing
                    oAll.UnitPrice = Nothing
                    oAll.SortKey = ""
                    ' RowIndex is the list count before the Add, so it equals the record's own
                    ' position in the list. Skipped records use no position. Later code relies on
                    ' this to index arrRigaStampaIntera(xm.RowIndex) and to stop a total row from
                    ' adding itself.
                    oAll.RowIndex = arrRigaStampaIntera.Count
                    ' Records whose code starts with this resource prefix are dropped here. They
                    ' never reach the sums or the grid.
                    If Not oAll.Code.StartsWith(Resources2.StringTable.GetString2(70)) Then arrRigaStampaIntera.Add(oAll)
                    mrecX = mrecX + 1
                Loop
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFileNameArea) : Apollo.ApolloAPI.sx_Close()
            End If
            ImpegniChiusura = 0
            ImpegniVarPos = 0
            frmProgress.ProgressBar.Value = 8
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()

            AggiungiCompetenza = True
            ' The file check runs only when the previous number is not the fixed resource value
            ' and a current file name exists. In every other case AggiungiCompetenza stays True.
            If strAnnoOrdineP <> Resources2.StringTable.GetString2(45662) And Len(strAnnoOrdineC) <> 0 Then
                ' The resource suffix is appended only when it is missing, so it never appears
                ' twice. The path is then built from client code, region, current file name,
                ' report target text, previous number and a fixed ending.
                If Not strAnnoOrdineC.EndsWith(Resources2.StringTable.GetString2(37208)) Then strAnnoOrdineC = strAnnoOrdineC & Resources2.StringTable.GetString2(37208)
                arrTemp = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(strAnnoOrdineC) & SessionState.AppState.ReportTargetText & strAnnoOrdineP & Resources2.StringTable.GetString2(90252)
                If Not System.IO.File.Exists(arrTemp) Then
                    ' The message appears only when chkzeri is set, but the prior-period pass is
                    ' skipped in either case.
                    If chkzeri Then MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1155642), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    AggiungiCompetenza = False
                End If
            End If
            frmProgress.ProgressBar.Value = 10
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()

            arrConOrd1 = New List(Of classConti)
            arrConOrd2 = New List(Of classConti)
            cTmpOrd1 = ""
            If AggiungiCompetenza Then
                Dim arrSaldiImpegni As Dictionary(Of String, strcFaSaldi) = New Dictionary(Of String, strcFaSaldi)
                ' Both dates are parsed with CDate and moved back one year, so a start of
                ' 01/01/2024 gives 01/01/2023. Each date is rebuilt as day, month and year text,
                ' formatted with resource format strings and joined by a resource separator. The
                ' results are the range passed to the prior-period query.
                Dim dt1 As Date = CDate(SessionState.AppState.CurrencyCode).AddYears(-1)
                Dim de1 As Date = CDate(strDataScrittura).AddYears(-1)
                cTmpOrd1 = dt1.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & dt1.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & dt1.Year.ToString(Resources2.StringTable.GetString2(486))
                cDataFine = de1.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & de1.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & de1.Year.ToString(Resources2.StringTable.GetString2(486))
                frmProgress.Hide()
                ' Prior-period balances keyed by account, each with the debit in Amount8 and the
                ' credit in Amount9. strAnnoOrdineP selects the previous period and OrigineMenu is
                ' passed through.
                arrSaldiImpegni = ProcessRunner.BalanceReports5.GetBalancesForForm(arrConOrd1, intRet, cTmpOrd1, cDataFine, False, True, False, strAnnoOrdineP, OrigineMenu)
                frmProgress.Show()
                ' Result code 3 ends the whole method. The progress form is closed and a resource
                ' string is returned instead of a date, with dgv only partly prepared.
                If intRet = 3 Then frmProgress.Close() : Return Resources2.StringTable.GetString2(8578)
                intcol = 0
                ' Prior-period pass. Each non-zero balance is routed by its side to a target code
                ' and added into the UnitPrice of every matching template row.
                For Each oSald As strcFaSaldi In arrSaldiImpegni.Values
                    wcdc = oSald.strConto : wdesk = oSald.strDeskConto : VdD = oSald.Amount8 : Avere = oSald.Amount9
                    Asse1 = oSald.strCee1_Abb : Asse2 = oSald.strCee2_Abb
                    ' The magnitude is never negative here. A sign is applied below only for
                    ' accounts whose first character equals one of the listed resource values. For
                    ' example, a debit of 150 and a credit of 100 give 50, routed to Asse1, and
                    ' this becomes -50 if the first character matches.
                    ImportoSaldo = Math.Abs(VdD - Avere)
                    blnCOCO = False
                    If VdD <> 0 Or Avere <> 0 Then
                        Dim cbdc11 As String = Mid(wcdc, 1, 1)
                        If Not blnCOCO Then
                            If VdD - Avere <> 0 Then
                                ' Debit-heavy balances go to the first target code and
                                ' credit-heavy balances to the second. A balance whose debit
                                ' equals its credit was already skipped by the difference test
                                ' above.
                                If VdD > Avere Then
                                    wconto = Asse1
                                    If cbdc11 = Resources2.StringTable.GetString2(44972) Or cbdc11 = Resources2.StringTable.GetString2(16802) Then ImportoSaldo = -1 * ImportoSaldo
                                Else
                                    wconto = Asse2
                                    If cbdc11 = Resources2.StringTable.GetString2(46092) Or cbdc11 = Resources2.StringTable.GetString2(16796) Then ImportoSaldo = -1 * ImportoSaldo
                                End If
                                trovataUguale = False
                                ' Every template row with the same code and a blank Reference
                                ' receives the rounded amount. A code that appears twice in the
                                ' template is therefore credited in full on both rows, and rows
                                ' with a Reference are never targets.
                                For Each xm As Record In arrRigaStampaIntera
                                    If wconto = xm.Code And wconto <> "" And xm.Reference.Trim = "" Then
                                        arrRigaStampaIntera(xm.RowIndex).UnitPrice = arrRigaStampaIntera(xm.RowIndex).UnitPrice + Math.Round(ImportoSaldo, 2)
                                        trovataUguale = True
                                    End If
                                Next
                                ' An account that reached no row adds a warning and increments
                                ' intcol. Accounts whose first character equals either of the two
                                ' resource values are left out of the warnings.
                                If Not trovataUguale And Mid(wcdc, 1, 1) <> Resources2.StringTable.GetString2(16796) And Mid(wcdc, 1, 1) <> Resources2.StringTable.GetString2(16802) Then
                                    intcol = intcol + 1
                                    vettore(intcol) = Resources2.StringTable.GetString2(1155750) & strAnnoOrdineP & Resources2.StringTable.GetString2(1155884) & wcdc & Resources2.StringTable.GetString2(106850) & wdesk
                                End If
                            End If
                        End If
                    End If
                Next
                Dim arrSaldiImp2 As Dictionary(Of String, strcFaSaldi) = New Dictionary(Of String, strcFaSaldi)
                arrSaldiImp2.Clear()
                intRet = 0
                ' Order-account balances at the prior end date. Result code 3 closes all tables
                ' and shows an error, but processing continues with whatever dictionary came back.
                arrSaldiImp2 = ProcessRunner.BalanceReports5.BuildBalanceSheet(intRet, cDataFine, Resources2.StringTable.GetString2(480), False, False, True, True)
                If intRet = 3 Then Apollo.ApolloAPI.sx_CloseAll() : MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1155914), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                ' ImpegniChiusura is debit minus credit of the first order account. ImpegniVarPos
                ' adds the same difference over accounts 2 to 6 that are non-blank and present.
                ' For example, debits of 300 and 50 with credits of 100 and 0 on accounts 2 and 3
                ' give 250.
                If arrSaldiImp2.ContainsKey(cdOrdTit1) Then ImpegniChiusura = arrSaldiImp2(cdOrdTit1).Amount8 - arrSaldiImp2(cdOrdTit1).Amount9
                If cdOrdTit2.Trim <> "" Then If arrSaldiImp2.ContainsKey(cdOrdTit2) Then ImpegniVarPos = ImpegniVarPos + arrSaldiImp2(cdOrdTit2).Amount8 - arrSaldiImp2(cdOrdTit2).Amount9
                If cdOrdTit3.Trim <> "" Then If arrSaldiImp2.ContainsKey(cdOrdTit3) Then ImpegniVarPos = ImpegniVarPos + arrSaldiImp2(cdOrdTit3).Amount8 - arrSaldiImp2(cdOrdTit3).Amount9
                If cdOrdTit4.Trim <> "" Then If arrSaldiImp2.ContainsKey(cdOrdTit4) Then ImpegniVarPos = ImpegniVarPos + arrSaldiImp2(cdOrdTit4).Amount8 - arrSaldiImp2(cdOrdTit4).Amount9
                If cdOrdTit5.Trim <> "" Then If arrSaldiImp2.ContainsKey(cdOrdTit5) Then ImpegniVarPos = ImpegniVarPos + arrSaldiImp2(cdOrdTit5).Amount8 - arrSaldiImp2(cdOrdTit5).Amount9
                If cdOrdTit6.Trim <> "" Then If arrSaldiImp2.ContainsKey(cdOrdTit6) Then ImpegniVarPos = ImpegniVarPos + arrSaldiImp2(cdOrdTit6).Amount8 - arrSaldiImp2(cdOrdTit6).Amount9
            End If

            ImpegniApertura = 0
            ImpegniVariazione = 0
            S = Resources2.StringTable.GetString2(1580)
            intRet = 0
            arrSaldi1 = New Dictionary(Of String, strcFaSaldi)
            cTmpOrd1 = SessionState.AppState.CurrencyCode
            ' With pubnZmastro set, the current period ends on that date. Otherwise cDataFine is
            ' ten spaces and the query gets True as its fifth argument. In both cases the start is
            ' CurrencyCode, and code 3 ends the method as in the prior pass.
            If Trim(pubnZmastro) <> "" Then
                cTmpOrd1 = SessionState.AppState.CurrencyCode
                cDataFine = pubnZmastro
                frmProgress.Hide()
                arrSaldi1 = ProcessRunner.BalanceReports5.GetBalancesForForm(arrConOrd2, intRet, cTmpOrd1, cDataFine, False, True, False, "", False)
                frmProgress.Show()
                If intRet = 3 Then frmProgress.Close() : Return Resources2.StringTable.GetString2(8578)
            Else
                cTmpOrd1 = SessionState.AppState.CurrencyCode
                cDataFine = Space(10)
                frmProgress.Hide()
                arrSaldi1 = ProcessRunner.BalanceReports5.GetBalancesForForm(arrConOrd2, intRet, cTmpOrd1, cDataFine, True, True, False, "", False)
                frmProgress.Show()
                If intRet = 3 Then frmProgress.Close() : Return Resources2.StringTable.GetString2(8578)
            End If
            ' Whatever cDataFine holds after the query goes back to the caller through ByRef
            ' strDataScrittura. It is also used as the header date and as the return value.
            strDataScrittura = cDataFine

            contiNonIncPgForm = New frm_ETS_ContiNonIncPg
            ' ElaboraSaldi returns a count computed from arrSaldi1 and arrConOrd2. When the count
            ' is positive, the dialog is shown modally with the period in its help label. Only on
            ' confirmation does AggiungeSaldi update that same dictionary and list, before the
            ' current-period pass reads them.
            If contiNonIncPgForm.ElaboraSaldi(arrSaldi1, arrConOrd2) > 0 Then
                frmProgress.Hide()
                contiNonIncPgForm.pubIsFromMenu = OrigineMenu
                contiNonIncPgForm.lblHelp2.Text = Resources2.StringTable.GetString2(942516) & cTmpOrd1 & Resources2.StringTable.GetString2(59918) & cDataFine
                contiNonIncPgForm.ShowDialog()
                If contiNonIncPgForm.pubConferma Then contiNonIncPgForm.AggiungeSaldi(arrSaldi1, arrConOrd2)
                frmProgress.Show()
            End If

            arrSaldiImp1 = New Dictionary(Of String, strcFaSaldi)
            arrSaldiImp1.Clear()
            intRet = 0
            ' Current order-account balances, taken the same way as the prior ones, give
            ' ImpegniApertura from account 1 and ImpegniVariazione from accounts 2 to 6.
            arrSaldiImp1 = ProcessRunner.BalanceReports5.BuildBalanceSheet(intRet, cDataFine, Resources2.StringTable.GetString2(480), False, False, True, True)
            If intRet = 3 Then Apollo.ApolloAPI.sx_CloseAll() : MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1155914), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            If arrSaldiImp1.ContainsKey(cdOrdTit1) Then ImpegniApertura = arrSaldiImp1(cdOrdTit1).Amount8 - arrSaldiImp1(cdOrdTit1).Amount9
            If cdOrdTit2.Trim <> "" Then If arrSaldiImp1.ContainsKey(cdOrdTit2) Then ImpegniVariazione = ImpegniVariazione + arrSaldiImp1(cdOrdTit2).Amount8 - arrSaldiImp1(cdOrdTit2).Amount9
            If cdOrdTit3.Trim <> "" Then If arrSaldiImp1.ContainsKey(cdOrdTit3) Then ImpegniVariazione = ImpegniVariazione + arrSaldiImp1(cdOrdTit3).Amount8 - arrSaldiImp1(cdOrdTit3).Amount9
            If cdOrdTit4.Trim <> "" Then If arrSaldiImp1.ContainsKey(cdOrdTit4) Then ImpegniVariazione = ImpegniVariazione + arrSaldiImp1(cdOrdTit4).Amount8 - arrSaldiImp1(cdOrdTit4).Amount9
            If cdOrdTit5.Trim <> "" Then If arrSaldiImp1.ContainsKey(cdOrdTit5) Then ImpegniVariazione = ImpegniVariazione + arrSaldiImp1(cdOrdTit5).Amount8 - arrSaldiImp1(cdOrdTit5).Amount9
            If cdOrdTit6.Trim <> "" Then If arrSaldiImp1.ContainsKey(cdOrdTit6) Then ImpegniVariazione = ImpegniVariazione + arrSaldiImp1(cdOrdTit6).Amount8 - arrSaldiImp1(cdOrdTit6).Amount9

            ' First run formats with mode 2. Any other run uses mode 99, which also truncates
            ' amounts further down.
            If SessionState.AppState.IsFirstRun Then
                intComeApertura = 2
            Else
                intComeApertura = 99
            End If
            ' S starts as a resource string, but it is replaced here, so a run that gets this far
            ' returns the end date.
            Dim AnnoCapoStr As String = cDataFine
            S = AnnoCapoStr

            frmProgress.ProgressBar.Value = 13
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()

            ' Current-period pass, with the same routing, sign and matching rules as the prior
            ' pass. Here the amounts go into Quantity, and the warning text uses ClientNote where
            ' the prior pass used strAnnoOrdineP.
            For Each oSald As strcFaSaldi In arrSaldi1.Values
                wcdc = oSald.strConto : wdesk = oSald.strDeskConto : VdD = oSald.Amount8 : Avere = oSald.Amount9
                Asse1 = oSald.strCee1_Abb : Asse2 = oSald.strCee2_Abb
                ImportoSaldo = Math.Abs(VdD - Avere)
                blnCOCO = False
                If VdD <> 0 Or Avere <> 0 Then
                    Dim cbdc11 As String = Mid(wcdc, 1, 1)
                    If Not blnCOCO Then
                        If VdD - Avere <> 0 Then
                            If VdD > Avere Then
                                wconto = Asse1
                                If cbdc11 = Resources2.StringTable.GetString2(44972) Or cbdc11 = Resources2.StringTable.GetString2(16802) Then ImportoSaldo = -1 * ImportoSaldo
                            Else
                                wconto = Asse2
                                If cbdc11 = Resources2.StringTable.GetString2(46092) Or cbdc11 = Resources2.StringTable.GetString2(16796) Then ImportoSaldo = -1 * ImportoSaldo
                            End If
                            trovataUguale = False
                            For Each xm As Record In arrRigaStampaIntera
                                If wconto = xm.Code And wconto <> "" And xm.Reference.Trim = "" Then
                                    arrRigaStampaIntera(xm.RowIndex).Quantity = arrRigaStampaIntera(xm.RowIndex).Quantity + Math.Round(ImportoSaldo, 2)
                                    trovataUguale = True
                                End If
                            Next
                            ' With chkNoStacco, each account also becomes a detail record. Its
                            ' SortKey is the target code and its Label is the target code followed
                            ' by the account code. A record with the same account code is updated
                            ' in place, and a new record is kept only when its rounded amount is
                            ' not zero.
                            If chkNoStacco Then
                                Dim tsR As Record = arrRiga.Find(Function(r) r.Code = wcdc)
                                If tsR IsNot Nothing AndAlso tsR.RowIndex >= 0 Then
                                    arrRiga(tsR.RowIndex).Note = wdesk
                                    arrRiga(tsR.RowIndex).Quantity = Math.Round(ImportoSaldo, 2)
                                Else
                                    Dim nReg As New Record
                                    nReg.Code = wcdc
                                    nReg.SortKey = wconto
                                    nReg.Label = wconto & wcdc
                                    nReg.Note = wdesk
                                    nReg.Quantity = Math.Round(ImportoSaldo, 2)
                                    If nReg.Quantity <> 0 Then arrRiga.Add(nReg)
                                End If
                            End If
                            If Not trovataUguale And Mid(wcdc, 1, 1) <> Resources2.StringTable.GetString2(16796) And Mid(wcdc, 1, 1) <> Resources2.StringTable.GetString2(16802) Then
                                intcol = intcol + 1
                                vettore(intcol) = Resources2.StringTable.GetString2(1155972) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1155884) & wcdc & Resources2.StringTable.GetString2(106850) & wdesk
                            End If
                        End If
                    End If
                End If
            Next

            frmProgress.ProgressBar.Value = 15
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()

            ' FindIndex returns -1 when no row matches, and the direct indexing below would then
            ' throw ArgumentOutOfRangeException. The template must therefore contain a row for
            ' each predicate. The roll-up loop further down tests xi >= 0 before each use.
            xi1 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode012)
            xi2 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode022)
            xi3 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode032)
            xi4 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode042)
            xi5 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode052)
            xi6 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode062)
            xi7 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode072)
            xi8 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode082)
            xi9 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode092)
            xi10 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode102)
            xi11 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode112)
            xi12 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode122)
            ' These repeat the predicates of xi1 to xi12, so each name here points at the same row
            ' as its counterpart twelve lower. This matters in the derived-row block, where a row
            ' is overwritten under its second name.
            xi13 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode012)
            xi14 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode022)
            xi15 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode032)
            xi16 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode042)
            xi17 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode052)
            xi18 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode062)
            xi19 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode072)
            xi20 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode082)
            xi21 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode092)
            xi22 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode102)
            xi23 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode112)
            xi24 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode122)
            xi25 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode13)
            xi26 = arrRigaStampaIntera.FindIndex(AddressOf DelegateCache.Instance.MatchesCode14)

            ' Rows xi6 and xi9 are zeroed before the sums below, so their own balances do not flow
            ' into any total. Both are recomputed after the roll-up.
            arrRigaStampaIntera(xi6).Quantity = 0 : arrRigaStampaIntera(xi6).UnitPrice = 0
            arrRigaStampaIntera(xi9).Quantity = 0 : arrRigaStampaIntera(xi9).UnitPrice = 0
            ' Every row with the first prefix is summed into xi15, the same row as xi3, and every
            ' row with the second prefix into xi16, the same row as xi4. Codes that contain or
            ' start with the listed resource values are excluded. An error on one row is shown and
            ' the loop continues.
            For Each xEle As Record In arrRigaStampaIntera
                If xEle.Code.Trim <> "" Then
                    Try
                        If xEle.Code.StartsWith(Resources2.StringTable.GetString2(46)) And Not xEle.Code.Contains(Resources2.StringTable.GetString2(269418)) And Not xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156100)) Then
                            arrRigaStampaIntera(xi15).Quantity = arrRigaStampaIntera(xi15).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi15).UnitPrice = arrRigaStampaIntera(xi15).UnitPrice + xEle.UnitPrice
                        End If
                        If xEle.Code.StartsWith(Resources2.StringTable.GetString2(52)) And Not xEle.Code.Contains(Resources2.StringTable.GetString2(269418)) And Not xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156108)) Then
                            arrRigaStampaIntera(xi16).Quantity = arrRigaStampaIntera(xi16).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi16).UnitPrice = arrRigaStampaIntera(xi16).UnitPrice + xEle.UnitPrice
                        End If
                    Catch ex As Exception
                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1156116))
                    End Try
                End If
            Next

            wxi = -1
            DiffDare = 0
            DiffAvere = 0
            ' In mode 99 all amounts are cut to whole units, and the dropped fractions are summed
            ' per side. Fix truncates toward zero, so 1234.56 becomes 1234 with 0.56 added, and
            ' -10.75 becomes -10 with -0.75 added. DiffDare and DiffAvere are the left minus right
            ' fraction sums.
            If intComeApertura = 99 Then
                Dim DecDare1 As Double = 0
                Dim DecAvere1 As Double = 0
                Dim DecDare2 As Double = 0
                Dim DecAvere2 As Double = 0
                For Each xEle As Record In arrRigaStampaIntera
                    If xEle.Code.Trim <> "" Then
                        Try
                            If xEle.Code.StartsWith(Resources2.StringTable.GetString2(46)) Then
                                DecDare1 += xEle.Quantity - Fix(xEle.Quantity)
                                DecAvere1 += xEle.UnitPrice - Fix(xEle.UnitPrice)
                            End If
                            If xEle.Code.StartsWith(Resources2.StringTable.GetString2(52)) Then
                                DecDare2 += xEle.Quantity - Fix(xEle.Quantity)
                                DecAvere2 += xEle.UnitPrice - Fix(xEle.UnitPrice)
                            End If
                            xEle.Quantity = Fix(xEle.Quantity)
                            xEle.UnitPrice = Fix(xEle.UnitPrice)
                            xEle.Discount = Fix(xEle.Discount)
                        Catch ex As Exception
                            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1156116))
                        End Try
                    End If
                Next
                DiffDare = DecDare1 - DecDare2
                DiffAvere = DecAvere1 - DecAvere2
            End If

            'scarico sintetico su raccordo
            xi = 0
            ' Roll-up: each row whose code starts with a group's resource prefix is added into
            ' that group's total row. The RowIndex test stops a total from adding itself. Because
            ' xi14 is row xi2 and xi22 is row xi10, those two rows each collect two prefix groups.
            ' xi21 is row xi9.
            For Each xEle As Record In arrRigaStampaIntera
                If xEle.Code.Trim <> "" Then
                    Try
                        xi = xi1
                        If xi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156152)) And Not (xEle.RowIndex = xi) Then
                            arrRigaStampaIntera(xi).Quantity = arrRigaStampaIntera(xi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi).UnitPrice = arrRigaStampaIntera(xi).UnitPrice + xEle.UnitPrice
                        End If
                        xi = xi2
                        If xi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156162)) And Not (xEle.RowIndex = xi) Then
                            arrRigaStampaIntera(xi).Quantity = arrRigaStampaIntera(xi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi).UnitPrice = arrRigaStampaIntera(xi).UnitPrice + xEle.UnitPrice
                        End If
                        xi = xi3
                        If xi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156172)) And Not (xEle.RowIndex = xi) Then
                            arrRigaStampaIntera(xi).Quantity = arrRigaStampaIntera(xi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi).UnitPrice = arrRigaStampaIntera(xi).UnitPrice + xEle.UnitPrice
                        End If
                        xi = xi4
                        If xi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156182)) And Not (xEle.RowIndex = xi) Then
                            arrRigaStampaIntera(xi).Quantity = arrRigaStampaIntera(xi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi).UnitPrice = arrRigaStampaIntera(xi).UnitPrice + xEle.UnitPrice
                        End If
                        xi = xi5
                        If xi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156192)) And Not (xEle.RowIndex = xi) Then
                            arrRigaStampaIntera(xi).Quantity = arrRigaStampaIntera(xi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi).UnitPrice = arrRigaStampaIntera(xi).UnitPrice + xEle.UnitPrice
                        End If
                        xi = xi21
                        If xi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156202)) And Not (xEle.RowIndex = xi) Then
                            arrRigaStampaIntera(xi).Quantity = arrRigaStampaIntera(xi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi).UnitPrice = arrRigaStampaIntera(xi).UnitPrice + xEle.UnitPrice
                        End If
                        wxi = xi7
                        If wxi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156212)) And Not (xEle.RowIndex = wxi) Then
                            arrRigaStampaIntera(wxi).Quantity = arrRigaStampaIntera(wxi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(wxi).UnitPrice = arrRigaStampaIntera(wxi).UnitPrice + xEle.UnitPrice
                        End If
                        wxi = xi8
                        If wxi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156222)) And Not (xEle.RowIndex = wxi) Then
                            arrRigaStampaIntera(wxi).Quantity = arrRigaStampaIntera(wxi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(wxi).UnitPrice = arrRigaStampaIntera(wxi).UnitPrice + xEle.UnitPrice
                        End If
                        wxi = xi10
                        If wxi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156232)) And Not (xEle.RowIndex = wxi) Then
                            arrRigaStampaIntera(wxi).Quantity = arrRigaStampaIntera(wxi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(wxi).UnitPrice = arrRigaStampaIntera(wxi).UnitPrice + xEle.UnitPrice
                        End If
                        wxi = xi12
                        If wxi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156242)) And Not (xEle.RowIndex = wxi) Then
                            arrRigaStampaIntera(wxi).Quantity = arrRigaStampaIntera(wxi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(wxi).UnitPrice = arrRigaStampaIntera(wxi).UnitPrice + xEle.UnitPrice
                        End If
                        wxi = xi14
                        If wxi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156252)) And Not (xEle.RowIndex = wxi) Then
                            arrRigaStampaIntera(wxi).Quantity = arrRigaStampaIntera(wxi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(wxi).UnitPrice = arrRigaStampaIntera(wxi).UnitPrice + xEle.UnitPrice
                        End If
                        xi = xi22
                        If xi >= 0 And xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156262)) And Not (xEle.RowIndex = xi) Then
                            arrRigaStampaIntera(xi).Quantity = arrRigaStampaIntera(xi).Quantity + xEle.Quantity
                            arrRigaStampaIntera(xi).UnitPrice = arrRigaStampaIntera(xi).UnitPrice + xEle.UnitPrice
                        End If
                    Catch ex As Exception
                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1156116))
                    End Try
                End If
            Next
            ' Derived rows, computed in a fixed order. xi6 is xi7 minus xi1, for example 500 - 300
            ' = 200. It is computed before xi13, the same row as xi1, is overwritten with xi12
            ' minus xi4. Likewise xi11 is written from xi3 and later replaced through xi23.
            ' Reordering these lines changes the results.
            arrRigaStampaIntera(xi6).Quantity = arrRigaStampaIntera(xi7).Quantity - arrRigaStampaIntera(xi1).Quantity
            arrRigaStampaIntera(xi6).UnitPrice = arrRigaStampaIntera(xi7).UnitPrice - arrRigaStampaIntera(xi1).UnitPrice
            arrRigaStampaIntera(xi9).Quantity = arrRigaStampaIntera(xi8).Quantity - arrRigaStampaIntera(xi2).Quantity
            arrRigaStampaIntera(xi9).UnitPrice = arrRigaStampaIntera(xi8).UnitPrice - arrRigaStampaIntera(xi2).UnitPrice
            arrRigaStampaIntera(xi11).Quantity = arrRigaStampaIntera(xi10).Quantity - arrRigaStampaIntera(xi3).Quantity
            arrRigaStampaIntera(xi11).UnitPrice = arrRigaStampaIntera(xi10).UnitPrice - arrRigaStampaIntera(xi3).UnitPrice
            arrRigaStampaIntera(xi13).Quantity = arrRigaStampaIntera(xi12).Quantity - arrRigaStampaIntera(xi4).Quantity
            arrRigaStampaIntera(xi13).UnitPrice = arrRigaStampaIntera(xi12).UnitPrice - arrRigaStampaIntera(xi4).UnitPrice
            ' xi17 is row xi5, set to row xi4 minus row xi3. With 900 and 600 it becomes 300.
            arrRigaStampaIntera(xi17).Quantity = arrRigaStampaIntera(xi16).Quantity - arrRigaStampaIntera(xi15).Quantity
            arrRigaStampaIntera(xi17).UnitPrice = arrRigaStampaIntera(xi16).UnitPrice - arrRigaStampaIntera(xi15).UnitPrice
            ' xi19 is row xi7, and it is overwritten here after xi6 has already read its old
            ' value. Continuing the example, 300 minus xi6 at 200 leaves 100.
            arrRigaStampaIntera(xi19).Quantity = arrRigaStampaIntera(xi17).Quantity - arrRigaStampaIntera(xi18).Quantity
            arrRigaStampaIntera(xi19).UnitPrice = arrRigaStampaIntera(xi17).UnitPrice - arrRigaStampaIntera(xi18).UnitPrice
            ' xi23 is row xi11, overwritten with row xi10 minus row xi9.
            arrRigaStampaIntera(xi23).Quantity = arrRigaStampaIntera(xi22).Quantity - arrRigaStampaIntera(xi21).Quantity
            arrRigaStampaIntera(xi23).UnitPrice = arrRigaStampaIntera(xi22).UnitPrice - arrRigaStampaIntera(xi21).UnitPrice
            ' xi24 is row xi12, overwritten only after xi13 read it. xi25 and xi26 use their own
            ' predicates, and xi26 is the sum. For example, xi19 at 100 and xi23 at 40 give 140.
            arrRigaStampaIntera(xi24).Quantity = arrRigaStampaIntera(xi19).Quantity
            arrRigaStampaIntera(xi24).UnitPrice = arrRigaStampaIntera(xi19).UnitPrice
            arrRigaStampaIntera(xi25).Quantity = arrRigaStampaIntera(xi23).Quantity
            arrRigaStampaIntera(xi25).UnitPrice = arrRigaStampaIntera(xi23).UnitPrice
            arrRigaStampaIntera(xi26).Quantity = arrRigaStampaIntera(xi19).Quantity + arrRigaStampaIntera(xi23).Quantity
            arrRigaStampaIntera(xi26).UnitPrice = arrRigaStampaIntera(xi19).UnitPrice + arrRigaStampaIntera(xi23).UnitPrice

            ' The previous year suffix is characters 9 and 10 of CurrencySymbol minus one. For
            ' example, "24" there gives 23, formatted with a resource format string.
            ANNO1 = (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(Resources2.StringTable.GetString2(498))
            frmProgress.ProgressBar.Value = 17
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()

            ' Rows 0 to 4 are fixed headers: title, period line, two column-caption rows and a
            ' spacer. Both amount pairs show the end date and the first eight characters of
            ' CurrencySymbol followed by ANNO1.
            intRigaInizio = 0
            With dgv
                .TextMatrix(intRigaInizio, 2) = Resources2.StringTable.GetString2(253760)
                .TextMatrix(intRigaInizio + 1, 2) = Resources2.StringTable.GetString2(671020) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(533510) & AnnoCapoStr
                .CellAlign(intRigaInizio, 0, intRigaInizio + 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
                .CellFont(intRigaInizio, 2, intRigaInizio + 1, 4, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
                .TextMatrix(intRigaInizio + 2, 3) = Resources2.StringTable.GetString2(1156272)
                .TextMatrix(intRigaInizio + 2, 4) = Resources2.StringTable.GetString2(1156272)
                .TextMatrix(intRigaInizio + 2, 8) = Resources2.StringTable.GetString2(1156272)
                .TextMatrix(intRigaInizio + 2, 9) = Resources2.StringTable.GetString2(1156272)
                .CellFont(intRigaInizio + 2, 2, intRigaInizio + 2, 9, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Regular
                .TextMatrix(intRigaInizio + 3, 3) = AnnoCapoStr
                .TextMatrix(intRigaInizio + 3, 4) = Mid(SessionState.AppState.CurrencySymbol, 1, 8) & ANNO1
                .TextMatrix(intRigaInizio + 3, 8) = AnnoCapoStr
                .TextMatrix(intRigaInizio + 3, 9) = Mid(SessionState.AppState.CurrencySymbol, 1, 8) & ANNO1
                .CellFont(intRigaInizio + 3, 2, intRigaInizio + 3, .Cols - 1, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
                .TextMatrix(intRigaInizio + 4, 4) = Resources2.StringTable.GetString2(480)
            End With
            ' Data starts at row 5 on both sides. Each cursor advances only when its half receives
            ' a row.
            ccRg = intRigaInizio + 5
            ccRgC1 = ccRg
            ccRgC2 = ccRg
            For Each xEle As Record In arrRigaStampaIntera
                'scrittura dei dati
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(CDbl(xEle.Quantity), AppCing, 15, CShort(intComeApertura))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(CDbl(xEle.UnitPrice), AppCong, 15, CShort(intComeApertura))
                ' At most one row is added per record. The two-line branch below checks separately
                ' for its second row.
                If ccRgC2 > dgv.RowCount - 1 Or ccRgC1 > dgv.RowCount - 1 Then dgv.AddItem(Resources2.StringTable.GetString2(480), -1)
                ' Rows with this prefix go to the left half with blank amounts. Three sub-prefixes
                ' instead show order-account values. The first shows ImpegniApertura +
                ' ImpegniVariazione against ImpegniChiusura + ImpegniVarPos, so 1000 and -200 give
                ' 800 in the current column. The other two show the opening and variation parts
                ' separately.
                If xEle.Code.StartsWith(Resources2.StringTable.GetString2(64)) Then
                    AppCong = Resources2.StringTable.GetString2(480) : AppCing = Resources2.StringTable.GetString2(480)
                    If xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156306)) Then
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(ImpegniApertura + ImpegniVariazione, AppCing, 15, CShort(intComeApertura))
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(ImpegniChiusura + ImpegniVarPos, AppCong, 15, CShort(intComeApertura))
                    End If
                    If xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156326)) Then
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(ImpegniApertura, AppCing, 15, CShort(intComeApertura))
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(ImpegniChiusura, AppCong, 15, CShort(intComeApertura))
                    End If
                    If xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156346)) Then
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(ImpegniVariazione, AppCing, 15, CShort(intComeApertura))
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(ImpegniVarPos, AppCong, 15, CShort(intComeApertura))
                    End If
                    dgv.TextMatrix(ccRgC1, 0) = xEle.Code : dgv.TextMatrix(ccRgC1, 1) = xEle.SortKey : dgv.TextMatrix(ccRgC1, 2) = xEle.Note
                    dgv.TextMatrix(ccRgC1, 3) = AppCing : dgv.TextMatrix(ccRgC1, 4) = AppCong
                    ' A row with a description whose Unit equals the resource value is bold. It
                    ' also gets the grey background when its upper-cased description contains the
                    ' resource text.
                    If xEle.Unit = Resources2.StringTable.GetString2(16796) And xEle.Note.Trim <> "" Then
                        If xEle.Note.ToUpper.Contains(Resources2.StringTable.GetString2(110704)) Then dgv.CellBack(ccRgC1, 2, ccRgC1, 4) = cColoreResaltaz
                        dgv.CellFont(ccRgC1, 2, ccRgC1, 4, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    End If
                    ccRgC1 = ccRgC1 + 1
                End If
                ' Rows with this prefix fill the right half and advance only the right cursor.
                If xEle.Code.StartsWith(Resources2.StringTable.GetString2(52)) Then
                    dgv.TextMatrix(ccRgC2, 5) = xEle.Code : dgv.TextMatrix(ccRgC2, 6) = xEle.SortKey : dgv.TextMatrix(ccRgC2, 7) = xEle.Note
                    dgv.TextMatrix(ccRgC2, 8) = AppCing : dgv.TextMatrix(ccRgC2, 9) = AppCong
                    If xEle.Unit = Resources2.StringTable.GetString2(16796) And xEle.Note.Trim <> "" Then
                        If xEle.Note.ToUpper.Contains(Resources2.StringTable.GetString2(110704)) Then dgv.CellBack(ccRgC2, 7, ccRgC2, 9) = cColoreResaltaz
                        dgv.CellFont(ccRgC2, 7, ccRgC2, 9, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    End If
                    ccRgC2 = ccRgC2 + 1
                End If
                ' Rows with these prefixes fill the left half and advance only the left cursor.
                ' The bold rule here applies even when the description is blank.
                If xEle.Code.StartsWith(Resources2.StringTable.GetString2(46)) Or xEle.Code.StartsWith(Resources2.StringTable.GetString2(70)) Then
                    dgv.TextMatrix(ccRgC1, 0) = xEle.Code : dgv.TextMatrix(ccRgC1, 1) = xEle.SortKey : dgv.TextMatrix(ccRgC1, 2) = xEle.Note
                    dgv.TextMatrix(ccRgC1, 3) = AppCing : dgv.TextMatrix(ccRgC1, 4) = AppCong
                    If xEle.Unit = Resources2.StringTable.GetString2(16796) Then
                        If xEle.Note.ToUpper.Contains(Resources2.StringTable.GetString2(110704)) Then dgv.CellBack(ccRgC1, 2, ccRgC1, 4) = cColoreResaltaz
                        dgv.CellFont(ccRgC1, 2, ccRgC1, 4, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    End If
                    ccRgC1 = ccRgC1 + 1
                End If
                ' These rows take two left-hand lines that repeat the code and description, with a
                ' fixed text in column 1. Both cursors jump by two, so the halves stay on the same
                ' lines.
                If xEle.Code.StartsWith(Resources2.StringTable.GetString2(1156366)) Then
                    If ccRgC1 + 1 > dgv.RowCount - 1 Then dgv.AddItem(Resources2.StringTable.GetString2(480), -1)
                    dgv.TextMatrix(ccRgC1, 0) = xEle.Code : dgv.TextMatrix(ccRgC1, 1) = Resources2.StringTable.GetString2(1156386) : dgv.TextMatrix(ccRgC1, 2) = xEle.Note
                    dgv.TextMatrix(ccRgC1 + 1, 0) = xEle.Code : dgv.TextMatrix(ccRgC1 + 1, 1) = Resources2.StringTable.GetString2(1156386) : dgv.TextMatrix(ccRgC1 + 1, 2) = xEle.Note
                    ccRgC2 = ccRgC2 + 2 : ccRgC1 = ccRgC1 + 2
                End If
                ' Right-half rows that also advance the left cursor. This leaves an empty left
                ' cell beside them, which keeps the two sides aligned.
                If xEle.Code.StartsWith(Resources2.StringTable.GetString2(58)) Then
                    dgv.TextMatrix(ccRgC2, 5) = xEle.Code : dgv.TextMatrix(ccRgC2, 6) = xEle.SortKey : dgv.TextMatrix(ccRgC2, 7) = xEle.Note
                    dgv.TextMatrix(ccRgC2, 8) = AppCing : dgv.TextMatrix(ccRgC2, 9) = AppCong
                    If xEle.Unit = Resources2.StringTable.GetString2(16796) Then dgv.CellFont(ccRgC2, 7, ccRgC2, 9, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    ccRgC2 = ccRgC2 + 1 : ccRgC1 = ccRgC1 + 1
                End If
                ' Right-half rows that are always highlighted and bold, whatever their Unit.
                If xEle.Code.StartsWith(Resources2.StringTable.GetString2(112)) Then
                    dgv.TextMatrix(ccRgC2, 5) = xEle.Code : dgv.TextMatrix(ccRgC2, 6) = xEle.SortKey : dgv.TextMatrix(ccRgC2, 7) = xEle.Note
                    dgv.TextMatrix(ccRgC2, 8) = AppCing : dgv.TextMatrix(ccRgC2, 9) = AppCong
                    dgv.CellBack(ccRgC2, 7, ccRgC2, 9) = cColoreResaltaz
                    dgv.CellFont(ccRgC2, 7, ccRgC2, 9, CInt(CType(dgv, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    ccRgC2 = ccRgC2 + 1
                End If
            Next

            ' Each call passes the grid, two codes and a 0 or 1 flag, in a fixed order. They run
            ' after all template rows are written and before detail rows are inserted, so the
            ' FindRow lookups below see the grid as these calls leave it.
            MoveRowRange(dgv, Resources2.StringTable.GetString2(1156402), Resources2.StringTable.GetString2(1156422), 1)
            MoveRowRange(dgv, Resources2.StringTable.GetString2(1156442), Resources2.StringTable.GetString2(1156462), 1)
            MoveRowRange(dgv, Resources2.StringTable.GetString2(1156482), Resources2.StringTable.GetString2(1156502), 1)
            MoveRowRange(dgv, Resources2.StringTable.GetString2(1156522), Resources2.StringTable.GetString2(1156542), 1)
            MoveRowRange(dgv, Resources2.StringTable.GetString2(1156562), Resources2.StringTable.GetString2(1156582), 0)
            MoveRowRange(dgv, Resources2.StringTable.GetString2(1156366), Resources2.StringTable.GetString2(1156602), 0)
            MoveRowRange(dgv, Resources2.StringTable.GetString2(1156622), Resources2.StringTable.GetString2(1156642), 1)

            ' Sorting uses Record's own comparison, which sets the order in which detail rows are
            ' inserted under each parent.
            arrRiga.Sort()
            'inserimento raggruppamenti
            With dgv
                Dim NumRaggr As Integer
                For Each xEle As Record In arrRiga
                    Dim scx As String = xEle.SortKey.Trim
                    ' Only detail records with a target code and a non-zero amount are placed.
                    ' NumRaggr selects the half: 0 for left and 5 for right. An unknown prefix
                    ' also falls back to 0.
                    If scx <> "" And xEle.Quantity <> 0 Then
                        NumRaggr = 0
                        If scx.StartsWith(Resources2.StringTable.GetString2(46)) Then NumRaggr = 0
                        If scx.StartsWith(Resources2.StringTable.GetString2(52)) Then NumRaggr = 5
                        ' Looks for the target code in the sort key column of the chosen half.
                        ' POSI > 0 rules out a failed search and header row 0, and the detail goes
                        ' on the line below the parent.
                        POSI = .FindRow(scx, -1, NumRaggr, True, True)
                        If POSI > 0 Then
                            Dim vv As String = .TextMatrix(POSI, NumRaggr + 2)
                            ' The indent is the parent description's leading spaces plus two. For
                            ' example, three leading spaces give bb = 5, which StrDup fills with
                            ' the first character of the resource string.
                            Dim bb As Integer = vv.Length - vv.TrimStart.Length
                            bb = bb + 2
                            POSI = POSI + 1
                            Dim avd1i As String = .TextMatrix(POSI, 1)
                            Dim avd2i As String = .TextMatrix(POSI, 6)
                            Dim avd1e As String = .TextMatrix(POSI, 2)
                            Dim avd2e As String = .TextMatrix(POSI, 7)
                            ' A row is inserted below the parent only when that half's description
                            ' there is already used. A blank description cell on that line is
                            ' reused as it is.
                            If NumRaggr = 0 And Trim(avd1e) <> "" Then .AddItem(Resources2.StringTable.GetString2(480), POSI)
                            If NumRaggr = 5 And Trim(avd2e) <> "" Then .AddItem(Resources2.StringTable.GetString2(480), POSI)
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(CDbl(xEle.Quantity), AppCing, 15, CShort(intComeApertura))
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDoubleAlt(CDbl(xEle.UnitPrice), AppCong, 15, CShort(intComeApertura))
                            .TextMatrix(POSI, NumRaggr) = xEle.SortKey
                            .TextMatrix(POSI, NumRaggr + 1) = xEle.Code
                            Dim tN As String = ""
                            ' With chkAsseAff, the account code is appended to the description
                            ' between two resource strings.
                            If chkAsseAff Then tN = Resources2.StringTable.GetString2(240368) & xEle.Code & Resources2.StringTable.GetString2(270582)
                            .TextMatrix(POSI, NumRaggr + 2) = StrDup(bb, Resources2.StringTable.GetString2(480)) & xEle.Note.TrimEnd & tN
                            .TextMatrix(POSI, NumRaggr + 3) = AppCing
                            .TextMatrix(POSI, NumRaggr + 4) = AppCong
                            ' With chkNoStacco, a detail that has both key columns filled is shown
                            ' in slate grey at size 8.
                            If chkNoStacco Then
                                If Trim(.TextMatrix(POSI, NumRaggr + 0)) <> "" And Trim(.TextMatrix(POSI, NumRaggr + 1)) <> "" Then
                                    .CellFore(POSI, NumRaggr + 2, POSI, NumRaggr + 4) = System.Drawing.Color.SlateGray
                                    .CellFont(POSI, NumRaggr + 2, POSI, NumRaggr + 4, 8) = FontStyle.Regular
                                End If
                            End If
                        End If
                    End If
                Next

                ' With chkNoStacco, a left entry below a blank line is moved up one line, together
                ' with its cell styles. Passes repeat from the top until one makes no move. The
                ' right half is then compacted the same way over columns 5 to 9.
                If chkNoStacco Then
                    'toglie cc senza raggruppamento e sotto di esso quelli con raggruppamento
                    Dim ok1 As Boolean
do_over1:
                    ok1 = False
                    ' The scan stops at RowCount - 2 because row d + 1 is read. A move needs all
                    ' three key cells of the lower line filled and all three of the upper line
                    ' blank.
                    For d As Integer = ccRg To .RowCount - 2
                        'cerco e tolgo valori
                        Dim bbX As String = .TextMatrix(d, 0).Trim
                        Dim bbY As String = .TextMatrix(d, 1).Trim
                        Dim bbZ As String = .TextMatrix(d, 2).Trim : Dim bbA As String = .TextMatrix(d + 1, 0).Trim
                        Dim bbB As String = .TextMatrix(d + 1, 1).Trim : Dim bbC As String = .TextMatrix(d + 1, 2).Trim
                        If bbA <> "" And bbB <> "" And bbC <> "" And (bbX = "" And bbY = "" And bbZ = "") Then
                            ' The text of all five cells moves up. Each style goes with its text
                            ' and the vacated cell loses its style. Style errors are ignored, and
                            ' the lower cell is then filled with the resource value.
                            For c As Integer = 0 To 4
                                .TextMatrix(d, c) = .TextMatrix(d + 1, c)
                                Try
                                    Dim Style1 As DataGridViewCellStyle = CType(dgv, DataGridView).Rows(d + 1).Cells(c).Style
                                    CType(dgv, DataGridView).Rows(d).Cells(c).Style = Style1
                                    CType(dgv, DataGridView).Rows(d + 1).Cells(c).Style = Nothing
                                Catch exCedc As Exception
                                End Try
                                .TextMatrix(d + 1, c) = Resources2.StringTable.GetString2(480)
                            Next
                            .CellFore(d, 0, d, 4) = System.Drawing.Color.SlateGray
                            .CellFont(d, 0, d, 4, 8) = FontStyle.Regular
                            ok1 = True
                        End If
                    Next
                    ' A pass that moved anything restarts the scan. Each move lifts an entry by
                    ' one line, so the passes end once no filled entry sits under a blank line.
                    If ok1 = True Then GoTo do_over1
                    Dim ok2 As Boolean
do_over2:
                    ok2 = False
                    ' Right-half compaction over columns 5 to 9, with the same conditions and
                    ' restart as the left half.
                    For d As Integer = ccRg To .RowCount - 2
                        'cerco e tolgo valori
                        Dim bbX As String = .TextMatrix(d, 5).Trim
                        Dim bbY As String = .TextMatrix(d, 6).Trim
                        Dim bbZ As String = .TextMatrix(d, 7).Trim : Dim bbA As String = .TextMatrix(d + 1, 5).Trim
                        Dim bbB As String = .TextMatrix(d + 1, 6).Trim : Dim bbC As String = .TextMatrix(d + 1, 7).Trim
                        If bbA <> "" And bbB <> "" And bbC <> "" And (bbX = "" And bbY = "" And bbZ = "") Then
                            For c As Integer = 5 To 9
                                .TextMatrix(d, c) = .TextMatrix(d + 1, c) : .TextMatrix(d + 1, c) = Resources2.StringTable.GetString2(480)
                                Dim Style1 As DataGridViewCellStyle = CType(dgv, DataGridView).Rows(d + 1).Cells(c).Style
                                CType(dgv, DataGridView).Rows(d).Cells(c).Style = Style1
                                CType(dgv, DataGridView).Rows(d + 1).Cells(c).Style = Nothing
                            Next
                            .CellFore(d, 5, d, 9) = System.Drawing.Color.SlateGray
                            .CellFont(d, 5, d, 9, 8) = FontStyle.Regular
                            ok2 = True
                        End If
                    Next
                    If ok2 = True Then GoTo do_over2
                End If
            End With

            With dgv
                ' Hides unused data rows from row 5 to the last row. The rows are hidden, not
                ' removed, so indexes stay valid.
                For d As Integer = ccRg To .RowCount - 1
                    If chkNoStacco Then
                        'nasconde le righe vuote
                        Dim mAvd11 As String = Trim(.TextMatrix(d, 0))
                        Dim mAvd12 As String = Trim(.TextMatrix(d, 1))
                        Dim mAvd13 As String = Trim(.TextMatrix(d, 2))
                        Dim mAvd21 As String = Trim(.TextMatrix(d, 5))
                        Dim mAvd22 As String = Trim(.TextMatrix(d, 6))
                        Dim mAvd23 As String = Trim(.TextMatrix(d, 7))
                        ' With chkNoStacco, a row is hidden when both halves have a blank sort key
                        ' and description, and a code that is blank or equals the resource value.
                        If (mAvd11 = Resources2.StringTable.GetString2(684) Or mAvd11 = "") And mAvd12 = "" And mAvd13 = "" And (mAvd21 = "" Or mAvd21 = Resources2.StringTable.GetString2(684)) And mAvd22 = "" And mAvd23 = "" Then .RowHidden(d) = True
                    Else
                        ' Otherwise a row is hidden only when both code columns are blank,
                        ' whatever else it holds.
                        If Trim(.TextMatrix(d, 0)) = "" And Trim(.TextMatrix(d, 5)) = "" Then .RowHidden(d) = True
                    End If
                Next
            End With

            ' Reads four amount fields from record 1 and from record 2 of the report amount table,
            ' then closes it.
            If Data.BatchRunner.OpenReportAmountColumnTable("", True) Then
                Apollo.ApolloAPI.sx_Go(1)
                ScrP1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776202))
                ScrP2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776244))
                ScrP11 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776222))
                ScrP12 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776262))
                Apollo.ApolloAPI.sx_Go(2)
                ScrP3 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776202))
                ScrP4 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776244))
                ScrP13 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776222))
                ScrP14 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(776262))
                Apollo.ApolloAPI.sx_Close()
            End If
            ' Each amount is formatted with two decimals. wwb9 to wwb12 are the field-by-field
            ' sums of the two records, so 1000.5 and 250 give 1250.5 before formatting.
            wwb1 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP2), 2)
            wwb2 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP4), 2)
            wwb3 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP12), 2)
            wwb4 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP14), 2)
            wwb5 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP1), 2)
            wwb6 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP3), 2)
            wwb7 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP11), 2)
            wwb8 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP13), 2)
            wwb9 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP1 + ScrP3), 2)
            wwb10 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP2 + ScrP4), 2)
            wwb11 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP11 + ScrP13), 2)
            wwb12 = Formatting.AmountFormatter.FormatDecimal(CDec(ScrP12 + ScrP14), 2)

            ' dgvMov is rebuilt from scratch as seven columns, with column 0 hidden. Columns 1 and
            ' 4 hold left-aligned text, and columns 2-3 and 5-6 hold right-aligned amounts.
            With dgvMov
                FS = 9
                .IsNewTable = True
                .ColumnCount = 7
                .RowCount = 0
                .SetGridStyle = 2
                CType(dgvMov, DataGridView).DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS, FontStyle.Regular)
                .ColWidth(0) = 30 : .ColWidth(1) = 400 : .ColWidth(2) = 90 : .ColWidth(3) = 90 : .ColWidth(4) = 400 : .ColWidth(5) = 90 : .ColWidth(6) = 90
                .ColHidden(0) = True
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                For Conta = 2 To 3 : .ColAlignment(Conta) = DataGridViewContentAlignment.MiddleRight : Next
                For Conta = 5 To 6 : .ColAlignment(Conta) = DataGridViewContentAlignment.MiddleRight : Next
                ' The first row is a bold title, followed by a blank row.
                .AddItem(Resources2.StringTable.GetString2(1156678), -1)
                .CellFont(0, 0, 0, 6, FS) = FontStyle.Bold
                .AddItem("", -1)
                ' The caption row repeats the end date and the previous-year label for both sides,
                ' joined by the resource separator. It is highlighted and bold.
                .AddItem(Resources2.StringTable.GetString2(1156738) & AnnoCapoStr & Resources2.StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & ANNO1 & Resources2.StringTable.GetString2(1156780) & AnnoCapoStr & Resources2.StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & ANNO1, -1)
                .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = cColoreResaltaz
                .CellFont(.RowCount - 1, 0, .RowCount - 1, 6, FS) = FontStyle.Bold
                ' The summary rows show record 1, then record 2, then their sums. Each row pairs
                ' the ScrP1/ScrP11 fields with the ScrP2/ScrP12 fields, and the totals row is
                ' highlighted with right-aligned labels.
                .AddItem(Resources2.StringTable.GetString2(1156826) & wwb5 & Resources2.StringTable.GetString2(11550) & wwb7 & Resources2.StringTable.GetString2(1156908) & wwb1 & Resources2.StringTable.GetString2(11550) & wwb3, -1)
                .AddItem(Resources2.StringTable.GetString2(1156988) & wwb6 & Resources2.StringTable.GetString2(11550) & wwb8 & Resources2.StringTable.GetString2(1157042) & wwb2 & Resources2.StringTable.GetString2(11550) & wwb4, -1)
                .AddItem(Resources2.StringTable.GetString2(1157094) & wwb9 & Resources2.StringTable.GetString2(11550) & wwb11 & Resources2.StringTable.GetString2(538254) & wwb10 & Resources2.StringTable.GetString2(11550) & wwb12, -1)
                .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = cColoreResaltaz
                .CellFont(.RowCount - 1, 0, .RowCount - 1, 6, FS) = FontStyle.Bold
                .CellAlign(.RowCount - 1, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight
                .CellAlign(.RowCount - 1, 4, .RowCount - 1, 4) = DataGridViewContentAlignment.MiddleRight
                ' Four spacer rows are followed by three fixed text rows.
                .AddItem(Resources2.StringTable.GetString2(480), -1)
                .AddItem(Resources2.StringTable.GetString2(480), -1)
                .AddItem(Resources2.StringTable.GetString2(480), -1)
                .AddItem(Resources2.StringTable.GetString2(480), -1)
                .AddItem(Resources2.StringTable.GetString2(1157116), -1)
                .AddItem(Resources2.StringTable.GetString2(1157230), -1)
                .AddItem(Resources2.StringTable.GetString2(1157336), -1)
            End With

            frmProgress.ProgressBar.Value = 19
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            frmProgress.Show()
            frmProgress.Refresh()

            ' Every table is closed and the progress form is closed before any warning dialog
            ' opens.
            Apollo.ApolloAPI.sx_CloseAll()
            frmProgress.Close()
            ' Shown only when at least one account matched no template row. The dialog lists fixed
            ' header lines, each warning from 1 to intcol, then fixed explanatory lines, and waits
            ' modally.
            If intcol > 0 Then
                Dim frmAvvisi As New MessageLists.MessageListForm()
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1157396), "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
                For Conta = 1 To intcol
                    frmAvvisi.AddGridRow(vettore(Conta), "", False)
                Next
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1157462), "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1157568), "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1157664), "", False)
                frmAvvisi.AddGridRow("", "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1157766), "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1157962), "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1158210), "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
                frmAvvisi.AddGridRow("", "", False)
                frmAvvisi.AddGridRow(Resources2.StringTable.GetString2(1158438), "", False)
                frmAvvisi.AddGridRow("", "", False)
                frmAvvisi.ShowDialog()
            End If

            ' Returns the end date taken from cDataFine. The code-3 exits returned earlier with a
            ' resource string.
            Return S

        End Function

    End Module
End Namespace
