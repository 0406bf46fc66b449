' Builds a region summary on AccountingMainForm in two grids. LoadRegionSummary loads a layout
' file into flexWork, then walks the records of BatchRunner.Setting144 once for each of four mode
' values and adds decoded amounts into grid rows found through the item and group lookups.
' Afterwards it merges adjacent rows with the same key, drops rows without a key, sorts, appends a
' totals row and share columns, and copies a formatted result into flexRegioni with a ratio row
' and two record counters. Problems found along the way are collected as rows of a
' DifferenceReportForm, which is shown only if it holds any. The sx_ calls work on whatever
' sx_Select last chose, so the code selects again before each read, seek or skip.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices
Imports System.IO.Ports
Imports System.Management
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Security.Cryptography

Imports Apollo.ApolloAPI
Imports AmountTools
Imports Calculations
Imports Data
Imports Formatting
Imports MessageLists
Imports ModeRouting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountingUi
Partial Class AccountingMainForm
    Inherits System.Windows.Forms.Form
    
    Private Sub LoadRegionSummary()
        ' oBrw gathers warning rows during the whole run, so every early exit must dispose it.
        Dim oBrw As QuickMastro.DifferenceReportForm = New QuickMastro.DifferenceReportForm
        oBrw._useCenteredLayout = IsInitialized
        ' The grid is emptied and fixed at 18 columns before loading, because the code below
        ' addresses columns 0 through 17 by index.
        flexWork.RowCount = 0
        flexWork.ColumnCount = 18
        flexWork.IsNewTable = True
        flexWork.Clear()
        Dim sFile As String = AppState.PathSeparatorPrefix + AppState.DefaultPageLabel + StringTable.GetString2(389498)
        ' A missing layout file stops the run before any sx_ source is opened, so only oBrw needs
        ' disposing here.
        If Not IO.File.Exists(sFile) Then
            MsgBox(StringTable.GetString2(789936) + sFile, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
            oBrw.Dispose()
            Exit Sub
        End If
        Call AppHelpers.LoadGrid(sFile, flexWork, StringTable.GetString2(789982))
        ' Both rows are inserted at index 0, so this one ends up as row 1 and the next one as row
        ' 0. Rows 0 and 1 are later the fallback targets for amounts and are kept by the empty-row
        ' cleanup.
        flexWork.AddItem(StringTable.GetString2(790010), 0)
        flexWork.AddItem(StringTable.GetString2(790038), 0)
        Dim ArrVet(0 To 10) As String
        ' The grid, counting the two inserted rows, must have at least 11 rows; otherwise the run
        ' stops with a warning.
        If flexWork.RowCount - 1 < 10 Then
            MsgBox(StringTable.GetString2(790062), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
            oBrw.Dispose()
            Exit Sub
        End If
        Dim nCntCortesieItm As Integer = 0
        Dim nCntCortesieKO As Integer = 0
        BatchRunner.RunOrderedPageBatch("", True)
        BatchRunner.RunSecondaryPageBatch("", True)
        Dim sPag As String = StringTable.GetString2(360)
        ' The range bounds are prefixes joined to characters 7 through 10 of
        ' AppState.CurrentDateTimeText.
        Dim sDFor As String = StringTable.GetString2(273218) + Mid(AppState.CurrentDateTimeText, 7, 4)
        Dim sDTo As String = StringTable.GetString2(265356) + Mid(AppState.CurrentDateTimeText, 7, 4)
        ' In secure or locked mode sPag switches to the second label, which adds a date check
        ' below. The range is replaced by LastSyncText and ServerVersion only when LastSyncText is
        ' not blank.
        If (AppState.IsSecureMode Or AppState.IsReportLocked) Then
            sPag = StringTable.GetString2(106)
            If Trim(AppState.LastSyncText) <> "" Then
                sDFor = AppState.LastSyncText
                sDTo = AppState.ServerVersion
            End If
        End If
        ' nLoop is the base for the four mode values, and it is reused later as the anchor row
        ' index when rows are merged. For example, HeaderRowHeight 15 gives nLoop 16 and nChk 21
        ' through 24.
        Dim nLoop As Integer = AppState.HeaderRowHeight + 1
        For nNewLoop As Integer = 5 To 8
            Dim nChk As Integer = nLoop + nNewLoop
            Dim nExit As Integer = 0
            Call ModeRouter.ApplyMode(nChk, nExit, "")
            ' An nExit of 3 from ModeRouter.ApplyMode aborts the whole report, closing all sx_
            ' sources first.
            If nExit = 3 Then
                sx_CloseAll()
                oBrw.Dispose()
                Exit Sub
            End If
            Call sx_Select(BatchRunner.Setting144)
            Call sx_GoTop()
            Do While sx_Eof() = 0
                Dim sMsg As String = StringTable.GetString2(360)
                Dim sCatP As String = sx_GetString(StringTable.GetString2(134866))
                Dim sCatS As String = sx_GetString(StringTable.GetString2(134882))
                Dim sIte As String = sx_GetString(StringTable.GetString2(134854))
                Dim sTitText As String = sx_GetString(StringTable.GetString2(135036))
                Dim nOk As Integer = 0
                ' Only nChk values 21 through 24 take the month check on sTitText. In the second
                ' sPag mode a record that passes it must also pass the date check on sCatS. For
                ' other nChk values nOk is set, but no amounts are added, because the accumulation
                ' below also requires this window.
                If (nChk > 20 And nChk < 25) Then
                    Call DateChecks.IsMonthInRange(sTitText, sDFor, sDTo, nOk)
                    If nOk = 1 And sPag = StringTable.GetString2(106) Then
                        nOk = 0
                        Call DateChecks.IsDateInRange(sCatS, sDFor, sDTo, nOk)
                    End If
                Else
                    Call DateChecks.IsDateInRange(sCatS, sDFor, sDTo, nOk)
                End If
                For nX As Integer = 1 To 9
                    ArrVet(nX) = ""
                Next nX
                Dim SUNMIS As String
                Dim sNF As String = ""
                Dim sCoef As String = ""
                Dim sNameGr As String = ""
                Dim sSottoGr As String = ""
                Dim sKgKo As String = ""
                Dim sOrdina As String = ""
                Dim sOrdCod As String = ""
                Dim sCatSip As String = ""
                Dim sTip As String = ""
                Dim lSkip As Boolean = False
                ' An item missing from LastIndexThird only produces a warning. The record still
                ' goes on with sMsg at its default and the group fields empty.
                Call sx_Select(BatchRunner.LastIndexThird)
                If sx_Seek(sIte) = 0 Then
                    MsgBox(StringTable.GetString2(790112) + AmountFormatter.NormalizeTextSafe(sIte), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                Else
                    SUNMIS = sx_GetString(StringTable.GetString2(135150))
                    ' The group key sNF is the first seven characters of the item's fixed-width
                    ' field.
                    sNF = Mid(SUNMIS, 1, 7)
                    sCoef = ""
                    sNameGr = ""
                    sSottoGr = ""
                    sKgKo = ""
                    lSkip = False
                    Call sx_Select(BatchRunner.GroupsTable)
                    ' A group missing from GroupsTable is fatal: all sources are closed and the
                    ' report is abandoned.
                    If sx_Seek(sNF) = 0 Then
                        MsgBox(StringTable.GetString2(790202) + sNF + StringTable.GetString2(790302), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                        Call sx_CloseAll()
                        oBrw.Dispose()
                        Exit Sub
                    End If
                    sSottoGr = Trim(sx_GetString(StringTable.GetString2(31548)))
                    sNameGr = Trim(sx_GetString(StringTable.GetString2(31592)))
                    sOrdina = Trim(sx_GetString(StringTable.GetString2(31624)))
                    sOrdCod = UCase(Trim(sx_GetString(StringTable.GetString2(31632))))
                    sCatSip = Trim(sx_GetString(StringTable.GetString2(31616)))
                    sTip = sx_GetString(StringTable.GetString2(94174))
                    sCoef = Trim(sx_GetString(StringTable.GetString2(31600)))
                    sKgKo = UCase(sx_GetString(StringTable.GetString2(31582)).Trim)
                    ' An empty group name sends this record's amounts to columns 6–8 instead of
                    ' 10–12.
                    If sNameGr = "" Then lSkip = True
                    ' LastIndexThird is selected again, because the group fields above were read
                    ' with GroupsTable selected.
                    Call sx_Select(BatchRunner.LastIndexThird)
                    sMsg = sx_GetString(StringTable.GetString2(134916))
                    sMsg = Mid(sMsg, 1, 1)
                    For nX As Integer = 1 To 9
                        Dim itm As String = StringTable.GetString2(134940) + Trim(Str(nX))
                        ArrVet(nX) = sx_GetString(itm).Trim
                    Next nX
                End If

                ' Setting144 must be selected again before its numbered fields are read and before
                ' the skip at the end of the record.
                Call sx_Select(BatchRunner.Setting144)
                Dim sReparto As String = sx_GetString(StringTable.GetString2(135128)).Trim
                ' lSKOC makes sure each source record adds at most one to a counter, however many
                ' of its nine slots carry amounts.
                Dim lSKOC As Boolean = False
                For nNum As Integer = 1 To 9
                    Dim itm As String = StringTable.GetString2(134930) + Trim(Str(nNum))
                    SUNMIS = sx_GetString(itm)
                    Dim itm2 As String = StringTable.GetString2(135162) + Trim(Str(nNum))
                    Dim sUN As String = sx_GetString(itm2).Trim
                    ' A slot counts only when the item's flag character is the default value and
                    ' its sUN field is neither blank nor numerically zero.
                    If sMsg = StringTable.GetString2(360) Then
                        If sUN <> "" And Not Val(sUN) = 0 Then
                            Dim nKxp As Decimal = 0
                            Dim nXkp As Decimal = 0
                            If (nChk > 20 And nChk < 25) And nOk = 1 Then
                                Dim nVal As Integer = 1
                                ' Row choice: when sKgKo is empty or the listed value, the amount
                                ' goes to the row whose column 4 matches sOrdCod. If sOrdCod is
                                ' empty or no such row exists, it goes to row 1 and a warning is
                                ' logged. Any other sKgKo sends it to row 0.
                                If sKgKo = "" Or sKgKo = StringTable.GetString2(8586) Then
                                    If sOrdCod.Trim = "" Then
                                        nVal = 1
                                        Call oBrw.AddGridRow(StringTable.GetString2(790370) + sNF + StringTable.GetString2(480) + sSottoGr, "", False)
                                    Else
                                        'Cerco il codice
                                        nVal = flexWork.FindRow(sOrdCod, -1, 4, False, False)
                                        If nVal < 1 Then
                                            nVal = 1
                                            Call oBrw.AddGridRow(StringTable.GetString2(790466) + sOrdCod + StringTable.GetString2(790494) + sNF + StringTable.GetString2(480) + sSottoGr, "", False)
                                        End If
                                    End If
                                Else
                                    nVal = 0
                                End If
                                ' Character 30 of the slot's fixed-width text is the sign marker.
                                ' The two amounts are decoded from characters 8–16 and 20–28.
                                If Mid(SUNMIS, 30, 1) = StringTable.GetString2(64) Then
                                    nKxp = -1 * Val(AmountFormatter.DecodeAmountText(Mid(SUNMIS, 8, 9)))
                                    nXkp = -1 * Val(AmountFormatter.DecodeAmountText(Mid(SUNMIS, 20, 9)))
                                Else
                                    nKxp = Val(AmountFormatter.DecodeAmountText(Mid(SUNMIS, 8, 9)))
                                    nXkp = Val(AmountFormatter.DecodeAmountText(Mid(SUNMIS, 20, 9)))
                                End If
                                If lSkip Then
                                    If Not lSKOC Then
                                        nCntCortesieKO = nCntCortesieKO + 1
                                        lSKOC = True
                                    End If
                                    ' Example: columns 6 and 7 hold 10 and 4, and the amounts
                                    ' decode to 3 and 2 with the sign marker set. The columns
                                    ' become 7 and 2, and column 8 is rewritten as their sum, 9,
                                    ' rather than accumulated separately.
                                    Dim nKgO As Decimal = Val(flexWork.TextMatrix(nVal, 6))
                                    Dim nKgN As Decimal = Val(flexWork.TextMatrix(nVal, 7))
                                    nKgO = nKgO + nKxp
                                    nKgN = nKgN + nXkp
                                    flexWork.TextMatrix(nVal, 6) = Str(nKgO)
                                    flexWork.TextMatrix(nVal, 7) = Str(nKgN)
                                    flexWork.TextMatrix(nVal, 8) = Str(nKgO + nKgN)
                                Else
                                    If Not lSKOC Then
                                        nCntCortesieItm = nCntCortesieItm + 1
                                        lSKOC = True
                                    End If
                                    Dim nKgO As Decimal = Val(flexWork.TextMatrix(nVal, 10))
                                    Dim nKgN As Decimal = Val(flexWork.TextMatrix(nVal, 11))
                                    nKgO = nKgO + nKxp
                                    nKgN = nKgN + nXkp
                                    flexWork.TextMatrix(nVal, 10) = Str(nKgO)
                                    flexWork.TextMatrix(nVal, 11) = Str(nKgN)
                                    flexWork.TextMatrix(nVal, 12) = Str(nKgO + nKgN)
                                End If
                            End If
                        End If
                    End If
                Next nNum
                Call sx_Select(BatchRunner.Setting144)
                Call sx_Skip(1)
            Loop
            ' Setting144 is closed after each mode pass, so the next ModeRouter.ApplyMode call
            ' starts from a fresh source.
            Call sx_Select(BatchRunner.Setting144)
            Call sx_Close()
        Next nNewLoop
        Call sx_CloseAll()
        'Ora gestisco la matrice
        Dim ckmem As String = ""
        ' Merging runs before sorting, so only rows with the same column 0 key that follow one
        ' another in file order are combined; rows with a blank key between them are ignored.
        ' nLoop marks the first row of the current run.
        For nR As Integer = 0 To flexWork.RowCount - 1
            If Trim(flexWork.TextMatrix(nR, 0)) = "" Then Continue For
            If ckmem = "" Then
                ckmem = Trim(flexWork.TextMatrix(nR, 0))
                nLoop = nR
            Else
                Dim ckrow As String = Trim(flexWork.TextMatrix(nR, 0))
                If ckmem = ckrow Then
                    Dim nKgO As Decimal = Val(flexWork.TextMatrix(nLoop, 6)) + Val(flexWork.TextMatrix(nR, 6))
                    Dim nKgN As Decimal = Val(flexWork.TextMatrix(nLoop, 7)) + Val(flexWork.TextMatrix(nR, 7))
                    Dim nTOT As Decimal = Val(flexWork.TextMatrix(nLoop, 8)) + Val(flexWork.TextMatrix(nR, 8))
                    Dim nKgOK As Decimal = Val(flexWork.TextMatrix(nLoop, 10)) + Val(flexWork.TextMatrix(nR, 10))
                    Dim nKgNK As Decimal = Val(flexWork.TextMatrix(nLoop, 11)) + Val(flexWork.TextMatrix(nR, 11))
                    Dim nTOK As Decimal = Val(flexWork.TextMatrix(nLoop, 12)) + Val(flexWork.TextMatrix(nR, 12))
                    flexWork.TextMatrix(nLoop, 6) = Str(nKgO)
                    flexWork.TextMatrix(nLoop, 7) = Str(nKgN)
                    flexWork.TextMatrix(nLoop, 8) = Str(nTOT)
                    flexWork.TextMatrix(nLoop, 10) = Str(nKgOK)
                    flexWork.TextMatrix(nLoop, 11) = Str(nKgNK)
                    flexWork.TextMatrix(nLoop, 12) = Str(nTOK)
                    ' The duplicate's totals now live in the anchor row, and its key cell is
                    ' overwritten.
                    flexWork.TextMatrix(nR, 0) = StringTable.GetString2(480)
                Else
                    ckmem = Trim(flexWork.TextMatrix(nR, 0))
                    nLoop = nR
                End If
            End If
        Next nR
        'Svuoto le righe Senza titolo
        Dim nDel As Integer = 2
        ' Rows from index 2 onward with a blank key are removed. The index moves forward only when
        ' nothing was removed, because RemoveItem shifts the following rows up.
        Do While nDel <= flexWork.RowCount - 1
            If Trim(flexWork.TextMatrix(nDel, 0)) = "" Then
                Call flexWork.RemoveItem(nDel)
            Else
                nDel = nDel + 1
            End If
        Loop
        ' The selection spans column 1 and all rows, so the ascending sort orders the whole grid
        ' by column 1 before the totals row is appended.
        flexWork.Col = 1
        flexWork.ColSel = 1
        flexWork.Row = 0
        flexWork.RowSel = flexWork.RowCount - 1
        flexWork.Set_SortOrder(False, 1, ComponentModel.ListSortDirection.Ascending)
        flexWork.AddItem(StringTable.GetString2(189388), -1)
        flexRegioni.Clear()
        flexRegioni.RowCount = flexWork.RowCount
        flexRegioni.ColumnCount = flexWork.ColumnCount
        Dim nUltimaRiga As Integer = flexWork.RowCount - 1
        ' The totals row starts with columns 6–12 reset. Columns 14–16 are written for each row
        ' before the inner loop adds them, so the totals include the combined columns too.
        For nCol As Integer = 6 To 12
            flexWork.TextMatrix(nUltimaRiga, nCol) = StringTable.GetString2(480)
        Next nCol
        For nR As Integer = 0 To nUltimaRiga - 1
            Dim nKgO As Decimal = Val(flexWork.TextMatrix(nR, 6)) + Val(flexWork.TextMatrix(nR, 10))
            Dim nKgN As Decimal = Val(flexWork.TextMatrix(nR, 7)) + Val(flexWork.TextMatrix(nR, 11))
            Dim nTOT As Decimal = Val(flexWork.TextMatrix(nR, 8)) + Val(flexWork.TextMatrix(nR, 12))
            flexWork.TextMatrix(nR, 14) = Str(nKgO)
            flexWork.TextMatrix(nR, 15) = Str(nKgN)
            flexWork.TextMatrix(nR, 16) = Str(nTOT)
            For nCol As Integer = 6 To 16
                ' Columns 9 and 13 hold shares, not amounts, so they are left out of the totals.
                If nCol <> 9 And nCol <> 13 Then
                    flexWork.TextMatrix(nUltimaRiga, nCol) = Str(Val(flexWork.TextMatrix(nUltimaRiga, nCol)) + Val(flexWork.TextMatrix(nR, nCol)))
                End If
            Next nCol
        Next nR
        Dim nFor As New DateFormatter
        ' The loop includes the totals row, whose shares come out as 1 whenever the divisor is
        ' non-zero. Example: column 6 equal to 25 against a total of 100 gives 0.25, formatted
        ' with pattern 790554. A zero total writes 0 instead of dividing.
        For nR As Integer = 0 To nUltimaRiga
            Dim nUmin As Decimal = Val(flexWork.TextMatrix(nR, 6))
            Dim nUtot As Decimal = Val(flexWork.TextMatrix(nUltimaRiga, 6))
            If nUtot <> 0 Then
                flexWork.TextMatrix(nR, 9) = nFor.Format(nUmin / nUtot, StringTable.GetString2(790554))
            Else
                flexWork.TextMatrix(nR, 9) = Str(0)
            End If
            nUmin = Val(flexWork.TextMatrix(nR, 10))
            nUtot = Val(flexWork.TextMatrix(nUltimaRiga, 10))
            If nUtot <> 0 Then
                flexWork.TextMatrix(nR, 13) = nFor.Format(nUmin / nUtot, StringTable.GetString2(790554))
            Else
                flexWork.TextMatrix(nR, 13) = Str(0)
            End If
            ' Column 17 is the row's share of the combined total, (col 6 + col 10) / total col 14.
            nUmin = Val(flexWork.TextMatrix(nR, 6)) + Val(flexWork.TextMatrix(nR, 10))
            nUtot = Val(flexWork.TextMatrix(nUltimaRiga, 14))
            If nUtot <> 0 Then
                flexWork.TextMatrix(nR, 17) = nFor.Format(nUmin / nUtot, StringTable.GetString2(790554))
            Else
                flexWork.TextMatrix(nR, 17) = Str(0)
            End If
        Next nR
        For nR As Integer = 0 To flexWork.RowCount - 1
            For nC As Integer = 0 To flexWork.ColumnCount - 1
                ' Amount columns are reformatted with pattern 60400 in flexRegioni. Share columns
                ' and column 17 are already formatted text and are copied as they are.
                If nC >= 6 And nC <= 16 And nC <> 9 And nC <> 13 Then
                    Dim nVal As String = nFor.Format(Val(flexWork.TextMatrix(nR, nC)), StringTable.GetString2(60400))
                    flexRegioni.TextMatrix(nR, nC) = nVal
                Else
                    flexRegioni.TextMatrix(nR, nC) = flexWork.TextMatrix(nR, nC)
                End If
            Next nC
        Next nR
        Dim n6 As Decimal = 0
        ' The ratio row splits the combined totals between the two categories. Example: totals 30
        ' in column 6 and 70 in column 10 give column 14 = 100, so n6 = 0.3, n10 = 0.7 and n14 =
        ' 1. Each ratio stays 0 when its divisor total is zero.
        If Val(flexWork.TextMatrix(nUltimaRiga, 14)) <> 0 Then n6 = Val(flexWork.TextMatrix(nUltimaRiga, 6)) / Val(flexWork.TextMatrix(nUltimaRiga, 14))
        Dim n7 As Decimal = 0
        If Val(flexWork.TextMatrix(nUltimaRiga, 15)) <> 0 Then n7 = Val(flexWork.TextMatrix(nUltimaRiga, 7)) / Val(flexWork.TextMatrix(nUltimaRiga, 15))
        Dim n10 As Decimal = 0
        If Val(flexWork.TextMatrix(nUltimaRiga, 14)) <> 0 Then n10 = Val(flexWork.TextMatrix(nUltimaRiga, 10)) / Val(flexWork.TextMatrix(nUltimaRiga, 14))
        Dim n11 As Decimal = 0
        If Val(flexWork.TextMatrix(nUltimaRiga, 15)) <> 0 Then n11 = Val(flexWork.TextMatrix(nUltimaRiga, 11)) / Val(flexWork.TextMatrix(nUltimaRiga, 15))
        Dim n14 As Decimal = 0
        If Val(flexWork.TextMatrix(nUltimaRiga, 14)) <> 0 Then n14 = Val(flexWork.TextMatrix(nUltimaRiga, 14)) / Val(flexWork.TextMatrix(nUltimaRiga, 14))
        Dim n15 As Decimal = 0
        If Val(flexWork.TextMatrix(nUltimaRiga, 15)) <> 0 Then n15 = Val(flexWork.TextMatrix(nUltimaRiga, 15)) / Val(flexWork.TextMatrix(nUltimaRiga, 15))
        flexRegioni.AddItem(StringTable.GetString2(790572), -1)
        Dim r As Integer = flexRegioni.RowCount - 1
        flexRegioni.TextMatrix(r, 6) = nFor.Format(n6, StringTable.GetString2(790554))
        flexRegioni.TextMatrix(r, 7) = nFor.Format(n7, StringTable.GetString2(790554))
        flexRegioni.TextMatrix(r, 10) = nFor.Format(n10, StringTable.GetString2(790554))
        flexRegioni.TextMatrix(r, 11) = nFor.Format(n11, StringTable.GetString2(790554))
        flexRegioni.TextMatrix(r, 14) = nFor.Format(n14, StringTable.GetString2(790554))
        flexRegioni.TextMatrix(r, 15) = nFor.Format(n15, StringTable.GetString2(790554))
        ' The range from r - 1 to r makes both the totals row and the new ratio row bold.
        flexRegioni.CellFont(r - 1, 0, r, flexRegioni.ColumnCount - 1, flexRegioni.DefaultCellStyle.Font.Size) = FontStyle.Bold
        flexRegioni.AddItem(StringTable.GetString2(480), -1)
        flexRegioni.AddItem(StringTable.GetString2(790594), -1)
        ' The two counters give how many source records added amounts with an empty group name
        ' (nCntCortesieKO) and with a named group (nCntCortesieItm).
        flexRegioni.TextMatrix(flexRegioni.RowCount - 1, 6) = nFor.Format(nCntCortesieKO, StringTable.GetString2(54004))
        flexRegioni.AddItem(StringTable.GetString2(790686), -1)
        flexRegioni.TextMatrix(flexRegioni.RowCount - 1, 6) = nFor.Format(nCntCortesieItm, StringTable.GetString2(54004))
        flexRegioni.AddItem(StringTable.GetString2(480), -1)
        ' The warning form is shown only when warnings were added. Otherwise it is closed and
        ' disposed without being displayed.
        If oBrw.FlexGrid.RowCount >= 1 Then
            Call oBrw.AddGridRow(StringTable.GetString2(566496), "", False)
            Call oBrw.AddGridRow(StringTable.GetString2(790722), "", False)
            oBrw.ShowDialog(Me)
        End If
        oBrw.Close()
        oBrw.Dispose()
    End Sub
    
End Class
End Namespace
