' Deletes a stored entry, identified by the three strings in Keys, from each table that holds a
' piece of it, and returns True only when the whole sequence reaches its end. It first clears a
' local record and any file that record names. It then reads the three keyed records, collecting
' every non-blank account line into lstConti before deleting each record. Positions read from the
' first two records feed ModeRouter.ApplyMode, which runs before the matching rows in the
' Setting144 area are sought and deleted. Journal rows, a linked item, attachments and a paged
' destination row follow, and the collected lines finally go to
' LedgerDatabase.UpdateAccountBalances.
Imports AmountTools
Imports Apollo.ApolloAPI
Imports Calculations
Imports ClinicLedger
Imports Connections
Imports Data
Imports DatabaseAccess
Imports Formatting
Imports ModeRouting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Invoicing5
Partial Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' Every early exit returns False, and each one calls sx_Close or sx_CloseAll before leaving.
    ''' Passing False for showMessages suppresses the opening confirmation, the date checks and the
    ''' closing notice, but the error boxes for missing records and the continue prompt for the
    ''' local record still appear.
    ''' </summary>
    Public Function ImportEntries(Optional ByVal showMessages As Boolean = True) As Boolean

        ' Gathers one classConti for each non-blank account line in the three keyed records; the
        ' list reaches UpdateAccountBalances only if every deletion step below completes.
        Dim lstConti As New List(Of classConti)
        Dim el As New classConti

        ImportEntries = False

        ' A locked form refuses the operation before any prompt is shown or any table is touched.
        If _isLocked Then
            Exit Function
        End If

        If Not AllowAttachments And showMessages Then
            ' DefaultButton2 makes Cancel the default, so pressing Enter abandons the operation.
            If MsgBox(StringTable.GetString2(319890), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Exit Function
            End If
        End If

        ' Keys must hold at least three entries. The first identifies the main record and also
        ' keys the local, Setting144, journal and paged lookups, while the second and third locate
        ' the companion records.
        Dim firstKey As String = Keys(0)
        Dim secondKey As String = Keys(1)
        Dim thirdKey As String = Keys(2)

        Dim causaleAmmortamento As String
        Dim ricodificaKcd As String


        'leggo in locale e se è presente ammortamento lo elimino
        If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) Then
            causaleAmmortamento = ""
            sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
            Dim causaleBUORINV As String = ""
            ' Here sx_Seek is used as a truth value; further down its result is compared with 0,
            ' where 0 means the key was not found.
            If sx_Seek(firstKey) Then
                causaleBUORINV = Trim$(sx_GetString(StringTable.GetString2(113260)))
                Dim quota As String = Trim$(sx_GetString(StringTable.GetString2(490636)))
                causaleAmmortamento = Trim$(sx_GetString(StringTable.GetString2(113424)))

                ' A non-empty value in this field blocks the plain deletion and the record is
                ' kept. Only with AbortOnFailure set can the user choose to continue; otherwise
                ' the whole operation stops here.
                If causaleAmmortamento <> "" Then
                    If AbortOnFailure Then
                        ' When the user continues, the path is replaced by a string-table value,
                        ' so the File.Exists check below tests that value instead of the record's
                        ' own file name.
                        causaleBUORINV = StringTable.GetString2(502146)
                        If MsgBox(StringTable.GetString2(502194), MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            sx_Close()
                            ImportEntries = False
                            Exit Function
                        End If
                    Else
                        sx_Close()
                        MsgBox(StringTable.GetString2(502386), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        ImportEntries = False
                        Exit Function
                    End If

                Else
                    ' A file name with a positive numeric quota becomes a full path:
                    ' ShipToAddress, a string-table piece, the quota, another piece, then the
                    ' name. With a blank or zero quota, Val gives 0 and the name is used
                    ' unchanged.
                    If causaleBUORINV <> "" And (Val(quota) > 0) Then
                        causaleBUORINV = AppState.ShipToAddress & StringTable.GetString2(113250) & quota & StringTable.GetString2(37208) & causaleBUORINV
                    End If
                    ' Deletion only marks the record; sx_Pack, run only when AppState.IsValidated,
                    ' physically removes marked records.
                    sx_Delete()

                    If AppState.IsValidated Then
                        sx_Pack()
                    End If
                End If 'causaleammortamento<>""
            End If

            sx_Close()

            ' A failure to remove the file is reported but does not stop the function, and an
            ' empty path simply fails the Exists test.
            If System.IO.File.Exists(causaleBUORINV) Then
                Try
                    Kill(causaleBUORINV)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                End Try
            End If

        End If 'effettua fisco

        Dim strRet As String = ""


        'verifico se c'è commessa da cancellare

        If BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
            ' A missing main record ends the function with False, but unlike the later
            ' missing-record branches it leaves HasFailed unchanged.
            If sx_Seek(firstKey) = 0 Then
                sx_CloseAll()
                MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(firstKey) & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Function
            Else
                Dim ritenutaEnasarco As String = sx_GetString(StringTable.GetString2(134882))
                Dim commessa As String = sx_GetString(StringTable.GetString2(320102)).Trim
                Dim pos As Integer = sx_GetInteger(StringTable.GetString2(490636))
                ' The stored position plus HeaderRowHeight is the sequence handed to the first
                ' ModeRouter.ApplyMode call further down.
                FirstSequence = pos + AppState.HeaderRowHeight

                Dim stato As Integer = 0
                ' Splits the stored text into characters 1-2, 3-4 and 5-8, joined by the same
                ' string-table separator, so '12345678' becomes '12', separator, '34', separator,
                ' '5678'.
                Dim data As String = Mid(ritenutaEnasarco, 1, 2) & StringTable.GetString2(666) & Mid(ritenutaEnasarco, 3, 2) & StringTable.GetString2(666) & Mid(ritenutaEnasarco, 5, 4)


                If Not AllowAttachments And showMessages Then
                    ' The check fills stato, and 3 marks a conflict the user may override.
                    ' CheckRemoteCode runs only when this first check did not return 3, so an
                    ' overridden conflict skips the remote check.
                    DateChecks.CheckAgainstConfiguredDates(data, stato)
                    If stato = 3 Then
                        If MsgBox(StringTable.GetString2(489384) & AppState.CurrentDateTimeText & StringTable.GetString2(489526) & AppState.DisplayFooterText & StringTable.GetString2(59918) & AppState.CurrencyCode & StringTable.GetString2(489566), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            sx_CloseAll()
                            HasFailed = True
                            Exit Function
                        End If
                    Else
                        DateChecks.CheckRemoteCode(data, stato, CurrentUser)
                        If stato = 3 Then
                            sx_CloseAll()
                            MsgBox(StringTable.GetString2(489598), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            HasFailed = True
                            Exit Function
                        End If
                    End If
                End If

                sx_Select(BatchRunner.LastIndexThird)
                ' Each account field is fixed-width: the code in characters 1-7, a nine-character
                ' amount in 8-16 decoded by AmountFormatter before Val, and sDareAvere in
                ' character 17.
                Dim rowText As String = sx_GetString(StringTable.GetString2(489920))
                Dim pos2 As Integer
                el = New classConti
                With el
                    .sCodice = Mid(rowText, 1, 7)
                    .sDareAvere = Mid(rowText, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(rowText, 8, 9)))
                End With
                ' A code of exactly seven spaces marks an unused slot and adds nothing to
                ' lstConti.
                If el.sCodice <> Space(7) Then
                    lstConti.Add(el)
                End If
                ' Ten numbered fields follow, named by the prefix plus 0 to 9. Trim$ is needed
                ' because Str puts a leading space before positive numbers, so Str(3) is ' 3'.
                For i As Integer = 0 To 9
                    rowText = sx_GetString(StringTable.GetString2(113250) & Trim$(Str(i)))
                    el = New classConti
                    With el
                        .sCodice = Mid(rowText, 1, 7)
                        .sDareAvere = Mid(rowText, 17, 1)
                        .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(rowText, 8, 9)))
                    End With
                    If el.sCodice <> Space(7) Then
                        lstConti.Add(el)
                    End If
                Next
                ' The area is selected again before deleting so the delete applies to the main
                ' record just read.
                sx_Select(BatchRunner.LastIndexThird)
                sx_Delete()

                'CANCELLO LE SCADENZE
                If sx_Seek(secondKey) = 0 Then
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(secondKey) & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    HasFailed = True
                    Exit Function
                End If
                ' The second record is sought in the area still selected; its position plus
                ' HeaderRowHeight becomes PurchaseRegisterIndex for the second ApplyMode call.
                pos2 = sx_GetInteger(StringTable.GetString2(490636))
                PurchaseRegisterIndex = pos2 + AppState.HeaderRowHeight
                rowText = sx_GetString(StringTable.GetString2(489920))
                el = New classConti
                With el
                    .sCodice = Mid(rowText, 1, 7)
                    .sDareAvere = Mid(rowText, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(rowText, 8, 9)))
                End With
                If el.sCodice <> Space(7) Then lstConti.Add(el)
                For i As Integer = 0 To 9
                    rowText = sx_GetString(StringTable.GetString2(113250) & Trim$(Str(i)))
                    el = New classConti
                    With el
                        .sCodice = Mid(rowText, 1, 7)
                        .sDareAvere = Mid(rowText, 17, 1)
                        .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(rowText, 8, 9)))
                    End With
                    If el.sCodice <> Space(7) Then lstConti.Add(el)
                Next
                sx_Delete()


                'CANCELLO LE CEDAC

                If sx_Seek(thirdKey) = 0 Then
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(thirdKey) & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    HasFailed = True
                    Exit Function
                End If
                ' The third record contributes only its ten numbered fields; its main account
                ' field is not read.
                For i As Integer = 0 To 9
                    rowText = sx_GetString(StringTable.GetString2(113250) & Trim$(Str(i)))
                    el = New classConti
                    With el
                        .sCodice = Mid(rowText, 1, 7)
                        .sDareAvere = Mid(rowText, 17, 1)
                        .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(rowText, 8, 9)))
                    End With
                    If el.sCodice <> Space(7) Then lstConti.Add(el)
                Next
                sx_Delete()

                If AppState.IsValidated Then
                    sx_Pack()
                End If

                sx_Close()

                ' stato is reset to 0 so a value left by the date checks cannot trigger this exit.
                ' A 3 from ApplyMode ends the function with no message and no HasFailed, after the
                ' three records are deleted and before balances are updated.
                stato = 0
                ModeRouter.ApplyMode(FirstSequence, stato, StringTable.GetString2(70))
                If stato = 3 Then
                    sx_CloseAll()
                    Exit Function
                End If
                ' The Setting144 area is searched by firstKey under the tag order set here, and a
                ' missing record fails the function.
                sx_Select(BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                If sx_Seek(firstKey) = 0 Then
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(firstKey) & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    HasFailed = True
                    Exit Function
                End If
                sx_Delete()

                If AppState.IsValidated Then
                    sx_Pack()
                End If

                sx_Close()

                stato = 0
                ' The same steps repeat for the second key, driven by PurchaseRegisterIndex.
                ModeRouter.ApplyMode(PurchaseRegisterIndex, stato, StringTable.GetString2(70))
                If stato = 3 Then
                    sx_CloseAll()
                    Exit Function
                End If
                sx_Select(BatchRunner.Setting144)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                If sx_Seek(secondKey) = 0 Then
                    sx_CloseAll()
                    MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(secondKey) & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    HasFailed = True
                    Exit Function
                End If
                sx_Delete()

                If AppState.IsValidated Then
                    sx_Pack()
                End If

                sx_Close()

                ricodificaKcd = StringTable.GetString2(100)
                If ricodificaKcd = StringTable.GetString2(58) Or ricodificaKcd = StringTable.GetString2(100) Or ricodificaKcd = StringTable.GetString2(396) Then
                    LicenseVerifier.RunProcess(AppState.ButtonCreateText, False, False, False)
                    If BatchRunner.OpenJournalArchive(StringTable.GetString2(70), True) Then
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                        Dim strCodice As String = firstKey
                        If sx_Seek(strCodice) Then
                            ' Deletes consecutive index entries whose field equals the key. The
                            ' loop stops at end of file or at the first blank or different value,
                            ' relying on the index order to keep matching rows together.
                            Do While sx_Eof() = 0
                                Dim trovato As String = sx_GetString(StringTable.GetString2(489936)).Trim
                                If trovato <> "" And strCodice = trovato Then
                                    sx_Delete()
                                Else
                                    Exit Do
                                End If
                                sx_Skip(1)
                            Loop
                            If AppState.IsValidated Then
                                sx_Pack()
                            End If
                        End If

                        sx_Close()
                    End If

                End If

                ' When CacheMinutes is 4, a ledger record referencing the formatted first key is
                ' posted with every numeric argument zero.
                If AppState.CacheMinutes = 4 Then LedgerOperations.PostRecord(StringTable.GetString2(97136), AppState.ClientNote, AmountFormatter.FormatNumberText(firstKey), "", "", "", 0, 0, 0, 0, 0, 0, 0)


                'vedo se c'è articolo da cancellare
                If commessa <> "" Then
                    If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
                        ' Only the first record matching the item code is deleted; a missing one
                        ' is passed over without a message.
                        If sx_Seek(commessa) Then
                            sx_Delete()
                            If AppState.IsValidated Then
                                sx_Pack()
                            End If

                        End If
                        sx_Close()
                    End If
                End If


                'verifico se ci sono allegati
                If Trim$(PreviousAttachmentPath) <> "" Then
                    ' AttachmentPath is cleared first, so SaveDocument receives an empty current
                    ' path together with the previous one.
                    AttachmentPath = ""
                    AppHelpers.SaveDocument(AttachmentPath, PreviousAttachmentPath)
                End If

                If AppState.IsPaged Then
                    If BatchRunner.RunQuaternaryOrderPass(StringTable.GetString2(70), True) Then
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
                        ' The paged lookup key is the first key concatenated with
                        ' AppState.ClientNote.
                        rowText = firstKey & AppState.ClientNote
                        If sx_Seek(rowText) Then 'leggo destinazione
                            sx_Select(BatchRunner.QuaternaryPageCursor)
                            Dim codartCont As String = sx_GetString(StringTable.GetString2(135376)).Trim
                            Dim codartIva As String = sx_GetString(StringTable.GetString2(135450)).Trim


                            Dim datdoc As String = Trim$(mskDataDoc.Text)
                            Dim numconto As String = Trim$(mskConto.Text)


                            sx_Delete() 'solo la prima riga!!!!!!
                            If AppState.IsValidated Then
                                sx_Pack()
                            End If
                        End If
                        sx_Close()
                    End If
                End If


            End If

            If Not IsProcessing Then
                ' Every account line gathered from the three deleted records goes in one call,
                ' which is skipped while IsProcessing is set.
                LedgerDatabase.UpdateAccountBalances(lstConti, True)  'AGGIORNO LO STORICO
            End If

            sx_CloseAll()

            If strRet <> "" Then
                MsgBox(strRet, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Else
                ' The result becomes True only here, after every step above has completed.
                ImportEntries = True
            End If

            If Not AllowAttachments And showMessages Then
                ' The closing notice uses the same condition as the opening confirmation, so runs
                ' that are silent or have attachments enabled show neither.
                MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        End If

    End Function

End Class
End Namespace
