' Removes a saved invoice's accounting records and reports whether it finished, returning False on
' every early exit. PostEntries uses three keys taken from ItemCodes and calls sx_Delete on the
' matching records across several tables in a fixed sequence. While it removes the entry records,
' it collects their account lines into a list. That list goes to
' LedgerDatabase.UpdateAccountBalances at the end, after the other tables have been processed.
' Many steps need the sx_ table opened, ordered and sought before they read or delete, and must
' close it before the next table opens.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports DatabaseAccess
Imports Data
Imports AmountTools
Imports ClinicLedger
Imports Formatting
Imports Connections
Imports Calculations
Imports ModeRouting
Imports SessionState

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
    Inherits Form
    Public Function PostEntries(Optional showMessages As Boolean = True) As Boolean
        ' Collects account lines from all three entry records: up to one header line plus ten rows
        ' for the first two keys, and ten rows for the third key, so 32 at most. It is handed to
        ' UpdateAccountBalances at the end.
        Dim m_oContiPresenti As New List(Of classConti)
        Dim Conti As New classConti

        ' Every Exit Function below returns this False unless the final branch sets True.
        PostEntries = False
        ' In read-only mode nothing is opened or deleted.
        If _readOnlyMode Then
            Exit Function
        End If
        ' The confirmation is asked only when saving is disabled and messages are allowed; Cancel
        ' stops before any table is touched.
        If Not IsSaveEnabled And showMessages Then
            If MsgBox(StringTable.GetString2(319890), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbCancel Then
                Exit Function
            End If
        End If
        ' The three keys are reused, in this order, as seek keys in the entry table and the
        ' Setting144 area, so ItemCodes must hold at least three entries.
        Dim sFiltroOrdine As String = ItemCodes(0)
        Dim sFiltroPrimanotaC As String = ItemCodes(1)
        Dim sFiltroRitenute As String = ItemCodes(2)
        Dim sMsg As String
        ' A zero result skips this whole block and processing continues with the entry table.
        If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) <> 0 Then
            Dim sCausale As String
            sCausale = ""
            sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
            Dim sDB As String
            sDB = ""
            ' If the key is not found, nothing is deleted here and sDB stays empty, so the file
            ' check below finds nothing.
            If sx_Seek(sFiltroOrdine) Then
                sDB = Trim(sx_GetString(StringTable.GetString2(113260)))
                Dim sCG As String = Trim(sx_GetString(StringTable.GetString2(490636)))
                sCausale = Trim(sx_GetString(StringTable.GetString2(113424)))
                ' A non-empty value in this field blocks the removal entirely; the table is closed
                ' before the message so it is not left open.
                If sCausale <> "" Then
                    sx_Close()
                    MsgBox(StringTable.GetString2(498296), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    PostEntries = False

                    Exit Function
                End If
                ' The full path is built only when a name was read and the numeric field is
                ' positive: Val("12") gives 12 and builds a path, while Val("") gives 0 and leaves
                ' sDB as the bare name.
                If sDB <> "" And Val(sCG) > 0 Then
                    sDB = AppState.ShipToAddress & StringTable.GetString2(113250) & sCG & StringTable.GetString2(37208) & sDB
                End If
                sx_Delete()
                ' Packing runs only when AppState.IsValidated is set; otherwise the deleted record
                ' stays in the file until a later pack.
                If AppState.IsValidated Then
                    sx_Pack()
                End If
            End If
            sx_Close()
            ' The table is closed before this, and a failed Kill only shows the error text without
            ' stopping the removal.
            If System.IO.File.Exists(sDB) Then
                Try
                    Kill(sDB)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                End Try
            End If
        End If

        sMsg = ""
        ' If this table cannot be opened, the function ends here and returns False without any
        ' message.
        If BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
            If sx_Seek(sFiltroOrdine) = 0 Then
                sx_CloseAll()
                MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(sFiltroOrdine) & StringTable.GetString2(320054), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Function
            End If
            Dim sDataRegNew As String = sx_GetString(StringTable.GetString2(134882))
            Dim sDataDocNew As String = sx_GetString(StringTable.GetString2(320102)).Trim()
            Dim iProgrNew As Integer = sx_GetInteger(StringTable.GetString2(490636))
            ' The progressive read from the order record is offset by HeaderRowHeight, so a stored
            ' 41 becomes 41 plus that value.
            ProgressiveNumber = iProgrNew + AppState.HeaderRowHeight
            Dim iFlagCorr As Integer = 0
            Dim sDataRegTest As String
            ' Splits the first eight characters into 2, 2 and 4 character parts joined by the same
            ' separator, so "12345678" becomes "12", separator, "34", separator, "5678".
            sDataRegTest = Mid$(sDataRegNew, 1, 2) & StringTable.GetString2(666) & Mid$(sDataRegNew, 3, 2) & StringTable.GetString2(666) & Mid$(sDataRegNew, 5, 4)
            If Not IsSaveEnabled And showMessages Then
                DateChecks.CheckAgainstConfiguredDates(sDataRegTest, iFlagCorr)
                ' Flag 3 asks the user only when neither AllowOverwrite nor SkipValidation2 is
                ' set; answering No marks HasFailed and stops.
                If iFlagCorr = 3 And Not AllowOverwrite And Not SkipValidation2 Then
                    If MsgBox(StringTable.GetString2(489384) & AppState.CurrentDateTimeText & StringTable.GetString2(489526) & AppState.DisplayFooterText & StringTable.GetString2(59918) & AppState.RegistrationLimitText & StringTable.GetString2(489566), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbNo Then
                        sx_CloseAll()
                        HasFailed = True
                        Exit Function
                    End If
                Else
                    ' This Else pairs with the flag-3 test, so the remote check runs whenever that
                    ' prompt was not shown, and its own flag 3 is a hard stop.
                    DateChecks.CheckRemoteCode(sDataRegTest, iFlagCorr, DocumentType)
                    If iFlagCorr = 3 Then
                        sx_CloseAll()
                        MsgBox(StringTable.GetString2(489598), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        HasFailed = True
                        Exit Function
                    End If
                End If
            End If

            ' partita primanota
            sx_Select(BatchRunner.LastIndexThird)
            ' Each line packs an account code in characters 1 to 7, a nine-character encoded
            ' amount in 8 to 16 and a debit/credit mark in 17; an all-blank code means an empty
            ' slot and is skipped.
            Dim sRecordPrimanota As String = sx_GetString(StringTable.GetString2(489920))
            Conti = New classConti
            With Conti
                .sCodice = Mid(sRecordPrimanota, 1, 7)
                .sDareAvere = Mid(sRecordPrimanota, 17, 1)
                .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sRecordPrimanota, 8, 9)))
                If .sCodice <> Space(7) Then
                    m_oContiPresenti.Add(Conti)
                End If
            End With

            ' righe
            For i As Integer = 0 To 9
                ' Row field names end in the digit i; Trim is needed because Str adds a leading
                ' space for non-negative numbers, so Str(3) is " 3".
                sRecordPrimanota = sx_GetString(StringTable.GetString2(113250) & Trim(Str(i)))
                Conti = New classConti
                With Conti
                    .sCodice = Mid(sRecordPrimanota, 1, 7)
                    .sDareAvere = Mid(sRecordPrimanota, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sRecordPrimanota, 8, 9)))
                    If .sCodice <> Space(7) Then
                        m_oContiPresenti.Add(Conti)
                    End If
                End With
            Next
            sx_Select(BatchRunner.LastIndexThird)
            sx_Delete()

            ' The same table is sought again with the second key; its progressive replaces
            ' ProgressiveNumber, so ApplyMode below uses this value, not the order's.
            If sx_Seek(sFiltroPrimanotaC) = 0 Then
                sx_CloseAll()
                MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(sFiltroPrimanotaC) & StringTable.GetString2(320054), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Function
            End If
            Dim iProgrCor As Integer = sx_GetInteger(StringTable.GetString2(490636))
            ProgressiveNumber = iProgrCor + AppState.HeaderRowHeight
            ' partita primanota

            sRecordPrimanota = sx_GetString(StringTable.GetString2(489920))
            Conti = New classConti
            With Conti
                .sCodice = Mid(sRecordPrimanota, 1, 7)
                .sDareAvere = Mid(sRecordPrimanota, 17, 1)
                .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sRecordPrimanota, 8, 9)))
                If .sCodice <> Space(7) Then
                    m_oContiPresenti.Add(Conti)
                End If
            End With

            ' righe
            For i As Integer = 0 To 9
                sRecordPrimanota = sx_GetString(StringTable.GetString2(113250) & Trim(Str(i)))
                Conti = New classConti
                With Conti
                    .sCodice = Mid(sRecordPrimanota, 1, 7)
                    .sDareAvere = Mid(sRecordPrimanota, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sRecordPrimanota, 8, 9)))
                    If .sCodice <> Space(7) Then
                        m_oContiPresenti.Add(Conti)
                    End If
                End With
            Next
            sx_Delete()

            ' The third key's record gives only its ten rows; no header field is read for it.
            If sx_Seek(sFiltroRitenute) = 0 Then
                sx_CloseAll()
                MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(sFiltroRitenute) & StringTable.GetString2(320054), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Function
            End If
            ' righe
            For i As Integer = 0 To 9
                sRecordPrimanota = sx_GetString(StringTable.GetString2(113250) & Trim(Str(i)))
                Conti = New classConti
                With Conti
                    .sCodice = Mid(sRecordPrimanota, 1, 7)
                    .sDareAvere = Mid(sRecordPrimanota, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(sRecordPrimanota, 8, 9)))
                    If .sCodice <> Space(7) Then
                        m_oContiPresenti.Add(Conti)
                    End If
                End With
            Next
            sx_Delete()
            ' One pack covers all three deletions in this table.
            If AppState.IsValidated Then
                sx_Pack()
            End If

            sx_Close()

            ' The flag is reset before ApplyMode. If ApplyMode returns 3, the function stops
            ' quietly, but the three entry records are already deleted by then.
            iFlagCorr = 0
            ModeRouter.ApplyMode(ProgressiveNumber, iFlagCorr, StringTable.GetString2(70))
            If iFlagCorr = 3 Then
                sx_CloseAll()
                Exit Function
            End If

            ' The same three keys must all exist under this area's order; any missing one sets
            ' HasFailed and stops, leaving earlier deletions in place.
            sx_Select(BatchRunner.Setting144)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            If sx_Seek(sFiltroOrdine) = 0 Then
                sx_CloseAll()
                MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(sFiltroOrdine) & StringTable.GetString2(320054), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                HasFailed = True
                Exit Function
            End If
            sx_Delete()
            If sx_Seek(sFiltroPrimanotaC) = 0 Then
                sx_CloseAll()
                MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(sFiltroPrimanotaC) & StringTable.GetString2(320054), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                HasFailed = True
                Exit Function
            End If
            sx_Delete()
            If sx_Seek(sFiltroRitenute) = 0 Then
                sx_CloseAll()
                MsgBox(StringTable.GetString2(319980) & AmountFormatter.NormalizeTextSafe(sFiltroRitenute) & StringTable.GetString2(320054), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                HasFailed = True
                Exit Function
            End If
            sx_Delete()
            If AppState.IsValidated Then
                sx_Pack()
            End If
            sx_Close()

            Dim sVersione As String = StringTable.GetString2(396)
            If sVersione = StringTable.GetString2(58) Or sVersione = StringTable.GetString2(100) Or sVersione = StringTable.GetString2(396) Then
                LicenseVerifier.RunProcess(AppState.ButtonCreateText, False, False, False)
                If BatchRunner.OpenLinkTable(StringTable.GetString2(70), True) Then
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                    Dim sChiave As String = sFiltroOrdine
                    If sx_Seek(sChiave) Then
                        ' Walks forward from the first match and deletes consecutive records whose
                        ' trimmed reference equals the order key. It stops at end of file or at
                        ' the first blank or different reference.
                        Do Until sx_Eof() <> 0
                            Dim sRif As String = sx_GetString(StringTable.GetString2(489936)).Trim()
                            If sRif <> "" And sChiave = sRif Then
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

            ' Only when CacheMinutes is 4 is a ledger record posted, using the formatted second
            ' key and the client note, with all numeric arguments zero.
            If AppState.CacheMinutes = 4 Then
                LedgerOperations.PostRecord(StringTable.GetString2(97136), AppState.ClientNote, AmountFormatter.FormatNumberText(sFiltroPrimanotaC), "", "", "", 0, 0, 0, 0, 0, 0, 0)
            End If
            ' An empty document value skips this lookup, so no record is sought with a blank key.
            If sDataDocNew <> "" Then
                If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
                    If sx_Seek(sDataDocNew) Then
                        sx_Delete()
                        If AppState.IsValidated Then
                            sx_Pack()
                        End If
                    End If
                    sx_Close()
                End If
            End If

            ' _attachmentPath is cleared before the call, so SaveDocument starts from an empty
            ' path for a non-blank attachment name.
            If Trim(AttachmentName) <> "" Then
                _attachmentPath = ""
                AppHelpers.SaveDocument(_attachmentPath, AttachmentName)
            End If

            If AppState.IsPaged Then
                If BatchRunner.RunQuaternaryOrderPass(StringTable.GetString2(70), True) Then
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
                    ' In paged mode the lookup key is the order key with the client note appended.
                    Dim sChiaveRit As String = sFiltroOrdine & AppState.ClientNote
                    If sx_Seek(sChiaveRit) Then
                        sx_Select(BatchRunner.QuaternaryPageCursor)
                        sx_Delete()
                        If AppState.IsValidated Then
                            sx_Pack()
                        End If
                    End If
                    sx_Close()
                End If
            End If

            If Not SkipLedgerPrint Then
                ' Balances are recalculated from the collected account lines unless
                ' SkipLedgerPrint is set; the True argument is passed through unchanged.
                LedgerDatabase.UpdateAccountBalances(m_oContiPresenti, True)
            End If
            sx_CloseAll()
            If sMsg <> "" Then
                MsgBox(sMsg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Else
                PostEntries = True
            End If
            ' The closing notice follows the same condition as the opening confirmation, so silent
            ' calls and save-enabled forms get no message.
            If Not IsSaveEnabled And showMessages Then
                MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If

        End If
    End Function
End Class
End Namespace
