' Recomputes the summed dare and avere amounts per code in the table opened by
' BatchRunner.OpenNextNumeroLockFileTable, and writes each pair back onto a record found by
' seeking the code plus a fixed suffix. LoadDistinctValues collects the distinct codes matching a
' filter, and RunDistinctReport passes them to Mondo_ImportaSaldo_sub, which sums and stores the
' amounts. AggregateAmountsByKey collects and sums in a single ordered pass. RebuildWorkFile
' empties and refills the table from another file and then calls AggregateAmountsByKey.
' DeleteMatchingRecords removes records matching a filter built from user prompts.
Imports Apollo.ApolloAPI
Imports Data
Imports DatabaseAccess
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AmountReconciliation
Module DistinctValueReports

    ''' <summary>
    ''' Fills strSottoconto with the distinct trimmed code values of the records matching xAtt, xCol
    ''' and xSoc, packed from index 0 with no gaps. The first blank slot marks the end of the list
    ''' for Mondo_ImportaSaldo_sub.
    ''' </summary>
    Public Sub LoadDistinctValues(ByVal xSoc As String, ByVal xAtt As String, ByVal xCol As String, ByVal xCon As String, ByRef strSottoconto As Object)
        Dim intCount As Integer
        Dim xKey As String
        Dim xtmp As String
        Dim i As Integer
        Dim intRecCount As Integer
        Dim intQuery As Integer


        For i = 0 To UBound(strSottoconto)
            strSottoconto(i) = ""
        Next

        If BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True) Then

            ' The index order makes equal codes adjacent, which the collapse loop below depends
            ' on.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

            xKey = StringTable.GetString2(1225662) & xAtt & StringTable.GetString2(63026) & xCol & StringTable.GetString2(1225690) & xSoc & StringTable.GetString2(1978)
            sx_SetFilter(xKey)
            intQuery = sx_Query(xKey)
            intRecCount = sx_QueryRecCount()

            If intRecCount > 0 Then

                intCount = 0
                ' Only runs of equal values are collapsed. For example, the record values A, A, B,
                ' B, C give slots A, B, C, and the slot index advances only when the value
                ' changes.
                Do While sx_Eof() = 0
                    xtmp = Trim(sx_GetString(StringTable.GetString2(61448)))
                    If Trim(strSottoconto(intCount)) = "" Then strSottoconto(intCount) = xtmp
                    If Trim(strSottoconto(intCount)) <> xtmp Then
                        intCount += 1
                        strSottoconto(intCount) = xtmp
                    End If

                    sx_Skip(1)
                Loop

            End If
            ' Closing stays inside the If, so nothing is closed when the table failed to open.
            sx_Close()

        End If

    End Sub


    Public Sub RunDistinctReport(ByVal xSocieta As String, ByVal xAttivita As String, ByVal xConto As String, ByVal xSottoconto As String)
        Dim strSottoconto() As String
        ' The array gives 1001 slots (0 to 1000), so at most 1001 distinct codes fit.
        ReDim strSottoconto(1000)

        LoadDistinctValues(xSocieta, xAttivita, xConto, xSottoconto, strSottoconto)
        ' A blank slot 0 means no record matched, and the summing step is skipped.
        If Trim(strSottoconto(0)) <> "" Then Mondo_ImportaSaldo_sub(strSottoconto)
    End Sub


    ''' <summary>
    ''' For each code in xSottoconto, sums dare and avere over that code's records into aApp, using
    ''' the same index as the code. It then writes each total pair onto the record found by Seek.
    ''' Only columns 1 and 2 of aApp are used.
    ''' </summary>
    Public Sub Mondo_ImportaSaldo_sub(ByVal xSottoconto As Object)
        Dim xtmpCodi As String
        Dim xDare As Decimal, xAvere As Decimal
        Dim xs As String, xc As String, xt As String, wpsCo As String
        Dim xcam As String, xterr As String, xnp As String, xnr As String
        Dim intRecCount As Integer
        Dim intQuery As Integer
        Dim xsc As String
        Dim intCount As Integer
        Dim i As Integer
        Dim xKey As String
        Dim aApp(1000, 2) As Double

        For i = 0 To 1000
            aApp(i, 1) = 0                    '<--- Dare
            aApp(i, 2) = 0                    '<--- avere
        Next

        If BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True) Then

            sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

            ' --- Sommo dare e avere di ogni sottoconto ----->
            intCount = 0
            Do
                ' The code is padded or cut to exactly 15 characters, so the suffix added later
                ' lands at a fixed offset in the seek key.
                xsc = Mid(xSottoconto(intCount) + Space(15), 1, 15)
                ' The list ends at its first blank entry, so intCount finishes as the index of
                ' that empty slot.
                If Trim(xsc) = "" Then Exit Do

                xKey = StringTable.GetString2(1225734) & xsc & StringTable.GetString2(1978)
                sx_SetFilter(xKey)
                intQuery = sx_Query(xKey)
                intRecCount = sx_QueryRecCount()
                ' The cursor moves to the first record of the newly filtered set before summing.
                sx_GoTop()

                Do While sx_Eof() = 0

                    xsc = sx_GetString(StringTable.GetString2(61448)).Trim
                    xs = sx_GetString(StringTable.GetString2(66508)).Trim
                    xc = sx_GetString(StringTable.GetString2(66524)).Trim
                    xt = sx_GetString(StringTable.GetString2(66544)).Trim
                    wpsCo = sx_GetString(StringTable.GetString2(66552)).Trim
                    xcam = sx_GetString(StringTable.GetString2(66576)).Trim
                    xterr = sx_GetString(StringTable.GetString2(61510)).Trim
                    xnp = sx_GetString(StringTable.GetString2(61490)).Trim
                    xnr = sx_GetString(StringTable.GetString2(61528)).Trim

                    xDare = sx_GetDouble(StringTable.GetString2(61546))
                    xAvere = sx_GetDouble(StringTable.GetString2(61562))

                    ' Example: the code AB with records whose dare is 10 and 5 and avere is 3 and
                    ' 0 leaves aApp(0,1) at 15 and aApp(0,2) at 3.
                    aApp(intCount, 1) += xDare
                    aApp(intCount, 2) += xAvere

                    sx_Skip(1)

                Loop

                intCount += 1
            Loop

            ' --- Aggiorno il totale dare e avere della testata ----->
            xKey = StringTable.GetString2(1225810)
            ' Before Seek, the write phase queries with a different key and then restores the
            ' index order.
            intQuery = sx_Query(xKey)
            intRecCount = sx_QueryRecCount()

            sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

            ' intCount is the empty slot that ended the list, so this loop reaches one index past
            ' the last code, and the blank check skips it.
            For i = 0 To intCount
                xtmpCodi = Mid(xSottoconto(i) + Space(15), 1, 15)
                If Trim(xtmpCodi) <> "" Then
                    ' A nonzero result means the record keyed by the padded code plus suffix was
                    ' found, and it then receives both totals.
                    If sx_Seek(xtmpCodi & StringTable.GetString2(1194)) <> 0 Then
                        sx_PutDouble(StringTable.GetString2(61546), aApp(i, 1))
                        sx_PutDouble(StringTable.GetString2(61562), aApp(i, 2))
                    Else
                        ' A code that has no matching record is reported, and its totals are not
                        ' written.
                        MsgBoxOverrides.MsgBox("Sottoconto " & xtmpCodi & " non trovato." & vbCrLf & "Rivolgersi al manutentore del database.", vbCritical, StringTable.GetString2(1720))
                    End If
                End If
            Next
            sx_Close()

        End If

    End Sub


    ''' <summary>
    ''' Combines LoadDistinctValues and Mondo_ImportaSaldo_sub into one pass over the filtered
    ''' records in index order. Each change of code starts a new slot, and its amounts accumulate
    ''' there.
    ''' </summary>
    Public Sub AggregateAmountsByKey()
        Dim xtmpCodi As String
        Dim xDare As Decimal, xAvere As Decimal
        Dim xcod As String, xs As String, xc As String, xt As String, wpsCo As String
        Dim xcam As String, xterr As String, xnp As String, xnr As String
        Dim intCount As Integer
        Dim intRecCount As Integer
        Dim intQuery As Integer
        Dim i As Integer
        Dim xKey As String
        Dim xSottoconto() As String
        Dim aApp(,) As Double

        ReDim xSottoconto(30000)
        ReDim aApp(30000, 2)

        For i = 0 To 30000
            xSottoconto(i) = ""
            aApp(i, 1) = 0                    '<--- Dare
            aApp(i, 2) = 0                    '<--- avere
        Next

        If BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True) Then

            sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

            ' --- Sommo dare e avere di ogni sottoconto ----->
            xKey = StringTable.GetString2(1226010)
            sx_SetFilter(xKey)
            intQuery = sx_Query(xKey)
            intRecCount = sx_QueryRecCount()

            If intRecCount > 0 Then

                intCount = 0
                Do While sx_Eof() = 0

                    xcod = sx_GetString(StringTable.GetString2(61448)).Trim
                    xs = sx_GetString(StringTable.GetString2(66508)).Trim
                    xc = sx_GetString(StringTable.GetString2(66524)).Trim
                    xt = sx_GetString(StringTable.GetString2(66544)).Trim
                    wpsCo = sx_GetString(StringTable.GetString2(66552)).Trim
                    xcam = sx_GetString(StringTable.GetString2(66576)).Trim
                    xterr = sx_GetString(StringTable.GetString2(61510)).Trim
                    xnp = sx_GetString(StringTable.GetString2(61490)).Trim
                    xnr = sx_GetString(StringTable.GetString2(61528)).Trim

                    xDare = sx_GetDouble(StringTable.GetString2(61546))
                    xAvere = sx_GetDouble(StringTable.GetString2(61562))

                    ' Example: the records (A,10,0), (A,5,2) and (B,0,7) give slots A and B with
                    ' totals (15,2) and (0,7).
                    If Trim(xSottoconto(intCount)) = "" Then xSottoconto(intCount) = xcod
                    If Trim(xSottoconto(intCount)) <> xcod Then
                        intCount += 1
                        xSottoconto(intCount) = xcod
                    End If

                    aApp(intCount, 1) += xDare
                    aApp(intCount, 2) += xAvere

                    sx_Skip(1)

                Loop

                ' The order is set again before the write phase because the Seek calls below rely
                ' on the index.
                sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

                ' --- Aggiorno il totale dare e avere della testata ----->
                xKey = StringTable.GetString2(1225810)
                sx_SetFilter(xKey)

                For i = 0 To intCount
                    xtmpCodi = Mid(xSottoconto(i) & Space(15), 1, 15)
                    ' Blank slots are skipped by jumping to the label at the end of the loop body.
                    If Trim(xtmpCodi) = "" Then GoTo aro_vai

                    If sx_Seek(xtmpCodi & StringTable.GetString2(1194)) <> 0 Then
                        sx_PutDouble(StringTable.GetString2(61546), aApp(i, 1))
                        sx_PutDouble(StringTable.GetString2(61562), aApp(i, 2))
                    Else
                        MsgBoxOverrides.MsgBox("Sottoconto " & xtmpCodi & " non trovato." & vbCrLf & "Rivolgersi al manutentore del database.", vbCritical, StringTable.GetString2(1720))
                    End If

aro_vai:
                Next

            End If
            sx_Close()

        End If

    End Sub


    ''' <summary>
    ''' Deletes the target table's records for AppState.ClientNote and copies over every record of
    ''' the filtered source file. It then recomputes the totals through AggregateAmountsByKey.
    ''' </summary>
    Public Sub RebuildWorkFile()
        Dim intCount As Integer
        Dim intRecCount As Integer
        Dim intQuery As Integer
        Dim azienda As String
        ' Example: a ClientNote of 7 gives 6, formatted with the pattern held in the string table.
        Dim codice As String = (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))
        Dim FiltroW As String

        azienda = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonPayText & codice) & StringTable.GetString2(90252)

        ' ---
        If Dir(azienda) = "" Then Exit Sub

        ' An open that fails shows the error and is tried again, so this loop repeats until the
        ' file opens.
        Do
            BatchRunner.Setting139 = BatchRunner.TryOpenUniqueFile(azienda, "", StringTable.GetString2(396))

            If BatchRunner.Setting139 = 0 Then
                MsgBoxOverrides.MsgBox("Errore apertura archivio " & azienda, vbCritical, StringTable.GetString2(1720))
            Else
                Exit Do
            End If

        Loop

        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

        FiltroW = StringTable.GetString2(1226048) & AppState.ClientNote & StringTable.GetString2(1978)

        sx_SetFilter(FiltroW)
        sx_Select(BatchRunner.Setting139)

        sx_GoTop()

        ' If the target table cannot be opened, all areas are closed, including the source file
        ' opened above.
        If Not BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True) Then
            sx_CloseAll()
            Exit Sub
        End If

        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

        FiltroW = StringTable.GetString2(1226048) & AppState.ClientNote & StringTable.GetString2(100984)

        sx_SetFilter(FiltroW)
        ' This filter differs from the source filter only in its closing text, and every record it
        ' matches is deleted before the copy so that no records are duplicated.
        intQuery = sx_Query(FiltroW)
        intRecCount = sx_QueryRecCount()

        If intRecCount > 0 Then

            intCount = 0
            Do While sx_Eof() = 0
                sx_Delete()
                sx_Skip(1)
            Loop

            ' Packing physically removes the deleted records before new ones are appended.
            sx_Pack()

        End If

        Do
            ' The source area is selected again at the start of each iteration because the
            ' transfers leave the target area current.
            sx_Select(BatchRunner.Setting139)
            If sx_Eof() <> 0 Then Exit Do

            LedgerDatabase.TransferRecord(StringTable.GetString2(61422))

            ' For each source record, one blank record is appended on NextNumeroLockFileArea before the
            ' second transfer.
            sx_Select(BatchRunner.NextNumeroLockFileArea)
            sx_AppendBlank()
            LedgerDatabase.TransferRecord(StringTable.GetString2(61434))

            sx_Select(BatchRunner.Setting139)
            sx_Skip(1)

        Loop

        sx_CloseAll()

        ' All areas are closed first because AggregateAmountsByKey opens the table itself.
        AggregateAmountsByKey()

    End Sub


    ''' <summary>
    ''' Deletes the records matching a filter built from two characters of xCodice and two yes/no
    ''' prompts, and returns how many were deleted. It returns 0 both when the table fails to open
    ''' and when nothing matches.
    ''' </summary>
    Public Function DeleteMatchingRecords(ByVal xCodice As String) As Integer
        Dim intRecCount As Object
        Dim intQuery As Object
        Dim intDelete As Integer
        Dim FiltroW As String
        ' Takes characters 3 and 4 of xCodice.
        Dim xAnno As String = Mid(xCodice, 3, 2)

        FiltroW = StringTable.GetString2(1226078) & xAnno

        ' Each No answer appends another condition to the filter.
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1226116), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then FiltroW &= StringTable.GetString2(1226202)
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1226240), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then FiltroW &= StringTable.GetString2(1226328)

        If Not BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True) Then Return 0

        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

        intQuery = sx_Query(FiltroW)
        intRecCount = sx_QueryRecCount()

        intDelete = 0
        If intRecCount > 0 Then

            ' Each pass deletes the current record and counts it, so intDelete equals the number
            ' of records processed before end of file.
            Do
                Dim xtmp As String = sx_GetString(StringTable.GetString2(61448))
                If sx_Eof() <> 0 Then Exit Do

                sx_Delete()
                sx_Skip(1)
                intDelete += 1
            Loop

            ' The deleted records are removed by the pack, and the returned count is the number of
            ' records removed.
            sx_Pack()

        End If

        sx_Close()

        Return intDelete

    End Function


End Module
End Namespace
