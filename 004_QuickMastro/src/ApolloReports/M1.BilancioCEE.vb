' Builds a balance report into a grid from two tables of report lines held in the arrays Bilancio
' and bilancio1, filling them from an account file that is read twice. The first pass fills column
' 4 and the detail value field 1283452. BuildBalanceSheet then runs, and the second pass fills
' column 3 and detail field 599944. Each account with a nonzero balance is routed by its first
' character and a type flag to one of two 8-character line codes, with its sign flipped for some
' code prefixes, and it also leaves a detail row in the ReportExtraColumnRArea work table. After
' routing, fixed lines receive balancing differences, rounding remainders and totals, and header
' lines that have a level get the sum of their posting lines. Up to three sections of lines plus
' detail rows are then added to the grid, and any unmatched accounts are listed in a dialog.
Imports System.IO
Imports Apollo
Imports Microsoft.VisualBasic.CompilerServices
Imports QuickMastro

Namespace ApolloReports
    ''' <summary>
    ''' Holds the single report routine; all of its state lives in locals, so each call starts from
    ''' empty arrays and a freshly emptied work table.
    ''' </summary>
    Module ReportGenerator
        ''' <summary>
        ''' The result is 0 on success and -1 when BuildBalanceSheet reports 3 or when the user
        ''' declines to retry after an error. The report goes into gr. dataBilancio is either a
        ''' date, a special table string meaning the current date, or anything else, which means a
        ''' blank date. stampa decides whether the first two sections are written. Salta_Messaggio
        ''' suppresses the two informational message boxes.
        ''' </summary>
        Public Function GenerateReport(ByRef gr As UC_FLEXGRID.UC_DataGridView, ByVal dataBilancio As String, ByVal stampa As String, Optional Salta_Messaggio As Boolean = False) As Short
            Dim w As Integer
            Dim TmAcpv, TmAcpp As Decimal
            Dim contaerrore As Integer
            Dim Eaa As String
            Dim esercizio As String
            Dim BilancioOrd As String
            Dim saldo03 As Decimal
            Dim rifvalore, svalore, contoDett As String
            Dim Cfa, CFd, primoCar, s As String
            Dim ST, x, y, tipoinizio, EEC As Integer
            Dim conto_r, livello As String
            Dim quadraAvere, quadraDare As Decimal
            Dim livelloRiga As String
            Dim TmAcvv, TmPrpv, TmPrmv, TmAprv, saldofpp, saldofpd As Decimal
            Dim k As Integer
            Dim prefisso As String
            Dim j As Integer
            Dim salbilutia1, salbilut1, totuti, totper As Decimal
            Dim i As Integer
            Dim salbilavera, salbilavere, salbilavera1, salbilavere1 As Decimal
            Dim dini As String
            Dim x_file As Integer
            Dim vv As String
            Dim tontaavoled As Decimal
            Dim tmp1 As String
            Dim trovato As Boolean
            Dim tmpstr As String
            Dim saldo As Decimal
            Dim m6, m5 As String
            Dim tontoavereMM, tontoddMM As Decimal
            Dim m1, m, archCorr, archPrec As String
            Dim esitoIndice As Integer
            Dim testo As String
            Dim AltuN, LgCBil1, LgCBil As Integer
            Dim m8, m7 As String
            Dim indice1 As Integer
            Dim n, intest9, intest8, intest7, intest6, intest5, intest4, intest3, intest2, intest1 As String
            Dim contatore As Integer
            Dim bColor As Color = Color.FromArgb(10, 55, 105)
            Dim CFdiAdA As String
            ' Collects one message per unmatched account, stored from index 1. contaerrore counts
            ' them. Slot 0 is never used, so at most 1000 messages fit.
            Dim CodConti(1000) As String
            Dim progress As ProgressDialogs.ProgressForm
            ' Each row holds one report line, stored from index 1. The columns are: 1, the code
            ' padded to 8 characters; 2, the description; 3 and 4, the two amounts; 5, a level,
            ' where blank marks a posting line and a number N marks a header that sums posting
            ' lines sharing the first N code characters; 6; 7, a flag whose table value 112
            ' exempts a header from summing; and 8, an extra trimmed field added to each grid row.
            Dim Bilancio(,), bilancio1(,) As Object
            Dim v, Conto_Prec, ultimoConto, nomeArchivio As String
            Dim diff As Boolean
            Dim Differenza, Differenza1, saldop, saldop1, saldofp, saldofd As Decimal
            Dim salbilut, salbilutia, restoArr, restoArr1 As Decimal
            Dim salbilper, salbilatt, salbilperi, salbilfin, salbilpera, salbilatta, salbiluti, salbilfina As Decimal
            Dim salbilper1, salbilatt1, salbilperi1, salbilfin1, salbilpera1, salbilatta1, salbiluti1, salbilfina1 As Decimal
            Dim salbilrisa, salbilris, salbiltot, salbiltota As Decimal
            Dim r, IndiceTemp As Integer
            Dim Conto As String
            Dim somma3, somma4, decimali3, decimali4, TmAprt, TmPrmt, TmPrav, TmAcav As Decimal
            Dim Pareggio As Boolean
            Dim primcifra As Decimal
            Dim indice2 As Integer
            ' From here on, any runtime error jumps to ErrorHandler. There the user may choose
            ' Resume, which re-executes the statement that failed.
            On Error GoTo ErrorHandler
            Dim contaOrdine As Integer
            Dim dimFont As Integer = 10
            Dim dimCella As Integer = 10
            ' Starts every message slot empty, so the list shown at the end contains only entries
            ' written by this run.
            For contatore = 1 To 1000
                CodConti(contatore) = ""
            Next

            ' Eight columns are used and three of them are hidden. The row text passed to AddItem
            ' later is joined with table separator strings, and the grid splits it into those
            ' columns.
            gr.Cols = 8
            gr.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            gr.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            gr.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            gr.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            gr.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            gr.ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            gr.ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            gr.Font = New Font(Resources2.StringTable.GetString2(26250), dimFont, FontStyle.Regular)
            gr.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), dimFont, FontStyle.Regular)
            gr.ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(196698), dimFont, FontStyle.Regular)
            gr.ColHidden(4) = True
            gr.ColHidden(5) = True
            gr.ColHidden(6) = True

            ' The progress dialog is shown in marquee style. Each later Value assignment is
            ' followed by a label that shows the value as a percentage of Maximum; for example, 8
            ' of 100 gives " 8" followed by a table suffix.
            progress = New ProgressDialogs.ProgressForm
            progress.ProgressBar.Maximum = 100
            progress.ProgressBar.Minimum = 0
            progress.labeltop.Text = Resources2.StringTable.GetString2(1339552)
            progress.Text = Resources2.StringTable.GetString2(1339626)
            progress.ProgressBar.Value = 20
            progress.labelfondo.Text = Resources2.StringTable.GetString2(364170)
            progress.ProgressBar.Style = ProgressBarStyle.Marquee
            progress.Show()
            progress.Refresh()
            ' Only the first record of SecondCursor2 is read, to fetch nine heading strings, and
            ' then the area is closed. Later, intest2 and intest3 are printed when the totals
            ' balance, and intest4 to intest9 open the first section.
            Data.BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
            ApolloAPI.sx_Go(1)
            intest1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
            intest2 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308520))
            intest3 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308532))
            intest4 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308544))
            intest5 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308554))
            intest6 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308564))
            intest7 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308574))
            intest8 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308584))
            intest9 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308594))
            ApolloAPI.sx_Close()
            ' Computes the number before ClientNote as text. A negative result is replaced by a
            ' table value, and a one-character result gets a table prefix. For example, a
            ' ClientNote of "10" gives "9", which has length 1 and so receives the prefix.
            n = Trim(Str(Val(SessionState.AppState.ClientNote) - 1))
            If Val(n) < 0 Then
                n = Resources2.StringTable.GetString2(598860)
            End If
            If Len(n) < 2 Then
                n = Resources2.StringTable.GetString2(1580) & n
            End If
            intest1 = Trim(intest1) & Resources2.StringTable.GetString2(313882)
            ' Both arrays allow rows 1 to 500. A source table with more lines raises an index
            ' error, which goes to ErrorHandler.
            ReDim Bilancio(500, 8)
            ReDim bilancio1(500, 8)
            ' This is the starting value for the repeat check in the detail loops of the first
            ' section. A line's detail rows are skipped only when its code equals the last code
            ' already detailed.
            ultimoConto = Resources2.StringTable.GetString2(1283156)
            contaOrdine = 0
            ' Loads Bilancio by record number, from 1 until end of file. indice1 advances only for
            ' the records that are kept, so the rows stay contiguous, and LgCBil ends up as their
            ' count.
            Data.BatchRunner.RunOrderedSetBatch("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            contatore = 1
            indice1 = 1
            Do
                ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
                ApolloAPI.sx_Go(contatore)
                If ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If

                v = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                ' Keeps only records whose code begins with one of two marker characters. The same
                ' two characters later decide how each line's amounts enter the balance totals.
                If Mid(v, 1, 1) = Resources2.StringTable.GetString2(46) Or Mid(v, 1, 1) = Resources2.StringTable.GetString2(94) Then
                    ' The code is padded or cut to exactly 8 characters so that it compares equal
                    ' to the 8-character codes taken from the account records with Mid(..., 1, 8).
                    Bilancio(indice1, 1) = Mid(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034)) & Space(8), 1, 8)
                    Bilancio(indice1, 2) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254814))
                    m7 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254822))
                    m8 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254838))
                    Bilancio(indice1, 3) = 0
                    Bilancio(indice1, 4) = 0
                    Bilancio(indice1, 5) = m8
                    Bilancio(indice1, 6) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256386))
                    Bilancio(indice1, 7) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256406))
                    Bilancio(indice1, 8) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1170224)).Trim
                    indice1 = indice1 + 1
                End If
                contatore = contatore + 1
                ApolloAPI.sx_Go(contatore)
            Loop
            ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            ApolloAPI.sx_Close()
            ' indice1 always points one past the last stored row, so subtracting 1 gives the
            ' number of rows loaded.
            LgCBil = indice1 - 1
            progress.ProgressBar.Value = 5
            progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) & Resources2.StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()
            ' Loads bilancio1 in the same way, but it stores each record at its own record number.
            ' It stops at end of file or at the first code that begins with the table character
            ' 396. All records before that point are kept.
            Data.BatchRunner.OpenReportTextColumnTable("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.ReportOwnerColumnArea)
            contatore = 1
            Do
                ApolloAPI.sx_Select(Data.BatchRunner.ReportOwnerColumnArea)
                ApolloAPI.sx_Go(contatore)
                If ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If

                v = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                If Mid(v, 1, 1) = Resources2.StringTable.GetString2(396) Then
                    Exit Do
                End If
                bilancio1(contatore, 1) = Mid(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034)) & Space(8), 1, 8)
                bilancio1(contatore, 2) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254814))
                m7 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254822))
                m8 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254838))
                bilancio1(contatore, 3) = 0
                bilancio1(contatore, 4) = 0
                bilancio1(contatore, 5) = m8
                bilancio1(contatore, 6) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256386))
                bilancio1(contatore, 7) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256406))
                bilancio1(contatore, 8) = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1170224)).Trim
                contatore = contatore + 1
            Loop
            ApolloAPI.sx_Select(Data.BatchRunner.ReportOwnerColumnArea)
            ApolloAPI.sx_Close()
            ' On exit, contatore is either the record that hit end of file or the stop record, so
            ' LgCBil1 counts only the stored rows.
            LgCBil1 = contatore - 1
            ' AltuN is passed as the decimals argument when amounts are formatted, and it selects
            ' whole-unit totals when it is 0 or 99. This routine only ever sets it to 2 or 99.
            If SessionState.AppState.IsFirstRun Then
                AltuN = 2
            Else
                AltuN = 99
            End If
            progress.ProgressBar.Value = 8
            progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) & Resources2.StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()
            ' If a file built from session fields and a table suffix exists, it is deleted before
            ' the work table is reopened and indexed below.
            testo = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonDeleteText & SessionState.AppState.ArchiveKey & Resources2.StringTable.GetString2(177568)
            If File.Exists(testo) Then
                Kill(testo)
            End If

            ' Opens the detail work table and builds an index tag on it. A result of 0 only shows
            ' a message naming the table, and processing goes on.
            Data.BatchRunner.OpenReportExtraColumnRTable(Resources2.StringTable.GetString2(70), True)
            nomeArchivio = SessionState.AppState.ButtonDeleteText & SessionState.AppState.ArchiveKey
            esitoIndice = ApolloAPI.sx_IndexTag(nomeArchivio, Resources2.StringTable.GetString2(30350), Resources2.StringTable.GetString2(1333714), 0, 0, "")
            ' Even when the message shows, the following SetOrder and Zap still run on whatever
            ' tag and table are current.
            If esitoIndice = 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1283374) & SessionState.AppState.ReportExtraColumnR, MsgBoxStyle.OkOnly, "")
            End If
            ' Zap removes every record from the work table, so the detail rows written below come
            ' only from this run.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            ApolloAPI.sx_Zap()
            ' n is recomputed without the negative check used at the top. A ClientNote of 0
            ' therefore yields "-1" here, not the table value.
            n = Trim(Str(Val(SessionState.AppState.ClientNote) - 1))
            If Len(n) < 2 Then
                n = Resources2.StringTable.GetString2(1580) & n
            End If
            ' The two archive names differ in their button text and in their number: archPrec uses
            ' ClientNote minus one, and archCorr uses ClientNote itself.
            archPrec = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonSortText & n & Resources2.StringTable.GetString2(90252)
            archCorr = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCalculateText & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(90252)
            ' When the earlier archive is missing, a notice is shown unless the session is dirty
            ' or messages are suppressed, and the table behind SecondaryPageCursor is opened and
            ' emptied. Otherwise the archive pair is handed to ReplaceFile.
            If Not File.Exists(archPrec) Then
                If Not SessionState.AppState.IsDirty Then
                    If Not Salta_Messaggio Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1339674), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                End If
                Data.BatchRunner.RunSecondaryOrderPass(Resources2.StringTable.GetString2(70), True)
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Zap()
                ApolloAPI.sx_Close()
            Else
                FileUtilities.FileReplacer.ReplaceFile(archPrec, archCorr, Resources2.StringTable.GetString2(70))
            End If

            ' First pass over the accounts. It walks SecondaryPageCursor from the top to the end,
            ' and each account adds to column 4 of a report line and to detail field 1283452.
            Data.BatchRunner.RunOrderedCapture("", True)
            Data.BatchRunner.RunSecondaryOrderPass("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            ApolloAPI.sx_GoTop()
            Do While Not ApolloAPI.sx_Eof()
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                m = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532))
                m1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                ' These are the account's two amounts. saldo starts as the absolute gap between
                ' them, and whichever amount is larger decides whether m5 or m6 becomes the line
                ' code.
                tontoddMM = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127574))
                tontoavereMM = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127584))
                m5 = Mid(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131136)), 1, 8)
                m6 = Mid(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131148)), 1, 8)
                saldo = Math.Abs(tontoddMM - tontoavereMM)
                diff = False
                ' Accounts whose two amounts are both zero are ignored. Codes starting with the
                ' 45954 character increase contaOrdine, which later enables the second section,
                ' and they are excluded from routing when their first amount is the smaller. Codes
                ' starting with the 46104 character are excluded entirely.
                If tontoddMM <> 0 Or tontoavereMM <> 0 Then
                    If Mid(m, 1, 1) = Resources2.StringTable.GetString2(45954) Then
                        contaOrdine = contaOrdine + 1
                        If tontoddMM < tontoavereMM Then
                            diff = True
                        End If
                    End If
                    ' diff only blocks routing for the character counted above. For all other
                    ' codes it stays False.
                    If Mid(m, 1, 1) <> Resources2.StringTable.GetString2(46104) And diff = False Then
                        If (tontoddMM - tontoavereMM) <> 0 Then
                            ' The record number is Val of the account's first character, so a
                            ' digit d selects record d and a non-digit selects record 0. The type
                            ' field read from that record decides which line table receives the
                            ' amount.
                            ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                            ApolloAPI.sx_Go(Val(Mid(m, 1, 1)))
                            tmpstr = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254872))
                            ' These two type values route to Bilancio. Value 70 routes to
                            ' bilancio1. Any other type value adds to neither table, but the
                            ' detail row below is still written.
                            If tmpstr = Resources2.StringTable.GetString2(94) Or tmpstr = Resources2.StringTable.GetString2(366) Then
                                trovato = False
                                ' Example: with amounts 100 and 40, saldo is 60 and Eaa is m5. If
                                ' m5 starts with the 94 character or one of the listed 2-character
                                ' prefixes, saldo becomes -60, and -60.00 is added to column 4 of
                                ' the matching line.
                                If tontoddMM > tontoavereMM Then
                                    Eaa = m5
                                    If Mid(Eaa, 1, 1) = Resources2.StringTable.GetString2(94) Or Mid(Eaa, 1, 2) = Resources2.StringTable.GetString2(1176628) Then
                                        saldo = saldo * -1
                                    End If
                                Else
                                    Eaa = m6
                                    If Mid(Eaa, 1, 1) = Resources2.StringTable.GetString2(46) Or Mid(Eaa, 1, 2) = Resources2.StringTable.GetString2(1176636) Then
                                        saldo = saldo * -1
                                    End If
                                End If
                                ' Only posting lines (blank level) whose code equals Eaa can
                                ' match. Setting contatore to LgCBil makes the loop end after this
                                ' pass, so only the first match is credited.
                                For contatore = 1 To LgCBil
                                    If Eaa = Bilancio(contatore, 1) And Eaa <> "" And Trim(Bilancio(contatore, 5)) = "" Then
                                        Bilancio(contatore, 4) = Bilancio(contatore, 4) + Math.Round(saldo, 2)
                                        contatore = LgCBil
                                        trovato = True
                                    End If
                                Next
                                ' An account with no matching line is logged only when
                                ' IsStateAllowed is true. The same account can be logged again in
                                ' the second pass, so the final list may repeat an entry.
                                If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                    contaerrore = contaerrore + 1
                                    CodConti(contaerrore) = Resources2.StringTable.GetString2(1176850) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1155884) & m & Resources2.StringTable.GetString2(106850) & m1
                                End If
                            End If

                            ' The bilancio1 route uses its own prefix lists. On the m5 side, one
                            ' 6-character code is exempt from the flip even when its 2-character
                            ' prefix matches.
                            If tmpstr = Resources2.StringTable.GetString2(70) Then
                                trovato = False
                                If tontoddMM > tontoavereMM Then
                                    Eaa = m5
                                    tmp1 = Mid(Eaa, 1, 2)
                                    If tmp1 = Resources2.StringTable.GetString2(1176746) Or tmp1 = Resources2.StringTable.GetString2(1176754) Or Mid(Eaa, 1, 6) = Resources2.StringTable.GetString2(1176762) Then
                                        If Mid(Eaa, 1, 6) <> Resources2.StringTable.GetString2(1176794) Then
                                            saldo = saldo * -1
                                        End If
                                    End If
                                Else
                                    Eaa = m6
                                    tmp1 = Mid(Eaa, 1, 2)
                                    If tmp1 = Resources2.StringTable.GetString2(1176810) Or tmp1 = Resources2.StringTable.GetString2(1176818) Or Mid(Eaa, 1, 6) = Resources2.StringTable.GetString2(1176794) Or Mid(Eaa, 1, 6) = Resources2.StringTable.GetString2(1176834) Then
                                        saldo = saldo * -1
                                    End If
                                End If
                                ' This check runs after the branch above. A code that matches both
                                ' an earlier flip and this 7-character prefix is flipped twice and
                                ' keeps its original sign.
                                If Mid(Eaa, 1, 7) = Resources2.StringTable.GetString2(1333882) Then
                                    saldo = saldo * -1
                                End If
                                ' Same first-match search as for Bilancio, but over bilancio1, and
                                ' it credits column 4.
                                For contatore = 1 To LgCBil1
                                    If Eaa = bilancio1(contatore, 1) And Eaa <> "" And Trim(bilancio1(contatore, 5)) = "" Then
                                        bilancio1(contatore, 4) = bilancio1(contatore, 4) + Math.Round(saldo, 2)
                                        contatore = LgCBil1
                                        trovato = True
                                    End If
                                Next
                                If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                    contaerrore = contaerrore + 1
                                    CodConti(contaerrore) = Resources2.StringTable.GetString2(1176850) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1155884) & m & Resources2.StringTable.GetString2(106850) & m1
                                End If
                            End If
                        End If
                        ' A detail row is written whenever either code is not all blanks,
                        ' including accounts whose amounts are equal, which add a zero. Because m5
                        ' and m6 were cut with Mid, comparing each with Space of its own length
                        ' tests for an all-blank code.
                        If m5 <> Space(Len(m5)) Or m6 <> Space(Len(m6)) Then
                            If tontoddMM > tontoavereMM Then Eaa = m5 Else Eaa = m6
                            tontaavoled = 0
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)

                            ' The detail key is the trimmed line code followed by the trimmed
                            ' account code. Rows with an existing key accumulate the value, and
                            ' new keys append a blank record first.
                            If ApolloAPI.sx_Seek(Trim(Eaa) & Trim(m)) <> 0 Then
                                tontaavoled = Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1283452)))
                            Else
                                ApolloAPI.sx_AppendBlank()
                            End If
                            ' The value is stored as text and read back with Val. Val only accepts
                            ' a period as the decimal separator, so the normalised text must keep
                            ' that form.
                            vv = Formatting.AmountFormatter.NormalizeDecimalText(tontaavoled + saldo)
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Eaa))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(m))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1283452), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vv))
                            ApolloAPI.sx_Commit()
                        End If
                    End If
                End If
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Skip(1)
            Loop
            ' Only PrimaryPosition and SecondaryPageCursor are closed here. The detail work table
            ' stays open until the final CloseAll.
            ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
            ApolloAPI.sx_Close()

            ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            ApolloAPI.sx_Close()

            ' BuildBalanceSheet receives x_file. A value of 3 afterwards aborts the report: all
            ' areas are closed, the progress dialog closes, and the routine returns -1.
            x_file = 0
            GenerateReport = 0

            ' A real date is used as given. The special table string uses the session's current
            ' date text. The date chosen also becomes dini, which is printed in the section
            ' headings.
            If dataBilancio = Resources2.StringTable.GetString2(1160272) Or IsDate(dataBilancio) Then
                If IsDate(dataBilancio) Then
                    CFdiAdA = dataBilancio
                Else
                    CFdiAdA = SessionState.AppState.CurrentDateTimeText
                End If
                ProcessRunner.BalanceReports5.BuildBalanceSheet(x_file, CFdiAdA, Resources2.StringTable.GetString2(480), False, False, True, False)
                If x_file = 3 Then
                    ApolloAPI.sx_CloseAll()
                    progress.Close()
                    GenerateReport = -1
                    Exit Function
                End If
            Else
                ' Any other dataBilancio gives ten blanks as the date and a different third
                ' argument to BuildBalanceSheet.
                CFdiAdA = Space(10)
                ProcessRunner.BalanceReports5.BuildBalanceSheet(x_file, CFdiAdA, Resources2.StringTable.GetString2(52), False, False, True, False)
                If x_file = 3 Then
                    ApolloAPI.sx_CloseAll()
                    progress.Close()
                    GenerateReport = -1
                    Exit Function
                End If
            End If
            dini = CFdiAdA
            ' Second pass, identical to the first except that it credits column 3 and detail field
            ' 599944. It runs after BuildBalanceSheet, so it reads the rebuilt data.
            Data.BatchRunner.RunOrderedCapture("", True)
            Data.BatchRunner.RunSecondaryOrderPass("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            ApolloAPI.sx_GoTop()
            Do While Not ApolloAPI.sx_Eof()
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                m = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532))
                m1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                ' The sign rules, exclusions and first-match searches below repeat the first pass
                ' exactly. Any change to one pass must be mirrored in the other, or the two
                ' columns will disagree.
                tontoddMM = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127574))
                tontoavereMM = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127584))
                m5 = Mid(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131136)), 1, 8)
                m6 = Mid(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131148)), 1, 8)
                saldo = Math.Abs(tontoddMM - tontoavereMM)
                diff = False
                If tontoddMM <> 0 Or tontoavereMM <> 0 Then
                    If Mid(m, 1, 1) = Resources2.StringTable.GetString2(45954) Then
                        contaOrdine = contaOrdine + 1
                        If tontoddMM < tontoavereMM Then
                            diff = True
                        End If
                    End If
                    If Mid(m, 1, 1) <> Resources2.StringTable.GetString2(46104) And diff = False Then

                        If (tontoddMM - tontoavereMM) <> 0 Then

                            ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                            ApolloAPI.sx_Go(Val(Mid(m, 1, 1)))
                            tmpstr = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254872))
                            If tmpstr = Resources2.StringTable.GetString2(94) Or tmpstr = Resources2.StringTable.GetString2(366) Then
                                trovato = False
                                If tontoddMM > tontoavereMM Then
                                    Eaa = m5
                                    If Mid(Eaa, 1, 1) = Resources2.StringTable.GetString2(94) Or Mid(Eaa, 1, 2) = Resources2.StringTable.GetString2(1176628) Then
                                        saldo = -1 * saldo
                                    End If
                                Else
                                    Eaa = m6
                                    If Mid(Eaa, 1, 1) = Resources2.StringTable.GetString2(46) Or Mid(Eaa, 1, 2) = Resources2.StringTable.GetString2(1176636) Then
                                        saldo = -1 * saldo
                                    End If
                                End If

                                For contatore = 1 To LgCBil
                                    If Eaa = Bilancio(contatore, 1) And Eaa <> "" And Trim(Bilancio(contatore, 5)) = "" Then
                                        ' This pass adds to column 3, while the first pass added
                                        ' to column 4 of the same row.
                                        Bilancio(contatore, 3) = Bilancio(contatore, 3) + Math.Round(saldo, 2)
                                        contatore = LgCBil
                                        trovato = True
                                    End If
                                Next
                                If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                    contaerrore = contaerrore + 1
                                    CodConti(contaerrore) = Resources2.StringTable.GetString2(1176850) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1155884) & m & Resources2.StringTable.GetString2(106850) & m1
                                End If
                            End If

                            If tmpstr = Resources2.StringTable.GetString2(70) Then
                                trovato = False
                                If tontoddMM > tontoavereMM Then
                                    Eaa = m5
                                    tmp1 = Mid(Eaa, 1, 2)
                                    If tmp1 = Resources2.StringTable.GetString2(1176746) Or tmp1 = Resources2.StringTable.GetString2(1176754) Or Mid(Eaa, 1, 6) = Resources2.StringTable.GetString2(1176762) Then
                                        If Mid(Eaa, 1, 6) <> Resources2.StringTable.GetString2(1176794) Then
                                            saldo = saldo * -1
                                        End If
                                    End If
                                Else
                                    Eaa = m6
                                    tmp1 = Mid(Eaa, 1, 2)
                                    If tmp1 = Resources2.StringTable.GetString2(1176810) Or tmp1 = Resources2.StringTable.GetString2(1176818) Or Mid(Eaa, 1, 6) = Resources2.StringTable.GetString2(1176794) Or Mid(Eaa, 1, 6) = Resources2.StringTable.GetString2(1176834) Then
                                        saldo = saldo * -1
                                    End If
                                End If
                                If Mid(Eaa, 1, 7) = Resources2.StringTable.GetString2(1333882) Then
                                    saldo = saldo * -1
                                End If
                                For contatore = 1 To LgCBil1
                                    If Eaa = bilancio1(contatore, 1) And Eaa <> "" And Trim(bilancio1(contatore, 5)) = "" Then
                                        ' Column 3 of bilancio1 is filled here, mirroring column 4
                                        ' from the first pass.
                                        bilancio1(contatore, 3) = bilancio1(contatore, 3) + Math.Round(saldo, 2)
                                        contatore = LgCBil1
                                        trovato = True
                                    End If
                                Next
                                If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                    contaerrore = contaerrore + 1
                                    CodConti(contaerrore) = Resources2.StringTable.GetString2(1176850) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1155884) & m & Resources2.StringTable.GetString2(106850) & m1
                                End If
                            End If
                        End If

                        ' The same detail key is reused, so both passes accumulate into one row
                        ' per line-and-account pair, each pass in its own value field.
                        If m5 <> Space(Len(m5)) Or m6 <> Space(Len(m6)) Then
                            If tontoddMM > tontoavereMM Then Eaa = m5 Else Eaa = m6
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            tontaavoled = 0
                            If ApolloAPI.sx_Seek(Trim(Eaa) & Trim(m)) <> 0 Then
                                ' An existing row is read from field 599944, and this pass writes
                                ' its sum back to the same field.
                                tontaavoled = Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599944)))
                            Else
                                ApolloAPI.sx_AppendBlank()
                            End If
                            vv = Formatting.AmountFormatter.NormalizeDecimalText(tontaavoled + saldo)
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Eaa))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(m))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(599944), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vv))
                            ApolloAPI.sx_Commit()
                        End If
                    End If
                End If

                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
            ApolloAPI.sx_Close()

            progress.Refresh()
            ' Balance check over Bilancio. Amounts on lines of the two marker characters are split
            ' by sign into two opposing totals for each column.
            Differenza = 0
            Differenza1 = 0
            saldop = 0
            saldop1 = 0
            salbilavere1 = 0
            salbilavera1 = 0
            salbilavere = 0
            salbilavera = 0
            For i = 1 To LgCBil
                ' On lines with the 46 character, negative amounts go, as absolute values, to the
                ' unsuffixed totals, and non-negative amounts go to the totals ending in 1. Lines
                ' with the 94 character do the reverse.
                If Mid(Bilancio(i, 1), 1, 1) = Resources2.StringTable.GetString2(46) Then
                    If Bilancio(i, 3) < 0 Then
                        ' The cells are Object, so a Math method named in the string table is
                        ' called through late binding on the cell value.
                        salbilavere = salbilavere + NewLateBinding.LateGet(Nothing, GetType(Math), Resources2.StringTable.GetString2(618554), New Object() {Bilancio(i, 3)}, Nothing, Nothing, Nothing)
                    Else
                        salbilavere1 = salbilavere1 + Bilancio(i, 3)
                    End If
                    If Bilancio(i, 4) < 0 Then
                        salbilavera = salbilavera + NewLateBinding.LateGet(Nothing, GetType(Math), Resources2.StringTable.GetString2(618554), New Object() {Bilancio(i, 4)}, Nothing, Nothing, Nothing)
                    Else
                        salbilavera1 = salbilavera1 + Bilancio(i, 4)
                    End If

                End If
                If Mid(Bilancio(i, 1), 1, 1) = Resources2.StringTable.GetString2(94) Then
                    If Bilancio(i, 3) < 0 Then
                        salbilavere1 = salbilavere1 + NewLateBinding.LateGet(Nothing, GetType(Math), Resources2.StringTable.GetString2(618554), New Object() {Bilancio(i, 3)}, Nothing, Nothing, Nothing)
                    Else
                        salbilavere = salbilavere + Bilancio(i, 3)
                    End If
                    If Bilancio(i, 4) < 0 Then
                        salbilavera1 = salbilavera1 + NewLateBinding.LateGet(Nothing, GetType(Math), Resources2.StringTable.GetString2(618554), New Object() {Bilancio(i, 4)}, Nothing, Nothing, Nothing)
                    Else
                        salbilavera = salbilavera + Bilancio(i, 4)
                    End If
                End If
            Next
            ' Differenza and Differenza1 are the rounded gaps between the two totals for column 3
            ' and column 4. Example: totals of 1000.00 and 940.00 give 60.00.
            Differenza = Math.Round(salbilavere1 - salbilavere, 2)
            Differenza1 = Math.Round(salbilavera1 - salbilavera, 2)
            ' Each gap is added to the line whose code equals the fixed 1170300 code, whatever its
            ' sign. Without that line, the gap is not placed anywhere.
            For i = 1 To LgCBil
                If Differenza >= 0 Then
                    If Mid(Bilancio(i, 1), 1, 8) = Resources2.StringTable.GetString2(1170300) Then
                        Bilancio(i, 3) = Bilancio(i, 3) + Differenza
                    End If
                Else
                    If Mid(Bilancio(i, 1), 1, 8) = Resources2.StringTable.GetString2(1170300) Then
                        Bilancio(i, 3) = Bilancio(i, 3) + Differenza
                    End If
                End If

                If Differenza1 >= 0 Then
                    If Mid(Bilancio(i, 1), 1, 8) = Resources2.StringTable.GetString2(1170300) Then
                        Bilancio(i, 4) = Bilancio(i, 4) + Differenza1
                    End If
                Else
                    If Mid(Bilancio(i, 1), 1, 8) = Resources2.StringTable.GetString2(1170300) Then
                        Bilancio(i, 4) = Bilancio(i, 4) + Differenza1
                    End If
                End If
            Next
            totper = Math.Round(salbilavere1, 2)
            totuti = Math.Round(salbilavere, 2)
            restoArr = 0
            restoArr1 = 0
            saldofd = 0
            saldofp = 0
            salbilatt = 0
            salbilatta = 0
            salbilper = 0
            salbilpera = 0
            salbilut = 0
            salbilutia = 0
            salbilperi = 0
            salbiluti = 0
            salbilfin = 0
            salbilfina = 0
            salbilatt1 = 0
            salbilatta1 = 0
            salbilper1 = 0
            salbilpera1 = 0
            salbilut1 = 0
            salbilutia1 = 0
            salbilperi1 = 0
            salbiluti1 = 0
            salbilfin1 = 0
            salbilfina1 = 0
            ' Sums bilancio1 posting lines by 2-character prefix into two groups. Each group is
            ' kept both exactly and as whole units via Fix, which truncates toward zero: Fix(12.7)
            ' is 12 and Fix(-12.7) is -12.
            For j = 1 To LgCBil1
                prefisso = Mid(bilancio1(j, 1), 1, 2)
                If Trim(bilancio1(j, 5)) = "" Then
                    If prefisso = Resources2.StringTable.GetString2(1176746) Then
                        salbilatt = salbilatt + bilancio1(j, 3)
                        salbilatta = salbilatta + bilancio1(j, 4)
                        ' The whole-unit sums feed the rounding remainder computed after these
                        ' loops and replace the exact sums when AltuN is 0 or 99.
                        salbilatt1 = salbilatt1 + Fix(bilancio1(j, 3))
                        salbilatta1 = salbilatta1 + Fix(bilancio1(j, 4))
                    End If
                    If prefisso = Resources2.StringTable.GetString2(1176818) Then
                        salbilper = salbilper + bilancio1(j, 3)
                        salbilpera = salbilpera + bilancio1(j, 4)
                        salbilper1 = salbilper1 + Fix(bilancio1(j, 3))
                        salbilpera1 = salbilpera1 + Fix(bilancio1(j, 4))
                    End If
                End If
            Next

            ' Three more prefix groups. Within two of them, one specific 6-character code is
            ' subtracted instead of added. In the 1176754 group, a line that also carries the
            ' 7-character code is still added.
            For k = 1 To LgCBil1
                If Trim(bilancio1(k, 5)) = "" Then
                    If Mid(bilancio1(k, 1), 1, 2) = Resources2.StringTable.GetString2(1176810) Then
                        salbilut = salbilut + bilancio1(k, 3)
                        salbilutia = salbilutia + bilancio1(k, 4)
                        salbilut1 = salbilut1 + Fix(bilancio1(k, 3))
                        salbilutia1 = salbilutia1 + Fix(bilancio1(k, 4))
                    End If
                    If Mid(bilancio1(k, 1), 1, 2) = Resources2.StringTable.GetString2(1176754) Then
                        ' A line is added when its 6-character code differs from the excluded one,
                        ' or when it has the 7-character code. All other lines of this prefix are
                        ' subtracted.
                        If (Mid(bilancio1(k, 1), 1, 6) <> Resources2.StringTable.GetString2(1176794)) Or (Mid(bilancio1(k, 1), 1, 7) = Resources2.StringTable.GetString2(1333882)) Then
                            salbilperi = salbilperi + bilancio1(k, 3)
                            salbiluti = salbiluti + bilancio1(k, 4)
                            salbilperi1 = salbilperi1 + Fix(bilancio1(k, 3))
                            salbiluti1 = salbiluti1 + Fix(bilancio1(k, 4))
                        Else
                            salbilperi = salbilperi - bilancio1(k, 3)
                            salbiluti = salbiluti - bilancio1(k, 4)
                            salbilperi1 = salbilperi1 - Fix(bilancio1(k, 3))
                            salbiluti1 = salbiluti1 - Fix(bilancio1(k, 4))
                        End If
                    End If
                    ' Lines with the 1176834 6-character code subtract from the financial group,
                    ' and every other line with this prefix adds.
                    If Mid(bilancio1(k, 1), 1, 2) = Resources2.StringTable.GetString2(1176976) Then
                        If (Mid(bilancio1(k, 1), 1, 6) <> Resources2.StringTable.GetString2(1176834)) Then
                            salbilfin = salbilfin + bilancio1(k, 3)
                            salbilfina = salbilfina + bilancio1(k, 4)
                            salbilfin1 = salbilfin1 + Fix(bilancio1(k, 3))
                            salbilfina1 = salbilfina1 + Fix(bilancio1(k, 4))
                        Else
                            salbilfin = salbilfin - bilancio1(k, 3)
                            salbilfina = salbilfina - bilancio1(k, 4)
                            salbilfin1 = salbilfin1 - Fix(bilancio1(k, 3))
                            salbilfina1 = salbilfina1 - Fix(bilancio1(k, 4))
                        End If
                    End If
                End If
            Next
            ' saldofd and saldofp are the net results per column, built from the groups above with
            ' two groups subtracted. saldofpd and saldofpp are the same figures built from whole
            ' units.
            saldofd = salbilatt + salbilperi + salbilfin - salbilper - salbilut
            saldofp = salbilatta + salbiluti + salbilfina - salbilpera - salbilutia
            saldop = saldofd
            saldop1 = saldofp
            saldofpd = salbilatt1 + salbilperi1 + salbilfin1 - salbilper1 - salbilut1
            saldofpp = salbilatta1 + salbiluti1 + salbilfina1 - salbilpera1 - salbilutia1
            ' restoArr is the rounding remainder lost by truncating each line. Example: lines of
            ' 10.6 and 20.7 total 31.3, and Fix gives 31, while the whole units sum to 10 + 20 =
            ' 30, so restoArr is 1.
            restoArr = Fix(saldofd) - saldofpd
            restoArr1 = Fix(saldofp) - saldofpp
            TmAcpp = TmAcpp + restoArr
            TmAcpv = TmAcpv + restoArr1
            ' In whole-unit mode, the derived totals and the group figures written into fixed
            ' lines use the Fix sums. Otherwise they use the exact sums.
            If AltuN = 0 Or AltuN = 99 Then
                salbilris = salbilatt1 - salbilper1
                salbilrisa = salbilatta1 - salbilpera1
                salbiltot = salbilatt1 + salbilperi1 + salbilfin1 - salbilper1
                salbiltota = salbilatta1 + salbiluti1 + salbilfina1 - salbilpera1
                salbilperi = salbilperi1
                salbiluti = salbiluti1
                salbilfin = salbilfin1
                salbilfina = salbilfina1
            Else
                salbilris = salbilatt - salbilper
                salbilrisa = salbilatta - salbilpera
                salbiltot = salbilatt + salbilperi + salbilfin - salbilper
                salbiltota = salbilatta + salbiluti + salbilfina - salbilpera
            End If
            ' Copies the computed figures into fixed bilancio1 lines. One line has the net result
            ' added to what it already holds, and the others are overwritten.
            For j = 1 To LgCBil1
                v = Mid(bilancio1(j, 1), 1, 8)

                ' saldop is added to this line rather than assigned, so any amount routed to it
                ' earlier is kept.
                If v = Resources2.StringTable.GetString2(1177000) Then
                    bilancio1(j, 3) = bilancio1(j, 3) + saldop
                    bilancio1(j, 4) = bilancio1(j, 4) + saldop1
                End If
                If v = Resources2.StringTable.GetString2(1177020) Then
                    bilancio1(j, 3) = salbilris
                    bilancio1(j, 4) = salbilrisa
                End If
                If v = Resources2.StringTable.GetString2(1177040) Then
                    bilancio1(j, 3) = salbiltot
                    bilancio1(j, 4) = salbiltota
                End If
                If v = Resources2.StringTable.GetString2(1170256) Then
                    bilancio1(j, 3) = salbilperi
                    bilancio1(j, 4) = salbiluti
                End If
                If v = Resources2.StringTable.GetString2(1177060) Then
                    bilancio1(j, 3) = salbilfin
                    bilancio1(j, 4) = salbilfina
                End If
            Next

            ' Whole-unit balancing. The fractional parts of Bilancio posting lines are collected
            ' so that what truncation removes can be booked to one fixed line.
            If AltuN = 0 Or AltuN = 99 Then
                TmAprt = 0
                TmPrmt = 0
                TmPrav = 0
                TmAcav = 0
                TmAprv = 0
                TmPrmv = 0
                TmPrpv = 0
                TmAcvv = 0
                ' Only posting lines with a non-blank column 6 contribute. Column 3 and column 4
                ' fractions are summed separately for each marker character.
                For r = 1 To LgCBil
                    livelloRiga = Trim(Bilancio(r, 5))
                    v = Trim(Bilancio(r, 6))
                    decimali3 = 0
                    decimali4 = 0
                    If livelloRiga = "" And v <> "" Then
                        decimali3 = Bilancio(r, 3) - Fix(Bilancio(r, 3))
                        decimali4 = Bilancio(r, 4) - Fix(Bilancio(r, 4))
                        If Mid(Bilancio(r, 1), 1, 1) = Resources2.StringTable.GetString2(46) Then
                            TmAprt = TmAprt + decimali3
                            TmPrmt = TmPrmt + decimali4
                        End If
                        If Mid(Bilancio(r, 1), 1, 1) = Resources2.StringTable.GetString2(94) Then
                            TmPrav = TmPrav + decimali3
                            TmAcav = TmAcav + decimali4
                        End If
                    End If
                Next
                ' Int rounds down, unlike Fix, so negative fractions count as -1. Example: TmPrav
                ' 1.8 and TmAprt -0.4 give 1 - (-1) = 2.
                quadraDare = Int(CDbl(TmPrav)) - Int(CDbl(TmAprt))
                quadraAvere = Int(TmAcav) - Int(TmPrmt)
                Pareggio = True
                ' Only the first line with the fixed 1247032 code receives the adjustment.
                ' Pareggio stays True when there is no such line.
                For j = 1 To LgCBil
                    If Mid(Bilancio(j, 1), 1, 8) = Resources2.StringTable.GetString2(1247032) Then
                        Bilancio(j, 3) = Bilancio(j, 3) + quadraDare
                        Bilancio(j, 4) = Bilancio(j, 4) + quadraAvere
                        Pareggio = False
                        Exit For
                    End If
                Next
                ' The missing-line notice appears only when IsStateAllowed is true and messages
                ' are not suppressed. The adjustment is then dropped.
                If Pareggio Then
                    If AmountTools.AppHelpers.IsStateAllowed() Then
                        If Not Salta_Messaggio Then
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1177120), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If
                    End If
                End If
                ' A positive remainder goes to one fixed line and the absolute value of a negative
                ' remainder goes to another. The remainder is also added, with its sign, to two
                ' subtotal lines so that they agree with the posting lines.
                For j = 1 To LgCBil1
                    If Mid(bilancio1(j, 1), 1, 8) = Resources2.StringTable.GetString2(1247332) Then
                        If restoArr > 0 Then
                            bilancio1(j, 3) = bilancio1(j, 3) + restoArr
                        End If
                        If restoArr1 > 0 Then
                            bilancio1(j, 4) = bilancio1(j, 4) + restoArr1
                        End If
                    End If
                    If Mid(bilancio1(j, 1), 1, 8) = Resources2.StringTable.GetString2(1247352) Then
                        If restoArr < 0 Then
                            bilancio1(j, 3) = bilancio1(j, 3) + Math.Abs(restoArr)
                        End If
                        If restoArr1 < 0 Then
                            bilancio1(j, 4) = bilancio1(j, 4) + Math.Abs(restoArr1)
                        End If
                    End If

                    If Mid(bilancio1(j, 1), 1, 8) = Resources2.StringTable.GetString2(1170256) Then
                        bilancio1(j, 3) = bilancio1(j, 3) + restoArr
                        bilancio1(j, 4) = bilancio1(j, 4) + restoArr1
                    End If

                    If Mid(bilancio1(j, 1), 1, 8) = Resources2.StringTable.GetString2(1177040) Then
                        bilancio1(j, 3) = bilancio1(j, 3) + restoArr
                        bilancio1(j, 4) = bilancio1(j, 4) + restoArr1
                    End If
                Next
            End If

            ' Header roll-up for Bilancio, walking from the last row to the first. Only posting
            ' lines are summed, so a header never includes another header's total.
            For r = LgCBil To 1 Step -1
                livello = Trim(Bilancio(r, 5))
                conto_r = Trim(Bilancio(r, 7))
                IndiceTemp = Val(livello)
                If conto_r <> Resources2.StringTable.GetString2(112) Then
                    If livello <> "" And IndiceTemp > 0 Then
                        ' The header's trimmed code is padded and cut to its level N, and then
                        ' compared with the first N characters of each posting line. Example: code
                        ' 1234 with level 2 sums every posting line whose code starts with 12.
                        Conto = Mid(Trim(Bilancio(r, 1)) & Space(IndiceTemp), 1, IndiceTemp)
                        somma4 = 0
                        somma3 = 0
                        For i = 1 To LgCBil
                            EEC = Val(Trim(Bilancio(i, 5)))
                            ' Val of a blank level is 0, so EEC = 0 selects posting lines. In
                            ' whole-unit mode each one contributes Fix of its amount.
                            If EEC = 0 And i <> r And Mid(Bilancio(i, 1) + Space(IndiceTemp), 1, IndiceTemp) = Conto Then
                                If AltuN = 0 Or AltuN = 99 Then
                                    somma3 = somma3 + Fix(Bilancio(i, 3))
                                    somma4 = somma4 + Fix(Bilancio(i, 4))
                                Else
                                    somma3 = somma3 + Bilancio(i, 3)
                                    somma4 = somma4 + Bilancio(i, 4)
                                End If
                            End If
                        Next
                        Bilancio(r, 3) = somma3
                        Bilancio(r, 4) = somma4
                    End If
                End If
            Next
            ' Same roll-up for bilancio1. Two fixed header codes take the precomputed group totals
            ' instead of a sum. Of the remaining headers, only those whose code starts with the
            ' 1580 character are recomputed, and the rest keep their values.
            For r = LgCBil1 To 1 Step -1
                livello = Trim(bilancio1(r, 5))
                conto_r = Trim(bilancio1(r, 7))
                IndiceTemp = Val(livello)
                If conto_r <> Resources2.StringTable.GetString2(112) Then
                    If livello <> "" And IndiceTemp > 0 Then
                        Conto = Mid(Trim(bilancio1(r, 1)) & Space(IndiceTemp), 1, IndiceTemp)
                        somma4 = 0
                        somma3 = 0
                        v = Mid(bilancio1(r, 1), 1, 8)
                        ' These two headers show the figures from the group loops, and they use
                        ' the whole-unit or exact version according to AltuN.
                        If v = Resources2.StringTable.GetString2(1177326) Or v = Resources2.StringTable.GetString2(1177346) Then
                            If v = Resources2.StringTable.GetString2(1177326) Then
                                If AltuN = 0 Or AltuN = 99 Then
                                    bilancio1(r, 3) = salbilperi1
                                    bilancio1(r, 4) = salbiluti1
                                Else
                                    bilancio1(r, 3) = salbilperi
                                    bilancio1(r, 4) = salbiluti
                                End If
                            End If
                            If v = Resources2.StringTable.GetString2(1177346) Then
                                If AltuN = 0 Or AltuN = 99 Then
                                    bilancio1(r, 3) = salbilfin1
                                    bilancio1(r, 4) = salbilfina1
                                Else
                                    bilancio1(r, 3) = salbilfin
                                    bilancio1(r, 4) = salbilfina
                                End If
                            End If
                        Else
                            ' Headers whose code begins with any other character keep the values
                            ' set earlier, including those written by the fixed-line assignments.
                            If Mid(bilancio1(r, 1), 1, 1) = Resources2.StringTable.GetString2(1580) Then
                                For i = 1 To LgCBil1
                                    EEC = Val(Trim(bilancio1(i, 5)))
                                    If EEC = 0 And i <> r And Mid(bilancio1(i, 1) + Space(IndiceTemp), 1, IndiceTemp) = Conto Then
                                        If AltuN = 0 Or AltuN = 99 Then
                                            somma3 = somma3 + Fix(bilancio1(i, 3))
                                            somma4 = somma4 + Fix(bilancio1(i, 4))
                                        Else
                                            somma3 = somma3 + bilancio1(i, 3)
                                            somma4 = somma4 + bilancio1(i, 4)
                                        End If
                                    End If
                                Next
                                bilancio1(r, 3) = somma3
                                bilancio1(r, 4) = somma4
                            End If
                        End If
                    End If
                End If
            Next
            ' Output stage. The first two sections are written only when stampa equals the table
            ' value. The third section, for bilancio1, is always written.
            x_file = 0
            tipoinizio = 0
            y = 1
            x = 1
            ST = 1
            ' Heading block of the first section: intest4 to intest9, a line with CurrencyCode and
            ' dini, and a line with the current and previous ClientNote.
            If stampa = Resources2.StringTable.GetString2(738048) Then
                s = intest4
                gr.AddItem(s, -1)
                s = intest5
                gr.AddItem(s, -1)
                s = intest6
                gr.AddItem(s, -1)
                s = intest7
                gr.AddItem(s, -1)
                s = intest8
                gr.AddItem(s, -1)
                s = intest9
                gr.AddItem(s, -1)
                s = Space(132)
                gr.AddItem("", -1)
                s = Resources2.StringTable.GetString2(1177366) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(533510) & dini
                gr.AddItem(s, -1)
                gr.AddItem("", -1)
                s = Resources2.StringTable.GetString2(1159722)
                gr.AddItem(s, -1)
                gr.AddItem("", -1)
                ' The previous-year figure is computed from ClientNote minus one, like n above.
                s = Resources2.StringTable.GetString2(11550) & dini & Resources2.StringTable.GetString2(1339882) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1339882) & Trim(Str(Val(SessionState.AppState.ClientNote - 1))) & Resources2.StringTable.GetString2(1339904)
                gr.AddItem(s, -1)
                gr.AddItem("", -1)
                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                ApolloAPI.sx_GoTop()
                ' First section. It writes every Bilancio line except those starting with the 366
                ' character, which are kept for the second section. Only column 3 is formatted
                ' here, so Cfa stays blank.
                Do
                    v = ""
                    Conto_Prec = ""
                    primoCar = Mid(Bilancio(y, 1), 1, 1)
                    CFd = Space(15)
                    Cfa = Space(15)
                    If y > LgCBil Then
                        Exit Do
                    End If
                    primoCar = Mid(Bilancio(y, 1), 1, 1)
                    ' The bound check on y comes before formatting, so index LgCBil + 1 is only
                    ' read by Mid, never formatted.
                    DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(Bilancio(y, 3), CFd, 15, AltuN)
                    v = Bilancio(y, 1)
                    Conto_Prec = Bilancio(y, 6)
                    s = Mid(Bilancio(y, 2) + Space(77), 1, 77) & Space(0) & CFd & Space(1) & Cfa & Space(132)
                    ' Each row holds the description padded to 77 characters, the formatted
                    ' amount, field 8 and the code, joined by table separators.
                    If Mid(v, 1, 1) <> Resources2.StringTable.GetString2(366) Then
                        indice2 = gr.AddItem(Mid(s, 1, 78) & Resources2.StringTable.GetString2(11550) + CFd + Resources2.StringTable.GetString2(11550) + Cfa + Resources2.StringTable.GetString2(204810) + Bilancio(y, 8) + Resources2.StringTable.GetString2(11550) + Bilancio(y, 1), -1)
                        ' Header rows, those with a level, are drawn in the dark blue colour and
                        ' in bold. Headers without the exempting flag also set the grid's
                        ' background colour to light grey.
                        If Trim(Bilancio(y, 5)) <> "" Then
                            gr.CellFore(indice2, 0, indice2, gr.ColumnCount - 1) = bColor
                            gr.CellFont(indice2, 0, indice2, gr.ColumnCount - 1, dimCella) = FontStyle.Bold
                            If Trim(Bilancio(y, 7)) <> Resources2.StringTable.GetString2(112) Then
                                gr.CellBackColor = Color.LightGray
                            End If
                        End If
                    End If

                    w = w + 1

                    ' Detail rows follow each printed line. The description comes from looking up
                    ' the account code in SecondaryPageCursor, which is still open from the second
                    ' pass.
                    If Bilancio(y, 1) <> "" And Mid(v, 1, 1) <> Resources2.StringTable.GetString2(366) Then
                        ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                        ApolloAPI.sx_GoTop()
                        ' The detail loop walks ReportExtraColumnRArea from the seek position for as long as
                        ' the item code stays the same. It therefore relies on the index keeping
                        ' each item's detail rows together. ultimoConto stops the same code from
                        ' being detailed twice in a row.
                        If ApolloAPI.sx_Seek(Trim(Bilancio(y, 1))) And Bilancio(y, 1) <> ultimoConto Then
                            ultimoConto = Bilancio(y, 1)
                            Do
                                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                If ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599924)).Trim <> Trim(Bilancio(y, 1)) Or ApolloAPI.sx_Eof() Then Exit Do
                                ' Each detail row carries the account code and the values stored
                                ' by the second and first passes.
                                contoDett = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599934)))
                                svalore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599944))
                                rifvalore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1283452))
                                primcifra = Val(svalore)
                                saldo03 = Val(rifvalore)
                                ' Only detail rows whose account is found in SecondaryPageCursor
                                ' are printed. The work-table position is restored before Skip.
                                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                                ApolloAPI.sx_GoTop()
                                If ApolloAPI.sx_Seek(contoDett) <> 0 Then
                                    m1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                    CFd = Space(15)
                                    Cfa = Space(15)
                                    BilancioOrd = Space(15)
                                    DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(primcifra, CFd, 15, 2)
                                    DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(saldo03, Cfa, 15, 2)
                                    ' The third amount is the second-pass value minus the
                                    ' first-pass value, formatted with 2 decimals.
                                    DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(primcifra - saldo03, BilancioOrd, 15, 2)
                                    ' When both values are equal and the difference formats as
                                    ' blank, a table string preceded by 11 spaces is shown in
                                    ' place of the difference.
                                    If primcifra = saldo03 And Trim(BilancioOrd) = "" Then
                                        BilancioOrd = Space(11) & Resources2.StringTable.GetString2(31134)
                                    End If

                                    s = Space(3) & Mid(m1 & Space(77), 1, 76) & Space(15) & CFd & Space(132)
                                    ' Detail rows are indented by 10 spaces and leave the
                                    ' line-amount column blank. The next three fields hold the two
                                    ' values and their difference.
                                    gr.AddItem(Space(10) & Mid(m1 & Space(78), 1, 78) & Resources2.StringTable.GetString2(11550) & Space(15) & Resources2.StringTable.GetString2(11550) + CFd + Resources2.StringTable.GetString2(11550) + Cfa + Resources2.StringTable.GetString2(11550) + BilancioOrd + Resources2.StringTable.GetString2(11550) + contoDett + Resources2.StringTable.GetString2(11550) + Bilancio(y, 8) + Resources2.StringTable.GetString2(11550) + Bilancio(y, 1), -1)
                                    w = w + 1
                                End If
                                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                ApolloAPI.sx_Skip(1)
                            Loop
                        End If
                    End If

                    ' y advances for every row, including rows not printed. tipoinizio stays 0, so
                    ' only the bound check ends the loop.
                    y = y + 1
                    If tipoinizio = 1 Then
                        Exit Do
                    End If
                Loop
                gr.AddItem("", -1)
                gr.AddItem("", -1)

                ' The second section appears only when at least one account started with the
                ' character counted in contaOrdine. It lists just the 366-character lines, with
                ' both amounts.
                If contaOrdine > 0 Then
                    tipoinizio = 0
                    y = 1
                    ST = 1
                    ' A different start value resets the repeat check, so lines already detailed
                    ' in the first section can be detailed again here.
                    ultimoConto = Resources2.StringTable.GetString2(1334276)
                    gr.AddItem("", -1)
                    gr.AddItem("", -1)
                    gr.AddItem("", -1)
                    s = Resources2.StringTable.GetString2(1177420) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(1177490) & dini
                    gr.AddItem(s, -1)
                    s = Resources2.StringTable.GetString2(11550) & dini & Resources2.StringTable.GetString2(1334294)
                    gr.AddItem(s, -1)
                    gr.AddItem("", -1)
                    Do
                        v = ""
                        Conto_Prec = ""
                        primoCar = Mid(Bilancio(y, 1), 1, 1)
                        CFd = Space(15)
                        Cfa = Space(15)
                        If y > LgCBil Then
                            Exit Do
                        End If
                        primoCar = Mid(Bilancio(y, 1), 1, 1)
                        ' Both columns are formatted here, unlike in the first section.
                        DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(Bilancio(y, 3), CFd, 15, AltuN)
                        DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(Bilancio(y, 4), Cfa, 15, AltuN)
                        v = Bilancio(y, 1)
                        Conto_Prec = Bilancio(y, 6)
                        s = Mid(Bilancio(y, 2) + Space(77), 1, 77) & Space(0) & CFd & Space(1) & Cfa & Space(132)

                        ' The same selection rule as the first section, inverted: only lines
                        ' starting with the 366 character are written.
                        If Mid(v, 1, 1) = Resources2.StringTable.GetString2(366) Then
                            indice2 = gr.AddItem(Mid(s, 1, 78) & Resources2.StringTable.GetString2(11550) + CFd + Resources2.StringTable.GetString2(11550) + Cfa + Resources2.StringTable.GetString2(204810) + Bilancio(y, 8) + Resources2.StringTable.GetString2(11550) + Bilancio(y, 1), -1)
                            If Trim(Bilancio(y, 5)) <> "" Then
                                gr.CellFore(indice2, 0, indice2, gr.ColumnCount - 1) = bColor
                                gr.CellFont(indice2, 0, indice2, gr.ColumnCount - 1, dimCella) = FontStyle.Bold
                                If Trim(Bilancio(y, 7)) <> Resources2.StringTable.GetString2(112) Then
                                    gr.CellBackColor = Color.LightGray
                                End If
                            End If
                        End If
                        ' The detail rows here show only the second-pass value next to the account
                        ' code.
                        If Bilancio(y, 1) <> "" And Mid(v, 1, 1) = Resources2.StringTable.GetString2(366) Then
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            ApolloAPI.sx_GoTop()
                            If ApolloAPI.sx_Seek(Trim(Bilancio(y, 1))) And Bilancio(y, 1) <> ultimoConto Then
                                ultimoConto = Bilancio(y, 1)
                                Do
                                    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                    If ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599924)).Trim <> Trim(Bilancio(y, 1)) Or ApolloAPI.sx_Eof() Then Exit Do
                                    contoDett = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599934)))
                                    svalore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599944))
                                    rifvalore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1283452))
                                    primcifra = Val(svalore)
                                    saldo03 = Val(rifvalore)
                                    ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                                    ApolloAPI.sx_GoTop()
                                    If ApolloAPI.sx_Seek(contoDett) <> 0 Then
                                        m1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                        CFd = Space(15)
                                        DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(primcifra, CFd, 15, 2)
                                        DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(saldo03, Cfa, 15, 2)
                                        s = Space(3) & Mid(m1 & Space(77), 1, 76) & Space(15) & CFd & Space(132)
                                        gr.AddItem(Space(10) & Mid(s, 1, 78) & Resources2.StringTable.GetString2(11550) & Space(15) & Resources2.StringTable.GetString2(11550) + CFd + Resources2.StringTable.GetString2(519852) + contoDett + Resources2.StringTable.GetString2(11550) + Bilancio(y, 8) + Resources2.StringTable.GetString2(11550) + Bilancio(y, 1), -1)
                                        w = w + 1
                                    End If

                                    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                                    ApolloAPI.sx_Skip(1)
                                Loop
                            End If
                        End If
                        y = y + 1
                        If tipoinizio = 1 Then
                            Exit Do
                        End If
                    Loop
                    gr.AddItem("", -1)
                End If
                gr.AddItem("", -1)
                gr.AddItem("", -1)
            End If
            ' Third section: every bilancio1 line with both amounts and its detail rows, under a
            ' heading whose wording depends on CacheMinutes being 7.
            progress.ProgressBar.Value = 17
            progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) & Resources2.StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            x = 1
            ' Both heading variants include CurrencyCode and dini, joined with different table
            ' strings.
            If SessionState.AppState.CacheMinutes = 7 Then
                s = Resources2.StringTable.GetString2(1177508) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(533510) & dini
            Else
                s = Resources2.StringTable.GetString2(1177604) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(1177490) & dini
            End If
            gr.AddItem(s, -1)
            s = Resources2.StringTable.GetString2(11550) & dini & Resources2.StringTable.GetString2(1339936)
            gr.AddItem(s, -1)
            gr.AddItem("", -1)
            ' w only counts rows written and does not affect the output.
            w = 3
            tipoinizio = 0
            ' This loop ends only when x passes LgCBil1. It starts from the ultimoConto left by
            ' earlier sections, so a first code equal to the last detailed code gets no detail
            ' rows.
            Do
                v = ""
                Conto_Prec = ""
                CFd = Space(15)
                Cfa = Space(15)
                If x > LgCBil1 Then
                    Exit Do
                End If
                ' Amounts are formatted with AltuN decimals, so whole-unit mode and the
                ' two-decimal mode print differently.
                DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(bilancio1(x, 3), CFd, 15, AltuN)
                DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(bilancio1(x, 4), Cfa, 15, AltuN)
                v = bilancio1(x, 1)
                Conto_Prec = bilancio1(x, 6)
                s = Mid(bilancio1(x, 2) + Space(77), 1, 77) & Space(0) & CFd & Space(1) & Cfa & Space(132)
                contoDett = ""
                indice2 = gr.AddItem(Mid(s, 1, 78) & Resources2.StringTable.GetString2(11550) + CFd + Resources2.StringTable.GetString2(386766) + Cfa + Resources2.StringTable.GetString2(519852) + bilancio1(x, 8) + Resources2.StringTable.GetString2(11550) + bilancio1(x, 1), -1)
                w = w + 1
                If Trim(bilancio1(x, 5)) <> "" Then
                    gr.CellFore(indice2, 0, indice2, gr.ColumnCount - 1) = bColor
                    gr.CellFont(indice2, 0, indice2, gr.ColumnCount - 1, dimCella) = FontStyle.Bold
                    If Trim(bilancio1(x, 7)) <> Resources2.StringTable.GetString2(112) Then
                        gr.CellBackColor = Color.LightGray
                    End If
                End If
                ' Detail rows are read from the seek position until the code field changes. Each
                ' row shows only the second-pass value.
                If bilancio1(x, 1) <> "" Then
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                    ApolloAPI.sx_GoTop()
                    If ApolloAPI.sx_Seek(Trim(bilancio1(x, 1))) And bilancio1(x, 1) <> ultimoConto Then
                        ultimoConto = bilancio1(x, 1)
                        Do
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            ' The loop exits on the first row whose code differs from the line
                            ' code, which relies on the index grouping each code's rows together.
                            If ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599924)).Trim <> Trim(bilancio1(x, 1)) Then Exit Do
                            contoDett = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599934)))
                            svalore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(599944))
                            rifvalore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1283452))
                            primcifra = Val(svalore)
                            saldo03 = Val(rifvalore)
                            ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                            ApolloAPI.sx_GoTop()
                            If ApolloAPI.sx_Seek(contoDett) <> 0 Then
                                m1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                CFd = Space(15)
                                ' Two decimals are used for detail values regardless of AltuN.
                                DoubleFormatting.DoubleFieldFormatter.PadDoubleLeft(primcifra, CFd, 15, 2)
                                s = Space(4) & Mid(m1 & Space(77), 1, 76) & Space(14) & CFd & Space(132)
                                gr.AddItem(Space(10) & Mid(s, 1, 78) & Resources2.StringTable.GetString2(11550) & Space(15) & Resources2.StringTable.GetString2(11550) + CFd + Resources2.StringTable.GetString2(519852) + contoDett + Resources2.StringTable.GetString2(11550) + bilancio1(x, 8) + Resources2.StringTable.GetString2(11550) + bilancio1(x, 1), -1)
                                w = w + 1
                            End If
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnRArea)
                            ApolloAPI.sx_Skip(1)
                        Loop
                    End If
                End If
                ' A blank row follows the subtotal line that carries the fixed 1177040 code,
                ' visually separating the totals.
                If Mid(v, 1, 8) = Resources2.StringTable.GetString2(1177040) Then
                    gr.AddItem("", -1)
                End If
                x = x + 1
            Loop
            gr.AddItem("", -1)
            w = w + 1
            ' The balance gap from the Bilancio check is compared with the net result from the
            ' bilancio1 groups, both rounded to cents. When they match, intest2 and intest3 are
            ' printed; otherwise a table message with ClientNote is printed.
            If Math.Round(Differenza, 2) = Math.Round(saldop, 2) Then
                s = Space(10) & intest2
                gr.AddItem(s, -1)
                s = Space(10) & intest3
                gr.AddItem(s, -1)
                w = w + 2
            Else
                esercizio = SessionState.AppState.ClientNote
                If SessionState.AppState.CacheMinutes = 7 Then
                    s = Resources2.StringTable.GetString2(1177686) & esercizio
                Else
                    s = Resources2.StringTable.GetString2(1177796) & esercizio
                End If
                ' The message is cut into pieces of 78, 15 and 15 characters, joined with
                ' separators, so that it spreads across the first three columns.
                gr.AddItem(Mid(s, 1, 78) & Resources2.StringTable.GetString2(11550) & Mid(s, 79, 15) & Resources2.StringTable.GetString2(11550) & Mid(s, 95, 15), -1)
                w = w + 1
            End If
            progress.Refresh()
            ' All work areas, including the detail table, are closed before the progress dialog
            ' goes away and any error list appears.
            ApolloAPI.sx_CloseAll()
            progress.ProgressBar.Visible = False
            progress.Close()
            ' Unmatched accounts are shown in a modal list between fixed text lines. The list
            ' appears whenever at least one message was logged in either pass.
            If contaerrore > 0 Then
                Dim elenco As New MessageLists.MessageListForm
                elenco.AddGridRow(Resources2.StringTable.GetString2(1160210), "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
                For contatore = 1 To contaerrore
                    elenco.AddGridRow(CodConti(contatore), "", False)
                Next
                elenco.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(1157462), "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(1177900), "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(1157664), "", False)
                elenco.AddGridRow("", "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(1177996), "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(1157962), "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(1158210), "", False)
                elenco.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
                elenco.ShowDialog()
            End If
            ' The normal path always returns 0, even when accounts were unmatched or the balancing
            ' line was missing.
            GenerateReport = 0
            Exit Function
ErrorHandler:
            ' The default button is No. Yes runs Resume, which retries the statement that raised
            ' the error; No closes every area and the dialog and returns -1.
            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1064936) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number & Resources2.StringTable.GetString2(489566), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Resume
            End If
            ' Closing all areas here releases any tables left open at the point of failure.
            ApolloAPI.sx_CloseAll()
            If progress IsNot Nothing Then
                progress.Close()
            End If
            GenerateReport = -1
        End Function

    End Module
End Namespace
