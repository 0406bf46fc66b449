' Builds and maintains the asset grid `flexCespiti` through three procedures that communicate only
' through marker texts they leave in column 1 of its rows. `ComputeAssetTotals` drops blank rows
' and earlier total rows, sums the amount columns, and then either fills an existing closing row
' or appends a total row plus, when the balance is zero, one more marker row. `ImportRecords`
' loads each worksheet of the default file into the grid, strips those total and marker rows,
' blanks three amounts in closing rows, and saves the sheet back. `BuildSummaryRows` copies every
' row carrying a third marker into a summary section with a grand total, then deletes the
' seven-row blocks in which that marker is followed by the two total markers.
Option Explicit On
Imports AmountTools
Imports CsvSupport
Imports Formatting
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace FixedAssetForms
    Partial Friend Class FixedAssets
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Reads rows already in the grid and appends the summary below them, so row indexes above
        ''' the original end stay valid until the final deletion pass.
        ''' </summary>
        Private Sub BuildSummaryRows()
            Dim xrigRow As Integer
            Dim myr As String
            Dim AppRow As Integer
            Dim Segno As Integer
            Dim xColumn As Integer
            Dim MyRow As String
            Dim TransRow As Integer
            ' Indexed by grid column number; only slots 2, 5, 7, 8, 10 and 11 are ever summed or
            ' printed.
            Dim TotaliFinal(15) As Decimal

            For AppRow = 0 To 15
                TotaliFinal(AppRow) = 0
            Next AppRow
            ' Zero until the first marker row is found; it gates the one-time header rows and the
            ' grand total row.
            xrigRow = 0

            With flexCespiti
                For TransRow = 0 To .RowCount - 1
                    ' The For bound is fixed when the loop starts, so rows appended below are
                    ' never visited, and this check against the current count also leaves the
                    ' original last row unexamined.
                    If TransRow >= .RowCount - 1 Then
                        Exit For
                    End If

                    If Trim(.TextMatrix(TransRow, 1)) = StringTable.GetString2(368446) Then
                        ' The label comes from the row three above the marker and is read before
                        ' that row's columns 2 to 5 are blanked on the first match; a marker in
                        ' rows 0 to 2 would index a negative row.
                        MyRow = .TextMatrix(TransRow - 3, 2)
                        MyRow = MyRow & StringTable.GetString2(480) & Trim(.TextMatrix(TransRow - 3, 1))
                        ' Column 11 takes column 5's text before summing, so `TotaliFinal(11)`
                        ' always equals `TotaliFinal(5)`; for example, marker rows holding 100 and
                        ' 250 give 350 in both.
                        .TextMatrix(TransRow, 11) = .TextMatrix(TransRow, 5)
                        TotaliFinal(2) += Formatting.AmountFormatter.ParseAmount((.TextMatrix(TransRow, 2)))
                        TotaliFinal(5) += Formatting.AmountFormatter.ParseAmount((.TextMatrix(TransRow, 5)))
                        TotaliFinal(7) += Formatting.AmountFormatter.ParseAmount((.TextMatrix(TransRow, 7)))
                        TotaliFinal(8) += Formatting.AmountFormatter.ParseAmount((.TextMatrix(TransRow, 8)))
                        TotaliFinal(10) += Formatting.AmountFormatter.ParseAmount((.TextMatrix(TransRow, 10)))
                        TotaliFinal(11) += Formatting.AmountFormatter.ParseAmount((.TextMatrix(TransRow, 11)))
                        AppRow = TransRow
                        myr = ""

                        ' Header rows are built from the first marker only, as copies of the two
                        ' rows just above it.
                        If xrigRow = 0 Then

                            For Segno = 2 To 1 Step -1
                                myr = StringTable.GetString2(480)

                                For xColumn = 0 To .Cols - 1

                                    ' The pass with `Segno` = 2 copies row `AppRow`-2 with column
                                    ' 1 replaced by fixed text; the pass with `Segno` = 1 copies
                                    ' row `AppRow`-1 unchanged.
                                    If xColumn = 1 And Segno = 2 Then
                                        myr = myr & StringTable.GetString2(368526)
                                    Else
                                        myr = myr & .TextMatrix(AppRow - Segno, xColumn) & StringTable.GetString2(11550)
                                    End If

                                Next xColumn

                                .AddItem(myr, -1)

                                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, CInt(CType(flexCespiti, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold

                                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.LightGray
                            Next Segno

                            ' Only the first marker's label row is blanked here, after its text
                            ' has already been captured into `MyRow`.
                            .CellAlign(AppRow - 3, 1, AppRow - 3, 1) = DataGridViewContentAlignment.MiddleLeft
                            .TextMatrix(AppRow - 3, 2) = StringTable.GetString2(480)
                            .TextMatrix(AppRow - 3, 3) = StringTable.GetString2(480)
                            .TextMatrix(AppRow - 3, 4) = StringTable.GetString2(480)
                            .TextMatrix(AppRow - 3, 5) = StringTable.GetString2(480)
                        End If

                        xrigRow = 1
                        myr = ""

                        For xColumn = 0 To .Cols - 1
                            myr = myr & .TextMatrix(AppRow, xColumn) & StringTable.GetString2(11550)
                        Next xColumn

                        ' Each marker row is copied to the end, and its column 1 is then replaced
                        ' by the label, so the copy no longer matches the marker.
                        .AddItem(myr, -1)
                        .TextMatrix(.RowCount - 1, 1) = MyRow
                        .CellAlign(.RowCount - 1, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleLeft
                    End If
                Next TransRow

                ' Separator counts between the totals equal the column gaps 2→5→7→8→10→11 (three,
                ' two, one, two, one), so which column each total lands in depends on the prefix
                ' text.
                If xrigRow = 1 Then
                    MyRow = StringTable.GetString2(368612) & AmountFormatter.FormatDecimal(TotaliFinal(2), 2)
                    MyRow = MyRow & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550)
                    MyRow = MyRow & AmountFormatter.FormatDecimal(TotaliFinal(5), 2) & StringTable.GetString2(11550)
                    MyRow = MyRow & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotaliFinal(7), 2)
                    MyRow = MyRow & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(TotaliFinal(8), 2)
                    MyRow = MyRow & StringTable.GetString2(11550) & StringTable.GetString2(11550)
                    MyRow = MyRow & AmountFormatter.FormatDecimal(TotaliFinal(10), 2) & StringTable.GetString2(11550)
                    MyRow = MyRow & AmountFormatter.FormatDecimal(TotaliFinal(11), 2)

                    .AddItem(MyRow, -1)
                    ' A one-space row is appended after the grand total.
                    .AddItem(Space(1), -1)
                End If

                xColumn = 0

                ' Checks rows `xColumn`+3 to +5 for the marker, the total marker and the
                ' zero-balance marker that `ComputeAssetTotals` writes, in that order; it stops
                ' once fewer than five rows follow `xColumn`.
                Do
                    xColumn = xColumn + 1

                    If xColumn + 5 > .RowCount - 1 Then
                        Exit Do
                    End If

                    If Trim(.TextMatrix(xColumn + 3, 1)) = StringTable.GetString2(368446) Then
                        If Trim(.TextMatrix(xColumn + 4, 1)) = StringTable.GetString2(362562) Then
                            If Trim(.TextMatrix(xColumn + 5, 1)) = StringTable.GetString2(362526) Then
                                ' Seven removals at the same index delete rows `xColumn` to
                                ' `xColumn`+6, meaning the three rows above the marker, the three
                                ' marker rows and one more. The scan then restarts because every
                                ' later index has shifted.
                                For TransRow = 1 To 7
                                    .RemoveItem(xColumn)
                                Next TransRow

                                xColumn = 0
                            End If
                        End If
                    End If
                Loop

            End With
        End Sub

        ''' <summary>
        ''' `aDoc` is used only to show progress text and repaint; it is not reassigned.
        ''' </summary>
        Public Sub ImportRecords(ByRef aDoc As ProgressForm)
            Dim ierr As Integer
            Dim myc As String
            Dim tots As List(Of String) = Nothing
            Dim nTots As Integer = 0

            ' An empty returned string means the sheet names were read; any other text is shown as
            ' the error and ends the import.
            Dim q As String = ExcelExport.ReadSheetNames(AppState.DefaultFile, nTots, tots)

            If q <> "" Then
                MsgBoxOverrides.MsgBox(q, vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If

            If nTots > 0 Then
                Dim j As Integer = nTots - 1

                For sr As Integer = 0 To j
                    Dim s As String = tots(sr)

                    ' The percentage counts the current sheet, so with 4 sheets the second one
                    ' shows 2/4*100 = 50, formatted with the table's format string, followed by
                    ' the sheet name.
                    aDoc.labelfondo.Text = StringTable.GetString2(368652) & ((CDbl(sr + 1) / CDbl(nTots)) * 100).ToString(StringTable.GetString2(1586)) & StringTable.GetString2(368680) & s

                    ' The loop runs on the UI thread, so the label is repainted explicitly.
                    aDoc.Refresh()

                    ' One sheet, matched by name without regard to case, is never processed.
                    If StringTable.GetString2(362392).ToUpper = s.ToUpper Then
                        Continue For
                    End If

                    InitializeGrid()

                    q = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, s, flexCespiti)

                    If q <> "" Then
                        MsgBoxOverrides.MsgBox(q, vbCritical, StringTable.GetString2(1720))
                        ' A read failure stops all remaining sheets; sheets already written keep
                        ' their changes.
                        Exit For
                    End If

                    FormatGrid(flexCespiti, False)

                    Dim i1 As Integer

                    With flexCespiti
                        ierr = 0

                        ' `ierr` is incremented before use, so row 0 is never examined or removed.
                        Do
                            ierr = ierr + 1

                            If Not (ierr < .RowCount) Then
                                Exit Do
                            End If

                            myc = Trim(.TextMatrix(ierr, 1))

                            If myc = StringTable.GetString2(362562) Or myc = StringTable.GetString2(362526) Then
                                .RemoveItem(ierr)
                                ' After a removal the same index is checked again, because the
                                ' next row has moved up into it.
                                ierr = ierr - 1
                            End If

                            ' In closing rows, columns 7, 8 and 10 are blanked;
                            ' `ComputeAssetTotals` later refills exactly these three cells when it
                            ' finds such a row last.
                            If myc = StringTable.GetString2(362598) Then
                                flexCespiti.TextMatrix(ierr, 7) = StringTable.GetString2(480)
                                flexCespiti.TextMatrix(ierr, 8) = StringTable.GetString2(480)
                                flexCespiti.TextMatrix(ierr, 10) = StringTable.GetString2(480)
                            End If
                        Loop
                    End With

                    i1 = flexCespiti.RowCount
                    myc = Trim(flexCespiti.TextMatrix(i1 - 1, 1))

                    ' Raising `RowCount` by one appends an empty row when the sheet does not end
                    ' with a closing row.
                    If myc <> StringTable.GetString2(362598) Then
                        flexCespiti.RowCount = i1 + 1
                    End If

                    ' The cleaned grid overwrites the same sheet it was read from.
                    ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, s, flexCespiti, True, 0, True)
                Next
            End If

        End Sub

        ''' <summary>
        ''' `cCconto` is only read, and only to name the account in error messages.
        ''' </summary>
        Private Sub ComputeAssetTotals(ByRef cCconto As String)
            On Error GoTo Err_Labels
            ' This later statement replaces the `GoTo` handler, so a failing statement is skipped
            ' and `Err` keeps its number until the check at `Err_Report`.
            On Error Resume Next

            Dim msg As String
            Dim Imponibile As Decimal
            Dim IvaDetraihle As Decimal
            Dim TotaleFinale As Decimal
            Dim tOperSoll As Decimal
            Dim tMovIVA As Decimal
            Dim tOperAvere As Decimal
            Dim TotaleCosto8 As Decimal
            Dim mExtraCosto As Decimal
            Dim TotaleCosto As Decimal
            Dim tDeducibilitaV As Decimal
            Dim mFindDoc As String
            Dim myind As Integer
            Dim UltimaRiga As Integer
            Dim mCdata As String
            Dim i1 As Integer
            Dim fCtrl As String
            Dim fDeducibilita As String
            Dim TotAmmortamento As Decimal
            Dim Indetraibile As Decimal
            Dim X As Integer
            Dim RigaVuota As Boolean
            Dim vc As Integer

            With flexCespiti
                X = 0

                ' A row counts as blank only if every cell is empty after trimming; `X` advances
                ' only past kept rows, so runs of blank rows are all removed.
                Do
                    If X > .RowCount - 1 Then
                        Exit Do
                    End If

                    RigaVuota = True

                    For vc = 0 To .ColumnCount - 1
                        If .TextMatrix(X, vc).Trim <> "" Then
                            RigaVuota = False
                            Exit For
                        End If
                    Next

                    If RigaVuota Then
                        .RemoveItem(X)
                    Else
                        X += 1
                    End If
                Loop

                IvaDetraihle = 0
                TotAmmortamento = 0
                tOperAvere = 0
                Imponibile = 0
                TotaleCosto8 = 0
                mExtraCosto = 0
                Indetraibile = 0
                tDeducibilitaV = 0
                tOperSoll = 0
                tMovIVA = 0
                TotaleCosto = 0

                ' Counting starts at row 3, so rows 0 to 2 are never summed or removed.
                myind = 2
                mCdata = CType(mskFineData, TextBox).Text
                ' Day, month and year are cut from fixed character positions 1-2, 4-5 and 7-10 of
                ' the end-date text, so the text must keep that dd?mm?yyyy layout.
                Dim FineDataDocumenti As New Date(Val(Mid(mCdata, 7, 4)), Val(Mid(mCdata, 4, 2)), Val(Mid(mCdata, 1, 2)))

                Do
                    myind = myind + 1

                    If Not (myind < .RowCount) Then
                        Exit Do
                    End If

                    mFindDoc = Trim(.TextMatrix(myind, 1))
                    Dim mDataCompe As String = Trim(.TextMatrix(myind, 0))
                    Dim mNumDocu As String = Trim(.TextMatrix(myind, 1))

                    ' Rows with an empty column 1 or an earlier total row are removed, so running
                    ' the method again does not count old totals twice.
                    If mFindDoc <> "" And mNumDocu <> StringTable.GetString2(362562) Then
                        ' Each amount is cleared once added, so a cell that ParseAmount cannot read
                        ' (its assignment skipped by Resume Next) adds 0, not the amount before it.
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 2)))

                        If mDataCompe <> "" Then
                            ' The row date uses a two-digit year at positions 7-8 with the table's
                            ' century prefix; only the column 2 amount is dropped for rows dated
                            ' after the end date.
                            Dim dataDoc As New Date(Val(StringTable.GetString2(59736) & Mid(mDataCompe, 7, 2)), Val(Mid(mDataCompe, 4, 2)), Val(Mid(mDataCompe, 1, 2)))

                            If dataDoc > FineDataDocumenti Then tMovIVA = 0
                        End If

                        tOperSoll = tOperSoll + tMovIVA : tMovIVA = 0
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 5)))
                        TotaleCosto8 = TotaleCosto8 + tMovIVA : tMovIVA = 0
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 6)))
                        mExtraCosto = mExtraCosto + tMovIVA : tMovIVA = 0
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 11)))
                        tOperAvere = tOperAvere + tMovIVA : tMovIVA = 0
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 12)))
                        Imponibile = Imponibile + tMovIVA : tMovIVA = 0
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 7)))
                        IvaDetraihle = IvaDetraihle + tMovIVA : tMovIVA = 0
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 8)))
                        Indetraibile = Indetraibile + tMovIVA : tMovIVA = 0
                        tMovIVA = Formatting.AmountFormatter.ParseAmount((.TextMatrix(myind, 10)))
                        TotAmmortamento = TotAmmortamento + tMovIVA : tMovIVA = 0
                    Else
                        flexCespiti.RemoveItem(myind)
                        myind -= 1
                    End If
                Loop

                ' These two totals replace the column 11 and 12 sums gathered above; for example,
                ' column 5 at 1000 plus column 7 at 200 gives 1200.
                tOperAvere = TotaleCosto8 + IvaDetraihle
                Imponibile = mExtraCosto + TotAmmortamento

                UltimaRiga = .RowCount - 1

                ' A closing row last in the grid takes only the column 7, 8 and 10 totals, and no
                ' total row is added.
                If Trim(.TextMatrix(UltimaRiga, 1)) = StringTable.GetString2(362598) Then
                    msg = AmountFormatter.FormatDecimal(IvaDetraihle, 2)
                    .TextMatrix(UltimaRiga, 7) = msg
                    msg = AmountFormatter.FormatDecimal(Indetraibile, 2)
                    .TextMatrix(UltimaRiga, 8) = msg
                    msg = AmountFormatter.FormatDecimal(TotAmmortamento, 2)
                    .TextMatrix(UltimaRiga, 10) = msg

                    GoTo Err_Report
                End If

                ' --------- inserisci nuova riga
                i1 = .AddItem(StringTable.GetString2(480), -1)
                ' `AddItem` returns the new row's index, which addresses every cell of the total
                ' row.
                .TextMatrix(i1, 1) = StringTable.GetString2(362562)
                msg = AmountFormatter.FormatDecimal(tOperSoll, 2)
                .TextMatrix(i1, 2) = msg
                msg = AmountFormatter.FormatDecimal(TotaleCosto8, 2)
                .TextMatrix(i1, 5) = msg
                msg = AmountFormatter.FormatDecimal(mExtraCosto, 2)
                .TextMatrix(i1, 6) = msg
                msg = AmountFormatter.FormatDecimal(tOperAvere, 2)
                .TextMatrix(i1, 11) = msg
                msg = AmountFormatter.FormatDecimal(Imponibile, 2)
                .TextMatrix(i1, 12) = msg
                msg = AmountFormatter.FormatDecimal(IvaDetraihle, 2)
                .TextMatrix(i1, 7) = msg
                msg = AmountFormatter.FormatDecimal(Indetraibile, 2)
                .TextMatrix(i1, 8) = msg
                msg = AmountFormatter.FormatDecimal(TotAmmortamento, 2)
                .TextMatrix(i1, 10) = msg
                Imponibile = Imponibile
                tOperAvere = tOperAvere
                tOperSoll = tOperSoll
                TotaleFinale = Imponibile + tOperAvere
                ' Example: `tOperSoll` 5000, column 5 at 3000, column 7 at 500, column 6 at 200
                ' and column 10 at 1000 give 3500 + 1200 = 4700, leaving 300 in column 13.
                TotaleCosto = tOperSoll - TotaleFinale
                msg = AmountFormatter.FormatDecimal(TotaleCosto, 2)
                .TextMatrix(i1, 13) = msg

                ' A negative residual on a positive column 2 total triggers a warning built from
                ' row 0's columns 1 and 2; the second amount is `IvaDetraihle` plus the residual,
                ' e.g. 500 + (-100) = 400.
                If tOperSoll > 0 And TotaleCosto < 0 Then
                    fCtrl = Trim(.TextMatrix(0, 1))
                    fDeducibilita = Trim(.TextMatrix(0, 2))
                    msg = AmountFormatter.FormatDecimal((IvaDetraihle + TotaleCosto), 2)
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(364588) & fDeducibilita & StringTable.GetString2(480) & fCtrl & StringTable.GetString2(364738) & AmountFormatter.FormatDecimal(TotaleCosto, 2) & StringTable.GetString2(364786) & msg, vbOKOnly, "")
                End If

                ' An exact zero residual appends the marker row that `BuildSummaryRows` looks for
                ' right after the total row.
                If (tOperSoll - (Imponibile + tOperAvere)) = 0 Then
                    .AddItem(StringTable.GetString2(480), -1)
                    UltimaRiga = .RowCount - 1
                    .TextMatrix(UltimaRiga, 1) = StringTable.GetString2(362526)
                End If
            End With

Err_Report:
            ' Reached by falling through or from the closing-row path; a non-zero `Err` means some
            ' statement was skipped, and the report names the account and the last row index
            ' reached before `Err` is cleared.
            If Err.Number <> 0 Then
                msg = StringTable.GetString2(368690) & Err.Number & StringTable.GetString2(368710) & cCconto & StringTable.GetString2(368784) & myind & StringTable.GetString2(368802)
                MsgBoxOverrides.MsgBox(msg, vbOKOnly, StringTable.GetString2(368690) & Err.Description)
                Err.Clear()
            End If

            Exit Sub

Err_Labels:

            ' Error 55 gets its own fixed message; every other error gets the same account and row
            ' report used at `Err_Report`.
            Select Case Err.Number
                Case 55
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(368840), vbOKOnly, "")
                Case Else
                    msg = StringTable.GetString2(368690) & Err.Number & StringTable.GetString2(368710) & cCconto & StringTable.GetString2(368784) & myind & StringTable.GetString2(368802)
                    MsgBoxOverrides.MsgBox(msg, vbOKOnly, StringTable.GetString2(368690) & Err.Description)
            End Select

            ' `Resume` runs the failing statement again rather than continuing after it.
            Resume
        End Sub

    End Class
End Namespace
