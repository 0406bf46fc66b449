' Posts rows from the FlexEC grid into the DB2 tables, and deletes a date range of previously
' posted records. PostAccountingEntries turns each "RIGA 1" row into one appended record with
' status "7" and nine packed PROVCAUS slots. ConfirmDeleteRange removes status "7" records that
' match a date-range query and marks their linked records in a second table. Both methods open the
' tables through BatchRunner, move between work areas with sx_Select, close everything with
' sx_CloseAll and then call BalanceProcessor.RebalanceAccounts. The cell-edit handlers limit which
' grid columns the user can edit and pass finished edits to EditRow or EditCausaliRow.
Imports AccountBalancing
Imports Accounting
Imports ApolloFormatting
Imports Calculations
Imports CsvSupport
Imports Data
Imports DataFileTools
Imports Formatting
Imports ProgressDialogs
Imports QuickMastro
Imports QuickMastro.Modulo
Imports Resources2

Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes posted records whose dates fall between txtDeleteINI and txtDeleteEND, after the
    ''' user confirms. It also updates the matching records in the QuaternaryPageCursor area and
    ''' reports how many records were deleted.
    ''' </summary>
    Private Sub ConfirmDeleteRange()

        Dim RsDaTrasmettere As String
        ' The prompt defaults to the second button (No), so pressing Enter cancels the deletion.
        If MsgBoxOverrides.MsgBox(MSG_14, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MSG_TITLE) = MsgBoxResult.No Then Exit Sub
        Dim codStatus1 As Integer, codStatus2 As Integer, dataInizio As String, dataFine As String
        codStatus1 = 0
        codStatus2 = 0
        dataInizio = txtDeleteINI.Text
        ' CheckRemoteExpiry reports its result through the ByRef status. A status of 3 for either
        ' date stops the method below before any table is opened.
        DateChecks.CheckRemoteExpiry(dataInizio, codStatus1)

        dataFine = txtDeleteEND.Text
        DateChecks.CheckRemoteExpiry(dataFine, codStatus2)

        If (codStatus1 = 3 Or codStatus2 = 3) Then MsgBoxOverrides.MsgBox(MSG_33, MsgBoxStyle.Exclamation, MSG_TITLE) : Exit Sub

        ' Only fixed character positions are read, so "dd/mm/yyyy" becomes "dd.mm.yyyy" whatever
        ' separator the user typed. The result is wrapped on both sides by the same string-table
        ' delimiter so it can be placed inside the query text.
        Dim ctodInizio As String = StringTable.GetString2(1978) & Mid(dataInizio, 1, 2) & "." & Mid(dataInizio, 4, 2) & "." & Mid(dataInizio, 7, 4) & StringTable.GetString2(1978)
        Dim ctodFine As String = StringTable.GetString2(1978) & Mid(dataFine, 1, 2) & "." & Mid(dataFine, 4, 2) & "." & Mid(dataFine, 7, 4) & StringTable.GetString2(1978)

        BatchRunner.RunPrimaryCapture("DB2", True)

        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(190076)))

        Dim stgPrimaNotaVenditeSelDELSTATUS7 As String = ""
        Dim stgPrimaNotaVenditeSelDELSTATUS2 As String = ""
        stgPrimaNotaVenditeSelDELSTATUS7 = StringTable.GetString2(546222)
        stgPrimaNotaVenditeSelDELSTATUS2 = stgPrimaNotaVenditeSelDELSTATUS7 & StringTable.GetString2(546262) & ctodInizio & _
        StringTable.GetString2(546454) & ctodFine & StringTable.GetString2(546650)

        '************QUERY CANCELLAZIONE *********************

        Dim recTrovati As Integer, recCnt As Integer

        BatchRunner.OpenReportOutputTextTable("DB2", True)

        ' An empty query is run first to clear any filter left on the area before the range query
        ' is applied.
        Apollo.ApolloAPI.sx_Query("")
        recTrovati = Apollo.ApolloAPI.sx_Query(stgPrimaNotaVenditeSelDELSTATUS2)

        recCnt = Apollo.ApolloAPI.sx_QueryRecCount
        Dim avrebneodata As String : Dim avreballoradataC As String
        Apollo.ApolloAPI.sx_GoTop()
        Dim contarec As Integer = 0

        ' Each pass must reselect the LastIndexThird area, because the inner block switches to
        ' QuaternaryPageCursor and the skip or EOF test would otherwise act on the wrong table.
        Do
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

            ' Both values are read before sx_Delete, so the key used for the seek below comes from
            ' the record being removed.
            avreballoradataC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(322840))
            avrebneodata = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(546658)).Trim

            RsDaTrasmettere = Apollo.ApolloAPI.sx_GetString("STATUS")

            ' Only records with STATUS "7", the value PostAccountingEntries writes, are deleted;
            ' other records in the range are skipped.
            If (RsDaTrasmettere = "7") Then
                'cancella il documento
                Apollo.ApolloAPI.sx_Delete()
                contarec += 1

                ' Every consecutive record whose NUMDOC equals the deleted record's key gets "3"
                ' in one field and five spaces in another, and is committed one at a time. The
                ' loop stops when NUMDOC changes or the end of the table is reached.
                Apollo.ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
                If (Apollo.ApolloAPI.sx_Seek(avreballoradataC) <> 0) Then

                    Do While (Apollo.ApolloAPI.sx_GetString("NUMDOC").Trim = avreballoradataC.Trim)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135548), 1024, ByteConverter.ToDefaultBytes("3"))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135524), 1024, ByteConverter.ToDefaultBytes(Space(5)))

                        Apollo.ApolloAPI.sx_Commit()


                        Apollo.ApolloAPI.sx_Skip(1)
                        If (Apollo.ApolloAPI.sx_Eof() <> 0) Then Exit Do
                    Loop
                End If

            End If
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Skip(1)
        Loop

        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
        ' sx_Pack physically removes the records flagged by sx_Delete, so it runs only after the
        ' scan has finished.
        Apollo.ApolloAPI.sx_Pack()
        Apollo.ApolloAPI.sx_CloseAll()
        '*************************
        BalanceProcessor.RebalanceAccounts()
        MsgBoxOverrides.MsgBox("Cancellati " + Str(contarec) + " Documenti", MsgBoxStyle.Information, MSG_TITLE)
    End Sub

    ''' <summary>
    ''' Validates every grid row first, then appends one record for each row marked "RIGA 1". Each
    ''' record gets a new KEY, the row's dates, the reference from column 3, status "7", and nine
    ''' 32-character PROVCAUS segments.
    ''' </summary>
    Private Sub PostAccountingEntries()

        Dim frm As New ProgressForm

        With frm
            .labeltop.Text = "ELABORAZIONE IN CORSO"
            .Text = StringTable.GetString2(546856)
            .ProgressBar.[Style] = ProgressBarStyle.Marquee
            .labelfondo.Text = appverNew
            .Show()
            .Refresh()
        End With
        Dim valoreControlloGriglia As String, valoreControlloGriglia1 As String
        ' Validation runs over all rows before any table is opened, so a bad date exits with
        ' nothing written. Column 2 must be a date; column 1 may be empty but otherwise must also
        ' be a date.
        For i As Integer = 0 To FlexEC.RowCount - 1
            valoreControlloGriglia = FlexEC.TextMatrix(i, 1)
            valoreControlloGriglia1 = FlexEC.TextMatrix(i, 2)
            If (IsDate(valoreControlloGriglia1) = False) Then MsgBoxOverrides.MsgBox(MSG_89 + valoreControlloGriglia1, MsgBoxStyle.Exclamation, MSG_TITLE) : frm.Close() : Exit Sub
            If (Not String.IsNullOrEmpty(valoreControlloGriglia)) Then
                If (IsDate(valoreControlloGriglia) = False) Then MsgBoxOverrides.MsgBox(MSG_90 + valoreControlloGriglia, MsgBoxStyle.Exclamation, MSG_TITLE) : frm.Close() : Exit Sub
            End If
        Next

        ' Reset on each run, so the archive export below contains only the records from this run.
        _modelRows = New List(Of FileHelper.RecordEntry)()

        Dim recDaAggiungere As Integer = 0
        Dim indiceRiga As Integer = 0

        BatchRunner.RunPrimaryCapture("DB2", True)
        BatchRunner.OpenReportOutputTextTable("DB2", True)
        BatchRunner.OpenReportTertiaryTable("DB2", True)

        ' The array has slots 0 to 9, but only slots 1 to 9 are filled and written. They become
        ' PROVCAUS0 to PROVCAUS8.
        Dim iAC(9) As RecordExporter.FixedCharLayoutOne

        For xi As Integer = 0 To FlexEC.RowCount - 1


            ' Rows with any other marker in column 0 are skipped, and the progress form is still
            ' refreshed for them.
            If FlexEC.TextMatrix(xi, 0) = "RIGA 1" Then


                Dim totalContributoALT As Decimal = 0,
                      totalContributoBASE As Decimal = 0


                Dim Rif_Extra_Mag As String = FlexEC.TextMatrix(xi, 3)

                ' The slots are cleared for each row because the array is shared by all rows.
                ' Part5 is reset to "360", whose first character "3" ends every segment.
                For g As Integer = 1 To 9

                    iAC(g).Part1 = ""
                    iAC(g).Part2 = ""
                    iAC(g).Part7 = ""
                    iAC(g).Part5 = "360"

                Next

                Dim f As Integer = 2

                Dim wtf01 As String = FlexEC.TextMatrix(xi, 12)
                iAC(f).Part1 = wtf01
                Dim qX As String
                Dim segnoConto As String

                ' Slots 1 and 2 always get opposite signs. If column 6 is "D", slot 2 (the column
                ' 12 value) gets "D" and slot 1 (the bank code) gets "."; otherwise the signs are
                ' swapped.
                If Trim(FlexEC.TextMatrix(xi, 6)) = "D" Then
                    qX = "."
                    segnoConto = "D"
                Else
                    qX = "D"
                    segnoConto = "."
                End If


                iAC(f).Part2 = AmountFormatter.NormalizeDecimalText(FlexEC.TextMatrix(xi, 5))
                iAC(f).Part6 = segnoConto

                '''''''''''''''''''''''''''''''''''

                iAC(1).Part2 = AmountFormatter.NormalizeDecimalText(FlexEC.TextMatrix(xi, 5))
                ' Slot 1 carries the same normalized amount as slot 2, so each posted row produces
                ' a balanced pair of lines.
                iAC(1).Part1 = txtCodBanca.Text
                iAC(1).Part6 = qX

                '''''''''''''''''''''''''''''''''''

                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_GoBottom()

                Dim KEY0 As String : Dim KEY As String

                ' The new KEY is the key of the last record in the LastIndexThird area, normalized
                ' and then incremented.
                KEY0 = Apollo.ApolloAPI.sx_GetString("KEY") : KEY = AmountFormatter.NormalizeTextSafe(KEY0)

                KEY = AmountFormatter.IncrementWithLimits(KEY)


                ' "RAN" ends the whole run: tables, progress form and this form are closed.
                ' Records already committed stay, but there is no archive export, no rebalance and
                ' no summary message.
                If KEY = "RAN" Then

                    Apollo.ApolloAPI.sx_CloseAll()
                    frm.Close()
                    Me.Close()
                    Exit Sub

                End If

                Apollo.ApolloAPI.sx_AppendBlank()

                Dim valoreProvNum As String = "360"

                ' PROVNUM defaults to "360" and becomes "106" only when CacheMinutes is 4.
                If SessionState.AppState.CacheMinutes = 4 Then valoreProvNum = "106"

                Apollo.ApolloAPI.sx_Replace("PROVNUM", 1024, ByteConverter.ToDefaultBytes(valoreProvNum))



                Dim campoDATABNEW As String

                Dim valoreCampo As String, ValoreCampo2 As String
                Dim valoreKEY As String
                Dim lunghezza_intestazione As String

                valoreCampo = FlexEC.TextMatrix(xi, 1)
                ValoreCampo2 = FlexEC.TextMatrix(xi, 2)

                lunghezza_intestazione = "360"
                ' The separators are removed, so "dd/mm/yyyy" from column 2 becomes "ddmmyyyy";
                ' column 1 is treated the same way on the next line.
                campoDATABNEW = Mid(ValoreCampo2, 1, 2) & Mid(ValoreCampo2, 4, 2) & Mid(ValoreCampo2, 7, 4)
                valoreKEY = Mid(valoreCampo, 1, 2) & Mid(valoreCampo, 4, 2) & Mid(valoreCampo, 7, 4)

                Apollo.ApolloAPI.sx_Replace("KEY", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(KEY)))

                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(campoDATABNEW))

                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(valoreKEY))

                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Rif_Extra_Mag))

                ' Status "7" is the value ConfirmDeleteRange later filters on when it deletes
                ' records.
                Apollo.ApolloAPI.sx_Replace("status", 1024, ByteConverter.ToDefaultBytes("7"))
                Apollo.ApolloAPI.sx_Replace("PROVREG", 1024, ByteConverter.ToDefaultBytes(lunghezza_intestazione & Space(2)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))

                indiceRiga = 1
                Do

                    Dim indiceProv As Integer = indiceRiga - 1

                    ' Each segment has fixed widths: 7 characters for Part1, 9 for the formatted
                    ' Part2, 1 for Part6, 14 for Part7 and 1 for Part5. Each piece is padded with
                    ' spaces and cut to its width, giving 32 characters written to
                    ' PROVCAUS(indiceRiga − 1).
                    Dim Causale As String = Mid(New String(iAC(indiceRiga).Part1) & Space(7), 1, 7)
                    Dim Conto As String = Mid(Trim(AmountTools.AppHelpers.FormatFixedWidth(New String(iAC(indiceRiga).Part2), 9)) & Space(9), 1, 9)
                    Dim Dare_Avere As String
                    Dim Importo As String
                    Dim idFatture As String

                    Dare_Avere = Mid(New String(iAC(indiceRiga).Part6) & Space(1), 1, 1)

                    ' Val reads only the leading number in Part2, so an empty slot adds 0 to
                    ' either total.
                    If Dare_Avere = "D" Then
                        totalContributoBASE = totalContributoBASE + Val(New String(iAC(indiceRiga).Part2))
                    Else
                        totalContributoALT = totalContributoALT + Val(New String(iAC(indiceRiga).Part2))
                    End If


                    Importo = Mid(New String(iAC(indiceRiga).Part7) & Space(14), 1, 14)
                    idFatture = Mid(New String(iAC(indiceRiga).Part5) & Space(1), 1, 1)


                    Apollo.ApolloAPI.sx_Replace("PROVCAUS" & Trim(Str(indiceProv)), 1024, ByteConverter.ToDefaultBytes(Causale & Conto & Dare_Avere & Importo & idFatture))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(indiceProv)), 1024, ByteConverter.ToDefaultBytes(""))


                    indiceRiga = indiceRiga + 1

                Loop While indiceRiga <= 9

                ' IMPORTO is set to 0 before the commit; the amounts are carried only inside the
                ' PROVCAUS segments.
                Apollo.ApolloAPI.sx_PutDouble("IMPORTO", 0)


                Apollo.ApolloAPI.sx_Commit()

                recDaAggiungere = recDaAggiungere + 1
                ' Archive entries are collected only when SessionState.AppState.IsReadOnly, one per posted
                ' record keyed by KEY, and written after the tables close.
                If SessionState.AppState.IsReadOnly Then

                    Dim objDIE = New FileHelper.RecordEntry
                    objDIE.Title = KEY
                    objDIE.Detail = StringTable.GetString2(342)
                    objDIE.Note = SessionState.AppState.ArchiveDocumentType

                    _modelRows.Add(objDIE)
                End If


            End If

            frm.Refresh()
        Next

        ' Tables are closed before the archive export and the rebalance, and the export writes
        ' only the entries collected while posting.
        Apollo.ApolloAPI.sx_CloseAll()
        frm.Close()

        If SessionState.AppState.IsReadOnly Then
            FileHelper.ExportRecords(FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey), _modelRows)
        End If
        BalanceProcessor.RebalanceAccounts()

        MsgBoxOverrides.MsgBox(MSG_152 & recDaAggiungere & MSG_92, MsgBoxStyle.Information, MSG_TITLE)

        ' Once at least one record is posted, the post button is disabled, so the same grid cannot
        ' be posted a second time from it.
        If recDaAggiungere > 0 Then
            cmdContabilizza.Enabled = False
        End If
    End Sub

    Private Sub ValidateCellEditing(a As Object, c As DataGridViewCellCancelEventArgs) Handles FlexEC.CellBeginEdit


        ' Only column 0 (the "RIGA 1" marker), column 3 (the reference) and column 12 (the value
        ' placed in slot 2) can be edited; edits to any other column are cancelled before they
        ' start.
        If c.ColumnIndex <> 12 And c.ColumnIndex <> 3 And c.ColumnIndex <> 0 Then c.Cancel = True

    End Sub


    ''' <summary>
    ''' Runs when an edit ends. Only a finished edit in column 12 is passed on to EditRow, with the
    ''' edited row index.
    ''' </summary>
    Private Sub HandleCellClick(a As Object, c As DataGridViewCellEventArgs) Handles FlexEC.CellEndEdit
        If c.ColumnIndex = 12 Then
            EditRow(c.RowIndex)
        End If


    End Sub

    Private Sub ValidateCausaliEditing(a As Object, c As DataGridViewCellCancelEventArgs) Handles flexCausali.CellBeginEdit
        'NB. quando riporto la colonna x a false, in automatico passo poi in editmode
        'qundi con la last record -> cancello

        If c.ColumnIndex <> 3 Then
            ' Column 3 can be edited on any row; the other columns only on the last row of
            ' flexCausali.
            If c.RowIndex <> flexCausali.RowCount - 1 Then c.Cancel = True
        End If
    End Sub

    Private Sub HandleCausaliCellClick(a As Object, c As DataGridViewCellEventArgs) Handles flexCausali.CellEndEdit
        If c.ColumnIndex = 3 Then
            EditCausaliRow(c.RowIndex)
        End If

        ' The whole grid is exported to _causaliFilePath after every finished edit, whichever
        ' column was changed.
        ExcelExport.ExportGridToFile(_causaliFilePath, flexCausali, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

    End Sub

End Class
End Namespace
