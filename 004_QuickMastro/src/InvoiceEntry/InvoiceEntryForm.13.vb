' Deletes a stored entry whose three records are keyed by RatePeriods(0), (1) and (2), along with
' its dependent rows in several other tables and, on one path, a file on disk. PostEntries reads
' each key record's account rows into one list before deleting it. It then passes that list to
' LedgerDatabase.UpdateAccountBalances after all deletions. Every table access follows the same
' pattern: open or select a work area, set an index order, seek a key, delete, optionally pack,
' then close. Most failures close all areas and leave the function returning False.
Imports QuickMastro
Imports Resources2.StringTable

Namespace InvoiceEntry
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Returns True only when control reaches the end with sMsg empty. Every early Exit
        ''' Function leaves the False set at the start. Passing False for bChiediConferma skips the
        ''' opening prompt, the date checks and the final notice.
        ''' </summary>
        Public Function PostEntries(Optional bChiediConferma As Boolean = True) As Boolean

            ' Gathers every non-blank account row read from the three key records so balances can
            ' be updated once, after the records are gone.
            Dim lstClassiContiDaSalvare As New List(Of classConti)
            Dim classContoPerDebug As New classConti

            ' Set first so that each later Exit Function reports failure without assigning the
            ' result again.
            PostEntries = False
            If _readOnlyMode Then Exit Function

            ' The confirmation and the date checks below run only when IsVatIncluded is False and
            ' bChiediConferma is True.
            If Not IsVatIncluded And bChiediConferma Then
                If MsgBox(GetString2(319890), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.Cancel Then Exit Function
            End If

            ' The three keys locate the main record and two companion records, which are all held
            ' in the same table.
            Dim sCodice_MA As String = RatePeriods(0)
            Dim sCodice_SC As String = RatePeriods(1)
            Dim sCodice_SS As String = RatePeriods(2)

            ' A nonzero result means the table is open. Any linked file is handled here, before
            ' the main deletion pass.
            If Data.BatchRunner.OpenFileWithRetry(GetString2(70)) <> 0 Then
                Dim strConfermaEl As String = ""
                Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(92264)))
                Dim strSqlContoPadreDaElim As String = ""
                ' If the key is not found, strSqlContoPadreDaElim stays empty, so File.Exists
                ' below is False and nothing is deleted.
                If Apollo.ApolloAPI.sx_Seek(sCodice_MA) Then

                    strSqlContoPadreDaElim = Trim(Apollo.ApolloAPI.sx_GetString(GetString2(113260)))
                    Dim i_Qta As String = Trim(Apollo.ApolloAPI.sx_GetString(GetString2(490636)))
                    strConfermaEl = Trim(Apollo.ApolloAPI.sx_GetString(GetString2(113424)))

                    ' A non-empty value in this field blocks the normal path. With IsLoading2 set,
                    ' the user may continue; the record is kept, but a fixed path from the string
                    ' table replaces the file path. Without IsLoading2, the function closes the
                    ' table, warns the user and stops.
                    If strConfermaEl <> "" Then
                        If IsLoading2 Then
                            strSqlContoPadreDaElim = GetString2(502146)
                            If MsgBox(GetString2(502194), MsgBoxStyle.YesNo + MsgBoxStyle.Question, GetString2(1720)) = MsgBoxResult.No Then
                                Call Apollo.ApolloAPI.sx_Close()
                                Exit Function
                            End If
                        Else
                            Call Apollo.ApolloAPI.sx_Close()
                            MsgBox(GetString2(502386), MsgBoxStyle.Exclamation, GetString2(1720))
                            Exit Function
                        End If
                    Else
                        ' A full path is built only when both the stored name and the numeric
                        ' field are present. Otherwise the raw stored name is kept and checked as
                        ' it is.
                        If strSqlContoPadreDaElim <> "" And Val(i_Qta) > 0 Then strSqlContoPadreDaElim = SessionState.AppState.ShipToAddress + GetString2(113250) + i_Qta + GetString2(37208) + strSqlContoPadreDaElim
                        ' The record is removed before the file. The table is closed first, so the
                        ' file step runs with no work area open.
                        Call Apollo.ApolloAPI.sx_Delete()
                        If SessionState.AppState.IsValidated Then Call Apollo.ApolloAPI.sx_Pack()
                    End If
                End If
                Call Apollo.ApolloAPI.sx_Close()
                ' A failed Kill is reported, but PostEntries still goes on to the main deletion
                ' pass.
                If System.IO.File.Exists(strSqlContoPadreDaElim) Then
                    Try
                        Kill(strSqlContoPadreDaElim)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If

            Dim sMsg As String
            sMsg = ""

            ' Main pass: the records are read, then deleted in order MA, SC, SS, then their copies
            ' in other tables.
            If Data.BatchRunner.UseTable(GetString2(70), True) Then

                ' This exit, unlike the later seek failures, does not set HasErrors.
                If Apollo.ApolloAPI.sx_Seek(sCodice_MA) = False Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    MsgBox(GetString2(319980) & Formatting.AmountFormatter.NormalizeTextSafe(sCodice_MA) & GetString2(320054), MsgBoxStyle.Critical, GetString2(1720))
                    Exit Function
                End If

                Dim sNomeDoc As String = Apollo.ApolloAPI.sx_GetString(GetString2(134882))
                Dim iNDoc As String = Apollo.ApolloAPI.sx_GetString(GetString2(320102)).Trim
                Dim iLastRigBlockDoc As Integer = Apollo.ApolloAPI.sx_GetInteger(GetString2(490636))

                ' NextDebitNumber and, later, NextCreditNumber are each the stored integer plus
                ' HeaderRowHeight. For example, 40 and 2 give 42. ApplyMode later uses each value.
                NextDebitNumber = iLastRigBlockDoc + SessionState.AppState.HeaderRowHeight

                Dim iEsitoData As Integer = 0
                ' Splits the first eight characters of the stored field into groups of 2, 2 and 4,
                ' with a separator string between groups, for the date checks.
                Dim strDataDoc As String =
                    Mid(sNomeDoc, 1, 2) & GetString2(666) &
                    Mid(sNomeDoc, 3, 2) & GetString2(666) &
                    Mid(sNomeDoc, 5, 4)

                If Not IsVatIncluded And bChiediConferma Then
                    Calculations.DateChecks.CheckAgainstConfiguredDates(strDataDoc, iEsitoData)
                    ' If the check result is 3 during normal interactive use, the user may stop.
                    ' If the result is not 3, or importing or loading is under way,
                    ' CheckRemoteCode runs instead, and a result of 3 there stops the function
                    ' with an error.
                    If iEsitoData = 3 And Not IsImporting And Not IsLoading2 Then
                        If MsgBox(GetString2(489384) & SessionState.AppState.CurrentDateTimeText & GetString2(489526) & SessionState.AppState.DisplayFooterText & GetString2(59918) & SessionState.AppState.FiscalYearText & GetString2(489566), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.No Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            HasErrors = True
                            Exit Function
                        End If
                    Else
                        Calculations.DateChecks.CheckRemoteCode(strDataDoc, iEsitoData, DefaultDocType)
                        If iEsitoData = 3 Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            MsgBox(GetString2(489598), MsgBoxStyle.Exclamation, GetString2(1720))
                            HasErrors = True
                            Exit Function
                        End If
                    End If
                End If

                ' The work area is selected again before each read-and-delete pass, so later calls
                ' act on the table that holds the keyed records.
                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)

                ' Each account row is a fixed-width string. Characters 1–7 hold the code, 8–16
                ' hold the encoded amount (nine characters) and 17 holds a single side flag.
                Dim sRigaConto As String = Apollo.ApolloAPI.sx_GetString(GetString2(489920))

                classContoPerDebug = New classConti
                With classContoPerDebug
                    .sCodice = Mid(sRigaConto, 1, 7)
                    .sDareAvere = Mid(sRigaConto, 17, 1)
                    .dImporto = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(sRigaConto, 8, 9)))
                    ' A row whose code is seven spaces counts as an empty slot and is not
                    ' collected.
                    If .sCodice <> Space(7) Then lstClassiContiDaSalvare.Add(classContoPerDebug)
                End With

                ' After the main row, ten more row fields follow. Their names are a string-table
                ' prefix plus the digits 0 to 9.
                For y As Integer = 0 To 9
                    sRigaConto = Apollo.ApolloAPI.sx_GetString(GetString2(113250) & Trim(Str(y)))
                    classContoPerDebug = New classConti
                    With classContoPerDebug
                        .sCodice = Mid(sRigaConto, 1, 7)
                        .sDareAvere = Mid(sRigaConto, 17, 1)
                        .dImporto = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(sRigaConto, 8, 9)))
                        If .sCodice <> Space(7) Then lstClassiContiDaSalvare.Add(classContoPerDebug)
                    End With
                Next

                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)

                ' The record is deleted only after all its rows have been copied into the list.
                ' Reordering these steps would lose the balance data.
                Call Apollo.ApolloAPI.sx_Delete()

                ' The seek moves the cursor from the deleted MA record to the SC record in the
                ' same work area.
                If Apollo.ApolloAPI.sx_Seek(sCodice_SC) = False Then
                    Call Apollo.ApolloAPI.sx_CloseAll()
                    MsgBox(GetString2(319980) & Formatting.AmountFormatter.NormalizeTextSafe(sCodice_SC) & GetString2(320054),
                           MsgBoxStyle.Critical, GetString2(1720))
                    HasErrors = True
                    Exit Function
                End If

                iLastRigBlockDoc = Apollo.ApolloAPI.sx_GetInteger(GetString2(490636))

                NextCreditNumber = iLastRigBlockDoc + SessionState.AppState.HeaderRowHeight

                sRigaConto = Apollo.ApolloAPI.sx_GetString(GetString2(489920))

                classContoPerDebug = New classConti
                With classContoPerDebug
                    .sCodice = Mid(sRigaConto, 1, 7)
                    .sDareAvere = Mid(sRigaConto, 17, 1)
                    .dImporto = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(sRigaConto, 8, 9)))
                    If .sCodice <> Space(7) Then lstClassiContiDaSalvare.Add(classContoPerDebug)
                End With

                For y As Integer = 0 To 9
                    sRigaConto = Apollo.ApolloAPI.sx_GetString(GetString2(113250) & Trim(Str(y)))
                    classContoPerDebug = New classConti
                    With classContoPerDebug
                        .sCodice = Mid(sRigaConto, 1, 7)
                        .sDareAvere = Mid(sRigaConto, 17, 1)
                        .dImporto = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(sRigaConto, 8, 9)))
                        If .sCodice <> Space(7) Then lstClassiContiDaSalvare.Add(classContoPerDebug)
                    End With
                Next

                ' SC is deleted after its main row and ten extra rows have been collected.
                Call Apollo.ApolloAPI.sx_Delete()

                If Apollo.ApolloAPI.sx_Seek(sCodice_SS) = False Then
                    Call Apollo.ApolloAPI.sx_CloseAll()
                    MsgBox(GetString2(319980) & Formatting.AmountFormatter.NormalizeTextSafe(sCodice_SS) & GetString2(320054),
                           MsgBoxStyle.Critical, GetString2(1720))
                    HasErrors = True
                    Exit Function
                End If

                ' Only the ten numbered rows are read for the SS record. Its main row field is not
                ' collected.
                For y As Integer = 0 To 9
                    sRigaConto = Apollo.ApolloAPI.sx_GetString(GetString2(113250) & Trim(Str(y)))
                    classContoPerDebug = New classConti
                    With classContoPerDebug
                        .sCodice = Mid(sRigaConto, 1, 7)
                        .sDareAvere = Mid(sRigaConto, 17, 1)
                        .dImporto = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(sRigaConto, 8, 9)))
                        If .sCodice <> Space(7) Then lstClassiContiDaSalvare.Add(classContoPerDebug)
                    End With
                Next

                Call Apollo.ApolloAPI.sx_Delete()

                ' Compacting runs only when IsValidated is set. The same condition applies after
                ' every later delete.
                If SessionState.AppState.IsValidated Then Call Apollo.ApolloAPI.sx_Pack()
                Call Apollo.ApolloAPI.sx_Close()

                Dim iWhile As Integer = 0

                ' ApplyMode returns a status through iWhile. A value of 3 stops the function here,
                ' without HasErrors and with the result still False.
                Call ModeRouting.ModeRouter.ApplyMode(NextDebitNumber, iWhile, GetString2(70))
                If iWhile = 3 Then
                    Call Apollo.ApolloAPI.sx_CloseAll()
                    Exit Function
                End If

                ' The MA and SC records are next removed from the table reached through
                ' Setting144, using a different index order.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30080)))

                If Apollo.ApolloAPI.sx_Seek(sCodice_MA) = False Then
                    Call Apollo.ApolloAPI.sx_CloseAll()
                    MsgBox(GetString2(319980) & Formatting.AmountFormatter.NormalizeTextSafe(sCodice_MA) & GetString2(320054), MsgBoxStyle.Critical, GetString2(1720))
                    HasErrors = True
                    Exit Function
                End If

                Apollo.ApolloAPI.sx_Delete()

                If SessionState.AppState.IsValidated Then Call Apollo.ApolloAPI.sx_Pack()
                Call Apollo.ApolloAPI.sx_Close()

                ' iWhile is reset so that the check after the second call reflects only that call.
                iWhile = 0

                Call ModeRouting.ModeRouter.ApplyMode(NextCreditNumber, iWhile, GetString2(70))
                If iWhile = 3 Then
                    Call Apollo.ApolloAPI.sx_CloseAll()
                    Exit Function
                End If

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30080)))

                If Apollo.ApolloAPI.sx_Seek(sCodice_SC) = False Then
                    Call Apollo.ApolloAPI.sx_CloseAll()
                    MsgBox(GetString2(319980) & Formatting.AmountFormatter.NormalizeTextSafe(sCodice_SC) & GetString2(320054), MsgBoxStyle.Critical, GetString2(1720))
                    HasErrors = True
                    Exit Function
                End If

                Apollo.ApolloAPI.sx_Delete()

                If SessionState.AppState.IsValidated Then Call Apollo.ApolloAPI.sx_Pack()
                Call Apollo.ApolloAPI.sx_Close()

                Dim sDBFOpCam4 As String

                sDBFOpCam4 = GetString2(100)

                ' The block runs when the value equals one of three string-table entries. As
                ' assigned just above, it equals the second one.
                If sDBFOpCam4 = GetString2(58) Or sDBFOpCam4 = GetString2(100) _
                Or sDBFOpCam4 = GetString2(396) Then

                    Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonCreateText, False, False, False)

                    If Data.BatchRunner.UseTable2(GetString2(70), True) Then

                        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(46454)))

                        ' Deletes the run of records whose key field equals MA. The loop starts at
                        ' the first match and ends at end of file or at the first record that
                        ' differs.
                        If Apollo.ApolloAPI.sx_Seek(sCodice_MA) Then
                            While Apollo.ApolloAPI.sx_Eof = 0

                                Dim sKey_DATA0 As String = Apollo.ApolloAPI.sx_GetString(GetString2(489936)).Trim

                                If sKey_DATA0 <> "" And sCodice_MA = sKey_DATA0 Then
                                    Call Apollo.ApolloAPI.sx_Delete()
                                Else
                                    Exit While
                                End If
                                ' The loop skips forward after each delete, so consecutive matches
                                ' are handled one after another.
                                Call Apollo.ApolloAPI.sx_Skip(1)

                            End While
                            If SessionState.AppState.IsValidated Then Call Apollo.ApolloAPI.sx_Pack()
                        End If

                        Call Apollo.ApolloAPI.sx_Close()

                    End If

                End If

                ' When CacheMinutes is 4, a ledger record is posted with ClientNote and the MA
                ' key, leaving the other arguments empty or zero.
                If SessionState.AppState.CacheMinutes = 4 Then ClinicLedger.LedgerOperations.PostRecord(GetString2(97136), SessionState.AppState.ClientNote, sCodice_MA, "", "", "", 0, 0, 0, 0, 0, 0, 0)

                ' iNDoc was read from the MA record before it was deleted. When it is not blank,
                ' it keys a single deletion in another table.
                If iNDoc <> "" Then
                    If Data.BatchRunner.OpenReportExtraColumnXTable(GetString2(70), True) Then
                        If Apollo.ApolloAPI.sx_Seek(iNDoc) Then
                            Call Apollo.ApolloAPI.sx_Delete()
                            If SessionState.AppState.IsValidated Then Call Apollo.ApolloAPI.sx_Pack()
                        End If
                        Call Apollo.ApolloAPI.sx_Close()
                    End If
                End If

                ' AttachmentName is cleared before SaveDocument receives it together with the
                ' non-blank SearchText.
                If Trim(SearchText) <> "" Then
                    AttachmentName = ""
                    AmountTools.AppHelpers.SaveDocument(AttachmentName, SearchText)
                End If

                If SessionState.AppState.IsPaged Then
                    If Data.BatchRunner.RunQuaternaryOrderPass(GetString2(70), True) Then

                        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(92264)))
                        ' This table's key combines the MA key with ClientNote, so only the record
                        ' for this combination is removed.
                        Dim sKey_PA As String = sCodice_MA & SessionState.AppState.ClientNote

                        If Apollo.ApolloAPI.sx_Seek(sKey_PA) Then

                            Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryPageCursor)
                            Dim sNumDoc As String = Apollo.ApolloAPI.sx_GetString(GetString2(135376)).Trim
                            Dim sDataDoc As String = Apollo.ApolloAPI.sx_GetString(GetString2(135450)).Trim
                            Dim sDataDocFirst As String = Trim(mskDataDoc.Text)
                            Dim sCodContoFirst As String = Trim(mskConto.Text)

                            Call Apollo.ApolloAPI.sx_Delete()
                            If SessionState.AppState.IsValidated Then Call Apollo.ApolloAPI.sx_Pack()

                        End If

                        Call Apollo.ApolloAPI.sx_Close()

                    End If
                End If

                ' Balances are updated only when IsLocked is False. The list holds rows from all
                ' three key records, and the True argument is passed to UpdateAccountBalances.
                If Not IsLocked Then
                    Call DatabaseAccess.LedgerDatabase.UpdateAccountBalances(lstClassiContiDaSalvare, True)
                End If

                ' Closes any work area still open, whatever earlier branches ran.
                Call Apollo.ApolloAPI.sx_CloseAll()

                If sMsg <> "" Then
                    MsgBox(sMsg, MsgBoxStyle.Critical, GetString2(1720))
                Else
                    PostEntries = True
                End If

                ' The closing notice is shown under the same condition as the opening
                ' confirmation.
                If Not IsVatIncluded And bChiediConferma Then MsgBox(GetString2(108348), MsgBoxStyle.Information, GetString2(1720))

            End If

        End Function

    End Class
End Namespace
