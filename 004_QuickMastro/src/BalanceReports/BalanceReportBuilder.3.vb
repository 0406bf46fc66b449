' Fills the balance-sheet form's grids and total labels, and adds an optional comparison with the
' previous year. An overload loads the current year into grid 2. Grid 2 is then copied through a
' temporary semicolon-separated file into grids 0, 1 and 3, and each copy is cut down to its own
' section using row markers found in the full grid 2. When the previous year is enabled, the
' shared AppState period values are shifted back one year and the overload runs again into a
' scratch grid. The values are restored right after. Both years are then matched by account key
' and given section subtotals. They are written as paired left and right lines into the
' comparative grid, and colour and layout passes follow over the comparative grid, the
' flexBilancio copy and grid 3.
Imports System.IO
Imports AmountTools
Imports BalanceReports2
Imports CsvSupport
Imports DataMaintenance
Imports FileServices
Imports NumberFormatting
Imports Resources2
Imports SessionState

Namespace BalanceReports
Partial Module BalanceReportBuilder
    ''' <summary>
    ''' This fills the balance, profit-and-loss and comparative grids of the form, and the total
    ''' labels, from the current-year load. When enabled, it also merges a previous-year load into
    ''' the comparative grid. It returns the form, or Nothing when the first load sets cnt to -1.
    ''' </summary>
    Public Function BuildBalanceReport(ByRef a As BalanceSheetForm) As Object
        '
        Dim tot_attivoDevA, tot_passivoDevA, tot_costiDevA, tot_ricaviDevA As Decimal
        Dim tmp_descr As String
        ' tmpaPagO is replaced only in the first trimming branch, where it takes grid 2's header
        ' cell so it can be put back at the top of grid 1. The same variable later supplies the
        ' EndDate text, so whichever branch ran decides that value too.
        Dim tmpaPagO As String = AppState.CurrencySymbol
        Dim k, K1 As Integer
        ' Avu_riga_finale starts at 0 and marks the last row kept in the upper section. The first
        ' trimming branch uses it as the load left it, while the other branch clears it and
        ' searches grid 2 for it again.
        Dim Avu_riga_finale As Integer
        Dim Dev_riga_iniziale As Integer
        Dim Avu_riga_iniziale As Integer
        Dim tmpDadds, tmpDadev As String
        Dim cnt As Integer = 0
        ' A value of -1 means no section start was found. The first trimming branch tests these
        ' values with "> 0", so a start found at row 0 is handled there the same way as none at
        ' all.
        Dev_riga_iniziale = -1
        Dim Dev_riga_finale As Integer = -1
        Dim tmpDaCaps As String = ""
        ' tmpdPagO holds the 480 string, the same text later written into cells that are being
        ' cleared. It is passed to the first overload call, and its first six characters also
        ' prefix the previous-year date value built below.
        Dim tmpdPagO As String = StringTable.GetString2(480)
        Dim tmp_importo As Double
        Dim cDescr As String
        '
        tmpDadev = DatabaseMaintenance.ReadStoredValue()
        tmpDadev = StringTable.GetString2(360)
        Dim flagRiporto As Boolean = False
        ' Grid 2 is filled here together with cnt, the row markers and the four totals. Every
        ' later step reads grid 2 and these variables as this call leaves them. The previous-year
        ' call below passes False, -1 and False where this one passes a.EconomicOnlyChecked,
        ' Dev_riga_finale and flagRiporto, and False where this one passes True.
        BuildBalanceReport(a._FlexBilancio_2, cnt, tmpdPagO, tmpDadev, StringTable.GetString2(670910), StringTable.GetString2(738048),
                       Avu_riga_finale, tot_attivoDevA, tot_passivoDevA, tot_costiDevA, tot_ricaviDevA,
                       Dev_riga_iniziale, True, tmpDaCaps, a.EconomicOnlyChecked, Dev_riga_finale, flagRiporto)
        '
        If cnt <> -1 Then
            ' ValidateRecords runs only after a successful load, and before grid 2 is exported and
            ' copied into the other grids.
            ValidateRecords()
            '
            Dim tmpBase As String = Path.GetTempFileName()
            ' Path.GetTempFileName creates an empty file on disk, but ChangeExtension only builds
            ' a new name from it. Two paths are therefore in play, the created file and the export
            ' target, and the Finally block deletes both of them.
            tmpDadds = Path.ChangeExtension(tmpBase, StringTable.GetString2(268026))
            Try
                ' Grid 2 is the only source here. It is written out once and read back, with ';'
                ' as the separator, into the three other grids. Each of those grids therefore
                ' starts as a full copy of grid 2 and is cut down to its own section below.
                ExcelExport.ExportGridToFile(tmpDadds, a._FlexBilancio_2, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                ExcelExport.LoadFileIntoGrid(tmpDadds, a._FlexBilancio_0, True, ";"c)
                ExcelExport.LoadFileIntoGrid(tmpDadds, a._FlexBilancio_1, True, ";"c)
                ExcelExport.LoadFileIntoGrid(tmpDadds, a._FlexBilancio_3, True, ";"c)
                ' ApplyGridLayout runs inside the Try block, so the temporary files are removed
                ' even if the layout step throws.
                a.ApplyGridLayout()
            Finally
                ' File.Delete does not throw for a file that does not exist. A failure before the
                ' export file was written therefore still reaches these deletes, and the original
                ' exception is not hidden by them.
                File.Delete(tmpDadds)
                File.Delete(tmpBase)
            End Try
            '
            If tmpDadev <> StringTable.GetString2(106) Then
                '
                With a._FlexBilancio_0
                    'rimuove le righe in più
                    .RowCount = Avu_riga_finale
                    '
                End With
                '
                With a._FlexBilancio_1
                    ' This removes Dev_riga_iniziale + 1 rows from the top, or Avu_riga_finale + 1
                    ' when no start row was found. Afterwards the header cell of grid 2 is put
                    ' back as row 0.
                    If Dev_riga_iniziale > 0 Then
                        ' The loop bound is fixed when the loop starts, and every pass removes row
                        ' 0. Example: Dev_riga_iniziale 12 removes 13 rows, so the row that was 13
                        ' becomes row 0 before the header is put back above it.
                        For k = 0 To Dev_riga_iniziale
                            .RemoveItem(0)
                        Next
                        '
                    Else
                        For k = 0 To Avu_riga_finale
                            .RemoveItem(0)
                        Next
                        '
                    End If
                    ' Grid 2's header cell is read here, before grid 2 is trimmed below, so it is
                    ' still the first cell of the untouched load.
                    tmpaPagO = a._FlexBilancio_2.TextMatrix(0, 0)
                    a._FlexBilancio_1.AddItem(tmpaPagO, 0)
                    'intestazione
                End With
                '
                'elimina righe intere costi e ricavi
                If Dev_riga_iniziale > 0 Then
                    With a._FlexBilancio_3
                        ' The tail is cut first, from the bottom up, so Dev_riga_iniziale still
                        ' points at the same row. Only then are rows cut from the top. Example: 40
                        ' rows, Dev_riga_iniziale 30, Avu_riga_finale 10 leave the 20 rows that
                        ' were 10 to 29.
                        For k = .RowCount - 1 To Dev_riga_iniziale Step -1
                            .RemoveItem(k)
                        Next k
                        ' Removing Avu_riga_finale rows from the top makes original row
                        ' Avu_riga_finale the new row 0 of grid 3. This is one row fewer than grid
                        ' 1 loses in its fallback case.
                        For k = 0 To Avu_riga_finale - 1
                            .RemoveItem(0)
                        Next k
                    End With
                Else
                    With a._FlexBilancio_3
                        ' With no start row, no section of grid 3 is kept, so the whole copy is
                        ' dropped at once instead of being cut row by row.
                        .RowCount = 0
                    End With
                End If
                '
                If Dev_riga_iniziale > 0 Then
                    With a._FlexBilancio_2
                        ' This walks downward so that lower indexes don't shift during removal.
                        ' Nothing is removed when Dev_riga_finale is above Dev_riga_iniziale.
                        For k = Dev_riga_iniziale To Dev_riga_finale Step -1
                            ' Example: Dev_riga_iniziale 30 and Dev_riga_finale 25 remove the
                            ' original rows 30, 29, 28, 27, 26 and 25, six rows in all. The rows
                            ' above 25 and the rows below 30 are kept.
                            .RemoveItem(k)
                        Next
                    End With
                End If
                '
            Else
                ' Columns are padded before Mid, so short cells still compare on their full width.
                ' Only the next three rows are searched for either closing label. The outer loop
                ' does not stop, so the last match wins, and Avu_riga_finale stays 0 when none is
                ' found.
                Avu_riga_finale = 0
                '
                With a._FlexBilancio_2
                    For k = 0 To .RowCount - 1
                        ' Mid returns exactly 17 characters from the padded cell. The test
                        ' therefore succeeds only when the 779684 string is itself 17 characters
                        ' long and the cell text, with trailing spaces added, begins with it. The
                        ' 15- and 14-character tests below follow the same rule for their own
                        ' strings.
                        If Mid(.TextMatrix(k, 0) & Space(20), 1, 17) = StringTable.GetString2(779684) Then
                            ' On the last row there is nothing below to look at, so the scan of
                            ' the following rows is skipped for it.
                            If k < .RowCount - 1 Then
                                For K1 = 1 To 3
                                    If k + K1 <= .RowCount - 1 Then
                                        If Mid(.TextMatrix(k + K1, 0) & Space(15), 1, 15) = StringTable.GetString2(741216) Then
                                            ' The end row is set one row above the closing label,
                                            ' so the label row itself belongs to the section
                                            ' below. Example: the 779684 row at 40 with a closing
                                            ' label at 42 gives K1 2 and Avu_riga_finale 41.
                                            Avu_riga_finale = K1 + k - 1
                                            Exit For
                                        ElseIf Mid(.TextMatrix(k + K1, 0) & Space(15), 1, 14) = StringTable.GetString2(741250) Then
                                            Avu_riga_finale = K1 + k - 1
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                    '
                    For k = 0 To .RowCount - 1
                        ' The first label row followed by the expected pair of headings sets the
                        ' start one row above it. With no match, Dev_riga_iniziale keeps its
                        ' earlier value. A value of -1 empties grid 3 below, as RowCount = 0 does in
                        ' the other branch, since RemoveItem ignores -1.
                        If (Mid(.TextMatrix(k, 0) & Space(15), 1, 15) = StringTable.GetString2(741216) Or _
                            Mid(.TextMatrix(k, 0) & Space(15), 1, 14) = StringTable.GetString2(741250)) _
                            Then
                            ' The next row's first and third cells are trimmed before they are
                            ' compared, unlike the padded prefix tests used on the label row.
                            ' Example: a label row at 55 with the expected heading pair at 56 sets
                            ' Dev_riga_iniziale to 54.
                            If Trim(.TextMatrix(k + 1, 0)) = StringTable.GetString2(309836) And _
                                Trim(.TextMatrix(k + 1, 2)) = StringTable.GetString2(309790) Then
                                Dev_riga_iniziale = k - 1
                                Exit For
                            End If
                        End If
                        If Mid(.TextMatrix(k, 0) & Space(15), 1, 15) = StringTable.GetString2(741216) Or _
                            Mid(.TextMatrix(k, 0) & Space(15), 1, 14) = StringTable.GetString2(741250) Then
                            ' This is the second accepted heading pair, 1161422 with 1161436.
                            ' Whichever of the two pairs first follows a label row decides the
                            ' start, because both branches leave the loop with Exit For.
                            If Trim(.TextMatrix(k + 1, 0)) = StringTable.GetString2(1161422) And _
                                Trim(.TextMatrix(k + 1, 2)) = StringTable.GetString2(1161436) Then
                                Dev_riga_iniziale = k - 1
                                Exit For
                            End If
                        End If
                    Next
                End With
                '
                'elimina righe intere costi e ricavi
                With a._FlexBilancio_0
                    ' The upper bound is fixed when the loop starts, and each pass removes
                    ' whatever now sits just after Avu_riga_finale. Example: 50 rows and
                    ' Avu_riga_finale 20 give 29 removals, leaving rows 0 to 20.
                    For k = Avu_riga_finale To (.RowCount - 2)
                        .RemoveItem(Avu_riga_finale + 1)
                    Next k
                End With
                '
                With a._FlexBilancio_1
                    ' Grid 1 loses rows 0 through Dev_riga_iniziale. Unlike the first branch, it
                    ' does not get a header row put back afterwards. With Dev_riga_iniziale -1 the
                    ' loop body never runs, and grid 1 keeps the full copy.
                    For k = 0 To Dev_riga_iniziale
                        .RemoveItem(0)
                    Next k
                End With
                '
                With a._FlexBilancio_3
                    ' This is the same tail-then-head cut used in the first branch, but here it
                    ' runs whether or not a start row was found.
                    For k = .RowCount - 1 To Dev_riga_iniziale Step -1
                        .RemoveItem(k)
                    Next k
                    For k = 0 To Avu_riga_finale - 1
                        .RemoveItem(0)
                    Next k
                End With
                '
                With a._FlexBilancio_2
                    ' This is the same downward removal as in the first branch, but without the ">
                    ' 0" guard. It spans Dev_riga_iniziale as found above and Dev_riga_finale as
                    ' the load left it.
                    For k = Dev_riga_iniziale To Dev_riga_finale Step -1
                        .RemoveItem(k)
                    Next k
                End With
            End If

            '
            tmp_descr = Space(16)
            ' tmp_descr is preset to 16 spaces and reused for all five labels, with width 15 and 2
            ' decimals each time. Each label takes the text straight after the call that filled
            ' it, so every call must stay directly before its own assignment.
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(tot_attivoDevA, tmp_descr, 15, 2)
            a.lblAttivo.Text = tmp_descr
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(tot_passivoDevA, tmp_descr, 15, 2)
            a.lblPassivo.Text = tmp_descr
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(tot_costiDevA, tmp_descr, 15, 2)
            a.lblCosti.Text = tmp_descr
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(tot_ricaviDevA, tmp_descr, 15, 2)
            a.lblRicavi.Text = tmp_descr
            '
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(tot_attivoDevA - tot_passivoDevA, tmp_descr, 15, 2)
            ' A zero result counts as positive and is shown in green.
            If (tot_attivoDevA - tot_passivoDevA) < 0 Then
                ' The result is attivo minus passivo. Example: attivo 1000.00 and passivo 1250.50
                ' give -250.50, drawn in the dark red. Swapping the two amounts gives 250.50,
                ' drawn in the dark green.
                a.lblRisultato.ForeColor = Color.FromArgb(166, 0, 0)
            Else
                a.lblRisultato.ForeColor = Color.FromArgb(0, 100, 0)
            End If
            a.lblRisultato.Text = tmp_descr
            '
            a.CurrentUserName = AppState.CurrencyCode
            ' The last ten characters come from the grid 2 header cell when the first branch ran,
            ' and from AppState.CurrencySymbol otherwise.
            a.EndDate = Right(tmpaPagO, 10)
            '
            Dim tmpTipoImportoDevS As List(Of EntryRecord) = New List(Of EntryRecord)
            Dim tmpTipoImportoDevE As List(Of EntryRecord) = New List(Of EntryRecord)
            Dim flexDataTmp As UC_FLEXGRID.UC_DataGridView

            ' flexDataTmp is an off-screen five-column grid that only receives the previous-year
            ' load and is read below to build the previous-year lists. When the previous year is
            ' disabled, it stays empty and no previous amounts are merged.
            flexDataTmp = New UC_FLEXGRID.UC_DataGridView()
            flexDataTmp.IsNewTable = True
            flexDataTmp.ColumnCount = 5
            flexDataTmp.RowCount = 0
            ' The previous-year load works by temporarily rewriting shared AppState values. Each
            ' of the four values keeps its first six characters, and the four characters from
            ' position 7 are read as a number and lowered by one. ClientNote and ArchiveKey are
            ' lowered by one as well. Every value changed here must be saved beforehand and
            ' restored below.
            If AppHelpers.IsPreviousYearEnabled() Then
                'imposta le date dell'esercizio precedente
                Dim xdh, cdhzDEATTESA, cdhbDEATTESA, cdhkDEATTESA, cdhnDEATTESA As String
                Dim tmpDa1, tmpA1, tmpAOB, tmpDPreseAtto As String
                ' Five values are saved here: CurrencyCode, CurrencySymbol, CurrentDateTimeText,
                ' KeyInput and ClientNote. ArchiveKey and KeyInput are not restored from saved
                ' copies. Instead they are re-derived from ClientNote and CurrentDateTimeText once
                ' those are put back.
                xdh = AppState.CurrencyCode
                cdhzDEATTESA = AppState.CurrencySymbol
                cdhbDEATTESA = AppState.CurrentDateTimeText
                cdhkDEATTESA = AppState.KeyInput
                ' The new year is CStr of a Double, so leading zeros are lost and the text can get
                ' shorter. Example: characters 7 to 10 reading 0100 give 99, and the rebuilt value
                ' then ends in two characters instead of four.
                tmpDa1 = CStr(Val(Mid(AppState.CurrencyCode, 7, 4)) - (1).ToString(StringTable.GetString2(486)))
                tmpA1 = CStr(Val(Mid(AppState.CurrencySymbol, 7, 4)) - (1).ToString(StringTable.GetString2(486)))
                tmpAOB = CStr(Val(Mid(AppState.CurrentDateTimeText, 7, 4)) - (1).ToString(StringTable.GetString2(486)))
                cdhnDEATTESA = AppState.ClientNote

                ' Only the first six characters and the lowered number are kept. Anything after
                ' character 10 of the original value is dropped from the previous-year value.
                AppState.CurrencyCode = Mid(AppState.CurrencyCode, 1, 6) & tmpDa1
                AppState.CurrencySymbol = Mid(AppState.CurrencySymbol, 1, 6) & tmpA1
                '
                tmp_importo = Val(AppState.ClientNote) - 1
                ' Val reads only the leading number. Example: a ClientNote of 15 becomes 14,
                ' formatted with the 498 format, while a note with no leading digits reads as 0
                ' and becomes -1.
                AppState.ClientNote = tmp_importo.ToString(StringTable.GetString2(498))
                '
                AppState.ArchiveKey = AppState.ClientNote
                '
                tmpDPreseAtto = Mid(tmpdPagO, 1, 6) & tmpAOB
                AppState.CurrentDateTimeText = tmpDPreseAtto
                AppState.KeyInput = AppState.CurrentDateTimeText
                '
                Try
                    ' This is called once with the previous-year values in place and again after
                    ' they are restored. Keep the two calls paired with the state changes around
                    ' them.
                    FileSetup.rll_setfile()
                    '
                    tmpDadev = DatabaseMaintenance.ReadStoredValue()
                    ' This call shares cnt, the row markers and the four totals with the first
                    ' load. The total labels were already written above, so nothing this call
                    ' leaves in those variables reaches the labels.
                    tmpDadev = StringTable.GetString2(360)
                    '
                    BuildBalanceReport(flexDataTmp, cnt, tmpDPreseAtto, tmpDadev, StringTable.GetString2(670910), StringTable.GetString2(738048),
                                   Avu_riga_finale, tot_attivoDevA, tot_passivoDevA, tot_costiDevA, tot_ricaviDevA,
                                   Dev_riga_iniziale, False, tmpDaCaps, False, -1, False)
                Catch OnpErr001 As Exception
                End Try
                '
                'riporta variabili originali
                AppState.ClientNote = cdhnDEATTESA
                ' The Catch above swallows every exception, so these restores always run after the
                ' previous-year attempt, whether it loaded rows or not. The scratch grid keeps
                ' whatever it received before any failure.
                AppState.ArchiveKey = AppState.ClientNote
                '
                AppState.CurrencyCode = xdh
                AppState.CurrencySymbol = cdhzDEATTESA
                AppState.CurrentDateTimeText = cdhbDEATTESA
                ' KeyInput is restored by copying the restored CurrentDateTimeText, mirroring how
                ' it was set for the previous year.
                AppState.KeyInput = AppState.CurrentDateTimeText
                '
                FileSetup.rll_setfile()
            End If
            '
            'ricava Dev
            With flexDataTmp
                ' Only rows whose first character is a digit 1 to 9 are accounts; a leading 0 or
                ' letter is skipped. An account cell needs at least eight characters: a
                ' seven-character key, one separator, then the description.
                For r As Long = 0 To .RowCount - 1
                    cDescr = .TextMatrix(r, 0)
                    If cDescr.Length > 0 AndAlso Val(cDescr.Substring(0, 1)) > 0 Then
                        Dim ind_imp As Double
                        Dim iImporto As String
                        ' Column 1 holds the left-hand amount for the account in column 0. Columns
                        ' 2 and 3 form the right-hand pair, which is read the same way below.
                        iImporto = .TextMatrix(r, 1)
                        ' Val stops at the first character it can't read, so the amount text is
                        ' rewritten before conversion. The order matters: the first replace strips
                        ' the same text the second one puts in, so swapping them would remove what
                        ' the second adds.
                        iImporto = iImporto.Replace(StringTable.GetString2(584), "")
                        ind_imp = Val(iImporto.Replace(StringTable.GetString2(17202), StringTable.GetString2(584)))
                        '
                        Dim objRec As New EntryRecord
                        With objRec
                            ' Example: the cell "1020100 Cash" gives key "1020100" and description
                            ' "Cash". The eighth character is skipped, and TrimStart then drops
                            ' any further spaces before the text.
                            .Key = cDescr.Substring(0, 7)
                            .Description = cDescr.Substring(8).TrimStart
                            ' Quantity carries the previous-year amount only for now. The merge
                            ' below moves it into Rate, the field the comparative layout reads as
                            ' the previous amount.
                            .Quantity = ind_imp
                        End With
                        tmpTipoImportoDevS.Add(objRec)
                    End If
                    '
                    cDescr = .TextMatrix(r, 2)
                    ' The right-hand side uses the same first-digit test and the same parsing,
                    ' reading its amount from column 3 and collecting into tmpTipoImportoDevE.
                    If cDescr.Length > 0 AndAlso Val(cDescr.Substring(0, 1)) > 0 Then
                        Dim ind_imp As Double
                        Dim iImporto As String
                        iImporto = .TextMatrix(r, 3)
                        iImporto = iImporto.Replace(StringTable.GetString2(584), "")
                        ind_imp = Val(iImporto.Replace(StringTable.GetString2(17202), StringTable.GetString2(584)))
                        '
                        Dim objRec As New EntryRecord
                        With objRec
                            .Key = cDescr.Substring(0, 7)
                            .Description = cDescr.Substring(8).TrimStart
                            .Quantity = ind_imp
                        End With
                        tmpTipoImportoDevE.Add(objRec)
                    End If
                Next
            End With

            '
            Dim icnt As Integer

            icnt = 0
            Dim tmpCampoStringaS As List(Of EntryRecord) = New List(Of EntryRecord)
            Dim tmpCampoStringaE As List(Of EntryRecord) = New List(Of EntryRecord)
            '
            With a._FlexBilancio_2
                ' Reading starts at the first row with text in column 0; with none, all rows are
                ' read from 0.
                For t As Long = 0 To .RowCount - 1
                    Dim xstr As String = .TextMatrix(t, 0).Trim
                    If xstr <> "" Then
                        icnt = CInt(t)
                        Exit For
                    End If
                Next
                '
                For t As Long = icnt To .RowCount - 1
                    '
                    Dim stmps As String
                    Dim stmpdescrS As String
                    '
                    Dim stmpe As String
                    '
                    stmps = .TextMatrix(t, 0).Trim
                    ' Unlike the previous-year parse, every row from icnt on is kept, whether or
                    ' not it has a key. Headings, blank lines and marker rows therefore stay in
                    ' order, and the subtotal passes below rely on finding them.
                    stmpdescrS = .TextMatrix(t, 1).Trim
                    stmpe = .TextMatrix(t, 2).Trim
                    Dim tmp_conto2 As String = ""
                    Dim tmp_sottoconto2 As String = ""
                    Dim tm2 As Double = 0.0
                    ' Padding with ten spaces keeps both Substring calls in range for short cells.
                    ' Every row adds one record to each list, blanks included, so both lists start
                    ' with the same length and row order.
                    If stmps <> "" AndAlso Val(stmps.Substring(0)) > 0 Then
                        ' Val here reads the whole cell, so any cell whose leading digits form a
                        ' positive number counts as an account. Example: "0102 Bank" reads as 102
                        ' and gives the key "0102 Ba", while the previous-year parse would skip it
                        ' because of the leading 0.
                        tmp_conto2 = (stmps & Space(10)).Substring(0, 7)
                        tmp_sottoconto2 = (stmps & Space(10)).Substring(8).Trim
                    Else
                        ' A row without a key keeps its whole text as the description. Its key
                        ' becomes seven spaces just below, which is the form the later passes
                        ' detect with Trim = "".
                        tmp_sottoconto2 = stmps
                    End If
                    If tmp_conto2 = "" Then tmp_conto2 = Space(7)
                    '
                    stmpdescrS = stmpdescrS.Replace(StringTable.GetString2(584), "")
                    ' The amount text goes through the same two-step rewrite used for the previous
                    ' year, so both years' amounts are converted alike.
                    tm2 = Val(stmpdescrS.Replace(StringTable.GetString2(17202), StringTable.GetString2(584)))
                    Dim objRec As New EntryRecord
                    objRec.Key = tmp_conto2
                    objRec.Description = tmp_sottoconto2.TrimStart
                    objRec.Quantity = tm2
                    tmpCampoStringaS.Add(objRec)
                    '
                    stmps = .TextMatrix(t, 2).Trim
                    stmpdescrS = .TextMatrix(t, 3).Trim
                    '
                    tmp_conto2 = ""
                    tmp_sottoconto2 = ""
                    tm2 = 0.0
                    If stmps <> "" AndAlso Val(stmps.Substring(0)) > 0 Then
                        tmp_conto2 = (stmps & Space(10)).Substring(0, 7)
                        tmp_sottoconto2 = (stmps & Space(10)).Substring(8).Trim
                    Else
                        tmp_sottoconto2 = stmps
                    End If
                    If tmp_conto2 = "" Then tmp_conto2 = Space(7)
                    '
                    stmpdescrS = stmpdescrS.Replace(StringTable.GetString2(584), "")
                    tm2 = Val(stmpdescrS.Replace(StringTable.GetString2(17202), StringTable.GetString2(584)))
                    Dim objRec2 As New EntryRecord
                    objRec2.Key = tmp_conto2
                    objRec2.Description = tmp_sottoconto2.TrimStart
                    objRec2.Quantity = tm2
                    tmpCampoStringaE.Add(objRec2)
                    '
                Next
                '
                For Each rec As EntryRecord In tmpTipoImportoDevS
                    ' Each previous-year account is first matched by exact key against the
                    ' current-year left list. On a hit, the current record keeps its own Quantity
                    ' and gets the previous amount as its Rate.
                    Dim pos_inizio As Integer = tmpCampoStringaS.FindIndex(
                        Function(t As EntryRecord) t.Key = rec.Key)
                    If pos_inizio >= 0 Then
                        tmpCampoStringaS(pos_inizio).Rate = rec.Quantity
                    Else
                        ' Without an exact match, the key is shortened one character at a time,
                        ' and the record is inserted before the first current row sharing the
                        ' longest prefix. Example: previous key 1020300 with current keys 1020100
                        ' at index 5 and 1020200 at 6. The prefixes 1020300, 102030 and 10203 find
                        ' nothing, but 1020 finds index 5, so the record is inserted at 5. A key
                        ' whose first digit matches nowhere is appended at the end.
                        For nLen As Integer = 7 To 1 Step -1
                            Dim pos_alla_ricerca As Integer = tmpCampoStringaS.FindIndex(Function(t As EntryRecord) t.Key.StartsWith(rec.Key.Substring(0, Val(nLen.ToString))))
                            If pos_alla_ricerca >= 0 Then
                                ' An inserted record carries a current amount of 0 and the
                                ' previous amount as its Rate. Its comparative line therefore
                                ' shows only last year's figure.
                                rec.Rate = rec.Quantity
                                rec.Quantity = 0
                                ' Inserting shifts the later indexes, but FindIndex searches the
                                ' list afresh for each record. Records processed later still land
                                ' next to their nearest keys.
                                tmpCampoStringaS.Insert(pos_alla_ricerca, rec)
                                Exit For
                            End If
                            If nLen = 1 Then
                                rec.Rate = rec.Quantity
                                rec.Quantity = 0
                                tmpCampoStringaS.Add(rec)
                                Exit For
                            End If
                        Next
                    End If
                Next
                '
                For Each rec As EntryRecord In tmpTipoImportoDevE
                    ' The right-hand previous-year records are merged into the right-hand current
                    ' list by exactly the same exact-then-prefix rule.
                    Dim pos_inizio As Integer = tmpCampoStringaE.FindIndex(Function(t As EntryRecord) t.Key = rec.Key)
                    If pos_inizio >= 0 Then
                        tmpCampoStringaE(pos_inizio).Rate = rec.Quantity
                    Else
                        For nLen As Integer = 7 To 1 Step -1
                            Dim pos_alla_ricerca As Integer = tmpCampoStringaE.FindIndex(Function(t As EntryRecord) t.Key.StartsWith(rec.Key.Substring(0, Val(nLen.ToString))))
                            If pos_alla_ricerca >= 0 Then
                                rec.Rate = rec.Quantity
                                rec.Quantity = 0
                                tmpCampoStringaE.Insert(pos_alla_ricerca, rec)
                                Exit For
                            End If
                            If nLen = 1 Then
                                rec.Rate = rec.Quantity
                                rec.Quantity = 0
                                tmpCampoStringaE.Add(rec)
                                Exit For
                            End If
                        Next
                    End If
                Next
                '
                With a._FlexBilancioComparativo
                    ' The comparative grid has six columns per side: key, description, ratio,
                    ' current, previous, difference. The key columns 0 and 6 are hidden.
                    .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 10)
                    .RowCount = 0
                    .FixedRows = 1

                    .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), .DefaultCellStyle.Font.Size)
                    .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), .DefaultCellStyle.Font.Size)
                    '
                    'intestazione date
                    Dim xbData1Dev, xbData2Dev As String
                    ' a.EndDate is the ten-character text set a little earlier, so the
                    ' current-year column header shows that value.
                    xbData1Dev = a.EndDate
                    ' The previous-year header takes the year from position 7 of
                    ' AppState.CurrencySymbol minus one, after the values have been restored. The
                    ' prefix comes from CurrencySymbol or, in the other mode, from the current
                    ' period header.
                    xbData2Dev = AppState.CurrencySymbol.Substring(0, 6) & (Val(AppState.CurrencySymbol.Substring(6, 4)) - 1).ToString(StringTable.GetString2(486))

                    If tmpDadev <> StringTable.GetString2(106) Then
                        xbData2Dev = xbData1Dev.Substring(0, 6) & (Val(AppState.CurrencySymbol.Substring(6, 4)) - 1).ToString(StringTable.GetString2(486))
                    End If
                    '
                    .HeaderTextValue(2, StringTable.GetString2(1161474))
                    .HeaderTextValue(3, xbData1Dev)
                    .HeaderTextValue(4, xbData2Dev)
                    .HeaderTextValue(5, StringTable.GetString2(1161492))
                    .HeaderTextValue(8, StringTable.GetString2(1161474))
                    .HeaderTextValue(9, xbData1Dev)
                    .HeaderTextValue(10, xbData2Dev)
                    .HeaderTextValue(11, StringTable.GetString2(1161492))
                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .ColHidden(0) = True          'colonna sottoconto
                    .ColHidden(6) = True

                End With
                '
                Dim row As Long = -1
                Dim ChiusuraS As Boolean = False
                Dim ImportoS As Double = 0
                Dim ImportoApp As Double = 0
                ' row_ss_ch holds the index of a blank row that can be reused as the next subtotal
                ' line, and -1 means no such row is held. The right-hand pass resets it and uses
                ' it the same way.
                Dim row_ss_ch As Integer = -1
                Dim tot_attivoDevPnew, tot_attivoDevAnew, tot_passivoDevPnew, tot_passivoDevAnew As Decimal
                Dim tot_ricaviDevPnew, tot_ricaviDevAnew, tot_costiDevPnew, tot_costiDevAnew As Decimal
                ' row_ss_Ch2 is set at most once, just after the cost heading. It then limits
                ' which accounts count towards the cost totals in the output pass.
                Dim row_ss_Ch2 As Integer = -1
                Dim texts0s0, descrs As String
                Dim saldoS As Double
                Dim saldoApS As Object

                ' This builds section subtotals for the left list. The Do While re-reads Count on
                ' every pass, so subtotal records inserted inside the loop are walked over as
                ' well. Rows whose description equals the 779684 marker are skipped entirely and
                ' removed in the pass below.
                Do While row < tmpCampoStringaS.Count - 1
                    row += 1
                    texts0s0 = tmpCampoStringaS(CInt(row)).Key
                    descrs = tmpCampoStringaS(CInt(row)).Description
                    '
                    saldoS = tmpCampoStringaS(CInt(row)).Quantity
                    saldoApS = tmpCampoStringaS(CInt(row)).Rate
                    Dim bFasullo As Boolean = False
                    If descrs.Trim = StringTable.GetString2(779684) Then
                        bFasullo = True
                    End If

                    If Not bFasullo Then
                        ' A description starting with 1161516 resets the section. No subtotal is
                        ' pending and no blank row is held, so the next closing row only seeds a
                        ' new running total and writes nothing.
                        If descrs.StartsWith(StringTable.GetString2(1161516)) Then
                            ChiusuraS = False
                            row_ss_ch = -1
                        End If
                        '
                        Dim bin As Boolean = False
                        ' CacheMinutes 7 selects the 1161422 heading, and counting starts on the
                        ' next row. Any other value uses 309836, requires the record above to
                        ' start with 1161516, and starts counting two rows down instead.
                        If AppState.CacheMinutes = 7 Then
                            If (descrs.ToUpper.StartsWith(StringTable.GetString2(1161422)) And row_ss_Ch2 = -1 And texts0s0.Trim = "") Then
                                row_ss_Ch2 = CInt(row + 1)
                            End If
                        Else
                            If (descrs.ToUpper.StartsWith(StringTable.GetString2(309836)) And row_ss_Ch2 = -1 And texts0s0.Trim = "") Then
                                If row > 0 Then
                                    Dim stmpPrec As String = tmpCampoStringaS(CInt(row - 1)).Description
                                    If stmpPrec.StartsWith(StringTable.GetString2(1161516)) Then
                                        row_ss_Ch2 = CInt(row + 2)
                                    End If
                                End If
                            End If
                        End If
                        ' And binds tighter than Or in Visual Basic. The last record therefore
                        ' closes the section even when it has a key, while the 110704 text closes
                        ' it only on a row without a key.
                        If descrs.ToUpper = StringTable.GetString2(110704) And texts0s0.Trim = "" Or row = tmpCampoStringaS.Count - 1 Then
                            ChiusuraS = True
                            bin = True
                        End If

                        If descrs.Trim = "" And texts0s0.Trim = "" Then
                            saldoS = 0
                            saldoApS = 0
                        End If
                        ' A closing row is the last row, the 110704 line with no key, or a keyless
                        ' description wrapped in 703016 on both ends. It writes the running
                        ' subtotal of the section it ends, if one is open. It then starts the next
                        ' running total from its own amounts.
                        If bin Or (descrs.StartsWith(StringTable.GetString2(703016)) And descrs.EndsWith(StringTable.GetString2(703016)) And texts0s0.Trim = "") Then
                            'riga di chiusura
                            If ChiusuraS Then
                                Dim recVal As EntryRecord = New EntryRecord
                                recVal.Key = StringTable.GetString2(1161540)
                                recVal.Description = StringTable.GetString2(110704)
                                recVal.Quantity = ImportoS
                                recVal.Rate = ImportoApp
                                ' With no blank row recorded since the last reset, the subtotal is
                                ' inserted above the current row, and row is bumped so the same
                                ' closing row is not read twice. Otherwise the first blank row of
                                ' the section is reused as the subtotal line, so no row is added.
                                ' Example: heading, A (100 / 80), B (50 / 20), blank, closing
                                ' heading: the blank row becomes a subtotal of 150 current and 100
                                ' previous.
                                If row_ss_ch < 0 Then
                                    tmpCampoStringaS.Insert(CInt(row), recVal)
                                    row += 1
                                Else
                                    tmpCampoStringaS(row_ss_ch).Key = recVal.Key
                                    tmpCampoStringaS(row_ss_ch).Description = recVal.Description
                                    tmpCampoStringaS(row_ss_ch).Quantity = recVal.Quantity
                                    tmpCampoStringaS(row_ss_ch).Rate = recVal.Rate
                                    row_ss_ch = -1
                                End If
                            End If
                            ChiusuraS = True
                            ImportoS = saldoS
                            ImportoApp = saldoApS
                        Else
                            'calcola
                            ImportoS = ImportoS + saldoS
                            ImportoApp = ImportoApp + saldoApS
                            tot_attivoDevPnew = tot_attivoDevPnew + saldoS
                            tot_attivoDevAnew = CDec(tot_attivoDevAnew + saldoApS)
                        End If

                        ' This records only the first blank row after a reset. Blank rows have had
                        ' their amounts zeroed above, so they add nothing to the totals.
                        If row_ss_ch < 0 Then
                            If descrs.Trim = "" And texts0s0.Trim = "" Then
                                row_ss_ch = CInt(row)
                            End If

                        End If

                    End If


                Loop
                Dim i22 As Integer = 0
                ' Marker rows are dropped here, and a spacer record (key and text 1161554) is put
                ' right after every subtotal row. After a RemoveAt the index steps back, so the
                ' record that slid into the freed slot is still checked. After an insert the index
                ' steps past the spacer, so the spacer itself is never tested.
                Do While i22 <= tmpCampoStringaS.Count - 1
                    'cerca la riga fittizia e la rimuove
                    If tmpCampoStringaS(i22).Description.Trim = StringTable.GetString2(779684) Then
                        tmpCampoStringaS.RemoveAt(i22)
                        i22 -= 1
                    End If
                    ' Contains is used rather than equality, so any key holding the 1161540 text
                    ' gets a spacer after it.
                    If tmpCampoStringaS(i22).Key.Contains(StringTable.GetString2(1161540)) Then
                        i22 += 1
                        Dim recVal As EntryRecord = New EntryRecord
                        recVal.Key = StringTable.GetString2(1161554)
                        recVal.Description = StringTable.GetString2(1161554)
                        tmpCampoStringaS.Insert(i22, recVal)
                    End If
                    i22 += 1
                Loop
                '
                row = -1
                Dim ChiusuraE As Boolean = False
                Dim ImportoE As Double = 0
                Dim ImportoAppE As Double = 0
                row_ss_ch = -1
                Dim row_ss_ChE As Integer = -1
                Dim texte0e, descre As String
                Dim saldoE As Double
                Dim saldoApE As Object
                '
                Do While row < tmpCampoStringaE.Count - 1
                    row += 1
                    texte0e = tmpCampoStringaE(CInt(row)).Key
                    descre = tmpCampoStringaE(CInt(row)).Description
                    saldoE = tmpCampoStringaE(CInt(row)).Quantity
                    saldoApE = tmpCampoStringaE(CInt(row)).Rate
                    '
                    If descre.StartsWith(StringTable.GetString2(1161516)) Then
                        ChiusuraE = False
                        row_ss_ch = -1
                    End If
                    '
                    Dim bin As Boolean = False
                    ' Only keyless rows with text can open or close a right-hand section. Unlike
                    ' the left pass, marker rows are not skipped here. row_ss_ChE marks where
                    ' revenue counting starts.
                    If descre.Trim <> "" And texte0e.Trim = "" Then
                        ' ToUpper is applied only to the row text, so each table string here
                        ' matches only if it has no lower-case letters. With mode 7, 1161570
                        ' cancels a pending subtotal, and 1161586 also sets the revenue start to
                        ' the next row.
                        If AppState.CacheMinutes = 7 Then
                            If descre.ToUpper.StartsWith(StringTable.GetString2(1161570)) Then
                                bin = False
                                ChiusuraE = False
                            End If
                            If descre.ToUpper.StartsWith(StringTable.GetString2(1161586)) Then
                                row_ss_ch = -1
                                bin = False
                                ChiusuraE = False
                                row_ss_ChE = CInt(row + 1)
                            End If
                            '
                            If descre.ToUpper.StartsWith(StringTable.GetString2(110704)) Then
                                bin = True
                                ChiusuraE = True
                            End If
                        Else
                            If descre.ToUpper.StartsWith(StringTable.GetString2(1161606)) Then
                                bin = False
                                ChiusuraE = False
                            End If
                            If descre.ToUpper.StartsWith(StringTable.GetString2(110704)) Then
                                bin = True
                                ChiusuraE = True
                            End If
                            If descre.ToUpper.StartsWith(StringTable.GetString2(309790)) Then
                                If row > 0 Then
                                    Dim sPrecE As String = tmpCampoStringaE(CInt(row - 1)).Description
                                    ' Here the heading must follow a record whose description
                                    ' starts with 1160704, a different marker from the 1161516
                                    ' checked on the left. Revenue counting then starts two rows
                                    ' down.
                                    If sPrecE.StartsWith(StringTable.GetString2(1160704)) Then
                                        row_ss_ch = -1
                                        bin = False
                                        ChiusuraE = False
                                        row_ss_ChE = CInt(row + 2)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If descre.Trim = "" And texte0e.Trim = "" Then
                        saldoE = 0
                        saldoApE = 0
                    End If
                    ' Unlike the left pass, the last record does not close a section on this side.
                    ' Only a row whose text starts with 110704, or a wrapped keyless description,
                    ' closes one, and 110704 is tested with StartsWith rather than equality.
                    If bin Or (descre.StartsWith(StringTable.GetString2(703016)) And descre.EndsWith(StringTable.GetString2(703016)) And texte0e.Trim = "") Then
                        If ChiusuraE Then
                            Dim recVal As EntryRecord = New EntryRecord
                            recVal.Key = StringTable.GetString2(1161540)
                            recVal.Description = StringTable.GetString2(110704)
                            recVal.Quantity = ImportoE

                            recVal.Rate = ImportoAppE
                            'riga di chiusura
                            If row_ss_ch < 0 Then
                                tmpCampoStringaE.Insert(CInt(row), recVal)
                                row += 1
                            Else
                                tmpCampoStringaE(row_ss_ch).Key = recVal.Key
                                tmpCampoStringaE(row_ss_ch).Description = recVal.Description
                                tmpCampoStringaE(row_ss_ch).Quantity = recVal.Quantity
                                tmpCampoStringaE(row_ss_ch).Rate = recVal.Rate
                                row_ss_ch = -1
                            End If
                        End If
                        ChiusuraE = True
                        ImportoE = saldoE
                        ImportoAppE = saldoApE
                    Else
                        ImportoE = ImportoE + saldoE
                        ImportoAppE = ImportoAppE + saldoApE
                        tot_passivoDevPnew = tot_passivoDevPnew + saldoE
                        tot_passivoDevAnew = CDec(tot_passivoDevAnew + saldoApE)
                    End If
                    If row_ss_ch < 0 Then
                        If descre.Trim = "" And texte0e.Trim = "" Then
                            row_ss_ch = CInt(row)
                        End If
                    End If
                Loop
                ' This pass only adds spacers after subtotal rows. Marker rows are not removed
                ' from the right-hand list as they are from the left.
                Dim i2 As Integer = 0
                Do While i2 <= tmpCampoStringaE.Count - 1
                    If tmpCampoStringaE(i2).Key.Contains(StringTable.GetString2(1161540)) Then
                        i2 += 1
                        Dim recVal As EntryRecord = New EntryRecord
                        recVal.Key = StringTable.GetString2(1161554)
                        recVal.Description = StringTable.GetString2(1161554)
                        tmpCampoStringaE.Insert(i2, recVal)
                    End If
                    i2 += 1
                Loop
                ' The two lists always receive a line together in the loop below, so their indexes
                ' stay paired until the alignment step shifts one of them.
                Dim listDevS As List(Of String) = New List(Of String)
                Dim listDevE As List(Of String) = New List(Of String)
                '

                row = -1
                Dim importoSXc As Double = 0.0
                Dim importoEXc As Double = 0.0
                Dim ocur1999e As Integer = 0
                Dim occur1999x As Integer = 0
                Dim i3dev As Integer = 0
                '
                Dim saldoSc, saldoApSc, saldoEc, saldoApEc As Double
                Dim importoSSS, justcontoDescrPeriodoS, importoESS, justcontoDescrPeriodoAPE As Double
                Dim contoS, texts0s0Descr, contoE, texte0eDescr As String
                '
                Do
                    row += 1
                    ' The loop runs until both lists are used up. A side that has run out shows a
                    ' key of seven spaces and no text, so its fields come out blank.
                    If row >= tmpCampoStringaS.Count And row >= tmpCampoStringaE.Count Then Exit Do
                    '
                    saldoSc = 0
                    saldoApSc = 0
                    saldoEc = 0
                    saldoApEc = 0
                    importoSSS = 0
                    justcontoDescrPeriodoS = 0
                    importoESS = 0
                    justcontoDescrPeriodoAPE = 0
                    '
                    If row < tmpCampoStringaS.Count Then
                        contoS = tmpCampoStringaS(CInt(row)).Key
                        texts0s0Descr = tmpCampoStringaS(CInt(row)).Description
                        saldoSc = tmpCampoStringaS(CInt(row)).Quantity
                        saldoApSc = tmpCampoStringaS(CInt(row)).Rate
                        importoSSS = saldoSc - saldoApSc
                        '
                        If saldoApSc <> 0 Then
                            ' The ratio is the change over the previous-year amount. Example:
                            ' current 120, previous 100 give a difference of 20 and a ratio of
                            ' 0.2. With a previous amount of 0 the ratio is shown as 1, even when
                            ' both amounts are 0.
                            justcontoDescrPeriodoS = importoSSS / saldoApSc
                        Else
                            justcontoDescrPeriodoS = 1
                        End If

                        ' Costs count only rows after the cost heading marker, with a positive
                        ' numeric key starting with 46092. When no heading was found, row_ss_Ch2
                        ' stays -1 and every such account counts.
                        If row > row_ss_Ch2 And Val(contoS) > 0 AndAlso contoS.StartsWith(StringTable.GetString2(46092)) Then
                            tot_costiDevPnew = tot_costiDevPnew + saldoSc
                            tot_costiDevAnew = tot_costiDevAnew + saldoApSc
                        End If
                    Else
                        contoS = Space(7)
                        texts0s0Descr = ""
                    End If
                    '
                    If row < tmpCampoStringaE.Count Then
                        contoE = tmpCampoStringaE(CInt(row)).Key
                        texte0eDescr = tmpCampoStringaE(CInt(row)).Description
                        saldoEc = tmpCampoStringaE(CInt(row)).Quantity
                        saldoApEc = tmpCampoStringaE(CInt(row)).Rate
                        importoESS = saldoEc - saldoApEc
                        '
                        If saldoApEc <> 0 Then
                            justcontoDescrPeriodoAPE = importoESS / saldoApEc
                        Else
                            justcontoDescrPeriodoAPE = 1
                        End If
                        ' Revenue totals use the same test on the right-hand side: rows after
                        ' row_ss_ChE whose key is a positive number starting with 44972.
                        If row > row_ss_ChE And Val(contoE) > 0 AndAlso contoE.StartsWith(StringTable.GetString2(44972)) Then
                            tot_ricaviDevPnew = tot_ricaviDevPnew + saldoEc
                            tot_ricaviDevAnew = tot_ricaviDevAnew + saldoApEc
                        End If
                    Else
                        contoE = Space(7)
                        texte0eDescr = ""
                    End If
                    'stampa dare e avere
                    Dim sstons As String = saldoSc.ToString(StringTable.GetString2(1490))
                    Dim ssotos As String = saldoApSc.ToString(StringTable.GetString2(1490))
                    Dim ssnstons As String = importoSSS.ToString(StringTable.GetString2(1490))
                    Dim ssnstons2 As String = justcontoDescrPeriodoS.ToString(StringTable.GetString2(740918))
                    '
                    Dim sstone As String = saldoEc.ToString(StringTable.GetString2(1490))
                    Dim ssotoe As String = saldoApEc.ToString(StringTable.GetString2(1490))
                    Dim ssnstone As String = importoESS.ToString(StringTable.GetString2(1490))
                    Dim ssnstone2 As String = justcontoDescrPeriodoAPE.ToString(StringTable.GetString2(740918))
                    '
                    If contoS.Trim = "" Then
                        ssnstons = ""
                        ssnstons2 = ""
                        sstons = ""
                        ssotos = ""
                    End If
                    If contoE.Trim = "" Then
                        ssnstone = ""
                        ssnstone2 = ""
                        sstone = ""
                        ssotoe = ""
                    End If
                    ' A zero ratio or zero difference is shown blank. Example: current 100 and
                    ' previous 100 give a difference of 0 and a ratio of 0/100, so both are blank.
                    ' Current 0 and previous 0 also give a blank difference, but the ratio shows
                    ' 1.
                    If justcontoDescrPeriodoS = 0 Then
                        ssnstons2 = ""
                    End If
                    If importoSSS = 0 Then
                        ssnstons = ""
                    End If
                    If justcontoDescrPeriodoAPE = 0 Then
                        ssnstone2 = ""
                    End If
                    If importoESS = 0 Then
                        ssnstone = ""
                    End If

                    ' Keyless rows whose text contains one of the listed strings lose their
                    ' description. If the other side is empty too, the row is dropped by the check
                    ' below. Subtotal records keep their 110704 description because their key is
                    ' not blank.
                    If AppState.CacheMinutes = 7 Then
                        If contoS.Trim = "" And (texts0s0Descr.ToUpper.Contains(StringTable.GetString2(110704)) Or texts0s0Descr.ToUpper.Contains(StringTable.GetString2(1161570)) Or texts0s0Descr.ToUpper.Contains(StringTable.GetString2(1161620))) Then
                            texts0s0Descr = ""
                        End If
                        If contoE.Trim = "" And (texte0eDescr.ToUpper.Contains(StringTable.GetString2(110704)) Or texte0eDescr.ToUpper.Contains(StringTable.GetString2(1161570)) Or texte0eDescr.ToUpper.Contains(StringTable.GetString2(1161620))) Then
                            texte0eDescr = ""
                        End If
                    Else
                        If contoS.Trim = "" And (texts0s0Descr.ToUpper.Contains(StringTable.GetString2(110704)) Or texts0s0Descr.ToUpper.Contains(StringTable.GetString2(1161606)) Or texts0s0Descr.ToUpper.Contains(StringTable.GetString2(1161642))) Then
                            texts0s0Descr = ""
                        End If
                        If contoE.Trim = "" And (texte0eDescr.ToUpper.Contains(StringTable.GetString2(110704)) Or texte0eDescr.ToUpper.Contains(StringTable.GetString2(1161606)) Or texte0eDescr.ToUpper.Contains(StringTable.GetString2(1161642))) Then
                            texte0eDescr = ""
                        End If

                    End If

                    ' A row reaches the output only if at least one side still has a description
                    ' after the clearing above.
                    If texts0s0Descr = "" And texte0eDescr = "" Then
                    Else
                        If AppState.CacheMinutes = 7 Then
                            If texts0s0Descr.StartsWith(StringTable.GetString2(1161422)) And contoS.Trim = "" Then
                                ' This holds the index of the line just before the heading,
                                ' because the heading is added after this check. The "> 10" guard
                                ' leaves the index at 0 when the heading comes early.
                                If listDevS.Count > 10 Then
                                    occur1999x = CInt(listDevS.Count - 1)
                                End If
                            End If
                            '
                            If texte0eDescr.StartsWith(StringTable.GetString2(1161586)) And contoE.Trim = "" Then
                                If listDevE.Count > 10 Then
                                    ocur1999e = CInt(listDevE.Count - 1)
                                End If
                            End If

                        Else
                            If texts0s0Descr.Trim = StringTable.GetString2(309836) And contoS.Trim = "" Then
                                If listDevS.Count > 10 Then
                                    occur1999x = CInt(listDevS.Count - 1)
                                End If
                            End If

                            If texte0eDescr.Trim = StringTable.GetString2(309790) And contoE.Trim = "" Then
                                If listDevE.Count > 10 Then
                                    ocur1999e = CInt(listDevE.Count - 1)
                                End If
                            End If

                        End If

                        Dim ssimportoxApp As String = ""
                        ImportoS += saldoSc
                        ImportoApp += saldoApSc
                        importoSXc += saldoEc
                        importoEXc += saldoApEc

                        ' From the second right-hand row containing 375978 onward, rows whose
                        ' amounts are both zero are blanked to fixed-width spaces.
                        If texte0eDescr.Contains(StringTable.GetString2(375978)) Then
                            i3dev += 1
                            If i3dev > 1 And saldoEc = 0 AndAlso saldoApEc = 0 Then
                                texte0eDescr = Space(30)
                                sstone = Space(12)
                                ssotoe = Space(12)
                                ssnstone = Space(12)
                            End If
                        End If
                        '
                        If texte0eDescr.Trim = "" And saldoEc = 0 AndAlso saldoApEc = 0 Then
                            ' A right-hand side with no text and no amounts gets fixed runs of
                            ' spaces in its description and amount fields instead of empty
                            ' strings. Its ratio field is left as it is.
                            texte0eDescr = Space(30)
                            sstone = Space(12)
                            ssotoe = Space(12)
                            ssnstone = Space(12)
                        End If

                        ' Six fields with a trailing separator on the left, so the right-hand
                        ' fields joined on later fill columns 6 to 11. The order is key,
                        ' description, ratio, current, previous, difference, matching the headers
                        ' set above.
                        Dim xsi1 As String = contoS & StringTable.GetString2(11550) & texts0s0Descr & StringTable.GetString2(11550) & ssnstons2 & StringTable.GetString2(11550) & sstons & StringTable.GetString2(11550) & ssotos & StringTable.GetString2(11550) & ssnstons & StringTable.GetString2(11550)
                        '
                        Dim xse1 As String = contoE & StringTable.GetString2(11550) & texte0eDescr & StringTable.GetString2(11550) & ssnstone2 & StringTable.GetString2(11550) & sstone & StringTable.GetString2(11550) & ssotoe & StringTable.GetString2(11550) & ssnstone
                        '
                        listDevS.Add(xsi1)
                        ' Each added line pair becomes one row of the comparative grid once the
                        ' two lists are aligned and joined below.
                        listDevE.Add(xse1)


                    End If

                Loop
                '
                Dim perc_importo As Decimal = Decimal.One
                Dim perc_importo3 As Decimal
                perc_importo3 = tot_costiDevPnew - tot_costiDevAnew
                ' This is the same rule for the cost totals. Example: current 5000 and previous
                ' 4000 give 1000 and 0.25; a previous total of 0 gives 1.
                If tot_costiDevAnew <> 0 Then
                    perc_importo = perc_importo3 / tot_costiDevAnew
                Else
                    perc_importo = 1
                End If
                Dim AaaA, AzzCon As String
                ' The summary rows reuse the heading text of the active mode. Each one therefore
                ' reads as the heading line with the section totals added.
                AaaA = StringTable.GetString2(309836)
                AzzCon = StringTable.GetString2(309790)
                '
                If AppState.CacheMinutes = 7 Then
                    AaaA = StringTable.GetString2(1161422)
                    AzzCon = StringTable.GetString2(1161586)
                End If
                ' This overwrites the heading line at occur1999x + 1 with a keyless summary row,
                ' giving the heading, ratio, current total, previous total and difference.
                ' Example: the heading met when listDevS held 15 lines gives occur1999x 14, so the
                ' heading sits at 15 and is replaced here.
                listDevS(occur1999x + 1) = Space(7) & StringTable.GetString2(11550) & AaaA & StringTable.GetString2(11550) & perc_importo.ToString(StringTable.GetString2(740918)) & StringTable.GetString2(11550) & tot_costiDevPnew.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550) & tot_costiDevAnew.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550) & perc_importo3.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550)
                'come sopra
                perc_importo3 = tot_ricaviDevPnew - tot_ricaviDevAnew
                If tot_ricaviDevAnew <> 0 Then
                    perc_importo = perc_importo3 / tot_ricaviDevAnew
                Else
                    perc_importo = 1
                End If
                ' The revenue summary replaces the right-hand heading line in the same way, using
                ' the revenue ratio computed just above.
                listDevE(ocur1999e + 1) = Space(7) & StringTable.GetString2(11550) & AzzCon & StringTable.GetString2(11550) & perc_importo.ToString(StringTable.GetString2(740918)) & StringTable.GetString2(11550) & tot_ricaviDevPnew.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550) & tot_ricaviDevAnew.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550) & perc_importo3.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550)
                '
                'cancella eventuali testate errate
                Dim xc As String
                ' Only the single line right after the revenue summary is checked for a stray
                ' subtotal line.
                xc = listDevE(ocur1999e + 2)
                If xc.StartsWith(StringTable.GetString2(1161540)) Then
                    listDevE.RemoveAt(ocur1999e + 2)
                End If
                '
                a.AssetsTotal = tot_costiDevAnew
                ' The form receives the cost and revenue totals. The previous-year values go into
                ' AssetsTotal and CurrentBalance, and the current-year values into
                ' LiabilitiesTotal and CostsTotal.
                a.CurrentBalance = tot_ricaviDevAnew
                a.LiabilitiesTotal = tot_costiDevPnew
                a.CostsTotal = tot_ricaviDevPnew

                '
                Dim stringa_test3, stringa_test4 As String
                ' Both fillers are the 202536 text. It pads the shorter side during alignment and
                ' stands in for a side that has no line when the rows are joined.
                stringa_test3 = StringTable.GetString2(202536)
                stringa_test4 = StringTable.GetString2(202536)

                'allinea le due liste
                If Not (occur1999x = ocur1999e) Then
                    ' Example: occur1999x 20 and ocur1999e 14 insert six filler lines into
                    ' listDevE at index 14. Its summary line moves from 15 to 21, the same index
                    ' as the left-hand summary, so both summaries share one grid row.
                    If occur1999x > ocur1999e Then
                        For xii As Integer = 1 To occur1999x - ocur1999e
                            listDevE.Insert(ocur1999e, stringa_test4)
                        Next
                    Else
                        For xii As Integer = 1 To ocur1999e - occur1999x
                            listDevS.Insert(occur1999x, stringa_test3)
                        Next
                    End If
                End If

                Dim listDev As List(Of String) = New List(Of String)

                ' Each combined line is the left six fields, which end in a separator, followed by
                ' the right six fields, giving the twelve columns. The loop runs to the longer
                ' list, and the filler fills in for the shorter one.
                For i222 As Integer = 0 To Math.Max(listDevS.Count, listDevE.Count) - 1

                    Dim str111 As String = stringa_test3
                    Dim str222 As String = stringa_test4

                    If i222 < listDevS.Count Then
                        str111 = listDevS(i222)
                    End If
                    '
                    If i222 < listDevE.Count Then
                        str222 = listDevE(i222)
                    End If
                    listDev.Add(str111 & str222)
                Next
                a._FlexBilancioComparativo.AddItems(listDev, -1)
            End With

            'colori e caratteri
            With a._FlexBilancioComparativo
                Dim cr As Color
                Dim i1 As Long
                Dim i2 As Integer
                Dim dImp As Double
                Dim xt1, xt0, xt2, xtf1 As String
                Dim xt11, xt11a As String
                cr = Color.Green
                '
                Dim ft7, ftL As Font
                ftL = New Font(.DefaultCellStyle.Font, FontStyle.Regular)
                ft7 = New Font(.DefaultCellStyle.Font, FontStyle.Bold)
                ' The hidden key columns 0 and 6 are set to the regular style at a size two points
                ' below the grid default.
                .CellFont(0, 0, .RowCount - 1, 0, CInt(ftL.Size - 2)) = FontStyle.Regular
                '
                .CellFont(0, 6, .RowCount - 1, 6, CInt(ftL.Size - 2)) = FontStyle.Regular
                ' bbl is set at the first heading row and never cleared. Every row from there to
                ' the end uses the swapped colour scheme below.
                Dim bbl As Boolean = False

                For i1 = 0 To .RowCount - 1
                    xt1 = .TextMatrix(i1, 0).Trim  'conto
                    xt2 = .TextMatrix(i1, 1).Trim  'descr
                    xtf1 = .TextMatrix(i1, 6).Trim  'conto
                    xt0 = .TextMatrix(i1, 7).Trim  'descr

                    If AppState.CacheMinutes = 7 Then
                        If (xt2.Trim = StringTable.GetString2(1161422) And xt1.Trim = "") _
                        Or
                       (xt0.StartsWith(StringTable.GetString2(1161586)) And xtf1.Trim = "") Then
                            bbl = True
                        End If
                    Else
                        If (xt2.Trim = StringTable.GetString2(309836) And xt1.Trim = "") _
                        Or
                       (xt0.Trim = StringTable.GetString2(309790) And xtf1.Trim = "") Then
                            bbl = True
                        End If
                    End If

                    ' Only the sign of Val's reading of the difference text is used here.
                    dImp = Val(.TextMatrix(i1, 5))
                    ' Before the heading, a negative left difference is dark red and a positive
                    ' one green, and from the heading on the two colours swap. The negative test
                    ' needs no description, but the positive one requires column 1 to have text.
                    If dImp < 0 Then
                        .Rows(i1).Cells(2).Style.Font = ftL
                        .Rows(i1).Cells(5).Style.Font = ftL
                        '
                        If bbl = False Then
                            .CellFore(i1, 2, i1, 2) = Color.DarkRed
                            .CellFore(i1, 5, i1, 5) = Color.DarkRed
                        Else
                            .CellFore(i1, 2, i1, 2) = cr
                            .CellFore(i1, 5, i1, 5) = cr
                        End If
                    End If
                    If dImp > 0 And xt2.Trim <> "" Then
                        .Rows(i1).Cells(2).Style.Font = ftL
                        .Rows(i1).Cells(5).Style.Font = ftL
                        If bbl = False Then
                            .CellFore(i1, 2, i1, 2) = cr
                            .CellFore(i1, 5, i1, 5) = cr
                        Else
                            .CellFore(i1, 2, i1, 2) = Color.DarkRed
                            .CellFore(i1, 5, i1, 5) = Color.DarkRed
                        End If
                    End If

                    dImp = Val(.TextMatrix(i1, 11))
                    ' The right-hand side uses the opposite scheme: before the heading a negative
                    ' difference is green and a positive one dark red, and from the heading on
                    ' these swap back. Both tests require a description in column 7.
                    If dImp < 0 And xt0.Trim <> "" Then
                        .Rows(i1).Cells(8).Style.Font = ftL
                        .Rows(i1).Cells(11).Style.Font = ftL
                        If bbl = False Then
                            .CellFore(i1, 8, i1, 8) = cr
                            .CellFore(i1, 11, i1, 11) = cr
                        Else
                            .CellFore(i1, 8, i1, 8) = Color.DarkRed
                            .CellFore(i1, 11, i1, 11) = Color.DarkRed
                        End If
                    End If
                    If dImp > 0 And xt0.Trim <> "" Then
                        .Rows(i1).Cells(8).Style.Font = ftL
                        .Rows(i1).Cells(11).Style.Font = ftL
                        If bbl = False Then
                            .CellFore(i1, 8, i1, 8) = Color.DarkRed
                            .CellFore(i1, 11, i1, 11) = Color.DarkRed
                        Else
                            .CellFore(i1, 8, i1, 8) = cr
                            .CellFore(i1, 11, i1, 11) = cr
                        End If
                    End If
                    ' Rows without a key are labels, headings or subtotals, so their key and
                    ' description cells are drawn bold.
                    If Trim(.TextMatrix(i1, 0)) = "" Then
                        .Rows(i1).Cells(0).Style.Font = ft7
                        .Rows(i1).Cells(1).Style.Font = ft7
                    End If
                    '
                    If Trim(.TextMatrix(i1, 6)) = "" Then
                        .Rows(i1).Cells(6).Style.Font = ft7
                        .Rows(i1).Cells(7).Style.Font = ft7
                    End If

                    xt11 = .TextMatrix(i1, 1).Trim
                    ' The wrapping markers are removed and the text is centred. Only the left-hand
                    ' title also gets the dark blue-green text colour across columns 0 to 5, while
                    ' the right-hand title at column 7 is only centred.
                    If xt11.StartsWith(StringTable.GetString2(703016)) Then
                        xt11 = xt11.Replace(StringTable.GetString2(703016), "")
                        .TextMatrix(i1, 1) = xt11.Trim
                        .CellAlign(i1, 1, i1, 1) = DataGridViewContentAlignment.MiddleCenter
                        .CellFore(i1, 0, i1, 5) = Color.FromArgb(19, 51, 55)
                    End If
                    '
                    xt11a = .TextMatrix(i1, 7).Trim
                    If xt11a.StartsWith(StringTable.GetString2(703016)) Then
                        xt11a = xt11a.Replace(StringTable.GetString2(703016), "")
                        .TextMatrix(i1, 7) = xt11a.Trim
                        .CellAlign(i1, 7, i1, 7) = DataGridViewContentAlignment.MiddleCenter
                    End If

                    ' Spacer rows are cleared before the shading checks below, and xt1/xt2 are
                    ' emptied so that spacers stay unshaded.
                    If xt1.Contains(StringTable.GetString2(1161554)) Then
                        For i2 = 0 To 5
                            .TextMatrix(i1, i2) = StringTable.GetString2(480)
                        Next
                        xt1 = ""
                        xt2 = ""
                    End If
                    '
                    If xtf1.Contains(StringTable.GetString2(1161554)) Then
                        For i2 = 6 To 11
                            .TextMatrix(i1, i2) = StringTable.GetString2(480)
                        Next
                        xtf1 = ""
                        xt0 = ""
                    End If
                    ' Keyless rows that still have text after the spacer clearing are shaded light
                    ' grey across their description and value columns.
                    If xt1.Trim = "" And xt2.Trim <> "" Then
                        .CellBack(i1, 1, i1, 5) = Color.FromArgb(235, 235, 235)
                    End If
                    '
                    If xtf1.Trim = "" And xt0.Trim <> "" Then
                        .CellBack(i1, 7, i1, 11) = Color.FromArgb(235, 235, 235)
                    End If
                    ' Subtotal rows keep their amounts but have the key and description replaced,
                    ' and are drawn bold on grey.
                    If xt1.Contains(StringTable.GetString2(1161540)) Then
                        .TextMatrix(i1, 0) = StringTable.GetString2(480)
                        .TextMatrix(i1, 1) = StringTable.GetString2(480)
                        .Rows(i1).Cells(0).Style.Font = ft7
                        .Rows(i1).Cells(1).Style.Font = ft7
                        .Rows(i1).Cells(2).Style.Font = ft7
                        .Rows(i1).Cells(3).Style.Font = ft7
                        .Rows(i1).Cells(4).Style.Font = ft7
                        .Rows(i1).Cells(5).Style.Font = ft7
                        .CellBack(i1, 1, i1, 5) = Color.FromArgb(235, 235, 235)
                    End If
                    '
                    If xtf1.Contains(StringTable.GetString2(1161540)) Then
                        .TextMatrix(i1, 6) = StringTable.GetString2(480)
                        .TextMatrix(i1, 7) = StringTable.GetString2(480)
                        .CellBack(i1, 7, i1, 11) = Color.FromArgb(235, 235, 235)
                        .Rows(i1).Cells(6).Style.Font = ft7
                        .Rows(i1).Cells(7).Style.Font = ft7
                        .Rows(i1).Cells(8).Style.Font = ft7
                        .Rows(i1).Cells(9).Style.Font = ft7
                        .Rows(i1).Cells(10).Style.Font = ft7
                        .Rows(i1).Cells(11).Style.Font = ft7

                    End If
                Next
                '
                For i1 = 0 To .RowCount - 1
                    xt1 = .TextMatrix(i1, 0).Trim  'conto
                    xt2 = .TextMatrix(i1, 1).Trim  'descr
                    xtf1 = .TextMatrix(i1, 6).Trim  'conto
                    xt0 = .TextMatrix(i1, 7).Trim  'descr

                    ' Only the first heading row found gets the ApplicationPath row, inserted at
                    ' index i1 - 1. Exit For ends the scan there because the insert shifts every
                    ' row below it.
                    If AppState.CacheMinutes = 7 Then
                        If xt2.Trim = StringTable.GetString2(1161422) And xt1.Trim = "" _
                        Or xt0.StartsWith(StringTable.GetString2(1161586)) And xtf1.Trim = "" Then

                            .AddItem(AppState.ApplicationPath, i1 - 1)
                            Exit For
                        End If
                    Else
                        If xt2.Trim = StringTable.GetString2(309836) And xt1.Trim = "" _
                        Or xt0.Trim = StringTable.GetString2(309790) And xtf1.Trim = "" Then

                            .AddItem(AppState.ApplicationPath, i1 - 1)
                            Exit For
                        End If
                    End If
                Next
            End With

            With a.flexBilancio
                Dim nFontSize As Integer = 11
                Dim crBack As Color = Color.FromArgb(20, 60, 80)
                Dim crBackLight As Color = Color.FromArgb(225, 225, 225)
                Dim crFore As Color = Color.White
                Dim crForeDark As Color = Color.Black
                ' The light background and dark text replace the dark pair, so headers and totals
                ' are drawn light grey with black text.
                crBack = crBackLight
                crFore = crForeDark
                ' Example: a form width of 960 gives 900 usable, nColonna 300, columns 0 and 2 at
                ' 340 and columns 1 and 3 at 90.
                Dim nLarghezza As Integer = a.Width - 60
                Dim nColonna As Integer = CInt(nLarghezza / 3)
                .ColWidth(0) = nColonna + 40
                .ColWidth(1) = CInt(nColonna / 2 - 60)
                .ColWidth(2) = nColonna + 40
                .ColWidth(3) = CInt(nColonna / 2 - 60)
                ' The row count, contents and merged cells are all cleared before the copy, so the
                ' grid is rebuilt in full on every call.
                .RowCount = 0
                .Clear()
                .ClearMergeCells(-1)
                .IsNewTable = False
                .GridColor = crForeDark
                ' Seven columns are created, but widths are set only for the first four. Columns 4
                ' to 6 are hidden once the rows are in.
                .ColumnCount = 7
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.BackColor = Color.White
                .DefaultCellStyle.ForeColor = Color.Black
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), nFontSize, FontStyle.Regular)
                .RowsDefaultCellStyle = .DefaultCellStyle
                .BackgroundColor = .DefaultCellStyle.BackColor
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .SetGridStyle = 0
                Dim nSize As Integer
                Dim bSinistra, bDestra As Boolean
                Dim nRiga As Long
                'copia il bilancio
                For rr As Long = 0 To a._FlexBilancio_2.RowCount - 1
                    Dim sRiga As String = ""
                    For cc As Long = 0 To a._FlexBilancio_2.ColumnCount - 1
                        sRiga = sRiga & a._FlexBilancio_2.TextMatrix(rr, cc) & StringTable.GetString2(11550)
                    Next
                    .AddItem(sRiga, -1)
                Next
                For cc As Integer = 4 To .ColumnCount - 1
                    .ColHidden(cc) = True
                Next
                nSize = CInt(.DefaultCellStyle.Font.Size)
                bSinistra = False
                bDestra = False
                nRiga = -1
                Dim sCol0, sCol1, sCol2, sCol3 As String
                Do
                    nRiga += 1
                    ' The loop stops before the last row, and RowCount is re-read on each pass
                    ' because rows are added and removed inside.
                    If Not (nRiga < .RowCount - 1) Then Exit Do
                    sCol0 = .TextMatrix(nRiga, 0).Trim
                    sCol1 = .TextMatrix(nRiga, 1).Trim
                    sCol2 = .TextMatrix(nRiga, 2).Trim
                    sCol3 = .TextMatrix(nRiga, 3).Trim
                    ' At a 740926 row past row 4, the two rows above are drawn bold in the header
                    ' colours as a total pair. If column 2 starts with 740958, the row below gets
                    ' the same colours too.
                    If sCol0.StartsWith(StringTable.GetString2(740926)) And nRiga > 4 Then
                        .CellFont(nRiga - 2, 0, nRiga - 1, 4, nSize) = FontStyle.Bold
                        .CellFore(nRiga - 2, 0, nRiga - 1, 4) = crFore
                        .CellBack(nRiga - 2, 0, nRiga - 1, 4) = crBack
                        If sCol2.Trim = "" Then
                            bSinistra = True
                            bDestra = False
                        End If
                        If sCol2.StartsWith(StringTable.GetString2(740958)) Then
                            .CellFore(nRiga + 1, 0, nRiga + 1, 4) = crFore
                            .CellBack(nRiga + 1, 0, nRiga + 1, 4) = crBack
                            bDestra = True
                            bSinistra = False
                        End If
                        ' Each AddItem inserts at the same index, so the five 779722 rows end up
                        ' above the ApplicationPath row, which sits directly above the original
                        ' row. The jump of six lands back on the original row so it is handled
                        ' below.
                        .AddItem(AppState.ApplicationPath, nRiga)
                        .AddItem(StringTable.GetString2(779722), nRiga)
                        .AddItem(StringTable.GetString2(779722), nRiga)
                        .AddItem(StringTable.GetString2(779722), nRiga)
                        .AddItem(StringTable.GetString2(779722), nRiga)
                        .AddItem(StringTable.GetString2(779722), nRiga)
                        nRiga += 6
                    End If
                    ' Fully empty rows are deleted, and the index steps back so the row that moves
                    ' up is still examined.
                    If sCol2 = "" And sCol0 = "" And sCol1 = "" And sCol3 = "" Then
                        .Rows.RemoveAt(nRiga)
                        nRiga -= 1
                    Else
                        ' A wrapped title in column 0 loses its markers and is shown as a bold
                        ' title one point larger, in the header colours across both left cells.
                        ' Column 1 is cleared.
                        If sCol0.StartsWith(StringTable.GetString2(703016)) Then
                            sCol0 = sCol0.Replace(StringTable.GetString2(703016), "")
                            .TextMatrix(nRiga, 0) = sCol0
                            .TextMatrix(nRiga, 1) = StringTable.GetString2(480)
                            .CellFore(nRiga, 0, nRiga, 1) = crFore
                            .CellBack(nRiga, 0, nRiga, 1) = crBack
                            .CellFont(nRiga, 0, nRiga, 1, nSize + 1) = FontStyle.Bold
                        ElseIf sCol1.StartsWith(StringTable.GetString2(703016)) Then
                            ' The next row's first two cells are moved up and that row is left
                            ' with 779722 and 480. Any failure is ignored and the row stays as it
                            ' was.
                            Try
                                Dim sNext0 As String = .TextMatrix(nRiga + 1, 0)
                                Dim sNext1 As String = .TextMatrix(nRiga + 1, 1)
                                .TextMatrix(nRiga, 0) = sNext0
                                .TextMatrix(nRiga, 1) = sNext1
                                .TextMatrix(nRiga + 1, 0) = StringTable.GetString2(779722)
                                .TextMatrix(nRiga + 1, 1) = StringTable.GetString2(480)
                                .CellFore(nRiga, 1, nRiga, 1) = crForeDark
                                .CellBack(nRiga, 1, nRiga, 1) = crBackLight
                                .CellFont(nRiga, 1, nRiga, 1, nSize) = FontStyle.Bold
                            Catch exSinistra As Exception
                            End Try
                        End If
                        ' The right pair follows the same rule as the left. Here the larger bold
                        ' font covers only column 2, while the colours cover columns 2 and 3.
                        If sCol2.StartsWith(StringTable.GetString2(703016)) Then
                            sCol2 = sCol2.Replace(StringTable.GetString2(703016), "")
                            .TextMatrix(nRiga, 2) = sCol2
                            .TextMatrix(nRiga, 3) = StringTable.GetString2(480)
                            .CellFore(nRiga, 2, nRiga, 3) = crFore
                            .CellBack(nRiga, 2, nRiga, 3) = crBack
                            .CellFont(nRiga, 2, nRiga, 2, nSize + 1) = FontStyle.Bold
                        ElseIf sCol3.StartsWith(StringTable.GetString2(703016)) Then
                            Try
                                Dim sNext2 As String = .TextMatrix(nRiga + 1, 2)
                                Dim sNext3 As String = .TextMatrix(nRiga + 1, 3)
                                .TextMatrix(nRiga, 2) = sNext2
                                .TextMatrix(nRiga, 3) = sNext3
                                .TextMatrix(nRiga + 1, 2) = StringTable.GetString2(779722)
                                .TextMatrix(nRiga + 1, 3) = StringTable.GetString2(480)
                                .CellFore(nRiga, 3, nRiga, 3) = crForeDark
                                .CellBack(nRiga, 3, nRiga, 3) = crBackLight
                                .CellFont(nRiga, 3, nRiga, 3, nSize) = FontStyle.Bold
                            Catch exDestra As Exception
                            End Try
                        End If
                    End If
                Loop
                .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
                .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight
                .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
                .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
                ' The last two rows get the header colours and bold font as the closing totals.
                ' This is applied once, after the loop, which never reaches the final row.
                .CellFore(.RowCount - 2, 0, .RowCount - 1, 4) = crFore
                .CellBack(.RowCount - 2, 0, .RowCount - 1, 4) = crBack
                .CellFont(.RowCount - 2, 0, .RowCount - 1, 4, nSize) = FontStyle.Bold
            End With

            With a._FlexBilancio_3
                Dim ftNorm As Font = New Font(.DefaultCellStyle.Font.FontFamily, 11, FontStyle.Regular)
                Dim ftGras As Font = New Font(ftNorm, FontStyle.Bold)
                Dim nSize3 As Integer = CInt(ftNorm.Size)
                ' Everything is set to regular size 11 first, so the bold marks applied below are
                ' the only emphasis in grid 3.
                .CellFont(0, 0, .RowCount - 1, 4, nSize3) = FontStyle.Regular
                Dim bRiga As Boolean = False
                For q As Long = 0 To .RowCount - 1
                    Dim s0 As String = .TextMatrix(q, 0).Trim
                    Dim s1 As String = .TextMatrix(q, 1).Trim
                    Dim s2 As String = .TextMatrix(q, 2).Trim
                    Dim s3 As String = .TextMatrix(q, 3).Trim
                    ' A cell holding 1161362 is cleared and its neighbour is shown bold on grey. A
                    ' description holding 1161346 is cleared and its amount is bolded instead.
                    If s1.Contains(StringTable.GetString2(1161362)) Then
                        .TextMatrix(q, 1) = StringTable.GetString2(480)
                        .CellFont(q, 0, q, 0, nSize3) = FontStyle.Bold
                        .CellBack(q, 0, q, 1) = Color.FromArgb(235, 235, 235)
                    End If
                    If s3.Contains(StringTable.GetString2(1161362)) Then
                        .TextMatrix(q, 3) = StringTable.GetString2(480)
                        .CellFont(q, 2, q, 2, nSize3) = FontStyle.Bold
                        .CellBack(q, 2, q, 3) = Color.FromArgb(235, 235, 235)
                    End If
                    If s0.Contains(StringTable.GetString2(1161346)) Then
                        .TextMatrix(q, 0) = StringTable.GetString2(480)
                        .CellFont(q, 1, q, 1, nSize3) = FontStyle.Bold
                        .CellBack(q, 1, q, 1) = Color.FromArgb(235, 235, 235)
                    End If
                    If s2.Contains(StringTable.GetString2(1161346)) Then
                        .TextMatrix(q, 2) = StringTable.GetString2(480)
                        .CellFont(q, 3, q, 3, nSize3) = FontStyle.Bold
                        .CellBack(q, 3, q, 3) = Color.FromArgb(235, 235, 235)
                    End If
                    ' Rows whose first and third cells both equal the 110704 text are full-width
                    ' totals, drawn bold on grey across columns 0 to 4.
                    If s0 = StringTable.GetString2(110704) And s2 = StringTable.GetString2(110704) Then
                        .CellFont(q, 0, q, 4, nSize3) = FontStyle.Bold
                        .CellBack(q, 0, q, 4) = Color.FromArgb(235, 235, 235)
                    End If
                Next
            End With
            a.ContiOffChecked = False
            a.TabPagOrdine.Visible = True
            ' The tab named by the 739652 string is shown and selected, so the form opens on it
            ' once the grids are filled.
            a.SSTab.TabPages(StringTable.GetString2(739652)).Visible = True
            a.SSTab.TabPages(StringTable.GetString2(739652)).Select()
            AppState.ReportRowIndex = Avu_riga_iniziale
            AppState.ReportMessage = ""
            a.FramePercento.Visible = True

            ' The returned form is the same object passed in. All grids and labels were changed on
            ' it directly.
            Return a
        Else
            ' Exit Function here returns Nothing, so callers must handle a missing form.
            Exit Function
        End If
        '
    End Function

End Module

End Namespace
