' Turns a text term description into up to four dates offset from a base date, and wraps a group
' of table reads and writes done through Data.BatchRunner and Apollo.ApolloAPI. ParseScheduleDates
' relies on TrimTrailingNumber to drop a trailing count that it reads separately. Each table
' helper follows the same sequence. A BatchRunner call picked by livello (1 to 4) or by a code
' string comes first, then a query, seek or index order, then a record loop that runs while sx_Eof
' returns 0 and advances with sx_Skip(1), then sx_Close, with sx_Commit before closing in the
' helpers that write. The sx_ calls take no table argument, so the BatchRunner call ahead of them
' decides which table they touch. LoadGridRows, UpdateRecordsByCode and SaveGridRecords use one
' set of four tables, and FillGridRows, UpdateRecordsByKey and SaveGridItems use the other set.
Imports System.Text.RegularExpressions

Namespace Lookup
''' <summary>
''' The module has no fields; the Static buffer inside TransferGridCache is the only value kept
''' between calls.
''' </summary>
Module ScheduleHelper

    ''' <summary>
    ''' Returns the dates sorted ascending and capped at four. With no day tokens at all it returns
    ''' either the base date plus the extra count or the base date alone. When tokens exist but none
    ''' parses as an integer, the list comes back empty.
    ''' </summary>
    Public Function ParseScheduleDates(a As DateTime, c As String) As List(Of DateTime)
        ' Uppercasing first lets the case-sensitive Replace, Contains and regex steps below deal
        ' with a single spelling.
        c = c.ToUpper()
        Dim scadenze As List(Of DateTime) = New List(Of DateTime)()

        ' Folds two alternative spellings into the tokens the later steps look for; the second
        ' replacement produces exactly the token that bLastCount tests next, so either spelling
        ' switches on month-end mode.
        c = c.Replace(Resources2.StringTable.GetString2(1218510), Resources2.StringTable.GetString2(55270)).Replace(Resources2.StringTable.GetString2(656484), Resources2.StringTable.GetString2(1218538))

        Dim bLastCount As Boolean = c.Contains(Resources2.StringTable.GetString2(1218538))

        Dim nDayNextMonth As Integer = 0
        ' Group 1 of this pattern holds an extra day count. nDayNextMonth stays 0 when the match
        ' fails or the group is not an integer, which turns the later extra-day steps off.
        Dim m As Match = Regex.Match(c, Resources2.StringTable.GetString2(1218546))

        If m.Success Then Integer.TryParse(m.Groups(1).Value, nDayNextMonth)
        ' Default text for day extraction: the input with its trailing digit run removed, kept
        ' when group 1 captured nothing.
        Dim stringa_utile As String = TrimTrailingNumber(c)

        ' When an extra count was captured, the prefix plus that number is cut out of c instead.
        ' String.Replace returns the same string when the first prefix is absent, which is how the
        ' equality check knows to try the second prefix.
        If Not m.Groups(1).Value = "" AndAlso Not m.Groups(1).Value.Trim = "" Then
            stringa_utile = c.Replace(Resources2.StringTable.GetString2(88796) + m.Groups(1).Value.Trim, Resources2.StringTable.GetString2(480))
            If stringa_utile = c Then
                stringa_utile = c.Replace(Resources2.StringTable.GetString2(1218570) + m.Groups(1).Value.Trim, Resources2.StringTable.GetString2(480))
            End If
        End If

        ' Removes whatever the string-table pattern matches, leaving day tokens separated by
        ' spaces or slashes.
        Dim sDays As String = Regex.Replace(stringa_utile, Resources2.StringTable.GetString2(1218578), "")

        ' No day tokens but a positive extra count gives a single date, base plus that count, and
        ' month-end mode is not applied on this path.
        If String.IsNullOrWhiteSpace(sDays) And nDayNextMonth > 0 Then
            scadenze.Add(a.AddDays(nDayNextMonth))
            Return scadenze
        End If

        ' RemoveEmptyEntries drops the empty pieces that doubled spaces or a slash next to a space
        ' would leave.
        Dim cDays() As String = sDays.Split(New Char() {" "c, "/"c}, System.StringSplitOptions.RemoveEmptyEntries)
        ' scadenze is still empty at this point, so the base date is added whenever no tokens
        ' remain.
        If cDays.Length = 0 AndAlso scadenze.Count = 0 Then scadenze.Add(a)

        For Each sDay As String In cDays
            ' Val reads only the leading number, so tokens of 2000 or more are skipped. A token
            ' such as "30X" passes this test but fails Int32.TryParse below and is dropped.
            If Val(sDay) < 2000 Then
                Dim nDay As Integer = 0
                If Int32.TryParse(sDay, nDay) Then
                    ' Order matters: first add the token's days, then snap to month end when
                    ' bLastCount is set, then add the extra count. Example: token 30, extra 10,
                    ' month-end mode on; if base plus 30 falls in a 30-day month, the date becomes
                    ' day 30 of it, and plus 10 gives day 10 of the next month.
                    Dim dtScad As DateTime = a.AddDays(nDay)
                    ' The first of the month plus one month minus one day gives the month's last
                    ' day, which handles 28-, 29-, 30- and 31-day months alike.
                    If bLastCount Then dtScad = New DateTime(dtScad.Year, dtScad.Month, 1).AddMonths(1).AddDays(-1)
                    If nDayNextMonth > 0 Then dtScad = dtScad.AddDays(nDayNextMonth) ' aggiunge i giorni extra (+n) alla data calcolata
                    scadenze.Add(dtScad)
                End If
            End If
        Next

        ' Sorting happens before Take(4), so the four earliest dates are kept and any later ones
        ' are discarded; duplicate dates are not merged.
        scadenze = scadenze.OrderBy(Function(d) d).Take(4).ToList()
        Return (scadenze)
    End Function

    ''' <summary>
    ''' Trims trailing whitespace. Only when the string-table pattern matches does it also strip the
    ''' final run of digits and the whitespace before it.
    ''' </summary>
    Public Function TrimTrailingNumber(a As String) As String
        a = a.TrimEnd()

        If Not Regex.IsMatch(a, Resources2.StringTable.GetString2(1218600)) Then
            Return a
        End If

        ' Walks back from the last character while it is a digit; Char.IsDigit also accepts
        ' non-Latin decimal digits. If every character is a digit the index ends at -1, and
        ' Substring(0, 0) returns "".
        Dim lastDigitIndex As Integer = a.Length - 1
        While lastDigitIndex >= 0 AndAlso Char.IsDigit(a(lastDigitIndex))
            lastDigitIndex -= 1
        End While

        Return a.Substring(0, lastDigitIndex + 1).TrimEnd()
    End Function


    ''' <summary>
    ''' Repaints only the rows currently shown rather than the whole grid. DisplayedRowCount(True)
    ''' also counts a partly visible row. The guard skips the loop when the first index is negative
    ''' or when no row is counted, because then the last index falls below the first.
    ''' </summary>
    Public Sub InvalidateVisibleRows(ByRef FlexActual As UC_FLEXGRID.UC_DataGridView)
        Dim firstVisibleIndex As Integer = FlexActual.FirstDisplayedScrollingRowIndex
        Dim lastVisibleIndex As Integer = firstVisibleIndex + FlexActual.DisplayedRowCount(True) - 1

        If firstVisibleIndex >= 0 AndAlso lastVisibleIndex >= firstVisibleIndex Then
            For i As Integer = firstVisibleIndex To lastVisibleIndex
                FlexActual.InvalidateRow(i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the trimmed description from the record the query leaves current, or "" when the
    ''' query counts no records; recno gets that record's number or stays -1. Chiave passes through
    ''' Val before formatting, so a non-numeric key is looked up as 0 and any text after a leading
    ''' number is ignored.
    ''' </summary>
    Public Function LookupDescription(ByVal Tabella As String, Chiave As String, ByRef recno As Integer) As String
        Dim desc_tabella As String = ""
        recno = -1
        Data.BatchRunner.OpenFileWithRetry("")
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        ' The table code goes into the query uppercased, whatever case the caller passes.
        Dim strFbk As String = Resources2.StringTable.GetString2(113278) & Val(Chiave).ToString(Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(885468) & UCase(Tabella) & Resources2.StringTable.GetString2(1978)
        Dim Ctrb = Apollo.ApolloAPI.sx_Query(strFbk)
        Dim Ctrx = Apollo.ApolloAPI.sx_QueryRecCount()
        If Ctrx <> 0 Then
            Dim xCB = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(394102)))
            desc_tabella = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(885526)))
            recno = Apollo.ApolloAPI.sx_RecNo()
        End If
        ' sx_Close runs on both the found and the not-found path.
        Apollo.ApolloAPI.sx_Close()
        Return desc_tabella
    End Function


    ''' <summary>
    ''' Same lookup as LookupDescription, but Tabella is formatted as a number through Val instead
    ''' of being uppercased, no index order is set, and a year condition may be added to the query.
    ''' </summary>
    Public Function LookupDescriptionByYear(ByVal Tabella As String, Chiave As String, ByRef recno As Integer, DataDoc As String) As String
        Dim desc_tabella As String = ""
        recno = -1
        Data.BatchRunner.OpenFileWithRetry("")
        Dim strFbk As String = Resources2.StringTable.GetString2(113278) & Val(Chiave).ToString(Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(1218616) & Val(Tabella).ToString(Resources2.StringTable.GetString2(894)) & Resources2.StringTable.GetString2(1218662)
        ' The year condition is added only when SessionState.AppState.UnitOfMeasure differs from
        ' the string-table value. The year is characters 7 to 10 of DataDoc, which for dd/mm/yyyy
        ' text is the four-digit year; a shorter string yields only what exists there, or "".
        If SessionState.AppState.UnitOfMeasure <> Resources2.StringTable.GetString2(106) Then
            Dim anno As String = Mid(DataDoc, 7, 4)
            strFbk = strFbk & Resources2.StringTable.GetString2(113364) & anno & Resources2.StringTable.GetString2(100984)
        End If
        Dim Ctrb = Apollo.ApolloAPI.sx_Query(strFbk)
        Dim Ctrx = Apollo.ApolloAPI.sx_QueryRecCount()
        If Ctrx <> 0 Then
            Dim xCB = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(394102)))
            desc_tabella = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(885526)))
            recno = Apollo.ApolloAPI.sx_RecNo()
        End If
        Apollo.ApolloAPI.sx_Close()
        Return desc_tabella
    End Function

    ''' <summary>
    ''' Opens one of four tables by livello, queries for records tied to stringa_cod_voce and
    ''' appends one grid row per record. Each row joins a fixed leading value, codice, c_voce_finale
    ''' and the trimmed description with the same separator. Rows are added after those already in
    ''' f_Voci, because the grid is not cleared here.
    ''' </summary>
    Public Sub LoadGridRows(ByVal livello As Short, ByVal stringa_cod_voce As String, ByRef f_Voci As UC_FLEXGRID.UC_DataGridView)
        Select Case livello
            Case 1
                Data.BatchRunner.RunOrderFive("", True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select
        Dim cmd As String = Resources2.StringTable.GetString2(1218728) & stringa_cod_voce & Resources2.StringTable.GetString2(1978)

        Dim inutile = Apollo.ApolloAPI.sx_Query(cmd)
        Dim ctrx = Apollo.ApolloAPI.sx_QueryRecCount()

        Dim descrizione As String
        Dim c_voce_finale As String
        Dim codice As String

        ' The loop stops on sx_Eof alone; the record count read above does not limit it.
        While Apollo.ApolloAPI.sx_Eof = 0
            codice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
            c_voce_finale = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
            descrizione = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)))
            f_Voci.AddItem(Resources2.StringTable.GetString2(392098) & codice & Resources2.StringTable.GetString2(11550) & c_voce_finale & Resources2.StringTable.GetString2(11550) & descrizione, -1)
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Overwrites one field with a fixed string-table value in every record the query returns,
    ''' keyed on the first five characters of stringa_cod_voce, or on the whole string when it is
    ''' shorter. The open calls here get the string-table argument that the other write helpers
    ''' pass, while the read helpers pass "".
    ''' </summary>
    Public Sub UpdateRecordsByCode(ByVal livello As Short, ByVal stringa_cod_voce As String)
        Select Case livello
            Case 1
                Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
        End Select
        Dim CtrB As Object
        Dim Ctrx As Object
        Dim cmd As String = Resources2.StringTable.GetString2(1218780) & Mid(stringa_cod_voce, 1, 5) & Resources2.StringTable.GetString2(1978)
        Ctrx = Apollo.ApolloAPI.sx_Query(cmd)
        CtrB = Apollo.ApolloAPI.sx_QueryRecCount()
        While Apollo.ApolloAPI.sx_Eof() = 0
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97938), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        ' One sx_Commit after the loop covers every replacement made inside it.
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Writes stringa_cod_voce into that same field for each grid row whose column 0 holds the
    ''' value that FillGridRows puts at the start of its rows and whose ID is not blank. The seek
    ''' key is ID followed by characters 7 to 10 of column 2. Rows whose key is not found are
    ''' skipped without notice, and one commit after the loop covers all writes.
    ''' </summary>
    Public Sub SaveGridRecords(ByVal livello As Short, ByVal stringa_cod_voce As String, ByRef f_Voci As UC_FLEXGRID.UC_DataGridView)
        Select Case livello
            Case 1
                Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
        End Select
        ' The seeks below depend on this index order, which is set once before the row loop.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(92264)))

        For riga As Integer = 0 To f_Voci.RowCount - 1
            Dim Pk As String = Trim(f_Voci.TextMatrix(riga, 0))
            Dim ID As String = f_Voci.TextMatrix(riga, 1)
            Dim cData As String = f_Voci.TextMatrix(riga, 2)
            ' Rows added by LoadGridRows start with a different leading value, so they fail this
            ' test unless column 0 is changed later.
            If Pk = Resources2.StringTable.GetString2(8578) And Trim(ID) <> "" Then
                Dim xPK As String = ID & Mid(cData, 7, 4)
                If Apollo.ApolloAPI.sx_Seek(xPK) Then
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97938), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stringa_cod_voce))
                End If
            End If
        Next

        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()
    End Sub
    ''' <summary>
    ''' Same reading loop as LoadGridRows, but against the second set of tables and with a different
    ''' query. Each row starts with the value that SaveGridRecords and SaveGridItems test in column
    ''' 0.
    ''' </summary>
    Public Sub FillGridRows(ByVal livello As Short, ByVal stringa_cod_voce As String, ByRef f_Voci As UC_FLEXGRID.UC_DataGridView)

        Select Case livello
            Case 1
                Data.BatchRunner.RunTertiaryScanWithRetry("", True)
            Case 2
                Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
            Case 3
                Data.BatchRunner.RunQuinaryScanWithRetry("", True)
            Case 4
                Data.BatchRunner.RunSenaryScanWithRetry("", True)
        End Select
        Dim descrizione
        Dim c_voce_finale
        Dim codice
        Dim inutile = Apollo.ApolloAPI.sx_Query(Resources2.StringTable.GetString2(1218838) & stringa_cod_voce & Resources2.StringTable.GetString2(1978))
        Dim ctrx = Apollo.ApolloAPI.sx_QueryRecCount()
        While Apollo.ApolloAPI.sx_Eof() = 0
            codice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
            c_voce_finale = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
            descrizione = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)))
            f_Voci.AddItem(Resources2.StringTable.GetString2(8578) & Resources2.StringTable.GetString2(11550) + codice + Resources2.StringTable.GetString2(11550) + c_voce_finale + Resources2.StringTable.GetString2(11550) + descrizione, -1)
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Same as UpdateRecordsByCode, but it opens the livello's table from the second set; the query
    ''' text and the value written are the same.
    ''' </summary>
    Public Sub UpdateRecordsByKey(ByVal livello As Short, ByVal stringa_cod_voce As String)
        Select Case livello
            Case 1
                Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 2
                Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 3
                Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 4
                Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
        End Select
        Dim CtrB
        Dim Ctrx
        Dim cmd As String = Resources2.StringTable.GetString2(1218780) & Mid(stringa_cod_voce, 1, 5) & Resources2.StringTable.GetString2(1978)
        Ctrx = Apollo.ApolloAPI.sx_Query(cmd)
        CtrB = Apollo.ApolloAPI.sx_QueryRecCount()
        While Apollo.ApolloAPI.sx_Eof() = 0
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97938), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()
    End Sub
    ''' <summary>
    ''' Same as SaveGridRecords, run against the second set of tables.
    ''' </summary>
    Public Sub SaveGridItems(ByVal livello As Short, ByVal stringa_cod_voce As String, ByRef f_Voci As UC_FLEXGRID.UC_DataGridView)
        Select Case livello
            Case 1
                Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 2
                Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 3
                Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            Case 4
                Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
        End Select
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(92264)))
        For riga As Integer = 0 To f_Voci.RowCount - 1
            Dim Pk As String = Trim(f_Voci.TextMatrix(riga, 0))
            Dim ID As String = f_Voci.TextMatrix(riga, 1)
            Dim cData As String = f_Voci.TextMatrix(riga, 2)
            If Pk = Resources2.StringTable.GetString2(8578) And Trim(ID) <> "" Then
                Dim xPK As String = ID & Mid(cData, 7, 4)
                If Apollo.ApolloAPI.sx_Seek(xPK) Then
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97938), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stringa_cod_voce))
                End If
            End If
        Next
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Opens the table picked by bound and tipoConto and returns the BatchRunner value read right
    ''' after that open. It returns -1 when nothing matches, including a known bound with tipoConto
    ''' outside 1 to 4. colonna only chooses the open argument: when it equals the string-table
    ''' value, the argument the write helpers use is passed, otherwise "" as the read helpers do.
    ''' </summary>
    Public Function ResolveActionCode(ByVal bound As Object, tipoConto As Short, Optional colonna As String = "W") As Short
        Dim utile_flex As Object
        If colonna = Resources2.StringTable.GetString2(390) Then utile_flex = Resources2.StringTable.GetString2(70) Else utile_flex = ""
        ResolveActionCode = -1
        If bound = Resources2.StringTable.GetString2(55262) Then Data.BatchRunner.OpenReportExtraColumnALTable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.ReportExtraColumnSArea
        If bound = Resources2.StringTable.GetString2(55270) Then Data.BatchRunner.OpenTabSerieLockFileTable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.TabSerieLockFileArea
        If bound = Resources2.StringTable.GetString2(54278) Then
            Select Case tipoConto
                Case 1 : Data.BatchRunner.OpenReportExtraColumnAETable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.ReportExtraColumnAEArea
                Case 2 : Data.BatchRunner.OpenReportExtraColumnAATable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.ReportExtraColumnARArea
                Case 3 : Data.BatchRunner.OpenReportExtraColumnASTable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.ReportExtraColumnASArea
                Case 4 : Data.BatchRunner.OpenReportExtraColumnATTable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.ReportExtraColumnATArea
            End Select
        End If

        If bound = Resources2.StringTable.GetString2(54286) Then
            Select Case tipoConto
                Case 1 : Data.BatchRunner.OpenReportExtraColumnADTable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.ReportExtraColumnADArea
                Case 2 : Data.BatchRunner.AcquireOrderLock(utile_flex) : ResolveActionCode = Data.BatchRunner.Setting68
                Case 3 : Data.BatchRunner.OpenReportExtraColumnAPTable(utile_flex, True) : ResolveActionCode = Data.BatchRunner.QuaternaryCursor
                Case 4 : Data.BatchRunner.RunScanSequence(utile_flex, True) : ResolveActionCode = Data.BatchRunner.ScanCursor
            End Select
        End If

        ' For livello numbers 1 to 4 these are the same open calls that LoadGridRows and the other
        ' first-set helpers make. After "Case n :" the statement on the next line still belongs to
        ' that case.
        If bound = Resources2.StringTable.GetString2(50548) Then
            Select Case tipoConto
                Case 1 : Data.BatchRunner.RunOrderFive(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.ScanCursorFive
                Case 2 : Data.BatchRunner.OpenReportExtraColumnBBTable(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.ReportExtraColumnBBArea
                Case 3 : Data.BatchRunner.OpenReportExtraColumnBFTable(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.ReportExtraColumnBFArea
                Case 4 : Data.BatchRunner.OpenReportExtraColumnBGTable(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.ReportExtraColumnBGArea
            End Select
        End If

        ' These match the second set of tables used by FillGridRows, UpdateRecordsByKey and
        ' SaveGridItems for the same livello numbers.
        If bound = Resources2.StringTable.GetString2(50566) Then
            Select Case tipoConto
                Case 1 : Data.BatchRunner.RunTertiaryScanWithRetry(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.Setting112
                Case 2 : Data.BatchRunner.RunQuaternaryScanWithRetry(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.FourthPassCursor
                Case 3 : Data.BatchRunner.RunQuinaryScanWithRetry(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.FifthPassCursor
                Case 4 : Data.BatchRunner.RunSenaryScanWithRetry(utile_flex, True)
                    ResolveActionCode = Data.BatchRunner.Setting110
            End Select
        End If
    End Function

    ''' <summary>
    ''' Copies a 2-D array into a Static buffer, or back out of it, depending on azione: the
    ''' string-table value saves and any other value restores. Only columns 0 to 4 move. The first
    ''' dimension follows UBound(matriceflex) and raises an index error past 1000, the buffer's
    ''' bound. Restoring before any save writes Nothing into each cell.
    ''' </summary>
    Public Sub TransferGridCache(ByVal azione As String, ByRef matriceflex As Object)
        Static MatriceSwap(1000, 4) As String
        Dim c As Object
        Dim r As Object
        If azione = Resources2.StringTable.GetString2(390) Then
            For c = 0 To UBound(matriceflex)
                For r = 0 To 4
                    MatriceSwap(c, r) = matriceflex(c, r)
                Next
            Next
        Else
            For c = 0 To UBound(matriceflex)
                For r = 0 To 4
                    matriceflex(c, r) = MatriceSwap(c, r)
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the table picked by sdb and livello, sets an index order, then keeps seeking
    ''' c_voce_finale and writing the fixed string-table value into the field the update helpers
    ''' write. For sdb 55262 the table is opened without regard to livello. An sdb that matches no
    ''' branch opens nothing and sets no order before the loop.
    ''' </summary>
    Public Sub ApplyRecordAction(ByVal sdb As String, ByVal livello As Short, ByVal c_voce_finale As String)
        If sdb = Resources2.StringTable.GetString2(55262) Then
            Data.BatchRunner.OpenReportExtraColumnALTable(Resources2.StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(190076)))
        End If

        If sdb = Resources2.StringTable.GetString2(50548) Then
            Select Case livello
                Case 1
                    Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
                Case 2
                    Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
            End Select
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
        End If

        If sdb = Resources2.StringTable.GetString2(50566) Then
            Select Case livello
                Case 1
                    Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                Case 2
                    Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                Case 3
                    Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                Case 4
                    Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
            End Select
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
        End If

        If sdb = Resources2.StringTable.GetString2(54286) Then
            Select Case livello
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnADTable(Resources2.StringTable.GetString2(70), True)
                Case 2
                    Data.BatchRunner.AcquireOrderLock(Resources2.StringTable.GetString2(70))
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnAPTable(Resources2.StringTable.GetString2(70), True)
                Case 4
                    Data.BatchRunner.RunScanSequence(Resources2.StringTable.GetString2(70), True)
            End Select
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
        End If

        ' Each pass seeks from the key again instead of skipping forward, so the loop runs until
        ' sx_Seek misses or sx_Eof turns nonzero.
        While Apollo.ApolloAPI.sx_Eof() = 0
            If Apollo.ApolloAPI.sx_Seek(c_voce_finale) Then
                Dim Cancella As Object = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(97938)))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97938), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                ' Here every record is committed as soon as it is changed, whereas the update
                ' helpers commit once after their loop.
                Apollo.ApolloAPI.sx_Commit()
            Else
                Exit While
            End If
        End While

        Apollo.ApolloAPI.sx_Close()
    End Sub


End Module
End Namespace
