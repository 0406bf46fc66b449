' Keeps ledger account codes on the account copy form in step with several indexed tables, driven
' by marks in the grid's first column. SearchByCode normalises the group code, and
' MarkExistingRows writes GetString2(8578) into column 0 of each row whose group plus code is
' found; ProcessLedgerRows deletes exactly the rows carrying that value, so the grid is the state
' the two steps share. Before removing a code, ProcessLedgerRows asks HasLedgerReferences whether
' a query built around it returns records. It also disables the form for the whole run, so each of
' its exits must pack and close the work areas and restore the UI. ValidateAndDuplicate checks the
' two combo selections before handing the grid to GridImportHelper.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports GridImport
Imports QuickMastro.MsgBoxOverrides
Imports Resources2.StringTable
Imports SessionState

Namespace AccountMaintenance
Partial Class AccountCopyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the marked grid rows after one OK/Cancel confirmation, walking from the last row to
    ''' the first. For each code it reads the record in the tertiary report area. Only codes with no
    ''' debit, no credit and no references reach the deletion branch; a No at the second prompt
    ''' aborts the whole run. Codes that are removed are either blanked in place or deleted, and
    ''' then cleared from the detail and counter areas according to their record type.
    ''' </summary>
    Private Sub ProcessLedgerRows()
        'eliminare conto
        Dim idx As Integer
        Dim mySalvaMastro As String
        Dim myData As String
        Dim myBuffer As String
        Dim myConto As String
        Dim myMastro As String
        Dim myDescrizione As String
        Dim i As Integer
        Dim myContoSel As String
        Dim myPercentuale As Integer
        Dim myRec As String
        Dim myRecSel As String
        Dim myContoDare As Decimal
        Dim myContoAvere As Decimal
        Dim oldperc As Integer
        Dim myConti As Integer

        oldperc = 0
        If MsgBox(GetString2(528718), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

        ' Starting at 1 makes the first row's percentage differ, so the label is drawn at once;
        ' with a single row, idx 0 gives 0, which is displayed as 100.
        oldperc = 1
        With flexConti
            If .RowCount = 0 Then
                MsgBox(GetString2(528166), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
                Exit Sub
            End If
            ' The grid is hidden and the form disabled for the whole run, so every exit below
            ' undoes both after packing and closing the work areas.
            flexConti.Visible = False
            labeltop.Text = GetString2(130072)
            FrameStatusBar.Visible = True
            labelfondo.Text = ""
            FrameStatusBar.Refresh()
            Enabled = False
            FrameStatusBar.Refresh()
            Refresh()
            Dim ElimDatiPN As Boolean
            ElimDatiPN = False
            ' Opens the work areas that the loop later selects through BatchRunner's area
            ' properties; sx_CloseAll at each exit releases them.
            BatchRunner.RunPrimaryIndexedBatch(GetString2(70), True)
            BatchRunner.OpenReportTertiaryTable(GetString2(70), True)
            BatchRunner.RunOrderedPageBatch(GetString2(70), True)
            BatchRunner.RunAuxiliaryBatch("", True)
            myConti = 0
            For idx = .RowCount - 1 To 0 Step -1
                ' Progress counts down with idx: with 200 rows, idx 150 gives 75, which is
                ' displayed as 100 - 75 = 25.
                myPercentuale = CInt(Math.Round(100 * idx / .RowCount, 0))
                If oldperc <> myPercentuale Then
                    oldperc = myPercentuale
                    i = 100 - myPercentuale
                    labelfondo.Text = Str(Math.Round(CDec(i), 0)) & GetString2(118050)
                    FrameStatusBar.Refresh()
                End If
                ' Column 0 carries the marker written by MarkExistingRows; column 1 holds the
                ' account code, whose first three characters are the group.
                If Trim(flexConti.TextMatrix(idx, 0)) = GetString2(8578) Then
                    'selezionato per cancellazione
                    myBuffer = Trim(flexConti.TextMatrix(idx, 1))
                    myMastro = Mid(myBuffer, 1, 3)
                    myConto = myBuffer
                    ' Builds an eight-character stamp from characters 1-2, 4-5 and 7-10 of the
                    ' current date-time text, dropping positions 3 and 6; it is written into a
                    ' blanked record below.
                    myData = Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
                    'controllare che non abbia saldi
                    ElimDatiPN = HasLedgerReferences(myBuffer)
                    ' HasLedgerReferences leaves its own query area selected, so the tertiary area
                    ' must be selected again before seeking.
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    ' sx_Seek returns 0 when the code is missing; that ends the whole run with an
                    ' error instead of skipping the row.
                    If sx_Seek(myBuffer) = 0 Then
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        If AppState.IsValidated Then sx_Pack()
                        sx_Select(BatchRunner.DetailArea)
                        If AppState.IsValidated Then sx_Pack()
                        sx_Select(BatchRunner.Counter64)
                        If AppState.IsValidated Then sx_Pack()
                        sx_CloseAll()
                        MsgBox(GetString2(528222) & myBuffer & GetString2(480) & myDescrizione, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, GetString2(1720))
                        FrameStatusBar.Visible = False
                        flexConti.Visible = True
                        Enabled = True
                        Exit Sub
                    Else
                        'sono sul primo livello
                        'azzero eventuali saldi
                        myBuffer = sx_GetString(GetString2(127532))
                        myDescrizione = sx_GetString(GetString2(44606))
                        myRec = sx_GetString(GetString2(127542))
                        myRecSel = sx_GetString(GetString2(127614))
                        myContoDare = sx_GetDouble(GetString2(127574))
                        myContoAvere = sx_GetDouble(GetString2(127584))
                        ' Balances or references trigger a Yes/No prompt. With Yes the row is left
                        ' as it is and the loop moves on; No cleans up and leaves.
                        If myContoDare > 0 Or myContoAvere > 0 Or ElimDatiPN Then
                            If MsgBox(GetString2(528836) & myBuffer & GetString2(480) & myDescrizione & GetString2(528882), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.No Then
                                'non elimino
                                sx_Select(BatchRunner.ReportTertiaryTableArea)
                                If AppState.IsValidated Then sx_Pack()
                                sx_Select(BatchRunner.DetailArea)
                                If AppState.IsValidated Then sx_Pack()
                                sx_Select(BatchRunner.Counter64)
                                If AppState.IsValidated Then sx_Pack()
                                sx_CloseAll()
                                FrameStatusBar.Visible = False
                                flexConti.Visible = True
                                Enabled = True
                                Exit Sub
                            End If
                        Else
                            'elimino
                            myConti = myConti + 1
                            'segno i record sul secondo livello
                            myContoSel = Mid(myBuffer, 4, 4)
                            ' Characters 4-7 of the code go through
                            ' AmountFormatter.IncrementNumber and are rejoined with the group to
                            ' form a second key; whether that key exists decides between blanking
                            ' and deleting.
                            mySalvaMastro = AmountFormatter.IncrementNumber(myContoSel, False)
                            myConto = myMastro & mySalvaMastro
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            ' When the derived key exists, this code's record is kept but
                            ' overwritten with the code, the GetString2(127722) description,
                            ' zeroed amounts, its original type and the date stamp. When the key
                            ' does not exist, the record is deleted outright.
                            If sx_Seek(myConto) <> 0 Then
                                If sx_Seek(myBuffer) <> 0 Then
                                    sx_Replace(GetString2(127532), 1024I, ByteConverter.ToDefaultBytes(myBuffer))
                                    sx_Replace(GetString2(44606), 1024I, ByteConverter.ToDefaultBytes(GetString2(127722)))
                                    sx_PutDouble(GetString2(127554), 0)
                                    sx_PutDouble(GetString2(127564), 0)
                                    sx_PutDouble(GetString2(127574), 0)
                                    sx_PutDouble(GetString2(127584), 0)
                                    sx_Replace(GetString2(127542), 1024I, ByteConverter.ToDefaultBytes(myRec))
                                    sx_Replace(GetString2(529100), 1024I, ByteConverter.ToDefaultBytes(myData))
                                    sx_PutDouble(GetString2(127594), 0)
                                    sx_PutDouble(GetString2(127614), 0)
                                    sx_Commit()
                                Else
                                    ' Reached when the derived key exists but the code itself
                                    ' cannot be found again; this is handled like the missing-code
                                    ' case above.
                                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    If AppState.IsValidated Then sx_Pack()
                                    sx_Select(BatchRunner.DetailArea)
                                    If AppState.IsValidated Then sx_Pack()
                                    sx_Select(BatchRunner.Counter64)
                                    If AppState.IsValidated Then sx_Pack()
                                    sx_CloseAll()
                                    MsgBox(GetString2(528222) & myBuffer & GetString2(480) & myDescrizione, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, GetString2(1720))
                                    FrameStatusBar.Visible = False
                                    flexConti.Visible = True
                                    Enabled = True
                                    Exit Sub
                                End If
                            Else
                                If sx_Seek(myBuffer) <> 0 Then
                                    sx_Delete()
                                    sx_Commit()
                                End If
                            End If
                            ' Records whose type equals GetString2(58) or GetString2(330) also
                            ' lose their detail-area entry keyed by the code.
                            If myRec = GetString2(58) Or myRec = GetString2(330) Then
                                sx_Select(BatchRunner.DetailArea)
                                If sx_Seek(myBuffer) = 0 Then
                                Else
                                    sx_Delete()
                                    sx_Commit()
                                End If
                            End If
                            'verifico la 4
                            If myRec = GetString2(58) Then
                                sx_Select(BatchRunner.Counter64)
                                ' Orders the counter area by the GetString2(30350) tag so that
                                ' entries for one code follow the seek position. The loop deletes
                                ' them until the GetString2(110632) field stops matching or the
                                ' end of file is reached.
                                sx_SetOrder(sx_TagArea(GetString2(30350)))
                                myBuffer = Trim(myBuffer)
                                If sx_Seek(myBuffer) <> 0 Then
                                    Do
                                        myConto = Trim(sx_GetString(GetString2(110632)))
                                        If myConto = myBuffer Then
                                            sx_Delete()
                                            sx_Commit()
                                        Else
                                            Exit Do
                                        End If
                                        sx_Skip(1)
                                        If sx_Eof() <> 0 Then Exit Do
                                    Loop
                                End If
                                sx_Select(BatchRunner.Counter64)
                            End If
                        End If
                    End If
                End If
            Next

            ' On normal completion the three areas are packed only when AppState.IsValidated is
            ' set, the same rule as on each early exit.
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            If AppState.IsValidated Then sx_Pack()
            sx_Select(BatchRunner.DetailArea)
            If AppState.IsValidated Then sx_Pack()
            sx_Select(BatchRunner.Counter64)
            If AppState.IsValidated Then sx_Pack()
        End With
        sx_CloseAll()
        FrameStatusBar.Visible = False
        flexConti.Visible = True
        Enabled = True
        ' The count includes codes that were blanked rather than deleted, since myConti is
        ' incremented before that choice.
        MsgBox(CStr(myConti) & GetString2(529120), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
        ' Reloads the grid through the same routine the refresh button calls.
        ApplyMastroSelection()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns True when the query built around the code yields at least one record in the
    ''' LastIndexThird area. The code is concatenated after each of eleven string-table fragments
    ''' and followed each time by GetString2(1978), so editing those fragments changes what is
    ''' checked.
    ''' </summary>
    Private Function HasLedgerReferences(myConto As String) As Boolean
        Dim sqlstring As String
        Dim i As Integer
        Dim nRecord As Integer

        HasLedgerReferences = False

        sx_Select(BatchRunner.LastIndexThird)
        sqlstring = GetString2(510150) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529172) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529226) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529280) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529334) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529388) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529442) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529496) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529550) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529604) & myConto & GetString2(1978)
        sqlstring = sqlstring & GetString2(529658) & myConto & GetString2(1978)
        i = sx_Query(sqlstring)
        nRecord = sx_QueryRecCount()
        If nRecord > 0 Then HasLedgerReferences = True
    End Function
    ''' <summary>
    ''' Compares the source group (first three characters of comboMastro) with the destination
    ''' (first three of cmbMastroDuplicaConti) before linking grid records. Val makes the comparison
    ''' numeric: "001" and "1" count as the same group and are refused, and a non-numeric source
    ''' gives 0 and is refused too.
    ''' </summary>
    Private Sub ValidateAndDuplicate(sender As Object, e As EventArgs) Handles cmdDuplicaConti.Click
        Dim myConto As String
        Dim mySequenza As String
        Dim myCtrlo As String
        Dim myCtrls As String

        myCtrlo = Mid(comboMastro.Text, 1, 3)
        mySequenza = Mid(cmbMastroDuplicaConti.Text, 1, 3)
        ' Padding with 30 spaces makes a short comboMastro text yield a space at position 42. The
        ' destination's character 30 is not padded, so a text shorter than 30 gives an empty
        ' string, and the check below then always refuses.
        myConto = Mid(comboMastro.Text & Space(30), 42, 1)
        myCtrls = Mid(cmbMastroDuplicaConti.Text, 30, 1)

        If Val(myCtrlo) = 0 Then
            MsgBox(GetString2(529716), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
            Exit Sub
        ElseIf Val(myCtrlo) = Val(mySequenza) Then
            MsgBox(GetString2(529950), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
            Exit Sub
        End If
        If myConto <> myCtrls Then
            MsgBox(GetString2(530190), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
            Exit Sub
        End If
        ' Reached only when all three checks pass; the destination's character 30 is passed on as
        ' the last argument.
        GridImportHelper.LinkGridRecords(flexConti, myCtrlo, mySequenza, myCtrls)
    End Sub
    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles cmdExit.Click
        ' AppState.CurrentCode is shared state; clearing it first leaves it empty for whatever
        ' reads it after this form closes.
        AppState.CurrentCode = String.Empty
        Close()
        Exit Sub
    End Sub
    Private Sub SearchByCode()
        ' Normalises the entry to exactly 15 upper-case characters: " ab1 " becomes "AB1" followed
        ' by 12 spaces, and longer text is cut at 15.
        comboMastro.Text = Mid(Trim(UCase(comboMastro.Text)) & Space(15), 1, 15)
        If Trim(comboMastro.Text) <> "" Then
            MarkExistingRows()
        Else
            MsgBox(GetString2(127220), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(53912))
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Tags each grid row with GetString2(8578) when group plus code is found in the area opened by
    ''' RunSecondaryIndexedBatch, and with GetString2(1580) otherwise. ProcessLedgerRows deletes
    ''' only rows carrying the first value.
    ''' </summary>
    Private Sub MarkExistingRows()
        Dim myConto As String
        Dim myMastro As String
        Dim idx As Integer
        If flexConti.RowCount <= 0 Then Exit Sub
        myMastro = Mid(Trim(comboMastro.Text) & Space(15), 1, 15)
        BatchRunner.RunSecondaryIndexedBatch("", True)
        With flexConti
            ' Starts at row 0, the first data row.
            idx = 0
            Do
                .Row = idx
                .Col = 1
                ' The seek key is the 15-character group followed by the code padded or cut to 7
                ' characters, 22 characters in all, so these widths must stay in step with
                ' SearchByCode's padding.
                myConto = Mid(.Text & Space(7), 1, 7)
                If sx_Seek(myMastro & myConto) <> 0 Then
                    .Col = 0
                    .Text = GetString2(8578)
                Else
                    .Col = 0
                    .Text = GetString2(1580)
                End If
                idx = idx + 1
                ' The body runs before this test, which is why an empty grid is rejected at the
                ' top.
                If idx > .RowCount - 1 Then Exit Do
            Loop
        End With
        ' Closes only the current area, unlike ProcessLedgerRows, which closes all of them.
        sx_Close()
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles cmdFiltro.Click
        ApplyMastroSelection()
    End Sub
End Class
End Namespace
