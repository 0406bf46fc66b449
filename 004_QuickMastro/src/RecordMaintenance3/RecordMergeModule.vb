' Collapses runs of consecutive records that share a code prefix into one summary record, in four
' work areas one after another: ReportExtraColumnCArea, FourthPassCursor, ReportExtraColumnBArea
' and PrimaryPageCursor. Each pass looks the prefix up in a keyed lookup table and marks the
' group's records deleted while summing their quantity field. It then appends one record holding
' the prefix, the looked-up description and the sum, and packs the table. MergeRecordsByCode
' merges only groups whose lookup record carries one of two accepted type values, while
' MergeRecordsByPrefix merges every group whose prefix is found. Both depend on the current work
' area used by the sx_ calls, so each read or write is preceded by a select of the area it
' targets, and both advance the caller's progress form from 11 to 13 between passes.
Imports ProgressDialogs
Imports Data.BatchRunner
Imports ApolloFormatting.ByteConverter
Imports Apollo.ApolloAPI
Imports System.Runtime.CompilerServices

Namespace RecordMaintenance3
''' <summary>
''' Holds the two merge routines, which share no fields: all their state lives in locals and in the
''' Apollo work areas they select.
''' </summary>
Module RecordMergeModule
''' <summary>
''' Runs the merge pass over ReportExtraColumnCArea, FourthPassCursor, ReportExtraColumnBArea and PrimaryPageCursor in that
''' order, packing each table when its pass ends. Only the merge for the two accepted reference
''' types is applied here.
''' </summary>
<MethodImpl(MethodImplOptions.NoInlining)> _
Public Sub MergeRecordsByCode(progress As ProgressForm)
        ' tmp holds the record number to return to after a merged record is appended. tmp1 is the
        ' table's record count taken before each pass, so records appended during the pass
        ' (numbered above it) are never read back as input.
        Dim tmp As Integer
        Dim tmp1 As Integer

        ' CodiceIniziale, DesrizioneIniziale and Qta describe the first record of a group; Codice
        ' and newQta carry each following record's code and the running total.
        Dim CodiceIniziale As String, DesrizioneIniziale As String, Codice As String, Qta As Decimal
        Dim CodStr As String
        ' True when the inner loop stopped on a record with a different prefix. The cursor then
        ' already rests on the next unprocessed record, so the outer skip must be left out.
        Dim RiordinaTutto As Boolean
        Dim newQta As Decimal
        Dim Tipo As String


        ' Runs before any table is read. ReportOutputTextArea, which the seeks below use, is closed
        ' at the end of the method.
        OpenReportOutputTextTable("", True)

        ' The lookup table stays open while each data table is walked from top to bottom.
        sx_Select(ReportExtraColumnCArea)
        sx_GoTop()

        ' Reset at the start of every pass; inside the pass it is always reassigned from the
        ' current record before the inner loop compares against it.
        CodStr = Space(3)
        tmp1 = sx_RecCount()

        ' Worked example with tmp1 = 3 and codes 101A (qty 2), 101B (qty 3), 205X (qty 1), both
        ' prefixes found with an accepted type. Records 1 and 2 are deleted and newQta reaches 5,
        ' then record 3 breaks the run. A "101" record 4 is appended and the cursor returns to
        ' record 3 without skipping. 205X then becomes record 5, and the pass ends because 5
        ' exceeds 3.
        Do While Not sx_Eof()
            sx_Select(ReportExtraColumnCArea)

            ' The code field read here is the group key; only its first three characters are used
            ' for the lookup and for the run comparison.
            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False

            sx_Select(ReportOutputTextArea)
            ' Mid starting at 1 yields the first three characters, or the whole code if it is
            ' shorter, as the seek key.
            sx_Seek(Mid(CodiceIniziale, 1, 3))
            If Not sx_Found() Then
                ' A missing prefix only warns: the record stays in place, RiordinaTutto stays
                ' False and the outer loop steps past it.
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))

            Else
                ' The description written to the merged record comes from the lookup record and
                ' replaces the one read from the data table.
                DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                ' Tipo comes from the same lookup record and decides below whether this group is
                ' merged at all.
                Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))

                ' Only these two type values trigger a merge; any other type leaves the record
                ' untouched and the walk moves on.
                If Tipo = Resources2.StringTable.GetString2(330) Or Tipo = Resources2.StringTable.GetString2(58) Then
                    CodStr = Mid(CodiceIniziale, 1, 3)
                    ' The group total starts with the first record's quantity; the inner loop adds
                    ' the rest of the run.
                    newQta = Qta
                    RiordinaTutto = False

                    ' Each turn deletes the current record, moves forward, and then either folds
                    ' the next record into the total or stops. The first turn therefore always
                    ' deletes the record that started the group.
                    Do
                        ' Reselected on every pass because the first pass follows reads on
                        ' ReportOutputTextArea.
                        sx_Select(ReportExtraColumnCArea)
                        ' Every record of the run, including its first, is marked for deletion
                        ' here, so only the appended summary survives the pack after the pass.
                        sx_Delete()
                        sx_Skip(1)

                        ' The bound on tmp1 stops the run at the last original record, so a
                        ' summary appended earlier in this pass is never folded into a group.
                        If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do

                        Codice = sx_GetString(Resources2.StringTable.GetString2(599924))

                        ' A different prefix ends the run. This record has been neither deleted
                        ' nor summed, so it is left as the next group's start.
                        If Mid(Codice, 1, 3) <> CodStr Then
                            RiordinaTutto = True
                            Exit Do
                        End If
                        ' The quantity is added only after the prefix check, so a record that
                        ' breaks the run contributes nothing to this total.
                        Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                        newQta = newQta + Qta
                    Loop


                    sx_Select(ReportExtraColumnCArea)
                    ' The position where the inner loop stopped is saved because appending moves
                    ' the cursor to the new record.
                    tmp = sx_RecNo()
                    sx_AppendBlank()
                    ' The merged record's key is CodStr, the three-character prefix, rather than
                    ' the first record's full code.
                    sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                    sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                    sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)

                    ' Returning to the saved record resumes the walk there: either at the start of
                    ' the next group (RiordinaTutto True) or where the run reached the end of the
                    ' original records.
                    sx_Go(tmp)

                End If
            End If

            sx_Select(ReportExtraColumnCArea)
            ' Skipping while RiordinaTutto is True would pass over the next group's first record
            ' without processing it.
            If Not RiordinaTutto Then sx_Skip(1)

            ' The Do While test alone would keep walking into records appended by this pass; the
            ' record-number bound stops the pass at the original end.
            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        progress.ProgressBar.Value = 11
        ' The label shows the bar as a whole percentage. With a Maximum of 20, a value of 11 gives
        ' Int(55), and Str adds a leading space, giving " 55" followed by the suffix string.
        progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) + Resources2.StringTable.GetString2(118050)

        ' Show and Refresh make the new value visible before the next table is processed.
        progress.Show()
        progress.Refresh()

        sx_Select(ReportExtraColumnCArea)
        ' Packing only after the pass keeps record numbers stable while tmp, tmp1 and sx_Go rely
        ' on them; it then removes every record marked during the pass.
        sx_Pack()

        sx_Select(FourthPassCursor)

        sx_GoTop()

        ' tmp1 is read again because each table has its own record count.
        CodStr = Space(3)
        tmp1 = sx_RecCount()

        ' Same merge pass as for ReportExtraColumnCArea, applied to FourthPassCursor.
        Do While Not sx_Eof()
            sx_Select(FourthPassCursor)

            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False


            sx_Select(ReportOutputTextArea)
            sx_Seek(Mid(CodiceIniziale, 1, 3))
            If Not sx_Found() Then
                ' From this pass on, a missing prefix is reported in a plain OK box with an empty
                ' title instead of the exclamation style used in the first pass.
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.OkOnly, "")

            Else

                DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))


                If Tipo = Resources2.StringTable.GetString2(330) Or Tipo = Resources2.StringTable.GetString2(58) Then
                    CodStr = Mid(CodiceIniziale, 1, 3)
                    newQta = Qta
                    RiordinaTutto = False

                    Do

                        sx_Select(FourthPassCursor)
                        sx_Delete()
                        sx_Skip(1)

                        If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do

                        Codice = sx_GetString(Resources2.StringTable.GetString2(599924))

                        If Mid(Codice, 1, 3) <> CodStr Then
                            RiordinaTutto = True
                            Exit Do
                        End If
                        Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                        newQta = newQta + Qta
                    Loop

                    ' As in the first pass, the summary is appended after the group and the cursor
                    ' is sent back to where the run stopped.
                    sx_Select(FourthPassCursor)

                    tmp = sx_RecNo()
                    sx_AppendBlank()
                    sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                    sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                    sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)

                    sx_Go(tmp)

                End If

            End If

            sx_Select(FourthPassCursor)
            If Not RiordinaTutto Then sx_Skip(1)

            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        progress.ProgressBar.Value = 12
        progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) + Resources2.StringTable.GetString2(118050)

        progress.Show()
        progress.Refresh()

        sx_Select(FourthPassCursor)
        sx_Pack()

        sx_Select(ReportExtraColumnBArea)

        sx_GoTop()

        CodStr = Space(3)
        tmp1 = sx_RecCount()

        ' Same merge pass, applied to ReportExtraColumnBArea.
        Do While Not sx_Eof()
            sx_Select(ReportExtraColumnBArea)

            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False


            sx_Select(ReportOutputTextArea)
            sx_Seek(Mid(CodiceIniziale, 1, 3))
            If Not sx_Found() Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.OkOnly, "")

            Else
                DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))

                If Tipo = Resources2.StringTable.GetString2(330) Or Tipo = Resources2.StringTable.GetString2(58) Then
                    CodStr = Mid(CodiceIniziale, 1, 3)
                    newQta = Qta
                    RiordinaTutto = False

                    Do

                        sx_Select(ReportExtraColumnBArea)
                        sx_Delete()
                        sx_Skip(1)

                        ' The two stop conditions are tested in reverse order here; because Or
                        ' evaluates both, the result matches the other passes.
                        If sx_Eof() Or sx_RecNo() > tmp1 Then Exit Do

                        Codice = sx_GetString(Resources2.StringTable.GetString2(599924))

                        If Mid(Codice, 1, 3) <> CodStr Then
                            RiordinaTutto = True
                            Exit Do
                        End If
                        Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                        newQta = newQta + Qta
                    Loop

                    sx_Select(ReportExtraColumnBArea)

                    tmp = sx_RecNo()
                    sx_AppendBlank()
                    sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                    sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                    sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)

                    sx_Go(tmp)

                End If
            End If

            sx_Select(ReportExtraColumnBArea)
            If Not RiordinaTutto Then sx_Skip(1)

            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        progress.ProgressBar.Value = 13
        progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) + Resources2.StringTable.GetString2(118050)

        progress.Show()
        progress.Refresh()

        sx_Select(ReportExtraColumnBArea)
        sx_Pack()

        ' The last pass applies the same merge to PrimaryPageCursor. No progress update follows
        ' it, so the bar stays at 13 when the method returns.
        sx_Select(PrimaryPageCursor)

        sx_GoTop()

        CodStr = Space(3)
        tmp1 = sx_RecCount()

        Do While Not sx_Eof()
            sx_Select(PrimaryPageCursor)

            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False


            sx_Select(ReportOutputTextArea)
            sx_Seek(Mid(CodiceIniziale, 1, 3))
            If Not sx_Found() Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.OkOnly, "")

            Else

                DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))

                If Tipo = Resources2.StringTable.GetString2(330) Or Tipo = Resources2.StringTable.GetString2(58) Then
                    CodStr = Mid(CodiceIniziale, 1, 3)
                    newQta = Qta
                    RiordinaTutto = False

                    Do

                        sx_Select(PrimaryPageCursor)
                        sx_Delete()
                        sx_Skip(1)

                        If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do

                        Codice = sx_GetString(Resources2.StringTable.GetString2(599924))

                        If Mid(Codice, 1, 3) <> CodStr Then
                            RiordinaTutto = True
                            Exit Do
                        End If
                        Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                        newQta = newQta + Qta
                    Loop

                    sx_Select(PrimaryPageCursor)

                    tmp = sx_RecNo()
                    sx_AppendBlank()
                    sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                    sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                    sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)

                    sx_Go(tmp)

                End If
            End If

            sx_Select(PrimaryPageCursor)
            If Not RiordinaTutto Then sx_Skip(1)

            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        ' The lookup table is closed only after PrimaryPageCursor is packed, since every pass
        ' above seeks in it.
        sx_Select(PrimaryPageCursor)
        sx_Pack()

        sx_Select(ReportOutputTextArea)
        sx_Close()

    End Sub

    ''' <summary>
    ''' Runs the same four-pass merge as MergeRecordsByCode but with no type test: every record
    ''' whose prefix is found in the lookup table is merged. The prefix length comes from tmplen
    ''' instead of a fixed three.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub MergeRecordsByPrefix(progress As ProgressForm)


        Dim tmp As Integer
        Dim tmp1 As Integer
        ' Fixed at 3, so the ReportOutputTextArea branches are the ones taken; a value above 3
        ' moves every lookup to ReportTertiaryTableArea and its own description field.
        Dim tmplen As Int16 = 3


        Dim CodiceIniziale As String, DesrizioneIniziale As String, Qta As Decimal
        Dim CodStr As String
        Dim RiordinaTutto As Boolean
        Dim newQta As Decimal
        Dim Tipo As String


        ' The lookup table is chosen by key length because the seek key is the first tmplen
        ' characters of the code.
        If tmplen = 3 Then OpenReportOutputTextTable("", True)
        If tmplen > 3 Then OpenReportTertiaryTable("", True)

        ' Starts as tmplen spaces and is replaced from the first found record before any
        ' comparison.
        CodStr = Space(tmplen)

        sx_Select(ReportExtraColumnCArea)
        ' Unlike the first method, the count is taken before moving to the top; both orders give
        ' the same bound for the pass.
        tmp1 = sx_RecCount()
        sx_GoTop()

        Do While Not sx_Eof()
            sx_Select(ReportExtraColumnCArea)

            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False

            ' The lookup area is selected again on every record because the previous iteration
            ' left the data table selected.
            If tmplen = 3 Then
                sx_Select(ReportOutputTextArea)
            Else
                sx_Select(ReportTertiaryTableArea)
            End If

            sx_Seek(Mid(CodiceIniziale, 1, tmplen))
            If Not sx_Found() Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Else
                ' With tmplen 3 the description comes from ReportOutputTextArea's description
                ' field; otherwise it comes from ReportTertiaryTableArea's.
                If tmplen = 3 Then
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                    Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))
                Else
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(44606))
                End If

                ' With no type test here, any found prefix starts a merge, and the group key is
                ' the first tmplen characters.
                CodStr = Mid(CodiceIniziale, 1, tmplen)
                newQta = Qta

                ' Same run-collapsing loop as in MergeRecordsByCode, comparing tmplen characters.
                ' CodiceIniziale is reused for each following record, so afterwards it holds the
                ' code that ended the run, which the next outer iteration reads again anyway.
                Do
                    sx_Select(ReportExtraColumnCArea)
                    sx_Delete()
                    sx_Skip(1)
                    If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
                    CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
                    If Mid(CodiceIniziale, 1, tmplen) <> CodStr Then
                        RiordinaTutto = True
                        Exit Do
                    End If
                    Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                    newQta = newQta + Qta
                Loop

                ' tmp saves the stopping position before the append moves the cursor; sx_Go
                ' restores it so the next iteration starts at the record that broke the run.
                sx_Select(ReportExtraColumnCArea)
                tmp = sx_RecNo()
                sx_AppendBlank()
                sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)
                sx_Go(tmp)

            End If

            sx_Select(ReportExtraColumnCArea)
            ' RiordinaTutto is cleared at the top of each outer iteration, so a record whose
            ' prefix is not found always gets the skip.
            If Not RiordinaTutto Then sx_Skip(1)

            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        progress.ProgressBar.Value = 11
        ' Same percentage label as in MergeRecordsByCode, set to 11 after the first table.
        progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) + Resources2.StringTable.GetString2(118050)

        progress.Show()
        progress.Refresh()

        sx_Select(ReportExtraColumnCArea)
        sx_Pack()


        ' The remaining three passes repeat the first on FourthPassCursor, ReportExtraColumnBArea
        ' and PrimaryPageCursor, each reading its own record count and packing afterwards.
        sx_Select(FourthPassCursor)
        sx_GoTop()

        CodStr = Space(tmplen)

        tmp1 = sx_RecCount()

        ' Same prefix merge, applied to FourthPassCursor.
        Do While Not sx_Eof()
            sx_Select(FourthPassCursor)

            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False

            ' The lookup area chosen here must match the table opened at the start, since both
            ' follow the same tmplen test.
            If tmplen = 3 Then sx_Select(ReportOutputTextArea) Else sx_Select(ReportTertiaryTableArea)

            sx_Seek(Mid(CodiceIniziale, 1, tmplen))
            If Not sx_Found() Then
                ' Later passes warn with an OK-only box and no title, as in MergeRecordsByCode.
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.OkOnly, "")
            Else
                If tmplen = 3 Then
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                    Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))
                Else
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(44606))
                End If

                CodStr = Mid(CodiceIniziale, 1, tmplen)
                newQta = Qta
                RiordinaTutto = False

                Do
                    sx_Select(FourthPassCursor)
                    sx_Delete()
                    sx_Skip(1)
                    If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
                    CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
                    If Mid(CodiceIniziale, 1, tmplen) <> CodStr Then
                        RiordinaTutto = True
                        Exit Do
                    End If
                    Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                    newQta = newQta + Qta
                Loop

                sx_Select(FourthPassCursor)
                tmp = sx_RecNo()
                sx_AppendBlank()
                sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)
                sx_Go(tmp)

            End If

            sx_Select(FourthPassCursor)
            ' Same rule as in the first pass: no skip when the cursor already rests on the next
            ' group's first record.
            If Not RiordinaTutto Then sx_Skip(1)
            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        progress.ProgressBar.Value = 12
        progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) + Resources2.StringTable.GetString2(118050)

        progress.Show()
        progress.Refresh()

        sx_Select(FourthPassCursor)
        sx_Pack()

        sx_Select(ReportExtraColumnBArea)
        sx_GoTop()

        CodStr = Space(tmplen)

        tmp1 = sx_RecCount()

        ' Same prefix merge, applied to ReportExtraColumnBArea.
        Do While Not sx_Eof()
            sx_Select(ReportExtraColumnBArea)

            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False

            If tmplen = 3 Then sx_Select(ReportOutputTextArea) Else sx_Select(ReportTertiaryTableArea)

            sx_Seek(Mid(CodiceIniziale, 1, tmplen))
            If Not sx_Found() Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.OkOnly, "")
            Else
                If tmplen = 3 Then
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                    Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))
                Else
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(44606))
                End If

                CodStr = Mid(CodiceIniziale, 1, tmplen)
                newQta = Qta
                RiordinaTutto = False

                Do
                    sx_Select(ReportExtraColumnBArea)
                    sx_Delete()
                    sx_Skip(1)
                    ' Eof is tested before the record-number bound here; Or evaluates both, so the
                    ' outcome matches the other passes.
                    If sx_Eof() Or sx_RecNo() > tmp1 Then Exit Do
                    CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
                    If Mid(CodiceIniziale, 1, tmplen) <> CodStr Then
                        RiordinaTutto = True
                        Exit Do
                    End If
                    Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                    newQta = newQta + Qta
                Loop

                sx_Select(ReportExtraColumnBArea)
                tmp = sx_RecNo()
                sx_AppendBlank()
                sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)
                sx_Go(tmp)

            End If

            sx_Select(ReportExtraColumnBArea)

            If Not RiordinaTutto Then sx_Skip(1)

            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        progress.ProgressBar.Value = 13
        progress.labelfondo.Text = Str(Int((progress.ProgressBar.Value / progress.ProgressBar.Maximum) * 100)) + Resources2.StringTable.GetString2(118050)

        progress.Show()
        progress.Refresh()

        ' Each table is packed before the next pass starts, so the records deleted in one pass are
        ' gone before the next table is touched.
        sx_Select(ReportExtraColumnBArea)
        sx_Pack()

        ' The final pass has no progress update after it, as in MergeRecordsByCode.
        sx_Select(PrimaryPageCursor)
        sx_GoTop()

        CodStr = Space(tmplen)

        tmp1 = sx_RecCount()

        Do While Not sx_Eof()
            sx_Select(PrimaryPageCursor)

            CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
            DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(599934))
            Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
            RiordinaTutto = False

            If tmplen = 3 Then sx_Select(ReportOutputTextArea) Else sx_Select(ReportTertiaryTableArea)

            sx_Seek(Mid(CodiceIniziale, 1, tmplen))
            If Not sx_Found() Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) + CodiceIniziale, MsgBoxStyle.OkOnly, "")
            Else
                If tmplen = 3 Then
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(79042))
                    Tipo = sx_GetString(Resources2.StringTable.GetString2(79050))
                Else
                    DesrizioneIniziale = sx_GetString(Resources2.StringTable.GetString2(44606))
                End If

                ' The key written to the merged record is the first tmplen characters of the code
                ' that started the group.
                CodStr = Mid(CodiceIniziale, 1, tmplen)
                newQta = Qta
                RiordinaTutto = False

                Do
                    sx_Select(PrimaryPageCursor)
                    sx_Delete()
                    sx_Skip(1)
                    If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
                    CodiceIniziale = sx_GetString(Resources2.StringTable.GetString2(599924))
                    If Mid(CodiceIniziale, 1, tmplen) <> CodStr Then
                        RiordinaTutto = True
                        Exit Do
                    End If
                    Qta = sx_GetDouble(Resources2.StringTable.GetString2(599944))
                    newQta = newQta + Qta
                Loop

                ' The summary is appended to PrimaryPageCursor itself and lies beyond tmp1, so
                ' this pass never reads it back.
                sx_Select(PrimaryPageCursor)
                tmp = sx_RecNo()
                sx_AppendBlank()
                sx_Replace(Resources2.StringTable.GetString2(599924), 1024, ToDefaultBytes(CodStr))
                sx_Replace(Resources2.StringTable.GetString2(599934), 1024, ToDefaultBytes(DesrizioneIniziale))
                sx_PutDouble(Resources2.StringTable.GetString2(599944), newQta)
                sx_Go(tmp)

            End If
            sx_Select(PrimaryPageCursor)
            If Not RiordinaTutto Then sx_Skip(1)
            If sx_RecNo() > tmp1 Or sx_Eof() Then Exit Do
        Loop

        sx_Select(PrimaryPageCursor)
        sx_Pack()

        ' The same length test that opened the lookup table picks which one to close, so open and
        ' close stay paired if tmplen changes.
        If tmplen = 3 Then sx_Select(ReportOutputTextArea) Else sx_Select(ReportTertiaryTableArea)
        sx_Close()


    End Sub


End Module
End Namespace
