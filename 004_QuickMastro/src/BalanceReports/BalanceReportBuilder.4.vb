' Fills a balance-analysis grid in several passes. It lays out a fixed list of label rows, loads
' the chart of accounts and two cost-centre tables through ApolloAPI, and then reads debit and
' credit amounts from the rows of a second grid. Those amounts are attached to accounts in a
' dictionary keyed by account code, posted to cost-centre categories, added into the matching grid
' rows, and listed as small detail rows under each category. A final scan sums column-2 values
' into buckets chosen by the first character of each row's code, then derives totals, ratios and
' day counts and writes them into column 3 of the summary rows. The hidden column 0 holds the code
' that joins every pass, and two of the scans stop only at a fixed marker row that must be present
' among the labels.
Imports Apollo
Imports Data
Imports QuickMastro
Imports Resources2

Namespace BalanceReports
Partial Module BalanceReportBuilder

    ''' <summary>
    ''' grd is rebuilt from scratch and receives every result. grd_var is only read: its columns 1,
    ''' 2, 4, 5, 6 and 7 supply amounts and classification codes. v2In decides whether the inserted
    ''' account detail rows stay visible. Ricarico is a percentage that becomes the markup factor
    ''' used in two labels and two day-count figures.
    ''' </summary>
    Public Sub BuildBalanceGrid(ByRef grd As UC_FLEXGRID.UC_DataGridView, v2In As Boolean, grd_var As UC_FLEXGRID.UC_DataGridView, Ricarico As Decimal)

        Dim i As Integer = 0
        ' A single font size serves the default fonts and every CellFont call below. The only
        ' exception is the inserted detail rows, which use a fixed size of 8.
        Dim dsize As Integer = 9

        Dim Ricarico_Gestione As Double
        ' Turns the percentage into a multiplier rounded to two places. For example, 25 gives
        ' 1.25, and 12.345 gives 1.12345, which rounds to 1.12. Math.Round rounds exact midpoints
        ' to the even digit.
        Ricarico_Gestione = Math.Round(1 + Ricarico / 100, 2)


        ' Clearing the grid and setting RowCount to 0 ensures that repeated calls start empty.
        ' Without this, the row indices captured from AddItem below would not line up.
        With grd
            .Clear()
            .RowCount = 0
            .ColumnCount = 5
            .IsNewTable = False
            ' The cells are left editable and start editing on a keystroke, with single-cell
            ' selection only.
            DirectCast(grd, DataGridView).ReadOnly = False
            DirectCast(grd, DataGridView).MultiSelect = False
            DirectCast(grd, DataGridView).AllowUserToOrderColumns = False
            DirectCast(grd, DataGridView).AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            DirectCast(grd, DataGridView).AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            DirectCast(grd, DataGridView).EditMode = DataGridViewEditMode.EditOnKeystroke
            DirectCast(grd, DataGridView).SelectionMode = DataGridViewSelectionMode.CellSelect

            DirectCast(grd, DataGridView).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            DirectCast(grd, DataGridView).MultiSelect = False

            .SetGridStyle = 1

            ' The alignment, width and hidden settings cover only columns 0–4. Column 0 carries
            ' the row code that every later pass matches on, and it stays hidden.
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight

            .ColWidth(1) = 540
            .ColWidth(2) = 220
            .ColWidth(3) = 120
            .ColWidth(4) = 120

            .ColHidden(0) = True
            .ColHidden(4) = True

            DirectCast(grd, DataGridView).DefaultCellStyle.Font = New Font(StringTable.GetString2(393316), dsize, FontStyle.Regular)
            DirectCast(grd, DataGridView).RowsDefaultCellStyle.ForeColor = Color.FromArgb(60, 60, 60)
            DirectCast(grd, DataGridView).RowsDefaultCellStyle.Font = New Font(StringTable.GetString2(393316), dsize, FontStyle.Regular)
            DirectCast(grd, DataGridView).RowTemplate.Height = 30

            ' Each AddItem call with -1 appends one row in order, so the order of these calls
            ' fixes the layout. The return value is the new row's index, which the captured
            ' variables below rely on.
            .AddItem(StringTable.GetString2(1163394), -1)
            .AddItem(StringTable.GetString2(1163480), -1)
            .AddItem(StringTable.GetString2(1163516), -1)
            .AddItem(StringTable.GetString2(1163564), -1)
            .AddItem(StringTable.GetString2(1163640), -1)
            .AddItem(StringTable.GetString2(1163712), -1)
            .AddItem(StringTable.GetString2(1163788), -1)
            .AddItem(StringTable.GetString2(1163878), -1)
            .AddItem(StringTable.GetString2(1163986), -1)
            .AddItem(StringTable.GetString2(1164028), -1)
            .AddItem(StringTable.GetString2(1164066), -1)
            .AddItem(StringTable.GetString2(1164184), -1)
            .AddItem(StringTable.GetString2(1164334), -1)
            .AddItem(StringTable.GetString2(1164396), -1)
            .AddItem(StringTable.GetString2(1164452), -1)
            .AddItem(StringTable.GetString2(1164498), -1)
            .AddItem(StringTable.GetString2(1164564), -1)
            .AddItem(StringTable.GetString2(1164628), -1)
            .AddItem(StringTable.GetString2(1164692), -1)
            .AddItem(StringTable.GetString2(11550), -1)
            .AddItem(StringTable.GetString2(11550), -1)
            .AddItem(StringTable.GetString2(1164742), -1)
            .AddItem(StringTable.GetString2(1164772), -1)
            .AddItem(StringTable.GetString2(1164828), -1)
            .AddItem(StringTable.GetString2(1164864), -1)
            .AddItem(StringTable.GetString2(1164956), -1)
            .AddItem(StringTable.GetString2(1165024), -1)
            .AddItem(StringTable.GetString2(1165072), -1)
            .AddItem(StringTable.GetString2(1165128), -1)
            .AddItem(StringTable.GetString2(1165238), -1)
            .AddItem(StringTable.GetString2(1165318), -1)
            .AddItem(StringTable.GetString2(1165402), -1)
            .AddItem(StringTable.GetString2(1165492), -1)
            .AddItem(StringTable.GetString2(1165560), -1)
            .AddItem(StringTable.GetString2(1165648), -1)
            .AddItem(StringTable.GetString2(1165724), -1)
            .AddItem(StringTable.GetString2(1165788), -1)
            .AddItem(StringTable.GetString2(1165850), -1)
            .AddItem(StringTable.GetString2(1165908), -1)
            .AddItem(StringTable.GetString2(1166030), -1)
            .AddItem(StringTable.GetString2(1166098), -1)
            .AddItem(StringTable.GetString2(11550), -1)
            .AddItem(StringTable.GetString2(11550), -1)
            .AddItem(StringTable.GetString2(1166188), -1)
            .AddItem(StringTable.GetString2(1166268), -1)
            .AddItem(StringTable.GetString2(1166322), -1)
            .AddItem(StringTable.GetString2(1166398), -1)
            .AddItem(StringTable.GetString2(1166506), -1)
            .AddItem(StringTable.GetString2(1166582), -1)
            .AddItem(StringTable.GetString2(1166646), -1)
            .AddItem(StringTable.GetString2(1166698), -1)
            .AddItem(StringTable.GetString2(1166730), -1)
            .AddItem(StringTable.GetString2(1166794), -1)
            .AddItem(StringTable.GetString2(1166872), -1)
            .AddItem(StringTable.GetString2(1166930), -1)
            .AddItem(StringTable.GetString2(1166982), -1)
            .AddItem(StringTable.GetString2(1167088), -1)
            .AddItem(StringTable.GetString2(1167188), -1)
            .AddItem(StringTable.GetString2(1167272), -1)
            .AddItem(StringTable.GetString2(1167382), -1)
            ' The index of this row bounds the account section, which the cost-centre merge loop
            ' further down walks from row 0 up to and including this row.
            Dim accountsLastRow As Integer = .AddItem(StringTable.GetString2(1167434), -1)
            .AddItem(StringTable.GetString2(1167510), -1)
            .AddItem(StringTable.GetString2(11550), -1)
            ' This index and summaryLastRow bound the summary block, which is set in bold in
            ' column 1 and later in column 3.
            Dim summaryFirstRow As Integer = .AddItem(StringTable.GetString2(1167522), -1)
            .AddItem(StringTable.GetString2(678568), -1)
            .AddItem(StringTable.GetString2(1167624), -1)
            .AddItem(StringTable.GetString2(1167694), -1)
            .AddItem(StringTable.GetString2(1167806), -1)
            .AddItem(StringTable.GetString2(1167896), -1)
            .AddItem(StringTable.GetString2(1167998), -1)
            .AddItem(StringTable.GetString2(678568), -1)
            .AddItem(StringTable.GetString2(1168074), -1)
            .AddItem(StringTable.GetString2(1168130), -1)
            .AddItem(StringTable.GetString2(1168274), -1)
            .AddItem(StringTable.GetString2(1168472), -1)
            .AddItem(StringTable.GetString2(678568), -1)
            .AddItem(StringTable.GetString2(1168590), -1)
            .AddItem(StringTable.GetString2(1168648), -1)
            .AddItem(StringTable.GetString2(1168752), -1)
            .AddItem(StringTable.GetString2(1168830), -1)
            .AddItem(StringTable.GetString2(1168958), -1)
            .AddItem(StringTable.GetString2(678568), -1)
            .AddItem(StringTable.GetString2(1169106), -1)
            .AddItem(StringTable.GetString2(1169168), -1)
            .AddItem(StringTable.GetString2(1169216), -1)
            .AddItem(StringTable.GetString2(1169268), -1)
            .AddItem(StringTable.GetString2(1169390), -1)
            .AddItem(StringTable.GetString2(678568), -1)
            .AddItem(StringTable.GetString2(1169532), -1)
            ' The markup factor is formatted into the label text itself, so these two rows show
            ' the value that was in effect when the grid was built.
            .AddItem(StringTable.GetString2(1169628) & Ricarico_Gestione.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(1169776), -1)
            .AddItem(StringTable.GetString2(1169814) & Ricarico_Gestione.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(1169968), -1)
            Dim summaryLastRow As Integer = .AddItem(StringTable.GetString2(1170008), -1)

            .CellFont(summaryFirstRow, 1, summaryLastRow, 1, dsize) = FontStyle.Bold

            DirectCast(grd, Control).Visible = True


            ' --- colora riga testata ---
            For i = 0 To .RowCount - 1
                ' The header styling pass compares trimmed codes against fixed labels and a
                ' prefix. It bolds those rows and any row whose code is exactly two characters
                ' long. It then centres one label row and gives another a pale lilac background
                ' (230, 230, 255).
                Dim rowTitle As String = .TextMatrix(i, 0).Trim

                If rowTitle = StringTable.GetString2(1170180) Or rowTitle = StringTable.GetString2(1170198) Or rowTitle.StartsWith(StringTable.GetString2(1170212)) Then .CellFont(i, 0, i, 3, dsize) = FontStyle.Bold

                If rowTitle.Length = 2 Then .CellFont(i, 0, i, 3, dsize) = FontStyle.Bold

                If rowTitle = StringTable.GetString2(1170180) Then .CellAlign(i, 0, i, 2) = DataGridViewContentAlignment.MiddleCenter

                If rowTitle = StringTable.GetString2(1170198) Then .CellBack(i, 0, i, 3) = Color.FromArgb(230, 230, 255)

            Next

            ' Summary rows get bold values and left-aligned column 2, overriding the per-column
            ' alignment set earlier.
            .CellFont(summaryFirstRow, 3, summaryLastRow, 3, dsize) = FontStyle.Bold
            .CellAlign(summaryFirstRow, 2, summaryLastRow, 2) = DataGridViewContentAlignment.MiddleLeft


            '>>>>>>>>>>>>> PIANO DEI CONTI <<<<<<<<<<<<<<<<<
            Dim PdcLocal As New Dictionary(Of String, strcFaSaldi)
            Dim cma As strcFaSaldi

            ' The open table is walked record by record until sx_Eof returns non-zero. sx_Skip(1)
            ' advances the cursor, and sx_Close releases the table once the loop ends.
            BatchRunner.OpenReportTertiaryTable("", True)

            Dim str_ As String
            Dim str1 As String
            Dim str2 As String, str3 As String, str4 As String, str5 As String

            Do While ApolloAPI.sx_Eof() = 0

                ' str_ is the account code used as the dictionary key. The other five fields are
                ' descriptive and classification text copied onto the entry.
                str_ = ApolloAPI.sx_GetString(StringTable.GetString2(649000))
                str1 = ApolloAPI.sx_GetString(StringTable.GetString2(46662)).TrimEnd()  'Descrizione
                str2 = ApolloAPI.sx_GetString(StringTable.GetString2(131688))  'CEE1
                str3 = ApolloAPI.sx_GetString(StringTable.GetString2(131700))  'CEE2
                str4 = ApolloAPI.sx_GetString(StringTable.GetString2(254324))  'CEE1ABBR?
                str5 = ApolloAPI.sx_GetString(StringTable.GetString2(254346))  'CEE2ABBR?

                cma = New strcFaSaldi

                ' When the same code occurs again, the existing entry's descriptive fields are
                ' overwritten in place, so the last record read wins. TryGetValue replaces the
                ' freshly created cma with the stored entry, so that object is discarded.
                If PdcLocal.TryGetValue(str_, cma) Then
                    PdcLocal(str_).strDeskConto = str1
                    PdcLocal(str_).strCee1 = str2
                    PdcLocal(str_).strCee2 = str3
                    PdcLocal(str_).strCee1_Abb = str4
                    PdcLocal(str_).strCee2_Abb = str5

                Else
                    cma = New strcFaSaldi
                    cma.strConto = str_
                    cma.strDeskConto = str1
                    cma.strCee1 = str2
                    cma.strCee2 = str3
                    cma.strCee1_Abb = str4
                    cma.strCee2_Abb = str5

                    PdcLocal.Add(str_, cma)
                End If

                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Close()

            Dim tbll As New Dictionary(Of String, CostCenterRow)
            Dim cm3 As CostCenterRow

            ' The first cost-centre table is read the same way. The work area is reselected on
            ' every iteration before Eof is tested, because other calls may change the current
            ' area.
            BatchRunner.RunOrderedSetBatch(StringTable.GetString2(70), True)
            ApolloAPI.sx_GoTop()

            Do
                ApolloAPI.sx_Select(BatchRunner.FifthCursor2)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                cm3 = New CostCenterRow
                cm3.ReferenceCode = (ApolloAPI.sx_GetString(StringTable.GetString2(256366))).Trim
                cm3.Owner = (ApolloAPI.sx_GetString(StringTable.GetString2(256374))).Trim
                cm3.Category = (ApolloAPI.sx_GetString(StringTable.GetString2(1170224))).Trim
                cm3.Region = (ApolloAPI.sx_GetString(StringTable.GetString2(1170236))).Trim
                cm3.Comment = (ApolloAPI.sx_GetString(StringTable.GetString2(256386))).Trim
                cm3.Status = (ApolloAPI.sx_GetString(StringTable.GetString2(256406))).Trim
                cm3.InternalCode = (ApolloAPI.sx_GetString(StringTable.GetString2(256428))).Trim
                cm3.Notes = (ApolloAPI.sx_GetString(StringTable.GetString2(256444))).Trim
                cm3.Tag = (ApolloAPI.sx_GetString(StringTable.GetString2(1170248))).Trim

                ' Rows with a blank Category are ignored. Each kept row is stored under Category &
                ' ReferenceCode. It is also stored under Category alone, but only for the first
                ' row of that category, and that first row later holds the category's running Cost
                ' and Balance. Dictionary.Add throws if a Category & ReferenceCode key is already
                ' present, so these pairs must be unique across both tables.
                If cm3.Category.Trim <> "" Then
                    tbll.Add(cm3.Category & cm3.ReferenceCode, cm3)
                    If Not tbll.ContainsKey(cm3.Category) Then tbll.Add(cm3.Category, cm3)
                End If
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_CloseAll()

            ' The second table is loaded into the same dictionary with the same keys. Here Cost
            ' and Balance are zeroed explicitly before the row is stored.
            BatchRunner.OpenReportTextColumnTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_GoTop()

            Do
                ApolloAPI.sx_Select(BatchRunner.ReportTextColumnArea)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                cm3 = New CostCenterRow
                cm3.ReferenceCode = (ApolloAPI.sx_GetString(StringTable.GetString2(256366))).Trim
                cm3.Owner = (ApolloAPI.sx_GetString(StringTable.GetString2(256374))).Trim
                cm3.Category = (ApolloAPI.sx_GetString(StringTable.GetString2(1170224))).Trim
                cm3.Region = (ApolloAPI.sx_GetString(StringTable.GetString2(1170236))).Trim
                cm3.Comment = (ApolloAPI.sx_GetString(StringTable.GetString2(256386))).Trim
                cm3.Status = (ApolloAPI.sx_GetString(StringTable.GetString2(256406))).Trim
                cm3.InternalCode = (ApolloAPI.sx_GetString(StringTable.GetString2(256428))).Trim
                cm3.Notes = (ApolloAPI.sx_GetString(StringTable.GetString2(256444))).Trim
                cm3.Tag = (ApolloAPI.sx_GetString(StringTable.GetString2(1170248))).Trim

                cm3.Cost = 0
                cm3.Balance = 0
                If cm3.Category.Trim <> "" Then
                    tbll.Add(cm3.Category & cm3.ReferenceCode, cm3)
                    If Not tbll.ContainsKey(cm3.Category) Then tbll.Add(cm3.Category, cm3)
                End If
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_CloseAll()

            ' The grid grows to eight columns only after all label rows exist. The new columns 5–7
            ' receive none of the width, alignment or visibility settings applied to columns 0–4.
            .ColumnCount = 8

            ' This value stays 0 unless a qualifying row is found. When several rows qualify, the
            ' last one overwrites the earlier ones rather than adding to them.
            Dim FATTURATO_NETTO_AL_CLIENTE_FINALE As Double = 0

            For i = 0 To grd_var.RowCount - 1
                ' A string is stripped from the amount texts before Val parses them. Val reads
                ' only the leading numeric part and returns 0 for text that does not start with a
                ' number.
                Dim iConto As String = grd_var.TextMatrix(i, 2).Trim.Replace(StringTable.GetString2(17202), "")
                Dim tCicCee1 As String = grd_var.TextMatrix(i, 5).Trim
                Dim tCicCee2 As String = grd_var.TextMatrix(i, 6).Trim
                Dim tCicCeeAbbr As String = grd_var.TextMatrix(i, 7).Trim
                Dim iDare As String = grd_var.TextMatrix(i, 4).Replace(StringTable.GetString2(17202), "")
                Dim iAvere As String = grd_var.TextMatrix(i, 1).Replace(StringTable.GetString2(17202), "")

                Dim tDB As Double = Val(iDare)
                Dim tCr As Double = Val(iAvere)
                Dim iQuant As Double = Val(iConto)

                ' For rows whose abbreviation starts with the given prefix, the parsed column-2
                ' number replaces the debit amount.
                If tCicCeeAbbr.StartsWith(StringTable.GetString2(1580)) Then tDB = iQuant

                ' Rows with both amounts at zero contribute nothing, so they never reach the
                ' dictionary or the revenue figure.
                If tDB = 0 And tCr = 0 Then Continue For

                If tCicCeeAbbr.Contains(StringTable.GetString2(1170256)) = True And tCicCee1 = "" Then
                    FATTURATO_NETTO_AL_CLIENTE_FINALE = tCr
                End If

                ' A row is processed further only if its first code is exactly seven characters
                ' long, or its second code equals one of two fixed codes.
                If (tCicCee1.Length = 7 Or tCicCee2 = StringTable.GetString2(1170276) Or tCicCee2 = StringTable.GetString2(1170288)) Then
                    ' When there is no first code, a seven-character key is built by padding the
                    ' second code and taking its first 7 characters. The credit is also copied
                    ' into the debit. A placeholder account entry is added under that key if none
                    ' exists, so the lookup below always finds it.
                    If (tCicCeeAbbr.Contains(StringTable.GetString2(1170300)) Or tCicCee2 = StringTable.GetString2(1170276)) And tCicCee1 = "" Then

                        tCicCee1 = Mid(tCicCee2 & StringTable.GetString2(871288), 1, 7)
                        tDB = tCr

                        Dim iMemo As New strcFaSaldi
                        iMemo.strConto = tCicCee1
                        iMemo.strDeskConto = StringTable.GetString2(375978)
                        iMemo.strCentroCosto = tCicCee2
                        iMemo.strCee1 = tCicCeeAbbr
                        iMemo.strCee2 = tCicCeeAbbr
                        iMemo.strCee1_Abb = tCicCeeAbbr
                        iMemo.strCee2_Abb = tCicCeeAbbr

                        If Not PdcLocal.ContainsKey(tCicCee1) Then
                            PdcLocal.Add(tCicCee1, iMemo)
                        End If

                    End If
                    If tCicCee1.Trim <> "" Then
                        Dim cma2 As strcFaSaldi
                        cma2 = New strcFaSaldi

                        ' The amounts are assigned, not accumulated. If several grid rows map to
                        ' the same account, only the last row's debit and credit survive. All four
                        ' classification fields are set to the same abbreviation, so later
                        ' matching on strCee1 and on strCee2 compares the same text.
                        If PdcLocal.TryGetValue(tCicCee1, cma2) Then
                            PdcLocal(tCicCee1).strCentroCosto = tCicCee2
                            PdcLocal(tCicCee1).strCee1 = tCicCeeAbbr
                            PdcLocal(tCicCee1).strCee2 = tCicCeeAbbr
                            PdcLocal(tCicCee1).strCee1_Abb = tCicCeeAbbr
                            PdcLocal(tCicCee1).strCee2_Abb = tCicCeeAbbr
                            PdcLocal(tCicCee1).Amount8 = tDB
                            PdcLocal(tCicCee1).Amount9 = tCr
                        Else
                            ' An unknown account code produces a critical message naming the code.
                            ' That row's amounts are dropped, and the scan carries on.
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(1170320) & tCicCee1, vbCritical, StringTable.GetString2(1720))
                        End If
                    End If
                End If
            Next

            ' ---- estraggo vettore del pdc che contiene le variazioni scrivendo anche la tabella centri di costo
            For Each regole In PdcLocal

                ' Each account with an amount is matched against every cost-centre entry by
                ' ReferenceCode. A debit match adds Amount8 to the category row's Cost, and a
                ' credit match adds Amount9 to its Balance. In either case the account is tagged
                ' with the category code. Exit For stops at the first match, so an account whose
                ' debit matches in this pass does not also post its credit.
                If regole.Value.Amount8 <> 0 Or regole.Value.Amount9 <> 0 Then
                    For Each tbl In tbll
                        If regole.Value.Amount8 <> 0 Then
                            If regole.Value.strCee1.Trim = tbl.Value.ReferenceCode.Trim And regole.Value.strCee1.Trim.Length = tbl.Value.ReferenceCode.Trim.Length Then
                                ' The total goes to the entry stored under the bare category key,
                                ' which is the first row loaded for that category. It does not go
                                ' to the matched row itself.
                                tbll(tbl.Value.Category).Cost = tbll(tbl.Value.Category).Cost + regole.Value.Amount8
                                PdcLocal(regole.Key).strCentroCosto = tbll(tbl.Value.Category).Category
                                Exit For
                            End If
                        End If

                        If regole.Value.Amount9 <> 0 Then
                            If regole.Value.strCee2.Trim = tbl.Value.ReferenceCode.Trim And regole.Value.strCee2.Trim.Length = tbl.Value.ReferenceCode.Trim.Length Then
                                tbll(tbl.Value.Category).Balance = tbll(tbl.Value.Category).Balance + regole.Value.Amount9
                                PdcLocal(regole.Key).strCentroCosto = tbll(tbl.Value.Category).Category
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next


            ' --------------- recupero le variazioni nei centri di costo
            For i = 0 To accountsLastRow

                ' This code is not trimmed, so it must equal a category key exactly for the
                ' category totals to be added.
                Dim ibk1 As String = .TextMatrix(i, 0)

                ' Rows whose code starts with the marker prefix are treated as headings. They are
                ' never summed, and they are bolded across the row when they contain a second
                ' marker.
                If ibk1.StartsWith(StringTable.GetString2(1474)) = False Then
                    Dim v1 As Decimal = Val(.TextMatrix(i, 2))
                    Dim v2 As Decimal = Val(.TextMatrix(i, 3))

                    If tbll.ContainsKey(ibk1) Then

                        v1 = v1 + tbll(ibk1).Cost
                        v2 = v2 + tbll(ibk1).Balance

                        ' Str writes the number with a leading space for non-negative values,
                        ' which Trim removes. For example, 150 becomes "150". The right alignment
                        ' applies only to rows that received category totals.
                        .TextMatrix(i, 2) = Str(v1).Trim
                        .TextMatrix(i, 3) = Str(v2).Trim
                        .CellAlign(i, 2, i, 3) = DataGridViewContentAlignment.MiddleRight

                    End If
                Else
                    If ibk1.Contains(StringTable.GetString2(269418)) = True Then
                        .CellFont(i, 0, i, .ColumCount - 1, dsize) = FontStyle.Bold
                    End If
                End If

            Next

            '' --------------------- recupero le variazioni nei centri di costo
            i = 0
            ' This loop ends at the first row whose trimmed code equals the marker label. There is
            ' no RowCount bound, so that label row must exist. Blank and heading rows are passed
            ' over.
            Do

                Dim ibk1 As String = .TextMatrix(i, 0).Trim

                If ibk1 = StringTable.GetString2(1170344) Then Exit Do

                If ibk1 <> "" And ibk1.StartsWith(StringTable.GetString2(1474)) = False Then

                    Dim v1 As Decimal = Val(.TextMatrix(i, 2))
                    Dim v2 As Decimal = Val(.TextMatrix(i, 3))

                    ' Only one of the two columns is left showing. When both values are non-zero,
                    ' column 3 wins. For example, v1 = 100 and v2 = 40 leaves column 2 empty and
                    ' column 3 showing 40. When both are zero, both cells are blanked.
                    If v1 <> 0 Then
                        .TextMatrix(i, 2) = v1.ToString(StringTable.GetString2(1490))
                        .TextMatrix(i, 3) = ""
                    End If

                    If v2 <> 0 Then
                        .TextMatrix(i, 2) = ""
                        .TextMatrix(i, 3) = v2.ToString(StringTable.GetString2(1490))
                    End If

                    If v1 = 0 And v2 = 0 Then
                        .TextMatrix(i, 2) = ""
                        .TextMatrix(i, 3) = ""
                    End If

                    Dim ccRif As String

                    ' Every account tagged with this category gets its own detail row. The text is
                    ' built from a prefix, five spaces, the description, the account code and the
                    ' two amounts, and a zero amount shows as an empty string.
                    For Each regole In PdcLocal
                        If regole.Value.strCentroCosto = ibk1 Then

                            ccRif = ""
                            If regole.Value.Amount8 <> 0 Then ccRif = regole.Value.Amount8.ToString(StringTable.GetString2(1490))

                            Dim ccRif2 As String = ""
                            If regole.Value.Amount9 <> 0 Then ccRif2 = regole.Value.Amount9.ToString(StringTable.GetString2(1490))

                            ' AddItem inserts the row just below the current one and returns its
                            ' index, which becomes i. The next detail row therefore goes under the
                            ' previous one, and after the trailing i += 1 the scan resumes past
                            ' the inserted rows instead of processing them.
                            i = .AddItem(StringTable.GetString2(1170354) & Space(5) & regole.Value.strDeskConto & StringTable.GetString2(311812) & regole.Value.strConto & StringTable.GetString2(780576) & ccRif & StringTable.GetString2(11550) & ccRif2, i + 1)

                            .CellAlign(i, 2, i, 3) = DataGridViewContentAlignment.MiddleRight

                            ' Detail rows are drawn smaller, in italic and grey at 20 pixels high,
                            ' to set them apart from the account rows. When v2In is False they are
                            ' still created but hidden.
                            DirectCast(grd, DataGridView).Rows(i).DefaultCellStyle.Font = New Font(DirectCast(grd, DataGridView).DefaultCellStyle.Font.Name, 8, FontStyle.Italic)
                            DirectCast(grd, DataGridView).Rows(i).Height = 20

                            For k As Integer = 1 To .ColumCount - 1
                                DirectCast(grd, DataGridView).Rows(i).Cells(k).Style.Font = New Font(DirectCast(grd, DataGridView).DefaultCellStyle.Font.Name, 8, FontStyle.Italic)
                                DirectCast(grd, DataGridView).Rows(i).Cells(k).Style.ForeColor = Color.Gray
                            Next

                            If Not v2In Then
                                .RowHidden(i) = True
                            End If
                        End If
                    Next

                End If

                i += 1
            Loop


            ' ------------------- calcolo valori
            Dim M1 As Double = 0
            Dim M2 As Double = 0
            Dim M3 As Double = 0
            Dim M4 As Double = 0
            Dim M5 As Double = 0
            Dim M6 As Double = 0
            Dim M7 As Double = 0
            Dim M8 As Double = 0
            Dim M9 As Double = 0
            Dim M10 As Double = 0
            Dim M11 As Double = 0
            Dim M12 As Double = 0
            Dim M13 As Double = 0
            Dim M14 As Double = 0
            Dim M15 As Double = 0
            Dim M16 As Double = 0
            Dim M17 As Double = 0
            Dim M18 As Double = 0
            Dim M19 As Double = 0
            Dim M20 As Double = 0
            Dim M21 As Double = 0
            Dim M22 As Double = 0
            Dim M23 As Double = 0
            Dim M24 As Double = 0
            Dim M25 As Double = 0

            i = 0
            ' The scan stops at the same marker label as the previous loop. Rows whose code starts
            ' with either of two prefixes are skipped.
            Do

                Dim Ctr As String = .TextMatrix(i, 0).Trim

                If Ctr = StringTable.GetString2(1170344) Then Exit Do

                If Ctr.StartsWith(StringTable.GetString2(1474)) = False And Ctr.StartsWith(StringTable.GetString2(313896)) = False Then

                    ' Only column 2 is read. A row whose value was moved into column 3 by the
                    ' reformatting loop parses as 0 here and adds nothing to any bucket.
                    Dim s1 As String = .TextMatrix(i, 2).Replace(StringTable.GetString2(584), "").Replace(StringTable.GetString2(17202), StringTable.GetString2(584))
                    Dim ValC1 As Decimal = Val(s1)

                    ' Padding with a space ensures the key is always exactly one character, even
                    ' for an empty code.
                    Dim mfin As String = Mid(Ctr & Space(1), 1, 1)

                    ' The first character of the code picks the bucket total. Certain complete
                    ' codes also feed a separate sub-total alongside their bucket. For one bucket,
                    ' the specific code goes only to M21 and every other code goes to M19.
                    Select Case mfin
                        Case StringTable.GetString2(46)
                            M1 = M1 + ValC1
                            If Ctr = StringTable.GetString2(1170366) Then M2 = M2 + ValC1
                        Case StringTable.GetString2(52)
                            M3 = M3 + ValC1
                            If Ctr = StringTable.GetString2(1170378) Then M4 = M4 + ValC1
                        Case StringTable.GetString2(58)
                            M5 = M5 + ValC1
                            If Ctr = StringTable.GetString2(1170390) Then M6 = M6 + ValC1
                        Case StringTable.GetString2(64)
                            M7 = M7 + ValC1
                        Case StringTable.GetString2(70)
                            M8 = M8 + ValC1
                        Case StringTable.GetString2(330)
                            M9 = M9 + ValC1
                            If Ctr = StringTable.GetString2(1170276) Then M10 = M10 + ValC1
                            If Ctr = StringTable.GetString2(1170402) Then M11 = M11 + ValC1
                        Case StringTable.GetString2(336)
                            M12 = M12 + ValC1
                            If Ctr = StringTable.GetString2(1170414) Then M25 = M25 + ValC1
                        Case StringTable.GetString2(76)
                            M13 = M13 + ValC1
                            If Ctr = StringTable.GetString2(1170426) Then M14 = M14 + ValC1
                        Case StringTable.GetString2(342)
                            M15 = M15 + ValC1
                        Case StringTable.GetString2(82)
                            M18 = M18 + ValC1
                            If Ctr = StringTable.GetString2(1170438) Then M16 = M16 + ValC1
                            If Ctr = StringTable.GetString2(1170450) Then M17 = M17 + ValC1
                        Case StringTable.GetString2(88)
                            If Ctr = StringTable.GetString2(1170462) Then
                                M21 = M21 + ValC1
                            Else
                                M19 = M19 + ValC1
                            End If
                        Case StringTable.GetString2(360)
                            M22 = M22 + ValC1
                        Case StringTable.GetString2(366)
                            M23 = M23 + ValC1
                        Case StringTable.GetString2(372)
                            M24 = M24 + ValC1
                    End Select

                End If

                i += 1
            Loop


            ' M8 and M15 are recomputed here from their component buckets, so anything the scan
            ' added to them directly is replaced. Worked example: M1 = 1000, M3 = 200, M5 = 300,
            ' M7 = 100 gives M8 = 1600. M18 = 5000 and M19 = 3000 give M20 = 2000.
            M8 = M1 + M3 + M5 + M7
            M15 = M9 + M12 + M13
            M20 = M18 - M19

            Dim M26 As Double = M16
            Dim M27 As Double = M19
            Dim M28 As Double = M4
            ' The figures follow a chain. With M20 = 2000 and M21 = 500, M29 = 1500. With M22 =
            ' 200, M30 = 1300. Adding revenue of 400 and subtracting M24 = 100 gives M32 = 1600.
            Dim M29 As Double = M20 - M21
            Dim M30 As Double = M29 - M22
            Dim M31 As Double = M24
            Dim M32 As Double = M30 + FATTURATO_NETTO_AL_CLIENTE_FINALE - M31
            Dim M33 As Double = M3 + M5 + M7 - M13
            Dim M34 As Double = M9 - M1
            Dim M35 As Double = M9 + M12 - M1
            Dim M36 As Double = M5 + M7 - M13


            ' ------------------- a seguire ricavo le incidenze
            Dim mm01 As Double = 0
            Dim mm02 As Double = 0
            Dim mm03 As Double = 0
            ' Each ratio is computed only when its divisor is non-zero. Otherwise it stays 0 and
            ' is shown as 0 rather than raising an error.
            If M1 <> 0 Then
                mm01 = M9 / M1
                mm02 = (M9 + M25) / M1
                mm03 = (M9 + M12) / M1
            End If

            Dim mm04 As Double = 0
            Dim mm05 As Double = 0
            Dim mm06 As Double = 0
            Dim mm07 As Double = 0
            If M12 + M13 <> 0 Then
                mm04 = M9 / (M12 + M13)
                mm07 = (M3 + M5 + M7) / (M12 + M13)
            End If

            If M9 <> 0 Then
                mm05 = M1 / M9
                mm06 = (M5 + M7) / M9
            End If

            Dim mm08 As Double = 0
            If M9 <> 0 Then
                ' This is a two-decimal percentage. When both inputs are negative, the positive
                ' quotient is negated. For example, M10 = -50 and M9 = -200 give 25, which becomes
                ' -25.
                mm08 = Math.Round(M10 / M9 * 100, 2)
                If M9 < 0 And M10 < 0 Then mm08 = mm08 * (-1)
            End If

            Dim mm09 As Double = 0
            If M8 <> 0 Then mm09 = M30 / M8 * 100

            Dim mm10 As Double = 0
            If M18 <> 0 Then mm10 = M30 / M18 * 100

            Dim mm11 As Double = 0
            If M33 <> 0 Then mm11 = M26 / M33

            Dim mm12 As Double = 0
            Dim mm13 As Double = 0
            Dim mm14 As Double = 0
            ' These are day counts rounded to whole numbers. Two of them first divide by the
            ' markup factor. For example, M6 = 12500 with a factor of 1.25 gives 10000, and 10000
            ' × 365 / M26 with M26 = 50000 gives 73. mm14 = M28 / M26 × 365, so M28 = 10000 also
            ' gives 73.
            If M26 <> 0 Then mm12 = Math.Round(M6 / Ricarico_Gestione * 365 / M26, 0)
            If M26 <> 0 Then mm14 = Math.Round(M28 / M26 * 365, 0)
            If M27 <> 0 Then mm13 = Math.Round(M14 / Ricarico_Gestione * 365 / M27, 0)


            ' formattazioni numeriche
            i = 0
            ' Results are written into column 3 of the rows whose trimmed code matches each label.
            ' Rows without a matching label are left as they are. Some values get a fixed prefix
            ' or suffix, and the day counts use a separate format string.
            Do While i <= .RowCount - 1
                Select Case .TextMatrix(i, 0).Trim
                    Case StringTable.GetString2(1170474)
                        .TextMatrix(i, 3) = M1.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170490)
                        .TextMatrix(i, 3) = M3.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170506)
                        .TextMatrix(i, 3) = M5.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170522)
                        .TextMatrix(i, 3) = M7.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170538)
                        .TextMatrix(i, 3) = M8.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170554)
                        .TextMatrix(i, 3) = M9.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170570)
                        .TextMatrix(i, 3) = M12.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170586)
                        .TextMatrix(i, 3) = M13.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170602)
                        .TextMatrix(i, 3) = M15.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170618)
                        .TextMatrix(i, 3) = M18.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170646)
                        .TextMatrix(i, 3) = M19.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170678)
                        .TextMatrix(i, 3) = M20.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170704)
                        .TextMatrix(i, 3) = M29.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170730)
                        .TextMatrix(i, 3) = M30.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170752)
                        .TextMatrix(i, 3) = FATTURATO_NETTO_AL_CLIENTE_FINALE.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170784)
                        .TextMatrix(i, 3) = M32.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170816)
                        .TextMatrix(i, 3) = StringTable.GetString2(1171068) & M33.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170828)
                        .TextMatrix(i, 3) = StringTable.GetString2(1171068) & M34.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170842)
                        .TextMatrix(i, 3) = StringTable.GetString2(1171068) & M35.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170856)
                        .TextMatrix(i, 3) = StringTable.GetString2(1171068) & M36.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170866)
                        .TextMatrix(i, 3) = mm01.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170882)
                        .TextMatrix(i, 3) = mm02.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170902)
                        .TextMatrix(i, 3) = mm03.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170916)
                        .TextMatrix(i, 3) = mm04.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170928)
                        .TextMatrix(i, 3) = mm05.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170942)
                        .TextMatrix(i, 3) = mm06.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170956)
                        .TextMatrix(i, 3) = mm07.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1170970)
                        .TextMatrix(i, 3) = mm08.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(118050)

                    Case StringTable.GetString2(1170982)
                        .TextMatrix(i, 3) = mm09.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(118050)

                    Case StringTable.GetString2(1170994)
                        .TextMatrix(i, 3) = mm10.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(118050)

                    Case StringTable.GetString2(1171006)
                        .TextMatrix(i, 3) = mm11.ToString(StringTable.GetString2(1490))

                    Case StringTable.GetString2(1171022)
                        .TextMatrix(i, 3) = mm12.ToString(StringTable.GetString2(1586))

                    Case StringTable.GetString2(1171038)
                        .TextMatrix(i, 3) = mm13.ToString(StringTable.GetString2(1586))

                    Case StringTable.GetString2(1171054)
                        .TextMatrix(i, 3) = mm14.ToString(StringTable.GetString2(1586))

                End Select
                i += 1
            Loop

        End With

    End Sub


End Module
End Namespace
