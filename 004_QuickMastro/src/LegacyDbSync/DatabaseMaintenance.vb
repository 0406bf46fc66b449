' Maintains codes across several Apollo tables. ReindexDatabase fills blank progressive codes
' through AssignMissingCodes and then rebuilds the indexes. LookupCode and UpsertRecord allocate a
' code made of a three-character prefix and a four-character number in the tertiary table, and
' SaveRecord copies a row-header record into the secondary table under a new archive-scoped
' number. Every sx_ call acts on whichever work area was last chosen with sx_Select or opened by a
' BatchRunner helper, so the order of select, seek and replace calls decides which table is read
' or written. The routines close their work areas before returning, so no table stays open between
' calls.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace LegacyDbSync
Module DatabaseMaintenance

    ''' <summary>
    ''' Returns False, the default, when the row-header file is missing, and True once codes are
    ''' filled and indexes rebuilt.
    ''' </summary>
    Public Function ReindexDatabase() As Boolean
        ' ---------------------------------------------------------------------------------------------------------------
        ' Funzione che aggiorna i codici mancanti e reindicizza le tabelle
        ' ---------------------------------------------------------------------------------------------------------------
        If Dir(AppState.ReportRowHeader) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1133392) + AppState.ReportRowHeader, MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Function
        End If

        ' AssignMissingCodes works on SecondaryCursor6, so that area must be open before the call.
        BatchRunner.OpenReportRowHeaderTable(StringTable.GetString2(70), True)
        sx_Select(BatchRunner.SecondaryCursor6)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        AssignMissingCodes()
        sx_CloseAll()

        ' AssignMissingCodes ends with sx_CloseAll, so the table is reopened here. Without this,
        ' sx_Reindex would have nothing open to work on.
        BatchRunner.OpenReportRowHeaderTable(StringTable.GetString2(70), True)

        ' AssignMissingCodes closed the indexes before writing codes, so they are rebuilt here to
        ' include the new values.
        sx_Reindex()
        sx_Close()
        ReindexDatabase = True
    End Function

    ''' <summary>
    ''' Returns only the four-character number part, or a fixed default string, to append to Codice.
    ''' Returns an empty string when Codice is unknown or the number cannot be incremented.
    ''' </summary>
    Public Function LookupCode(ByVal Codice As String) As String
        ' ---------------------------------------------------------------------------------------------------------------
        ' creo nuovo record
        ' ---------------------------------------------------------------------------------------------------------------
        Dim ProNumero_ As String, VN_ As Boolean
        Dim h_
        Dim Nuovo_
        Dim UltResSe
        Dim Chiave_

        LookupCode = ""
        VN_ = False

        sx_Select(BatchRunner.ReportTertiaryTableArea) : sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Chiave_ = Codice
        Nuovo_ = StringTable.GetString2(486)
        ' Seeds the previous-key tracker so the first record is compared against Codice's own
        ' three-character prefix.
        UltResSe = Chiave_ + Nuovo_
        If sx_Seek(Chiave_) Then
            Do While Not sx_Eof() ' Non Eof
                ProNumero_ = sx_GetString(StringTable.GetString2(127532))
                h_ = sx_GetString(StringTable.GetString2(44606)).Trim()
                ' A record in the same prefix group whose status field equals the marker can be
                ' reused. Example: ProNumero_ "ABC0003" with that status gives Nuovo_ "0003".
                If Mid(ProNumero_, 1, 3) = Mid(UltResSe, 1, 3) And h_ = StringTable.GetString2(127722) Then
                    VN_ = True
                    Exit Do
                End If

                ' Leaving the prefix group ends the scan. UltResSe then still holds the last key
                ' that belonged to the group.
                If Mid(ProNumero_, 1, 3) <> Mid(UltResSe, 1, 3) Then
                    VN_ = True
                    Exit Do
                End If

                UltResSe = ProNumero_
                sx_Skip(1)
            Loop

            ' The code is reused only if the loop stopped on a marked record inside the group.
            ' Reaching Eof or a different prefix falls through to incrementing the last number
            ' seen.
            If VN_ = True And h_ = StringTable.GetString2(127722) And Mid(ProNumero_, 1, 3) = Mid(UltResSe, 1, 3) Then
                Nuovo_ = Mid(ProNumero_, 4, 4)
            Else
                ' A result of -1 from IncrementNumber signals failure, which aborts with an empty
                ' result.
                Nuovo_ = AmountFormatter.IncrementNumber(Mid(UltResSe, 4, 4), False)
                If Val(Nuovo_) = -1 Then
                    sx_CloseAll()
                    Exit Function
                End If
            End If

        Else
            ' No tertiary record starts with Codice, so Codice must exist in the output text table
            ' before the default number is handed out.
            BatchRunner.OpenReportOutputTextTable("", True)
            If Not sx_Seek(Chiave_) Then
                sx_CloseAll()
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1133500) + Codice + StringTable.GetString2(1133548), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Function
            End If

            sx_Close()
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            Nuovo_ = StringTable.GetString2(131712)
        End If

        sx_Close()
        LookupCode = Nuovo_
    End Function

    ''' <summary>
    ''' Fills the blank progressive field of every SecondaryCursor6 record. Each code is built from
    ''' a prefix, the first character of the causal field and the physical record number.
    ''' </summary>
    Public Sub AssignMissingCodes()

        Dim Causale_ As String
        Dim Cont_ As Integer
        Dim Rec_ As String
        Dim Progr_ As String

        ' With indexes closed, sx_Go walks records by physical number from 1 until sx_Eof,
        ' regardless of any order that was set.
        sx_Select(BatchRunner.SecondaryCursor6) : sx_CloseIndexes()
        Cont_ = 1
        Do
            sx_Select(BatchRunner.SecondaryCursor6) : sx_Go(Cont_)
            If sx_Eof() Then Exit Do
            Progr_ = sx_GetString(StringTable.GetString2(602782)).Trim()
            If Progr_ = "" Then
                Causale_ = sx_GetString(StringTable.GetString2(103644)).Trim()
                ' Cont_ grows for every record, not only blank ones, so record 5 gets a code
                ' ending in 5 formatted, even if it is the first blank one.
                Rec_ = StringTable.GetString2(1133578) + Mid(Causale_, 1, 1) + Cont_.ToString(StringTable.GetString2(103462))
                sx_Replace(StringTable.GetString2(425522), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                sx_Replace(StringTable.GetString2(602782), 1024, ByteConverter.ToDefaultBytes(Rec_))
                sx_Commit() : sx_Select(BatchRunner.SecondaryCursor6)
            End If

            Cont_ = Cont_ + 1
        Loop
        ' Closes everything, so ReindexDatabase must reopen the table before reindexing.
        sx_CloseAll()
    End Sub

    ''' <summary>
    ''' Returns True only when a new secondary record was appended. An update, the delete path, or a
    ''' missing source key returns False.
    ''' </summary>
    Public Function SaveRecord(ByVal Chiave As String, Optional ByVal Vecchio As String = "") As Boolean
        Dim Stato_ As String, Codice1_ As String, Codice2_ As String, ChiaveRic_ As String
        Dim Filtro_ As String, Nuovo_ As String
        Dim Rec_ As Byte()

        SaveRecord = False

        ' A 15001-byte buffer receives the whole source record, so sx_PutRecord can later copy it
        ' unchanged.
        ReDim Rec_(15000)
        BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
        If sx_Seek(Chiave) Then
            sx_GetRecord(Rec_)
            ' Chiave is overwritten with the record's own field. Only its first character is used
            ' afterwards.
            Chiave = sx_GetString(StringTable.GetString2(103644)).Trim()
            Stato_ = sx_GetString(StringTable.GetString2(31548)).Trim()
            Codice1_ = sx_GetString(StringTable.GetString2(31592)).Trim()
            Codice2_ = sx_GetString(StringTable.GetString2(31600)).Trim()

        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1133588) + Chiave, MsgBoxStyle.Information, StringTable.GetString2(1133656))
            sx_CloseAll()
            Exit Function
        End If

        BatchRunner.OpenReportRowHeaderTable(StringTable.GetString2(70), True)
        sx_Select(BatchRunner.SecondaryCursor6) : sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        ' Restricting to the current ArchiveKey makes sx_GoBottom land on the highest code of that
        ' archive.
        Filtro_ = StringTable.GetString2(1133720) + AppState.ArchiveKey + StringTable.GetString2(1978)
        sx_SetFilter(Filtro_)
        sx_GoBottom()
        If sx_Eof() Then
            ' No codes exist yet for this archive, so the number starts from the fixed suffix.
            Nuovo_ = Trim(AppState.ArchiveKey) & StringTable.GetString2(1308) & Mid(Chiave, 1, 1) & StringTable.GetString2(67118)
        Else
            Dim Ultimo_ As String, Sessione_ As String, Num_ As Integer
            Ultimo_ = sx_GetString(StringTable.GetString2(602782))
            Sessione_ = AppState.ArchiveKey
            ' The last code is continued only if its first two characters equal ArchiveKey
            ' exactly. Example: characters 5–10 of "000041" give Num_ 42.
            If Mid(Ultimo_, 1, 2) = Sessione_ Then
                Num_ = CInt(Val(Mid(Ultimo_, 5, 6)))
            Else
                Num_ = 0
            End If

            Num_ = Num_ + 1
            Nuovo_ = AppState.ArchiveKey & StringTable.GetString2(1308) & Mid(Chiave, 1, 1) & Num_.ToString(StringTable.GetString2(103462))
        End If

        sx_Select(BatchRunner.SecondaryCursor6) : sx_SetFilter("")

        ' A record with the marker status is not copied. Only the old entry named by Vecchio is
        ' deleted and the table packed.
        If Stato_ = StringTable.GetString2(127722) Then
            ' cancella 
            sx_Select(BatchRunner.SecondaryCursor6) : sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            If Trim(Vecchio) <> "" And sx_Seek(Vecchio) Then
                sx_Delete()
                sx_Pack()
            End If

            sx_CloseAll()
            Exit Function
        End If

        sx_Select(BatchRunner.SecondaryCursor6) : sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        ' Search key is Codice1_ padded or cut to 18 characters, then Codice2_ to 20, then one
        ' character: 39 in all.
        ChiaveRic_ = Mid(Codice1_ + Space(18), 1, 18) & Mid(Codice2_ + Space(20), 1, 20) & Mid(Chiave, 1, 1)

        ' Both statements belong to the single-line If, so True is returned only when a blank
        ' record was appended.
        If sx_Seek(ChiaveRic_) = False Then sx_AppendBlank() : SaveRecord = True
        ' Copies the source record's bytes first. The following replaces then overwrite only the
        ' two code fields.
        sx_Select(BatchRunner.SecondaryCursor6) : sx_PutRecord(Rec_)
        sx_Replace(StringTable.GetString2(425522), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
        sx_Replace(StringTable.GetString2(602782), 1024, ByteConverter.ToDefaultBytes(Nuovo_)) : sx_Commit()
        ' The same new code is also written to the current ThirdCursor2 record and to the first
        ' record of the unordered batch table.
        sx_Select(BatchRunner.ThirdCursor2) : sx_Replace(StringTable.GetString2(602782), 1024, ByteConverter.ToDefaultBytes(Nuovo_)) : sx_Commit()
        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) : sx_GoTop() : sx_Replace(StringTable.GetString2(602782), 1024, ByteConverter.ToDefaultBytes(Nuovo_)) : sx_Commit()
        sx_CloseAll()
        '---------------------------------------------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Copies a row-header record into ThirdCursor2 and gives it a tertiary code. The code is
    ''' reused, found free, or incremented, then the tertiary record is filled with status,
    ''' description, today's date and two values read from the output text table.
    ''' </summary>
    Public Sub UpsertRecord(ByVal Chiave As String, ByVal Codice As String, ByVal Descrizione As String)

        Dim Stato_ As String, Codice1_ As String, Codice2_ As String, ChiaveRic_ As String
        Dim DataOggi_ As String, Vuoto_ As String, Tipo_ As String
        Dim Rec_ As Byte()
        Dim DittaDa_, AgenteDa_ As String
        Dim Mastro_ As String, Prossimo_ As String

        ' Keeps characters 1–2, 4–5 and 7–10, so text shaped AB/CD/EFGH becomes ABCDEFGH.
        DataOggi_ = Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)
        Vuoto_ = ""
        ReDim Rec_(15000)

        DittaDa_ = "" : AgenteDa_ = ""
        ' Both values stay empty when Codice is not found in the output text table.
        BatchRunner.OpenReportOutputTextTable("", True)
        If sx_Seek(Codice) Then
            DittaDa_ = sx_GetString(StringTable.GetString2(131136)).Trim()
            AgenteDa_ = sx_GetString(StringTable.GetString2(131148)).Trim()
        End If
        sx_Close()

        BatchRunner.OpenReportRowHeaderTable(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        If sx_Seek(Chiave) Then ' cerco rec
            sx_GetRecord(Rec_)
            Mastro_ = sx_GetString(StringTable.GetString2(103644)).Trim() ' mastro
            Stato_ = sx_GetString(StringTable.GetString2(31548)).Trim()
            Codice1_ = sx_GetString(StringTable.GetString2(31592)).Trim()
            Codice2_ = sx_GetString(StringTable.GetString2(31600)).Trim()

        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1133588) + Chiave, MsgBoxStyle.Information, StringTable.GetString2(1133656))
            sx_CloseAll()
            Exit Sub
        End If
        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
        ' Same 39-character key layout as in SaveRecord, ending with the first character of the
        ' row-header field.
        ChiaveRic_ = Mid(Codice1_ + Space(18), 1, 18) & Mid(Codice2_ + Space(20), 1, 20) & Mid(Mastro_, 1, 1)
        If sx_Seek(ChiaveRic_) = False Then
            Mastro_ = Codice & StringTable.GetString2(131712)
            ' Probes Codice followed by a number. It stops on a free slot, where a blank is
            ' appended, or on a marked reusable record. Otherwise it increments characters 4–7,
            ' which assumes Codice is three characters long.
            Do
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                If Not sx_Seek(Mastro_) Then
                    sx_AppendBlank()
                    Exit Do
                End If

                Tipo_ = sx_GetString(StringTable.GetString2(44606)).Trim()
                ' Same marker status that LookupCode treats as reusable and that this routine
                ' writes into the same field from Stato_.
                If Tipo_ = StringTable.GetString2(127722) Then
                    Exit Do
                End If

                ' -1 from IncrementNumber aborts with everything closed and nothing written.
                Prossimo_ = AmountFormatter.IncrementNumber(Mid(Mastro_, 4, 4), False)
                If Val(Prossimo_) = -1 Then
                    sx_CloseAll()
                    Exit Sub
                End If

                Mastro_ = Codice & Prossimo_
            Loop

            sx_Select(BatchRunner.ThirdCursor2) : sx_AppendBlank()
        Else
            ' An existing copy keeps its code; a tertiary record is appended only if that code has
            ' none.
            sx_Select(BatchRunner.ThirdCursor2)
            Mastro_ = sx_GetString(StringTable.GetString2(103644)).Trim()
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            If Not sx_Seek(Mastro_) Then sx_AppendBlank()
        End If

        ' Overwrites the ThirdCursor2 record with the row-header bytes, then sets its code and
        ' blanks the progressive field.
        sx_Select(BatchRunner.ThirdCursor2) : sx_PutRecord(Rec_)
        sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(Mastro_))
        sx_Replace(StringTable.GetString2(425522), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
        sx_Replace(StringTable.GetString2(602782), 1024, ByteConverter.ToDefaultBytes(Vuoto_))
        sx_Commit()
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(Mastro_))
        ' Stored in upper case, so later comparisons against the marker in LookupCode and the loop
        ' above read this value.
        sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(UCase(Stato_)))
        sx_Replace(StringTable.GetString2(127554), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
        sx_Replace(StringTable.GetString2(127564), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
        sx_Replace(StringTable.GetString2(127574), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
        sx_Replace(StringTable.GetString2(127584), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
        sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(Descrizione))
        sx_Replace(StringTable.GetString2(529100), 1024, ByteConverter.ToDefaultBytes(DataOggi_))
        sx_Replace(StringTable.GetString2(127594), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
        sx_Replace(StringTable.GetString2(127614), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
        sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(DittaDa_))
        sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(AgenteDa_))

        sx_Commit()
        ' Blanks the progressive field on the first record of the unordered batch table, mirroring
        ' the code that SaveRecord writes there.
        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) : sx_GoTop() : sx_Replace(StringTable.GetString2(602782), 1024, ByteConverter.ToDefaultBytes(Vuoto_)) : sx_Commit()
        sx_CloseAll()
    End Sub

End Module
End Namespace
