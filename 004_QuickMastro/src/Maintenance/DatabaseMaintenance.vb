' Resets the working archives at the end of a period, using ApolloAPI table calls on work areas
' opened through BatchRunner. RunMaintenance is the entry point. It checks a stored header value
' and, unless quickMode is set, refuses to go on while the beta table still holds folder rows for
' codes other than AppState.ClientNote. After a confirmation it subtracts a stored discount from
' one customer balance, deletes matching operation rows, clears header fields and, in full mode,
' purges older rows across several tables. ReadStoredValue, PurgeExpiredRecords and PurgeBlankRows
' are helpers; each works on the area made current by the BatchRunner call just before it.
Imports Apollo
Imports Data
Imports SessionState
Imports ClinicLedger
Imports Formatting
Imports ApolloFormatting
Imports QuickMastro.MsgBoxOverrides
Imports Resources2.StringTable

Namespace Maintenance
Module DatabaseMaintenance

    ''' <summary>
    ''' Returns True only when execution reaches the end. Every early Exit Function leaves the False
    ''' assigned below. quickMode skips the open-balance check, the beta-table check and the final
    ''' purges, but still asks for confirmation.
    ''' </summary>
    Public Function RunMaintenance(Optional ByVal quickMode As Boolean = False) As Boolean

        RunMaintenance = False

        ' Stores the procedure identifier in shared state before any table is opened.
        AppState.CurrentProcedureId = 23
        Dim storedValue As String = GetString2(480)
        storedValue = ReadStoredValue()
        ' Maintenance continues only when the header value returned by ReadStoredValue equals the
        ' comparison string. Otherwise an information message is shown and the function returns
        ' False without writing anything.
        If storedValue = GetString2(46) Then
        Else
            MsgBox(GetString2(1256106), vbInformation, GetString2(1720))
            Exit Function
        End If

        'IN MONO SESSIONE NON SI POSSONO PRENDERE CLIENTI
        If Not quickMode Then
            ' When CacheMinutes is 4, LedgerOperations must report an open balance. Without one
            ' the run stops before any table is changed.
            If AppState.CacheMinutes = 4 Then
                If Not LedgerOperations.HasOpenBalance Then
                    MsgBox(GetString2(1256200), vbCritical, GetString2(1720))
                    Exit Function
                End If
            End If

            ' Only when ReportOwnerText matches, the beta table is scanned for leftover rows. Each
            ' one is listed in the check form, and finding any stops the run unchanged.
            If AppState.ReportOwnerText = GetString2(106) Then
                BatchRunner.ScanBetaTags(GetString2(70), True)
                ApolloAPI.sx_GoTop()
                Dim fileaperto As Boolean = False
                Dim reportForm As New MessageLists.frmCheckup
                reportForm.AddGridRow(GetString2(566496), "", False)
                reportForm.AddGridRow(GetString2(1256636), "", False)
                reportForm.AddGridRow(GetString2(1256672), "", False)
                reportForm.AddGridRow(GetString2(1256830), "", False)
                reportForm.AddGridRow(GetString2(566496), "", False)
                reportForm.AddGridRow(GetString2(480), "", False)
                reportForm.AddGridRow(GetString2(1257062), "", False)
                Dim scrittura As String
                Dim keyrecord, ncartella, recordnr, tp As String
                Dim anniinoperta As String
                ' Reselects the beta cursor on every pass so the Eof test and field reads apply to
                ' that table.
                Do While True
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    If ApolloAPI.sx_Eof Then Exit Do
                    tp = ApolloAPI.sx_GetString(GetString2(135200)).Trim
                    ncartella = ApolloAPI.sx_GetString(GetString2(320926)).Trim
                    recordnr = ApolloAPI.sx_GetString(GetString2(134854))
                    anniinoperta = ApolloAPI.sx_GetString(GetString2(135182))
                    ' Splits the folder number into parts of 2, 2 and 4 characters joined by a
                    ' separator. For example, "12345678" yields "12", "34" and "5678" with the
                    ' separator between them. A shorter value yields empty parts, because Mid
                    ' returns "" past the end of the string.
                    keyrecord = Mid$(ncartella, 1, 2) & GetString2(666) & Mid$(ncartella, 3, 2) & GetString2(666) & Mid$(ncartella, 5, 4)

                    ' A row is reported only when its code differs from ClientNote and its folder
                    ' number is not empty. Rows with a blank folder number are ignored whatever
                    ' their code.
                    If tp <> AppState.ClientNote And ncartella <> "" Then
                        'IN CASO DI CARTELLE DOPPIE SULL'ARCHIVIO 
                        scrittura = GetString2(1257214) & tp & GetString2(1257286) & keyrecord & GetString2(1257332) & AmountFormatter.NormalizeTextSafe(recordnr)
                        reportForm.AddGridRow(scrittura, "", False)
                        fileaperto = True
                    End If

                    ApolloAPI.sx_Skip(1)
                Loop

                ApolloAPI.sx_Select(BatchRunner.BetaCursor) : ApolloAPI.sx_Close()

                ' The header rows are always added. The form is shown modally only when at least
                ' one row was reported, and that ends the run with False. Otherwise it is closed
                ' unseen.
                If fileaperto Then
                    reportForm.AddGridRow(GetString2(566496), "", False)
                    reportForm.AddGridRow("", "", False)
                    reportForm.AddGridRow("", "", False)
                    reportForm.AddGridRow(GetString2(1257376), "", False)
                    reportForm.ShowDialog()
                    Exit Function
                Else
                    reportForm.Close()
                End If
            End If
        End If

        ' Cancel returns False before any table is written.
        If MsgBox(GetString2(1257424), vbQuestion + vbOKCancel, GetString2(1720)) = vbCancel Then Exit Function
        ' Reads the customer key, the discount and the account selector from record 1, then closes
        ' the table. The values are used after the close.
        BatchRunner.OpenReportAmountColumnTable(, True)
        ApolloAPI.sx_Go(1)
        Dim ProgrCliente As String = ApolloAPI.sx_GetString(GetString2(264340))
        Dim sconto As Decimal = ApolloAPI.sx_GetDouble(GetString2(314600))
        Dim mt As String = ApolloAPI.sx_GetString(GetString2(314616))
        ApolloAPI.sx_Close()

        Dim Fm_XSP164_Progr_Stato As ProgressDialogs.ProgressForm = New ProgressDialogs.ProgressForm
        Fm_XSP164_Progr_Stato.labeltop.Text = GetString2(1257498)
        Fm_XSP164_Progr_Stato.Text = GetString2(1257570)
        Fm_XSP164_Progr_Stato.ProgressBar.Value = 4
        ' Percentage is Value / Maximum * 100 truncated by Int. With Value 4 and Maximum 100 this
        ' gives " 4", because Str$ prefixes a space for positive numbers, followed by the suffix
        ' string.
        Fm_XSP164_Progr_Stato.labelfondo.Text = Str$(Int(Fm_XSP164_Progr_Stato.ProgressBar.Value / Fm_XSP164_Progr_Stato.ProgressBar.Maximum * 100)) + GetString2(118050)
        Fm_XSP164_Progr_Stato.Show()
        Fm_XSP164_Progr_Stato.Refresh()
        'LEVO LO SCONTO DAL CLIENTE
        BatchRunner.OpenReportTertiaryTable(GetString2(70), True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(GetString2(30350)))
        ' A zero result from sx_Seek is treated as a miss. All areas and the progress form are
        ' closed and the function returns False before any balance is touched.
        If ApolloAPI.sx_Seek(ProgrCliente) = 0 Then
            MsgBox(GetString2(326502) + ProgrCliente, vbExclamation + vbOKOnly, GetString2(1720))
            ApolloAPI.sx_CloseAll()
            Fm_XSP164_Progr_Stato.Close()
            Exit Function
        End If
        'primo o secondo conto
        If mt = GetString2(64) Then
            Dim sc1 As Decimal = ApolloAPI.sx_GetDouble(GetString2(127574))
            sc1 = sc1 - sconto
            ApolloAPI.sx_PutDouble(GetString2(127574), sc1)
        Else
            Dim sc2 As Decimal = ApolloAPI.sx_GetDouble(GetString2(127584))
            sc2 = sc2 - sconto
            ApolloAPI.sx_PutDouble(GetString2(127584), sc2)
        End If
        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea) : ApolloAPI.sx_Close()

        Fm_XSP164_Progr_Stato.ProgressBar.Value = 10
        Fm_XSP164_Progr_Stato.labelfondo.Text = Str$(Int(Fm_XSP164_Progr_Stato.ProgressBar.Value / Fm_XSP164_Progr_Stato.ProgressBar.Maximum * 100)) + GetString2(118050)
        Fm_XSP164_Progr_Stato.Show()
        Fm_XSP164_Progr_Stato.Refresh()

        ' Entries are collected only when IsReadOnly is set, and are exported after the header
        ' reset.
        Dim aDBtoDeleteList As New List(Of DataFileTools.FileHelper.RecordEntry)
        BatchRunner.OpenAuxiliaryTable(GetString2(70), True)
        ApolloAPI.sx_GoTop()
        BatchRunner.RunUnorderedBatch(GetString2(70), True)
        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
        ' Deletes every operation row whose code equals the fixed code. Each deletion also updates
        ' record 1 of SecondCursor2, so the operation cursor is reselected before skipping.
        Do While Not ApolloAPI.sx_Eof
            Dim aCodOp As String
            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            aCodOp = ApolloAPI.sx_GetString(GetString2(134900))
            Dim oNumRecord As String = ApolloAPI.sx_GetString(GetString2(134854))

            If aCodOp = GetString2(282242) Then
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Delete()
                If AppState.IsReadOnly Then
                    Dim oDBtoDelete As New DataFileTools.FileHelper.RecordEntry
                    oDBtoDelete.Title = oNumRecord
                    oDBtoDelete.Detail = GetString2(58)
                    oDBtoDelete.Note = AppState.ArchiveDocumentType
                    aDBtoDeleteList.Add(oDBtoDelete)
                End If

                ApolloAPI.sx_Select(BatchRunner.SecondCursor2)
                ApolloAPI.sx_Go(1)
                ' The counter drops by one per deleted row: 5 with two matching rows ends at 3.
                ' The timestamp field is rewritten on each deletion.
                Dim ANumOP As Object = ApolloAPI.sx_GetDouble(GetString2(134990))
                ANumOP -= 1
                ApolloAPI.sx_PutDouble(GetString2(134990), ANumOP)
                ApolloAPI.sx_Replace(GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
            End If
            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            ApolloAPI.sx_Skip(1)
        Loop

        Fm_XSP164_Progr_Stato.ProgressBar.Value = 15
        Fm_XSP164_Progr_Stato.labelfondo.Text = Str$(Int(Fm_XSP164_Progr_Stato.ProgressBar.Value / Fm_XSP164_Progr_Stato.ProgressBar.Maximum * 100)) + GetString2(118050)
        Fm_XSP164_Progr_Stato.Show()
        Fm_XSP164_Progr_Stato.Refresh()

        ' sx_Pack physically removes the rows marked by sx_Delete in the loop above.
        ApolloAPI.sx_Select(BatchRunner.LastIndexThird) : ApolloAPI.sx_Pack()

        BatchRunner.OpenReportAmountColumnTable(GetString2(70), True)
        ApolloAPI.sx_Go(1)
        ' This is the same field ReadStoredValue reads, so the check at the top of the next run
        ' compares against what is written here.
        ApolloAPI.sx_Replace(GetString2(265218), 1024, ByteConverter.ToDefaultBytes(GetString2(480)))
        ApolloAPI.sx_PutDouble(GetString2(314600), 0)
        ApolloAPI.sx_Replace(GetString2(314616), 1024, ByteConverter.ToDefaultBytes(GetString2(480)))

        ApolloAPI.sx_Replace(GetString2(264444), 1024, ByteConverter.ToDefaultBytes(GetString2(480)))
        ApolloAPI.sx_Go(2)
        ApolloAPI.sx_Replace(GetString2(264444), 1024, ByteConverter.ToDefaultBytes(GetString2(480)))
        ' In quickMode record 2's field is written a second time, so only this second value
        ' remains.
        If quickMode Then ApolloAPI.sx_Replace(GetString2(264444), 1024, ByteConverter.ToDefaultBytes(GetString2(264462)))
        ApolloAPI.sx_Close()

        ' sx_Zap empties the whole table opened by RunQuinaryOrderPass.
        BatchRunner.RunQuinaryOrderPass(GetString2(70), True)
        ApolloAPI.sx_Zap()
        ApolloAPI.sx_CloseAll()


        ' Keeps shared state equal to the header value just cleared, the same value
        ' ReadStoredValue would now return.
        AppState.DefaultDateText = GetString2(480)

        If AppState.IsReadOnly Then
            Dim aaanomeDB As Object
            ' The export file name is built from ArchiveKey. The list may be empty when no
            ' operation row matched.
            aaanomeDB = DataFileTools.FileHelper.BuildStampedName(AppState.ArchiveKey)
            DataFileTools.FileHelper.ExportRecords(aaanomeDB, aDBtoDeleteList)
        End If

        If Not quickMode Then

            Dim trovataAnnoinferiore As Boolean = False
            BatchRunner.ScanBetaTags(GetString2(70), True)
            ApolloAPI.sx_GoTop()
            Dim CodOp As String
            Dim annoinoperta As String
            Dim recordnr As String
            Do While True
                If ApolloAPI.sx_Eof Then Exit Do
                CodOp = Trim(ApolloAPI.sx_GetString(GetString2(135200)))
                annoinoperta = Trim(ApolloAPI.sx_GetString(GetString2(320926)))
                recordnr = Trim(ApolloAPI.sx_GetString(GetString2(134854)))
                annoinoperta = Trim(ApolloAPI.sx_GetString(GetString2(320926)))
                ' Val reads the leading number, so a non-numeric code counts as 0. For example,
                ' code "7" against ClientNote "12" is deleted, because 7 < 12. Each delete is
                ' committed at once.
                If Val(CodOp) < Val(AppState.ClientNote) Then ApolloAPI.sx_Delete() : ApolloAPI.sx_Commit()
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Pack()

            ApolloAPI.sx_CloseAll()

            BatchRunner.RunQuaternaryOrderPass(GetString2(70), True)
            ApolloAPI.sx_GoTop()

            Dim CodPa As String
            Dim btt As Object
            Do While Not ApolloAPI.sx_Eof
                ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
                CodPa = ApolloAPI.sx_GetString(GetString2(678292)).Trim
                btt = ApolloAPI.sx_GetString(GetString2(135548)).Trim()
                ' A row survives if it belongs to ClientNote or has the fixed btt value; both
                ' conditions must differ for it to be deleted.
                If CodPa <> AppState.ClientNote And btt <> GetString2(16796) Then ApolloAPI.sx_Delete()
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Pack()
            ApolloAPI.sx_Close()

            Fm_XSP164_Progr_Stato.ProgressBar.Value = 20
            Fm_XSP164_Progr_Stato.labelfondo.Text = Str$(Int(Fm_XSP164_Progr_Stato.ProgressBar.Value / Fm_XSP164_Progr_Stato.ProgressBar.Maximum * 100)) + GetString2(118050)
            Fm_XSP164_Progr_Stato.Show()
            Fm_XSP164_Progr_Stato.Refresh()
            ' The progress form is closed before the purges below, which show no progress.
            Fm_XSP164_Progr_Stato.Close()

            ReportProcessing.RecordProcessor.PurgeExpiredRecords()
            RecordMaintenance2.RecordProcessor.PurgeExpiredRecords()
            ' When CacheMinutes is 4, the ledger cleanups run in this order. The check grid on the
            ' default frmCheckup instance is then reloaded from the recalculated ledger.
            If AppState.CacheMinutes = 4 Then
                LedgerOperations.PurgeOtherCodes()
                LedgerOperations.CleanupOrphanRecords()
                LedgerOperations.RemoveDuplicateEntries()
                LedgerOperations.RecalculateBalances()
                Dim FlexGrid As UC_FLEXGRID.UC_DataGridView
                With My.Forms.frmCheckup
                    FlexGrid = .FlexGrid
                    LedgerOperations.LoadCheckupGrid(FlexGrid)
                    .FlexGrid = FlexGrid
                End With
                My.Forms.frmCheckup.RefreshLayout()
            End If
            LedgerOperations.PurgeExpiredRecords()

            PurgeExpiredRecords()
            PurgeBlankRows()
            Dim A As String = GetString2(246906)
            Dim O As String = GetString2(265372)

            App.Maintenance.MaintenanceTasks.DeleteRecord(A, O)
        Else
            ' quickMode skips every purge and only closes the progress form.
            Fm_XSP164_Progr_Stato.Close()
        End If

        ' Runs on both paths just before success is reported.
        Connections.LicenseVerifier.RunProcess("", False, False, False)
        RunMaintenance = True

    End Function

    ''' <summary>
    ''' Reads the header field from record 1, stores it in DefaultDateText as a side effect and
    ''' returns it.
    ''' </summary>
    Public Function ReadStoredValue() As String
        BatchRunner.OpenReportAmountColumnTable(, True)
        ApolloAPI.sx_Go(1)
        AppState.DefaultDateText = ApolloAPI.sx_GetString(GetString2(265218))
        ApolloAPI.sx_Close()
        Return AppState.DefaultDateText
    End Function

    ''' <summary>
    ''' Deletes folder rows whose year part (characters 7 to 10) is numerically below the same part
    ''' of CurrencyCode, provided their other field is empty or equals a fixed value. For example,
    ''' "xxxxxx2019" against "xxxxxx2021" is deleted. A folder number shorter than 7 characters
    ''' gives Val("") = 0.
    ''' </summary>
    Public Sub PurgeExpiredRecords()

        BatchRunner.OpenReportExtraColumnALTable(GetString2(70), True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(GetString2(46454)))
        ApolloAPI.sx_GoTop()

        Dim Annocremazione As String
        Dim ncartella, ncarte As String
        Do While True
            If ApolloAPI.sx_Eof Then Exit Do
            Annocremazione = ApolloAPI.sx_GetString(GetString2(97938)).Trim
            ncartella = ApolloAPI.sx_GetString(GetString2(29676)).Trim
            ncarte = ApolloAPI.sx_GetString(GetString2(29616))
            If Val(Mid(ncartella, 7, 4)) < Val(Mid(AppState.CurrencyCode, 7, 4)) And (Annocremazione = "" Or Annocremazione = GetString2(94598)) Then ApolloAPI.sx_Delete()
            ApolloAPI.sx_Skip(1)
        Loop
        ApolloAPI.sx_Pack()

        ApolloAPI.sx_CloseAll()

        'PULISCO I FILE CARTELLE PER TIPO
        For ciclo As Integer = 1 To 4
            ' ResolveActionCode is called once per pass, for values 1 to 4. A result of -1 shows a
            ' message and skips the remaining passes. Because every area was closed at the end of
            ' the previous pass, sx_SetOrder acts on whatever area is current after this call.
            Dim r As Short = Lookup.ScheduleHelper.ResolveActionCode(GetString2(50548), ciclo, GetString2(390)) : If r = -1 Then MsgBox(GetString2(1257632), vbCritical + vbOKOnly, GetString2(2244)) : Exit For

            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(GetString2(46454)))
            ApolloAPI.sx_GoTop()

            Do While True
                If ApolloAPI.sx_Eof Then Exit Do
                Annocremazione = ApolloAPI.sx_GetString(GetString2(97938)).Trim
                ncartella = ApolloAPI.sx_GetString(GetString2(29676)).Trim
                ncarte = ApolloAPI.sx_GetString(GetString2(29616))
                ' The same year-and-field test as the first scan is applied on each pass.
                If Val(Mid(ncartella, 7, 4)) < Val(Mid(AppState.CurrencyCode, 7, 4)) And (Annocremazione = "" Or Annocremazione = GetString2(94598)) Then ApolloAPI.sx_Delete()
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Pack()
            ApolloAPI.sx_CloseAll()

        Next

    End Sub

    Public Sub PurgeBlankRows()
        If BatchRunner.TryOpenAuxiliaryArea(GetString2(70), True) Then
            ApolloAPI.sx_GoTop()
            Dim cre As String
            Do While True
                cre = ApolloAPI.sx_GetString(GetString2(61082)).Trim
                ' Rows whose field equals the fixed value are deleted, and the pack below removes
                ' them.
                If cre = GetString2(265920) Then ApolloAPI.sx_Delete()
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof Then Exit Do
            Loop
            ApolloAPI.sx_Pack()
            ApolloAPI.sx_Close()
        End If
        ' Balances are rebuilt whether or not the auxiliary area could be opened.
        Ledger.Batch.AdjustmentBatch.RebuildBalances(True, "", "", "", True, True, True, True)
    End Sub

End Module
End Namespace
