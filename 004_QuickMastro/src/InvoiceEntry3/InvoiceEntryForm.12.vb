' Removes the stored document for AccountCode and its linked records across several Apollo tables,
' after the user confirms it. One method does all the work: it locates the header record, runs the
' date and mode checks, and reads the account lines before deleting the records. It then clears
' the linked index, key, buffer, counter and paging records according to form state and flags. It
' then calls the ledger balance update with the lines it read, posts a record when configured,
' handles the attachment, and resets the form. Each early exit closes the open work areas with
' sx_CloseAll before returning False.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports Data
Imports Formatting
Imports Calculations
Imports SessionState
Imports ModeRouting
Imports Connections
Imports DatabaseAccess
Imports ClinicLedger
Imports AmountTools
Imports ApolloFormatting
Namespace InvoiceEntry3
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only ever set to True here, on a refused date prompt, a failed remote date check or a failed
    ''' second seek; nothing in this method clears it, so callers must reset it themselves.
    ''' </summary>
    Public OperationCancelled As Boolean
    ''' <summary>
    ''' When True, the method runs non-interactively: it skips the confirmation, both date checks
    ''' and the final message and form reset.
    ''' </summary>
    Public CheckCose As Boolean
    ''' <summary>
    ''' Copy of AccountCode taken before any table work; the optional PostRecord call near the end
    ''' uses this copy rather than the live field.
    ''' </summary>
    Dim SavedAccountCode As String

    Public Function ImportEntries(Optional fChiediConferma As Boolean = True, Optional fCondroTuttiContatori As Boolean = False,
                            Optional fEliminatoLoutput As Boolean = False) As Boolean
        Dim result As Boolean = False
        Dim listaConti As List(Of classConti)
        Dim conto As classConti

        ' A read-only form returns False at once, with no message.
        If IsReadOnly Then Exit Function

        ' The prompt runs only when both conditions hold; Cancel returns False before any file is
        ' opened.
        If Not CheckCose And fChiediConferma Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(319890), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Exit Function
            End If
        End If

        listaConti = New List(Of classConti)
        conto = New classConti

        SavedAccountCode = AccountCode

        Dim fileAperto As Boolean
        ' If the accounts file cannot be opened, the whole body is skipped and the method returns
        ' False without any message.
        fileAperto = BatchRunner.OpenAccounts(StringTable.GetString2(70), True)

        If fileAperto Then
            ' CercoContro codice conto
            If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(AccountCode)) = 0 Then
                ApolloAPI.sx_CloseAll()
                MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) & AccountCode & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Function
            End If

            ' The date and buffer key are read now, while the header record is current, because
            ' that record is deleted further down.
            Dim sData As String = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
            Dim sChiaveBuffer As String = ApolloAPI.sx_GetString(StringTable.GetString2(320102)).Trim
            Dim esito As Integer = 0

            ' Rebuilds an eight-character stored date as day, month and year joined by the
            ' separator string, e.g. "01032024" becomes "01", "03", "2024" with the separator
            ' between each.
            Dim sDataFormattata As String = Mid(sData, 1, 2) & StringTable.GetString2(666) & Mid(sData, 3, 2) & StringTable.GetString2(666) & Mid(sData, 5, 4)
            If Not CheckCose Then
                DateChecks.CheckAgainstConfiguredDates(sDataFormattata, esito)
                ' A result of 3 prompts only when the form neither hides instead of closing nor
                ' has pending changes; in every other case control falls through to the remote
                ' code check.
                If esito = 3 And Not HideInsteadOfClose And Not HasPendingChanges Then
                    Select Case MsgBoxOverrides.MsgBox(StringTable.GetString2(489384) & AppState.CurrentDateTimeText & StringTable.GetString2(489526) & AppState.DisplayFooterText & StringTable.GetString2(59918) & AppState.PeriodEndText & StringTable.GetString2(489566), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                        Case MsgBoxResult.Yes
                            ' Continuo
                        Case MsgBoxResult.No
                            ApolloAPI.sx_CloseAll()
                            OperationCancelled = True
                            Exit Function
                    End Select
                Else
                    DateChecks.CheckRemoteCode(sDataFormattata, esito, DocumentType2)
                    If esito = 3 Then
                        ApolloAPI.sx_CloseAll()
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(489598), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        OperationCancelled = True
                        Exit Function
                    End If
                End If

            End If

            ' esito is reset so a leftover 3 from the date checks cannot trip the mode check; a 3
            ' here exits without a message and without setting OperationCancelled.
            esito = 0
            ModeRouter.ApplyMode(LastRecordIndex, esito, StringTable.GetString2(70))

            If esito = 3 Then
                ApolloAPI.sx_CloseAll()
                Exit Function
            End If


            ApolloAPI.sx_Select(BatchRunner.Setting144)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(AccountCode)) = 0 Then
                ApolloAPI.sx_CloseAll()
                MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) & AccountCode & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                OperationCancelled = True
                Exit Function
            End If


            ' The account lines come from the LastIndexThird work area. They must be collected
            ' before that area's record is deleted below.
            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

            Dim myline As String = ApolloAPI.sx_GetString(StringTable.GetString2(489920))
            conto = New classConti
            With conto
                ' Each line is fixed-width: characters 1-7 are the account code, 8-16 the encoded
                ' amount, and 17 the one-character sDareAvere flag.
                .sCodice = Mid(myline, 1, 7)
                .sDareAvere = Mid(myline, 17, 1)
                .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(myline, 8, 9)))
                ' A code of seven spaces marks an unused slot, so the list holds between zero and
                ' eleven entries.
                If .sCodice <> Space(7) Then listaConti.Add(conto)
            End With
            ' The ten further line fields are named by the base field name plus the digit 0 to 9.
            For i As Integer = 0 To 9
                myline = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(i)))
                conto = New classConti
                With conto
                    .sCodice = Mid(myline, 1, 7)
                    .sDareAvere = Mid(myline, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(myline, 8, 9)))
                    If .sCodice <> Space(7) Then listaConti.Add(conto)
                End With
            Next
            ' The LastIndexThird record is deleted first, then the Setting144 record. Each is
            ' packed only when AppState.IsValidated is set.
            ApolloAPI.sx_Delete()
            If AppState.IsValidated Then ApolloAPI.sx_Pack()
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.Setting144)
            ApolloAPI.sx_Delete()
            If AppState.IsValidated Then ApolloAPI.sx_Pack()
            ApolloAPI.sx_Close()

            Dim sCee As String = UCase(CeeMask.Text)
            ' Only the three listed CeeMask values trigger the process run and the cleanup of the
            ' account index.
            If sCee = StringTable.GetString2(58) Or sCee = StringTable.GetString2(100) Or sCee = StringTable.GetString2(396) Then
                LicenseVerifier.RunProcess(AppState.ButtonCreateText, False, False, False)

                If BatchRunner.OpenAccountIndex(StringTable.GetString2(70), True) Then

                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                    Dim sChiave As String = AmountFormatter.FormatNumberText(AccountCode)

                    If ApolloAPI.sx_Seek(sChiave) Then
                        ' Deletes the run of consecutive index records whose trimmed key equals
                        ' the account key, and stops at the first blank or different key.
                        Do Until ApolloAPI.sx_Eof()
                            Dim codconto As String = ApolloAPI.sx_GetString(StringTable.GetString2(489936)).Trim
                            If codconto <> "" And sChiave = codconto Then
                                ApolloAPI.sx_Delete()
                            Else
                                Exit Do
                            End If
                            ApolloAPI.sx_Skip(1)
                        Loop
                        If AppState.IsValidated Then ApolloAPI.sx_Pack()
                    End If
                    ApolloAPI.sx_Close()
                End If
            End If

            If ActionType = StringTable.GetString2(64) Then
                If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then

                    Dim sChiavePdf As String = AppState.ClientNote & AmountFormatter.FormatNumberText(AccountCode) & KeySuffix
                    ' Seeks again from the top after each delete, and ends only when no record
                    ' with the combined ClientNote, account and KeySuffix key is found.
                    Do
                        ApolloAPI.sx_GoTop()
                        If ApolloAPI.sx_Seek(sChiavePdf) Then
                            ApolloAPI.sx_Delete()
                            If AppState.IsValidated Then ApolloAPI.sx_Pack()
                        Else
                            Exit Do
                        End If

                    Loop

                    ApolloAPI.sx_Close()
                End If

            End If
            ' An empty buffer key means there is no extra-column record to remove. Otherwise at
            ' most one matching record is deleted.
            If sChiaveBuffer <> "" Then
                If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then

                    Dim trovato As Boolean = ApolloAPI.sx_Seek(sChiaveBuffer)
                    If trovato Then
                        ApolloAPI.sx_Delete()
                        If AppState.IsValidated Then ApolloAPI.sx_Pack()
                    End If
                    ApolloAPI.sx_Close()
                End If
            End If

            If fCondroTuttiContatori Then
                Dim sTipoDoc As String = Trim(txtTypeDoc.Text)
                Dim sPrefisso As String = StringTable.GetString2(16796)
                If sTipoDoc = StringTable.GetString2(132836) Then
                    sPrefisso = StringTable.GetString2(16802)
                End If
                If sTipoDoc = StringTable.GetString2(132846) Then
                    sPrefisso = StringTable.GetString2(46092)
                End If
                If sTipoDoc = StringTable.GetString2(132856) Then
                    sPrefisso = StringTable.GetString2(44972)
                End If
                Dim sNumeroDoc As String = sPrefisso & Trim(mskNumFT.Text)
                BatchRunner.OpenFileWithRetry(StringTable.GetString2(70))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                Dim sQuery As String = StringTable.GetString2(510508) & AmountFormatter.FormatNumberText(AccountCode) & StringTable.GetString2(1978)
                Dim sRisultato As String = ApolloAPI.sx_Query(sQuery)
                Dim sNumRecord As String = ApolloAPI.sx_QueryRecCount()
                ' The count check guards the Do...Loop Until, whose body runs at least once. Each
                ' queried record has the field overwritten with a 1024-byte buffer built from an
                ' empty string.
                If sNumRecord > 0 Then
                    Do
                        ApolloAPI.sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Skip(1)
                    Loop Until ApolloAPI.sx_Eof()
                End If
                ApolloAPI.sx_Close()
            End If

            ' Paged setups also keep movement records keyed by account code followed by
            ' ClientNote, and the loop below walks them.
            If AppState.IsPaged Then
                If BatchRunner.RunQuaternaryOrderPass(StringTable.GetString2(70), True) Then
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
                    Dim sChiaveMov As String = AmountFormatter.FormatNumberText(AccountCode) & AppState.ClientNote
                    If ApolloAPI.sx_Seek(sChiaveMov) Then
                        Do
                            ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
                            If ApolloAPI.sx_Eof() Then Exit Do
                            Dim sCodice As String = ApolloAPI.sx_GetString(StringTable.GetString2(489956)).Trim
                            Dim sSuffisso As String = ApolloAPI.sx_GetString(StringTable.GetString2(135506)).Trim
                            Dim sCampo1 As String = ApolloAPI.sx_GetString(StringTable.GetString2(135376)).Trim
                            Dim sCampo2 As String = ApolloAPI.sx_GetString(StringTable.GetString2(135450)).Trim
                            Dim sDataDoc As String = Trim(mskDataDoc.Text)
                            Dim sConto As String = Trim(mskConto.Text)
                            ' The walk stops at end of file, at a blank code, or where code plus
                            ' suffix no longer equals the seek key.
                            If sCodice = "" Or sCodice & sSuffisso <> sChiaveMov Then Exit Do
                            ' With fEliminatoLoutput set, the matching records are only walked
                            ' past and none are deleted.
                            If Not fEliminatoLoutput Then
                                ApolloAPI.sx_Delete()
                                If AppState.IsValidated Then ApolloAPI.sx_Pack()
                            End If
                            ApolloAPI.sx_Skip(1)
                        Loop
                    End If
                    ApolloAPI.sx_Close()
                End If
            End If

            ' The balance update runs only for documents already saved, and uses the lines
            ' collected before the deletions.
            If Not IsNewDocument Then
                LedgerDatabase.UpdateAccountBalances(listaConti, True)
            End If

            ' When CacheMinutes is 4, PostRecord is called with ClientNote and the saved account
            ' code; every numeric argument is zero.
            If AppState.CacheMinutes = 4 Then
                LedgerOperations.PostRecord(StringTable.GetString2(97136), AppState.ClientNote, AmountFormatter.FormatNumberText(SavedAccountCode), "", "", "", 0, 0, 0, 0, 0, 0, 0)
            End If

            ' AttachmentName2 is emptied before the call, so SaveDocument receives an empty first
            ' argument alongside AttachmentName.
            If Trim(AttachmentName) <> "" Then
                AttachmentName2 = ""
                AppHelpers.SaveDocument(AttachmentName2, AttachmentName)
            End If

            ApolloAPI.sx_CloseAll()
            result = True

            ' The success message and ResetForm run only in interactive mode, after all work areas
            ' are closed.
            If Not CheckCose And fChiediConferma Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
                ResetForm()
            End If

        End If

        ' Returns True only after the full sequence completes; every Exit Function path leaves the
        ' default False.
        Return result
    End Function

End Class
End Namespace
