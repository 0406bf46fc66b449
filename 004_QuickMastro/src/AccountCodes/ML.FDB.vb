' Merges the previous year's data files into the working tables and cleans them up, all through
' the sx_ cursor calls on whichever table is currently open. The main table is filled from its
' prior-year file and then passed through LicenseVerifier.RunProcess. It is reopened under an
' index order, and records that match a neighbour on key fields are removed. The same append and
' process steps then run for four more tables. Each of those also loses records dated before a
' cutoff and gets a shorter duplicate check. Deleted rows are packed away periodically and at the
' end of each table.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Connections

Namespace AccountCodes
Partial Class AccountCodeForm
    Inherits System.Windows.Forms.Form

    Private Sub RunCleanup()
        'spostare il contenuto di sometipa nella cartella corrispondente allegto 
        'eliminare i duplicati dai rispettivi indici 
        'compatta gli indici lasciando la pendenza eliminata all;ultima riga di ciascuna tabella 
        Dim dummyy As Integer, dummyr As Integer
        Dim tabella As Integer
        Dim codpag1 As String, codpag2 As String, supplementare As String, supplementare2 As String, allegato As String, tipo1 As String, tipo2 As String, fattura1 As String, fattura2 As String, campo1 As String, campo2 As String, data1 As String, data2 As String
        Dim indRit As Short
        Dim fileRit As String
        ' Prior-year suffix: ClientNote is read as a number, reduced by one and formatted with a
        ' string-table pattern, so a note of 12 yields 11 before formatting.
        Dim yr As String = (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))
        ' The source path joins client code, region, spacer, file name, the year suffix and an
        ' extension. It is blanked when absent, so the append below is skipped instead of failing.
        Dim file_ As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonInvoiceText & yr & StringTable.GetString2(90252)
        If Not IO.File.Exists(file_) Then file_ = ""

        ' Precondition: without this working file nothing is opened or changed.
        If Not IO.File.Exists(AppState.file_temp_rr00_idr) Then
            MsgBox(StringTable.GetString2(90264) & AppState.file_temp_rr00_idr & StringTable.GetString2(54352), MsgBoxStyle.Critical + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If


        Data.BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)
        ' Indexes are closed before the bulk append, and the table is closed again once the append
        ' ends.
        sx_CloseIndexes()
        allegato = StringTable.GetString2(265734)

        If file_ <> "" Then
            ' A zero result from sx_AppendFrom is treated as failure. It only shows a message, and
            ' the routine carries on.
            If sx_AppendFrom(file_, 3, allegato) = 0 Then
                MsgBox(StringTable.GetString2(265822), MsgBoxStyle.Critical + vbOKOnly, StringTable.GetString2(1720))
            End If
        End If

        sx_CloseAll()

        LicenseVerifier.RunProcess(AppState.ButtonInvoiceText, False, False, False)
        Data.BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)
        ' The tag order puts matching records next to each other. The scan relies on this, because
        ' it compares each record only with the one after it.
        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
        sx_GoTop()
        indRit = 0
        Do

            ' After more than 100 deletions (the 101st), the table is packed, the counter is reset
            ' and the scan restarts from the top.
            If indRit > 100 Then
                sx_Pack()
                indRit = 0
                sx_GoTop()
            End If

            If sx_Eof() <> 0 Then Exit Do

            ' Only the first five characters of the type field take part in the comparison.
            tipo1 = Mid(sx_GetString(StringTable.GetString2(29616)), 1, 5)
            fattura1 = sx_GetString(StringTable.GetString2(29632))
            codpag1 = sx_GetString(StringTable.GetString2(59744))
            campo1 = sx_GetString(StringTable.GetString2(59760))
            supplementare = sx_GetString(StringTable.GetString2(97938))
            data1 = sx_GetString(StringTable.GetString2(29676))
            ' Both record numbers are kept so the cursor can return to either record after reading
            ' ahead.
            dummyr = sx_RecNo()
            sx_Skip(1)
            If sx_Eof() Then Exit Do
            tipo2 = Mid(sx_GetString(StringTable.GetString2(29616)), 1, 5)
            fattura2 = sx_GetString(StringTable.GetString2(29632))
            campo2 = sx_GetString(StringTable.GetString2(59760))
            supplementare2 = sx_GetString(StringTable.GetString2(97938))
            data2 = sx_GetString(StringTable.GetString2(29676))
            codpag2 = sx_GetString(StringTable.GetString2(59744))
            dummyy = sx_RecNo()
            ' All five fields must match. If the first record's supplementary field is empty, the
            ' first record is deleted; otherwise the second is. A first record with a
            ' supplementary value is therefore kept.
            If codpag1 = codpag2 And tipo1 = tipo2 And campo1 = campo2 And data1 = data2 And fattura1 = fattura2 Then
                If supplementare = "" Then
                    sx_Go(dummyr)
                    sx_Delete()
                Else
                    sx_Go(dummyy)
                    sx_Delete()
                End If
                indRit += 1S
            Else
                ' With no match, the cursor goes back to the second record, which becomes the
                ' first of the next pair. Pairs overlap, so a run of three matching records is
                ' still caught.
                sx_Go(dummyy)
            End If
        Loop

        ' A final pack removes deletions made since the last periodic pack.
        sx_Pack()
        sx_CloseAll()

        ' Each pass handles one further table, identified by tabella. fileRit gives the file name
        ' used for its prior-year source and for RunProcess.
        For tabella = 1 To 4
            Select Case tabella
                Case 1
                    file_ = AppState.ReportExtraColumnBE
                    fileRit = AppState.ButtonLinkText
                Case 2
                    file_ = AppState.ReportExtraColumnBB
                    fileRit = AppState.ButtonSplitText
                Case 3
                    file_ = AppState.ReportExtraColumnBF
                    fileRit = AppState.ButtonUnlinkText
                Case 4
                    file_ = AppState.ReportExtraColumnBG
                    fileRit = AppState.FourthFileName
            End Select

            ' The same path pattern as the main table, with fileRit in place of the main file
            ' name.
            file_ = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & fileRit & yr & StringTable.GetString2(90252)
            If Not IO.File.Exists(file_) Then file_ = ""

            ' A missing source file shows a message and leaves the loop, so no later table is
            ' processed.
            If Not IO.File.Exists(file_) Then
                MsgBox(StringTable.GetString2(90264) & file_ & StringTable.GetString2(54352), MsgBoxStyle.Critical + vbOKOnly, StringTable.GetString2(1720))
                Exit For
            End If

            ' The opening call depends on the table number. The same choice is repeated after
            ' RunProcess to reopen the table.
            Select Case tabella
                Case 1
                    Data.BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
                Case 2
                    Data.BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
            End Select
            sx_CloseIndexes()
            allegato = StringTable.GetString2(265734)

            If file_ <> "" Then
                If sx_AppendFrom(file_, 3, allegato) = 0 Then
                    MsgBox(StringTable.GetString2(265822), MsgBoxStyle.Critical + vbOKOnly, StringTable.GetString2(1720))
                End If
            End If

            sx_CloseAll()

            LicenseVerifier.RunProcess(fileRit, False, False, False)
            Select Case tabella
                Case 1
                    Data.BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
                Case 2
                    Data.BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
            End Select

            sx_GoTop()
            ' Records whose trimmed date field parses as a date earlier than
            ' CDate(AppState.CurrencyCode) are deleted. Values that do not parse as a date are
            ' kept.
            Do While sx_Eof() = 0

                data1 = sx_GetString(StringTable.GetString2(29676)).Trim
                If IsDate(data1) Then
                    Dim dataRit As DateTime = CDate(data1)
                    If dataRit < CDate(AppState.CurrencyCode) Then sx_Delete()
                End If
                sx_Skip(1)
            Loop
            sx_Pack()

            ' Second duplicate pass on a different tag. It works like the main table's pass but
            ' compares four fields, with no payment code, and trims the compared values.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(265860)))
            sx_GoTop()
            indRit = 0
            Do

                If indRit > 100 Then
                    sx_Pack()
                    indRit = 0
                    sx_GoTop()
                End If

                If sx_Eof() <> 0 Then Exit Do

                tipo1 = Mid(sx_GetString(StringTable.GetString2(29616)), 1, 5)
                fattura1 = sx_GetString(StringTable.GetString2(29632))
                campo1 = sx_GetString(StringTable.GetString2(29648)).Trim
                ' Trimming means a supplementary field of only blanks counts as empty when
                ' choosing which record to delete.
                supplementare = sx_GetString(StringTable.GetString2(97938)).Trim
                data1 = sx_GetString(StringTable.GetString2(29676)).Trim
                dummyr = sx_RecNo()
                sx_Skip(1)
                If sx_Eof() Then Exit Do
                tipo2 = Mid(sx_GetString(StringTable.GetString2(29616)), 1, 5)
                fattura2 = sx_GetString(StringTable.GetString2(29632))
                campo2 = sx_GetString(StringTable.GetString2(29648)).Trim
                supplementare2 = sx_GetString(StringTable.GetString2(97938)).Trim
                data2 = sx_GetString(StringTable.GetString2(29676)).Trim
                dummyy = sx_RecNo()
                ' Four-field match. Deletion follows the same rule and 100-deletion pack cycle as
                ' the first pass.
                If tipo1 = tipo2 And campo1 = campo2 And data1 = data2 And fattura1 = fattura2 Then
                    If supplementare = "" Then
                        sx_Go(dummyr)
                        sx_Delete()
                    Else
                        sx_Go(dummyy)
                        sx_Delete()
                    End If
                    indRit += 1S
                Else
                    sx_Go(dummyy)
                End If
            Loop

            ' The table is packed and closed before the next pass opens another table.
            sx_Pack()
            sx_CloseAll()

        Next


    End Sub
End Class
End Namespace
