' Removes a stored sales document and its linked records from the tables opened through
' BatchRunner. RunImport first drops a linked record and its file, then reads the header, due-date
' and detail records by their three keys. While reading, it gathers their account lines into a
' list and deletes each record. It then updates the numbering through ModeRouter, deletes matching
' rows in further tables and, outside edit mode, passes the gathered lines to
' LedgerDatabase.UpdateAccountBalances. Every early exit returns False, and several of them also
' set HasDeferredRates.
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Data
Imports Formatting
Imports Calculations
Imports ModeRouting
Imports Connections
Imports ClinicLedger
Imports AmountTools
Imports DatabaseAccess

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    '***Chiavi testa e codici di conto
    '***Uscita dalla funzione con errore

    Public Function RunImport(Optional showMessages As Boolean = True) As Boolean

        '***struttura vettore conti 
        Dim vetC As New List(Of classConti)
        '***struttura vettore conti 
        Dim vetCs As New classConti

        Dim chiTes As String
        Dim chiScad As String
        Dim chiDett As String
        Dim msg As String
        ' Status filled in by DateChecks and ModeRouter.ApplyMode; each time it comes back as 3,
        ' the run stops and RunImport returns False.
        Dim codNum As Integer

        '***Non ha fatto i controlli
        RunImport = False
        '***Uscita senza registrazione
        If IsReadOnly = True Then Exit Function
        ' Confirmation is asked only for documents that are not credit notes and only when
        ' showMessages is True; Cancel leaves before any table is opened.
        If Me.IsCreditNote = False And showMessages = True Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(319890), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                Exit Function
            End If
        End If

        ' The three keys locate the header, due-date and detail records in the sales table; chiTes
        ' and chiScad are used again later to find rows in a second work area.
        chiTes = Me.AttachmentNames(0)
        chiScad = Me.AttachmentNames(1)
        chiDett = Me.AttachmentNames(2)
        msg = ""

        ' A nonzero result means the table opened; the order is set first because sx_Seek searches
        ' on the current index order.
        If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) <> 0 Then
            Dim code As String = ""
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
            Dim cCampo As String = ""
            If Apollo.ApolloAPI.sx_Seek(chiTes) Then
                cCampo = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113260)))
                Dim cChiave = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(490636)))
                ' A non-empty value in this field blocks the removal: the table is closed and
                ' False is returned before anything is deleted.
                code = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113424)))
                If code <> "" Then
                    Apollo.ApolloAPI.sx_Close()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(498296), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Return False
                End If
                ' The stored field becomes a full path only when both parts are set; Val turns a
                ' blank or non-numeric key into 0, and then cCampo keeps the raw field value.
                If cCampo <> "" And Val(cChiave) > 0 Then
                    '***Chiave campo pdf
                    cCampo = AppState.ShipToAddress & StringTable.GetString2(113250) & cChiave & StringTable.GetString2(37208) & cCampo
                End If
                ' The record is deleted while the table is still open; pack runs only when
                ' AppState.IsValidated is True.
                Apollo.ApolloAPI.sx_Delete()
                If AppState.IsValidated = True Then Apollo.ApolloAPI.sx_Pack()
            End If
            Apollo.ApolloAPI.sx_Close()
            ' The file is removed only after the table is closed, and an error here is only shown,
            ' so the run goes on.
            If System.IO.File.Exists(cCampo) = True Then
                Try 'FT45698 Questo kill impedisce di continuare
                    Kill(cCampo)
                Catch ex As Exception
                    MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                End Try
            End If
        End If

        If BatchRunner.UseSalesTable(StringTable.GetString2(70), True) Then
            '***Selezione testata
            If Apollo.ApolloAPI.sx_Seek(chiTes) = False Then
                '***Errore record non trovato
                Apollo.ApolloAPI.sx_CloseAll() '***FT64539
                ' All work areas are closed before the message, so no table stays open after this
                ' exit.
                MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) + AmountFormatter.NormalizeTextSafe(chiTes) + StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                Return False
            End If
            ' The code is cut into 2, 2 and 4 characters joined by a separator, e.g. "12345678"
            ' gives "12", sep, "34", sep, "5678".
            Dim cTerSwift As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882)) 'TK271996
            Dim efa_Url As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320102)).Trim
            Dim efa_idxchg As Integer = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))
            ' Stored number plus AppState.HeaderRowHeight, e.g. 40 + 2 = 42; ApplyMode later
            ' receives this value for the header numbering.
            Me.FirstNumber = efa_idxchg + AppState.HeaderRowHeight
            codNum = 0
            Dim cCodice As String = Mid(cTerSwift, 1, 2) + StringTable.GetString2(666) + Mid(cTerSwift, 3, 2) + StringTable.GetString2(666) + Mid(cTerSwift, 5, 4)
            If Me.IsCreditNote = False And showMessages = True Then

                ' The prompt appears only when the date check returns 3 and the form has no
                ' pending changes and cannot cancel. In every other case, including a 3 with
                ' pending changes, the code is checked again through CheckRemoteCode.
                DateChecks.CheckAgainstConfiguredDates(cCodice, codNum)
                If codNum = 3 And Me.HasPendingChanges = False And Me.CanCancel = False Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(489384) + AppState.CurrentDateTimeText + StringTable.GetString2(489526) + AppState.DisplayFooterText + StringTable.GetString2(59918) + AppState.gCollaborazione + StringTable.GetString2(489566), vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        Me.HasDeferredRates = True
                        Exit Function
                    End If
                Else
                    '***Cerca il numero
                    DateChecks.CheckRemoteCode(cCodice, codNum, Me.ContoText)
                    If codNum = 3 Then
                        '***Errore record non trovato
                        Apollo.ApolloAPI.sx_CloseAll() '***FT64539
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(489598), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        Me.HasDeferredRates = True
                        Exit Function
                    End If
                End If
            End If

            '***Aggiorna testata
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            ' Each account field is fixed width: characters 1–7 hold the account code, 8–16 the
            ' amount text, and 17 the debit/credit flag.
            Dim cRec = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(489920))

            vetCs = New classConti
            With vetCs
                .sCodice = Mid(cRec, 1, 7)
                .sDareAvere = Mid(cRec, 17, 1)
                .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(cRec, 8, 9)))
            End With
            '***Aggiunge alla registrazione contabile
            If vetCs.sCodice <> Space(7) Then vetC.Add(vetCs)

            ' Ten numbered fields follow the main one; Trim removes the leading space that Str
            ' puts before positive numbers, so the names end in 0 to 9.
            For i As Integer = 0 To 9
                cRec = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) + Trim(Str(i)))
                vetCs = New classConti
                With vetCs
                    .sCodice = Mid(cRec, 1, 7)
                    .sDareAvere = Mid(cRec, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(cRec, 8, 9)))
                End With
                '***Aggiunge alla registrazione contabile
                If vetCs.sCodice <> Space(7) Then vetC.Add(vetCs)
            Next
            ' The header work area is selected again so that the delete applies to the header
            ' record that was just read.
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Delete()

            '***Scadenze vendite
            If Apollo.ApolloAPI.sx_Seek(chiScad) = False Then
                '***Errore record non trovato
                Apollo.ApolloAPI.sx_CloseAll() '***FT64539
                MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) + AmountFormatter.NormalizeTextSafe(chiScad) + StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                Me.HasDeferredRates = True
                Exit Function
            End If
            'setto scadenze
            Dim efa_idxchg1 As Integer = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))
            ' Same derivation as FirstNumber; RowIndex feeds the second ApplyMode call for the
            ' due-date numbering.
            Me.RowIndex = efa_idxchg1 + AppState.HeaderRowHeight
            cRec = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(489920))

            vetCs = New classConti
            With vetCs
                .sCodice = Mid(cRec, 1, 7)
                .sDareAvere = Mid(cRec, 17, 1)
                .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(cRec, 8, 9)))
            End With
            '***Aggiunge alla registrazione contabile
            If vetCs.sCodice <> Space(7) Then vetC.Add(vetCs)

            For i As Integer = 0 To 9
                cRec = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) + Trim(Str(i)))
                vetCs = New classConti
                With vetCs
                    .sCodice = Mid(cRec, 1, 7)
                    .sDareAvere = Mid(cRec, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(cRec, 8, 9)))
                End With
                '***Aggiunge alla registrazione contabile
                If vetCs.sCodice <> Space(7) Then vetC.Add(vetCs)
            Next
            Apollo.ApolloAPI.sx_Delete()

            '***Dettaglio vendite
            If Apollo.ApolloAPI.sx_Seek(chiDett) = False Then
                '***Errore record non trovato
                Apollo.ApolloAPI.sx_CloseAll() '***FT64539
                MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) + AmountFormatter.NormalizeTextSafe(chiDett) + StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                Me.HasDeferredRates = True
                Exit Function
            End If
            ' The detail record adds only its ten numbered account fields and has no main field.
            For i As Integer = 0 To 9
                cRec = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) + Trim(Str(i)))
                vetCs = New classConti
                With vetCs
                    .sCodice = Mid(cRec, 1, 7)
                    .sDareAvere = Mid(cRec, 17, 1)
                    .dImporto = Val(AmountFormatter.DecodeAmountText(Mid(cRec, 8, 9)))
                End With
                '***Aggiunge alla registrazione contabile
                If vetCs.sCodice <> Space(7) Then vetC.Add(vetCs)
            Next
            Apollo.ApolloAPI.sx_Delete()

            ' A single pack after the three deletes, done only when AppState.IsValidated is True.
            If AppState.IsValidated = True Then Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Close()
            '***Aggiorna numero documento nel file PR_VEN.DBF
            codNum = 0
            ' If ApplyMode sets codNum to 3, the run stops without a message and HasDeferredRates
            ' is left as it is.
            ModeRouter.ApplyMode(Me.FirstNumber, codNum, StringTable.GetString2(70))
            If codNum = 3 Then
                '***LIBERA RECORD
                Apollo.ApolloAPI.sx_CloseAll() '***FT64539
                Exit Function
            End If
            ' In the second work area, the header row under chiTes is deleted using a different
            ' order tag.
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            If Apollo.ApolloAPI.sx_Seek(chiTes) = False Then
                '***Errore record non trovato
                Apollo.ApolloAPI.sx_CloseAll() '***FT64539
                MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) + AmountFormatter.NormalizeTextSafe(chiTes) + StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                Me.HasDeferredRates = True
                Exit Function
            End If
            Apollo.ApolloAPI.sx_Delete()
            If AppState.IsValidated = True Then Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Close()
            '***Aggiorna numero documento nel file PR_SCA.DBF
            codNum = 0
            ' The same step for the due-date key, using RowIndex.
            ModeRouter.ApplyMode(Me.RowIndex, codNum, StringTable.GetString2(70))
            If codNum = 3 Then
                '***LIBERA RECORD
                Apollo.ApolloAPI.sx_CloseAll()

                Exit Function
            End If
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            If Apollo.ApolloAPI.sx_Seek(chiScad) = False Then
                '***Errore record non trovato
                Apollo.ApolloAPI.sx_CloseAll() '***FT64539
                MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) + AmountFormatter.NormalizeTextSafe(chiScad) + StringTable.GetString2(320054), vbCritical, StringTable.GetString2(1720))
                Me.HasDeferredRates = True
                Exit Function
            End If
            Apollo.ApolloAPI.sx_Delete()
            If AppState.IsValidated = True Then Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Close()
            '***Cancella le righe nel file PR_DET.DBF
            Dim cTipo As String = StringTable.GetString2(58)
            ' cTipo is set to a value the first Case lists, so this block is entered and the
            ' detail rows are removed.
            Select Case cTipo
                Case StringTable.GetString2(58), StringTable.GetString2(100), StringTable.GetString2(396)
                    LicenseVerifier.RunProcess(AppState.ButtonCreateText, False, False, False)
                    If BatchRunner.UseDetailTable(StringTable.GetString2(70), True) Then
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                        Dim cRiga As String = chiTes
                        ' Rows are deleted one after another while their trimmed key field equals
                        ' chiTes. The loop stops at end of file or at the first row with a
                        ' different key; e.g. three matching rows followed by another key means
                        ' three deletes.
                        If Apollo.ApolloAPI.sx_Seek(cRiga) Then
                            Do
                                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                                Dim cFile As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(489936)).Trim
                                If cFile <> "" And cRiga = cFile Then
                                    Apollo.ApolloAPI.sx_Delete()
                                Else
                                    Exit Do
                                End If
                                Apollo.ApolloAPI.sx_Skip(1)
                            Loop
                            If AppState.IsValidated = True Then Apollo.ApolloAPI.sx_Pack()
                        End If
                        Apollo.ApolloAPI.sx_Close()
                    End If
            End Select
            ' When AppState.CacheMinutes is 4, a ledger record is posted with the formatted header
            ' key and all amounts set to zero.
            If AppState.CacheMinutes = 4 Then LedgerOperations.PostRecord(StringTable.GetString2(97136), AppState.ClientNote, AmountFormatter.FormatNumberText(chiTes), "", "", "", 0, 0, 0, 0, 0, 0, 0)

            ' efa_Url was read from the header before it was deleted; the linked row is removed
            ' only when that value was not blank.
            If efa_Url <> "" Then
                If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
                    If Apollo.ApolloAPI.sx_Seek(efa_Url) Then
                        Apollo.ApolloAPI.sx_Delete()
                        If AppState.IsValidated = True Then Apollo.ApolloAPI.sx_Pack()
                    End If
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
            ' AttachmentPath2 is cleared first and then passed to SaveDocument together with
            ' AttachmentPath.
            If Trim(Me.AttachmentPath) <> "" Then
                Me.AttachmentPath2 = ""
                AppHelpers.SaveDocument(Me.AttachmentPath2, Me.AttachmentPath)
            End If

            If AppState.IsPaged Then
                If BatchRunner.RunQuaternaryOrderPass(StringTable.GetString2(70), True) Then
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
                    ' In paged mode, the row is found by the header key with AppState.ClientNote
                    ' appended.
                    Dim cChiave = chiTes & AppState.ClientNote
                    If Apollo.ApolloAPI.sx_Seek(cChiave) Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
                        Dim cNum As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135376)).Trim
                        Dim cSer As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135450)).Trim
                        Dim cDat As String = Trim(CType(mskDataDoc, TextBox).Text)
                        Dim cCli As String = Trim(CType(mskConto, TextBox).Text)

                        Apollo.ApolloAPI.sx_Delete()

                        If AppState.IsValidated = True Then Apollo.ApolloAPI.sx_Pack()
                    End If
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If

            ' The account lines gathered from the deleted records go to the ledger only outside
            ' edit mode.
            If Me.IsEditMode = False Then
                'Registra in prima nota
                LedgerDatabase.UpdateAccountBalances(vetC, True)
            End If

            Apollo.ApolloAPI.sx_CloseAll()
            ' True is returned only when no message has built up; the final confirmation follows
            ' the same condition as the opening prompt.
            If msg <> "" Then
                MsgBoxOverrides.MsgBox(msg, vbCritical, StringTable.GetString2(1720))
            Else
                RunImport = True
            End If
            If Me.IsCreditNote = False And showMessages = True Then MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), vbInformation, StringTable.GetString2(1720))
        End If
    End Function

End Class
End Namespace
