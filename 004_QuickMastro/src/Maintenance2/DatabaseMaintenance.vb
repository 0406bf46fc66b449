' Purges and resets the local data tables and client folders through the sx_ cursor calls. Each
' step has a BatchRunner or ModeRouter opener make a table the current work area, then empties it
' with sx_Zap, rewrites fields with sx_Replace and sx_PutDouble, or deletes rows and compacts them
' with sx_Pack, and closes it before the next step. Every sx_ call acts on whichever area is
' selected, so each step depends on the open or sx_Select just before it. The three large reset
' routines share a long run of identical steps but differ in which extra tables they empty and
' which header rows they reseed. Each of the five table routines ends with
' LicenseVerifier.RunProcess called with an empty first argument. Folder cleanup relies on On
' Error with Resume Next in one routine and on Try/Catch with a message box in the others.
Imports Activation
Imports AmountTools
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Connections
Imports Data
Imports DataFileTools
Imports ModeRouting
Imports ProcessRunner
Imports RecordMigration
Imports Resources2
Imports SessionState

Namespace Maintenance2
''' <summary>
''' Stateless module; its only shared state is AppState and whatever work areas the sx_ layer has
''' open, which each routine closes with sx_Close or sx_CloseAll before moving on.
''' </summary>
Module DatabaseMaintenance

    ''' <summary>
    ''' CodAzienda narrows the purge to one category. It is compared with the same two StringTable
    ''' values that classify rows by type, so empty means every category and either of those two
    ''' values means that category only. The final group of table zaps runs whatever the parameter
    ''' is.
    ''' </summary>
    Public Sub PurgeStaleRecords(Optional ByVal CodAzienda As String = "")

        Dim Esegui As Boolean, Codice As String, IdProce As String, codAzCtrl As String, IdRisorsa As String
        Dim J3 As Integer, CodAz As String, TipoEmissione As String, J1 As Integer, J2 As Integer
        Dim AssG_QtaSett As Decimal, AssG_QtaChiu As Decimal
        Dim TipoAss As String, AssG_IdCau As String, DataRif As String
        Dim Progressivo As Integer = 0

        ' DataRif is loaded from AppState.CurrencySymbol and passed with Progressivo = 0 to the
        ' balance refresh, which runs before any row is inspected.
        DataRif = AppState.CurrencySymbol
        BalanceReports5.RefreshBalanceTable(Progressivo, DataRif, False)
        ' Called here with the button text and again at the end with an empty string, so the purge
        ' is bracketed by two RunProcess calls.
        LicenseVerifier.RunProcess(AppState.ButtonCalculateText, False, False, False)
        BatchRunner.RunSecondaryOrderPass("", True)

        ' The purge only runs when the tertiary table opens; if the open returns False, the whole
        ' first pass is skipped and the routine goes on to collect codes.
        If BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True) Then
            BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
            ' The scan walks the secondary page cursor while the loop body switches to other areas
            ' for updates, so that cursor is reselected at the top of each pass before its fields
            ' are read.
            sx_Select(BatchRunner.SecondaryPageCursor)
            sx_GoTop()
            Do While Not sx_Eof()
                sx_Select(BatchRunner.SecondaryPageCursor)
                AssG_IdCau = sx_GetString(StringTable.GetString2(127532))
                ' TipoAss is upper-cased before comparing, so a lower-case type in the data still
                ' matches the two accepted type values.
                TipoAss = UCase(sx_GetString(StringTable.GetString2(127542)))
                AssG_QtaSett = CDec(sx_GetDouble(StringTable.GetString2(127574)))
                AssG_QtaChiu = CDec(sx_GetDouble(StringTable.GetString2(127584)))

                ' A row qualifies only when the first character of its code is one of two prefixes
                ' and its type is one of two values. Any prefix may pair with any type.
                If (Mid(AssG_IdCau, 1, 1) = StringTable.GetString2(16796) Or Mid(AssG_IdCau, 1, 1) = StringTable.GetString2(16802)) And
                    (TipoAss = StringTable.GetString2(58) Or TipoAss = StringTable.GetString2(330)) Then
                    ' Eight seven-character code prefixes are excluded from the purge. A code
                    ' shorter than seven characters yields a shorter Mid result and so never
                    ' equals one of them.
                    If Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(557318) And Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(1133774) And
                        (Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(1133792) And Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(231762)) And
                        (Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(1133810) And Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(1133828)) And
                        (Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(1133846) And Mid(AssG_IdCau, 1, 7) <> StringTable.GetString2(1133864)) Then
                        ' An empty CodAzienda accepts every type; otherwise the row's type must
                        ' equal the parameter exactly.
                        If CodAzienda = "" Or CodAzienda = TipoAss Then
                            ' Only rows whose two quantities are both exactly 0 are purged. For
                            ' example, 0 and 0 qualifies, while 0 and 0.5 keeps the row.
                            If AssG_QtaSett = 0 And AssG_QtaChiu = 0 Then
                                ' Matching row in the tertiary table: a nonzero sx_Seek result is
                                ' treated as a hit, and only then is the row rewritten.
                                sx_Select(BatchRunner.ReportTertiaryTableArea)
                                If sx_Seek(AssG_IdCau) <> 0 Then
                                    ' Stamps the row with the marker string and zeroes six numeric
                                    ' fields. The same marker is what the later backward scans
                                    ' look for when they delete trailing rows per code.
                                    sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(127722)))
                                    sx_PutDouble(StringTable.GetString2(127554), 0)
                                    sx_PutDouble(StringTable.GetString2(127564), 0)
                                    sx_PutDouble(StringTable.GetString2(127574), 0)
                                    sx_PutDouble(StringTable.GetString2(127584), 0)
                                    sx_PutDouble(StringTable.GetString2(127594), 0)
                                    sx_PutDouble(StringTable.GetString2(127614), 0)
                                    sx_Commit()
                                End If
                                ' The same key is deleted from the primary page cursor if present.
                                ' The deletion only becomes physical at the sx_Pack after the
                                ' loop.
                                sx_Select(BatchRunner.PrimaryPageCursor)
                                If sx_Seek(AssG_IdCau) <> 0 Then sx_Delete()
                            End If
                        End If
                    End If
                End If
                ' Reselects the scanned cursor before advancing, because the update branch may
                ' have left another area selected and sx_Skip would otherwise move the wrong
                ' table.
                sx_Select(BatchRunner.SecondaryPageCursor)
                sx_Skip(1)
            Loop
            ' Packs the primary page cursor once, after all deletions, and then closes every area
            ' so the next block starts from a clean state.
            sx_Select(BatchRunner.PrimaryPageCursor)
            sx_Pack()
            sx_CloseAll()
        End If

        ' Index 0 is unused because J1 and J2 are incremented before each store. Each array
        ' therefore holds up to 200 codes at indices 1 to 200.
        Dim CodAzRic(200) As String, CodEseguiti(200) As String
        J1 = 0
        J2 = 0

        ' Collects codes by type from the output text table. J1 counts codes of the first type
        ' into CodAzRic and J2 counts codes of the second type into CodEseguiti; a row of any
        ' other type is counted in neither.
        BatchRunner.OpenReportOutputTextTable("", True)

        sx_GoTop()
        Do While True
            If sx_Eof() Then Exit Do

            CodAz = sx_GetString(StringTable.GetString2(79034))
            TipoEmissione = sx_GetString(StringTable.GetString2(79050))

            If TipoEmissione = StringTable.GetString2(58) Then
                J1 = J1 + 1
                CodAzRic(J1) = CodAz
            End If
            If TipoEmissione = StringTable.GetString2(330) Then
                J2 = J2 + 1
                CodEseguiti(J2) = CodAz
            End If
            sx_Skip(1)

        Loop
        ' Only the output table is closed here, and the next block reopens the tertiary table
        ' fresh.
        sx_Close()

        If BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True) Then
            Dim QueryChiave As String
            Dim Esisteo As Integer, NumElem As Integer
            ' In VB, And binds tighter than Or. An empty CodAzienda therefore enters this block
            ' whatever J1 is, and with J1 = 0 the For loop simply runs zero times.
            If CodAzienda = "" Or CodAzienda = StringTable.GetString2(58) And J1 > 0 Then
                For J3 = 1 To J1
                    CodAz = CodAzRic(J3)
                    ' The query key wraps the code between a fixed prefix and suffix, so it
                    ' selects the tertiary rows for that code. NumElem is taken from the query's
                    ' record count, and zero skips the code.
                    QueryChiave = StringTable.GetString2(1133882) & CodAz & StringTable.GetString2(616866)
                    Esisteo = sx_Query(QueryChiave)
                    NumElem = sx_QueryRecCount()
                    If NumElem > 0 Then
                        ' Walks the query result from the last row backwards, stopping at the
                        ' beginning of file.
                        sx_GoBottom()
                        Do
                            ' The walk stops at the first row, from the bottom, that has this code
                            ' and is not marked. Only the trailing run of marked rows for the code
                            ' is deleted. Rows whose first three characters differ are stepped
                            ' over. For example, from the bottom [X01 marked], [X01 marked],
                            ' [Y02], [X01 unmarked] removes two rows, passes Y02 and stops.
                            If sx_Bof() Then Exit Do
                            IdRisorsa = sx_GetString(StringTable.GetString2(127532))
                            codAzCtrl = Mid(IdRisorsa, 1, 3)
                            IdProce = sx_GetString(StringTable.GetString2(44606))
                            ' Only the first three characters of the row's code are compared with
                            ' CodAz, so a stored code longer than three characters cannot match
                            ' here.
                            If codAzCtrl = CodAz And StringTable.GetString2(127722) <> Trim(IdProce) Then
                                Exit Do
                            ElseIf codAzCtrl = CodAz And StringTable.GetString2(127722) = Trim(IdProce) Then
                                ' The row is deleted in place and the walk continues with
                                ' sx_Skip(-1) from the deleted position. Removal becomes physical
                                ' at sx_Pack.
                                sx_Delete()
                            End If
                            sx_Skip(-1)
                        Loop
                    End If
                Next J3
                ' In this first-type branch, one pack runs after all codes have been processed.
                sx_Pack()
            End If

            ' Same backward trailing-marker purge for the second type, with the same precedence
            ' rule: an empty parameter always enters.
            If CodAzienda = "" Or CodAzienda = StringTable.GetString2(330) And J2 > 0 Then
                For J3 = 1 To J2
                    CodAz = CodEseguiti(J3)
                    QueryChiave = StringTable.GetString2(1133882) & CodAz & StringTable.GetString2(616866)
                    Esisteo = sx_Query(QueryChiave)
                    NumElem = sx_QueryRecCount()
                    If NumElem > 0 Then
                        sx_GoBottom()
                        Do
                            If sx_Bof() Then Exit Do
                            IdRisorsa = sx_GetString(StringTable.GetString2(127532))
                            codAzCtrl = Mid(IdRisorsa, 1, 3)
                            IdProce = sx_GetString(StringTable.GetString2(44606))
                            If codAzCtrl = CodAz And StringTable.GetString2(127722) <> Trim(IdProce) Then
                                Exit Do
                            ElseIf codAzCtrl = CodAz And StringTable.GetString2(127722) = Trim(IdProce) Then
                                sx_Delete()
                            End If
                            sx_Skip(-1)
                        Loop
                        ' Here the pack runs after each code's walk rather than once at the end.
                        sx_Pack()
                    End If
                Next J3
            End If
            sx_CloseAll()
        End If

        ' Status lock table: an empty parameter clears the whole table with sx_Zap. Otherwise only
        ' rows whose code starts with the prefix tied to the chosen category are deleted.
        If BatchRunner.OpenStatusLockFileTable(StringTable.GetString2(70), True) Then
            If CodAzienda = "" Then
                sx_Zap()
            Else
                sx_GoTop()
                Do While Not sx_Eof()
                    Codice = sx_GetString(StringTable.GetString2(94358))
                    Esegui = False
                    ' Category pairing used here: the first type value goes with the first prefix
                    ' character and the second type value with the second. A parameter that
                    ' matches neither type deletes nothing.
                    If CodAzienda = StringTable.GetString2(58) And Mid(Codice, 1, 1) = StringTable.GetString2(16796) Then Esegui = True
                    If CodAzienda = StringTable.GetString2(330) And Mid(Codice, 1, 1) = StringTable.GetString2(16802) Then Esegui = True
                    If Esegui Then sx_Delete()
                    sx_Skip(1)
                Loop
            End If
            ' The pack runs in both branches and, after a zap, has nothing left to remove.
            sx_Pack()
            sx_CloseAll()
        End If

        ' Each of these four tables is emptied only when its opener returns True. CodAzienda does
        ' not restrict them.
        If BatchRunner.RunOrderedItemBatch(StringTable.GetString2(70), True) Then
            sx_Zap()
            sx_Close()
        End If

        If BatchRunner.RunFourthPass(StringTable.GetString2(70), True) Then
            sx_Zap()
            sx_Commit()
            sx_CloseAll()
        End If

        If BatchRunner.OpenReportExtraColumnSTable(StringTable.GetString2(70), True) Then
            sx_Zap()
            sx_Commit()
            sx_CloseAll()
        End If

        If BatchRunner.OpenReportExtraColumnAHTable(StringTable.GetString2(70), True) Then
            sx_Zap()
            sx_Commit()
            sx_CloseAll()
        End If

        ' The closing RunProcess call with an empty first argument ends the purge, mirroring the
        ' call made at the start.
        LicenseVerifier.RunProcess("", False, False, False)

    End Sub


    ''' <summary>
    ''' Empties the ordered page table, then drops every tertiary row whose code does not start with
    ''' one fixed prefix character. The open calls' return values are not checked.
    ''' </summary>
    Public Sub ResetRecordTable()
        BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        ' A row survives only if its code begins with the kept prefix. Deletions are marked row by
        ' row and removed by the sx_Pack after the loop.
        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While True
            If sx_Eof() Then Exit Do
            Dim codRow As String
            codRow = sx_GetString(StringTable.GetString2(127532))
            If Mid(codRow, 1, 1) <> StringTable.GetString2(14904) Then
                sx_Delete()
            End If
            sx_Skip(1)
        Loop
        sx_Pack()
        sx_CloseAll()

        LicenseVerifier.RunProcess("", False, False, False)
    End Sub

    ''' <summary>
    ''' Full reset of the master data: it clears header fields, empties or reseeds a long list of
    ''' tables, deletes the client's per-code folders and the source file, and, in read-only mode,
    ''' exports a one-entry record.
    ''' </summary>
    Public Sub RebuildMasterTables()
        Dim QPC As Integer, Prog As Integer
        Dim CodAu As String, Pers As String, Person As String

        ' Only row 1 of the amount table is rewritten: three numbers set to 0 and a set of text
        ' fields reset.
        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_PutDouble(StringTable.GetString2(1133928), 0)
        sx_PutDouble(StringTable.GetString2(1133944), 0)
        sx_PutDouble(StringTable.GetString2(1133962), 0)
        sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(Space(20)))
        sx_Replace(StringTable.GetString2(265202), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(265218), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(129682), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(129660), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        ' Field names are built from a prefix plus the loop number, so each of the two prefixes
        ' yields four fields with suffixes 1 to 4. All eight are set to the same value.
        For QPC = 1 To 4
            CodAu = StringTable.GetString2(129704) & Trim(CStr(QPC))
            sx_Replace(CodAu, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            CodAu = StringTable.GetString2(129724) & Trim(CStr(QPC))
            sx_Replace(CodAu, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        Next QPC
        sx_Commit()
        sx_CloseAll()

        ' The in-memory default date and time texts are reset together with the stored header, so
        ' values held in AppState match the cleared table.
        AppState.DefaultDateText = StringTable.GetString2(480)
        AppState.DefaultTimeText = StringTable.GetString2(480)

        ' Rebuilds the code column table as exactly 13 blank rows. The zap and pack empty it, then
        ' each AppendBlank adds one row.
        BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Pack()
        For QPC = 1 To 13
            sx_AppendBlank()
        Next QPC
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        ' Blanks ten numbered pairs of fields in every row, padding them with 15 and 35 spaces
        ' instead of leaving them empty.
        BatchRunner.OpenReportExtraColumnQTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            For QPC = 1 To 10
                Pers = StringTable.GetString2(1133982) & Trim(Str(QPC))
                Person = StringTable.GetString2(1133994) & Trim(Str(QPC))
                sx_Replace(Pers, 1024, ByteConverter.ToDefaultBytes(Space(15)))
                sx_Replace(Person, 1024, ByteConverter.ToDefaultBytes(Space(35)))
            Next QPC
            sx_Skip(1)
        Loop
        sx_Commit()
        sx_CloseAll()

        ' Zeroes four numeric fields on every tertiary row without deleting anything; the same
        ' four fields are then zeroed in the secondary order table.
        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_PutDouble(StringTable.GetString2(127554), 0)
            sx_PutDouble(StringTable.GetString2(127564), 0)
            sx_PutDouble(StringTable.GetString2(127574), 0)
            sx_PutDouble(StringTable.GetString2(127584), 0)
            sx_Skip(1)
        Loop
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_PutDouble(StringTable.GetString2(127554), 0)
            sx_PutDouble(StringTable.GetString2(127564), 0)
            sx_PutDouble(StringTable.GetString2(127574), 0)
            sx_PutDouble(StringTable.GetString2(127584), 0)
            sx_Skip(1)
        Loop
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunSixthPass(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.ScanAlphaTags(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.ScanBetaTags(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        ' Row 1 of the unordered table is reset: a numeric field goes to 0 and a text field
        ' receives the current date-time text from AppState.
        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_PutDouble(StringTable.GetString2(134990), 0)
        sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
        sx_Commit()
        sx_CloseAll()

        ' Empties nine tables picked by mode numbers 16 to 24. Prog is set to 0 before each
        ' ApplyMode call, and each table is closed before the next mode is opened.
        For QPC = 16 To 24
            Prog = 0
            ModeRouter.ApplyMode(QPC, Prog, StringTable.GetString2(70))
            sx_Zap()
            sx_Commit()
            sx_Close()
        Next QPC
        sx_CloseAll()

        ' Guarantees two rows in the first area. If row 1 or 2 is past end of file, a blank row is
        ' appended and the cursor is moved back to that row number before writing.
        BatchRunner.UseFirstArea(StringTable.GetString2(70))
        For QPC = 1 To 2
            sx_Go(QPC)
            If sx_Eof() Then
                sx_AppendBlank()
                sx_Go(QPC)
            End If
            ' Each of the two rows gets the same 26 numeric fields set to 0 and is committed
            ' separately.
            sx_PutDouble(StringTable.GetString2(1134008), 0)
            sx_PutDouble(StringTable.GetString2(1134032), 0)
            sx_PutDouble(StringTable.GetString2(1134056), 0)
            sx_PutDouble(StringTable.GetString2(1134080), 0)
            sx_PutDouble(StringTable.GetString2(1134104), 0)
            sx_PutDouble(StringTable.GetString2(1134128), 0)
            sx_PutDouble(StringTable.GetString2(1134152), 0)
            sx_PutDouble(StringTable.GetString2(1134176), 0)
            sx_PutDouble(StringTable.GetString2(1134200), 0)
            sx_PutDouble(StringTable.GetString2(1134224), 0)
            sx_PutDouble(StringTable.GetString2(1134246), 0)
            sx_PutDouble(StringTable.GetString2(1134268), 0)
            sx_PutDouble(StringTable.GetString2(1134290), 0)
            sx_PutDouble(StringTable.GetString2(1134312), 0)
            sx_PutDouble(StringTable.GetString2(1134334), 0)
            sx_PutDouble(StringTable.GetString2(1134356), 0)
            sx_PutDouble(StringTable.GetString2(1134378), 0)
            sx_PutDouble(StringTable.GetString2(1134400), 0)
            sx_PutDouble(StringTable.GetString2(304944), 0)
            sx_PutDouble(StringTable.GetString2(304968), 0)
            sx_PutDouble(StringTable.GetString2(1134422), 0)
            sx_PutDouble(StringTable.GetString2(1134446), 0)
            sx_PutDouble(StringTable.GetString2(304992), 0)
            sx_PutDouble(StringTable.GetString2(305014), 0)
            sx_PutDouble(StringTable.GetString2(1134470), 0)
            sx_PutDouble(StringTable.GetString2(1134492), 0)
            sx_Commit()
        Next QPC
        sx_CloseAll()

        BatchRunner.RunFourthPass(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnSTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAHTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.ProcessSixthBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAJTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunAreaSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.ProcessSeventhBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunOrderTwo(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunOrderThree(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnUTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenFileWithRetry(StringTable.GetString2(70))
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenAltFileWithRetry(StringTable.GetString2(70))
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.AcquirePrimaryHandle(StringTable.GetString2(70))
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.AcquireSecondaryHandle(StringTable.GetString2(70))
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.AcquireTertiaryHandle(StringTable.GetString2(70))
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        ' Completa = False removes only the per-code folders for AppState.ClientNote, leaving the
        ' shared parent folders and their index files in place.
        DeleteProjectFolders(AppState.SpacerTwenty, AppState.ClientNote, False)
        DeleteSourceFile()

        LicenseVerifier.RunProcess("", False, False, False)

        ' In read-only mode, a single entry with a fixed title, a fixed detail and the archive
        ' document type is exported under a name stamped from AppState.ArchiveKey.
        If AppState.IsReadOnly Then
            Dim CampoBinario As Object
            CampoBinario = FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim Campi As New List(Of FileHelper.RecordEntry)
            Dim NewCampo1 As New FileHelper.RecordEntry
            NewCampo1.Title = StringTable.GetString2(894)
            NewCampo1.Detail = StringTable.GetString2(1134514)
            NewCampo1.Note = AppState.ArchiveDocumentType
            Campi.Add(NewCampo1)

            FileHelper.ExportRecords(CStr(CampoBinario), Campi)
        End If

    End Sub

    ''' <summary>
    ''' Removes the folders tied to one code under the Cartella area of the client path. Every path
    ''' starts with AppState.ClientCode &amp; AppState.ClientRegion &amp; Cartella. Completa
    ''' additionally removes shared parent folders and a per-code file kept in or next to them.
    ''' </summary>
    Public Sub DeleteProjectFolders(ByVal Cartella As String, ByVal Codice As String, ByVal Completa As Boolean)
        Dim PercorsoF As String, PercorsoG As String, PercorsoI As String
        Dim Percorso As String = ""
        ' Errors do not stop the routine: the handler resumes at the statement after the one that
        ' failed. A missing file for Kill or a non-empty folder for RmDir therefore skips that
        ' single step while later folders are still processed.
        On Error GoTo GestioneErrore
        Dim PercorsoP As String, PercorsoS As String, NomeFile As String
        Dim PercorsoY As String = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134576)
        ' The first three folders each hold one file named from Codice. That file is killed, and
        ' RmDir then succeeds only if nothing else remains in the folder.
        If Dir(PercorsoY, FileAttribute.Directory) <> "" Then
            NomeFile = PercorsoY & Codice & StringTable.GetString2(1134588)
            Kill(NomeFile)
            RmDir(PercorsoY)
        End If

        PercorsoS = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134600)
        If Dir(PercorsoS, FileAttribute.Directory) <> "" Then
            NomeFile = PercorsoS & Codice & StringTable.GetString2(172906)
            Kill(NomeFile)
            RmDir(PercorsoS)
        End If

        PercorsoP = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134612)
        If Dir(PercorsoP, FileAttribute.Directory) <> "" Then
            NomeFile = PercorsoP & StringTable.GetString2(1134624) & Codice & StringTable.GetString2(172906)
            Kill(NomeFile)
            RmDir(PercorsoP)
        End If

        ' Per-code folder trees are removed whole by DeleteDirectoryTree, which reports its own
        ' failures instead of raising them to the handler here.
        Percorso = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134640) & Codice
        If Dir(Percorso, FileAttribute.Directory) <> "" Then
            DeleteDirectoryTree(Percorso)
        End If
        ' With Completa, the parent folder's per-code file is deleted only if Dir finds it, and
        ' then the parent is removed. RmDir still fails, and is resumed past, if other codes'
        ' folders remain.
        If Completa Then
            PercorsoI = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134640)
            If Dir(PercorsoI, FileAttribute.Directory) <> "" Then
                NomeFile = PercorsoI & StringTable.GetString2(1134664) & Codice & StringTable.GetString2(313902)
                If Dir(NomeFile, FileAttribute.Normal) <> "" Then
                    Kill(NomeFile)
                End If
                RmDir(PercorsoI)
            End If
        End If

        Percorso = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(246432) & Codice
        If Dir(Percorso, FileAttribute.Directory) <> "" Then
            DeleteDirectoryTree(Percorso)
        End If
        If Completa Then
            PercorsoG = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(246432)
            If Dir(PercorsoG, FileAttribute.Directory) <> "" Then
                ' For this area and the next, the per-code file path is built directly on the base
                ' path with its own fixed prefix, not inside the parent folder held in PercorsoG
                ' or PercorsoF.
                NomeFile = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134678) & Codice & StringTable.GetString2(313902)
                If Dir(NomeFile, FileAttribute.Normal) <> "" Then
                    Kill(NomeFile)
                End If
                RmDir(PercorsoG)
            End If
        End If

        Percorso = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134708) & Codice
        If Dir(Percorso, FileAttribute.Directory) <> "" Then
            DeleteDirectoryTree(Percorso)
        End If
        If Completa Then
            PercorsoF = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134708)
            If Dir(PercorsoF, FileAttribute.Directory) <> "" Then
                NomeFile = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(1134728) & Codice & StringTable.GetString2(313902)
                If Dir(NomeFile, FileAttribute.Normal) <> "" Then
                    Kill(NomeFile)
                End If
                RmDir(PercorsoF)
            End If
        End If

        ' This area's parent folder is removed after the code's tree whether or not Completa is
        ' set. The removal succeeds only if the parent is then empty.
        Percorso = Trim(AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(37186) & Codice)
        If Dir(Percorso, FileAttribute.Directory) <> "" Then
            DeleteDirectoryTree(Percorso)
        End If

        Percorso = AppState.ClientCode & AppState.ClientRegion & Cartella & StringTable.GetString2(37186)
        If Dir(Percorso, FileAttribute.Directory) <> "" Then
            RmDir(Percorso)
        End If

        ' The last folder is ordered differently: license owner, then code, then Cartella. When
        ' the result ends with the fixed trailing string, its last character is dropped before the
        ' existence check.
        Percorso = AppState.ClientCode & AppState.ClientRegion & AppState.LicenseOwner & Codice & Cartella
        If Percorso.EndsWith(StringTable.GetString2(37208)) Then
            Percorso = Percorso.Substring(0, Percorso.Length - 1)
        End If
        If IO.Directory.Exists(Percorso) Then
            DeleteDirectoryTree(Percorso)
        End If
        Exit Sub

GestioneErrore:
        ' Only error numbers 13 and 73 produce a message, which includes the error text, the
        ' number and the last file name assigned. Every other error is passed over silently.
        If Not (Err.Number = 13) And Not (Err.Number = 73) Then
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(313960) & Err.Description & StringTable.GetString2(314074) & Str(Err.Number) & StringTable.GetString2(480) & NomeFile, MsgBoxStyle.OkOnly, StringTable.GetString2(2244))
        End If
        ' Resume Next continues at the statement after the failing one, which is what lets later
        ' folder deletions still run.
        Resume Next
    End Sub

    ''' <summary>
    ''' Recursively deletes a folder and everything inside it if it exists. Any exception is shown
    ''' in a critical message box instead of being raised to the caller.
    ''' </summary>
    Public Function DeleteDirectoryTree(ByVal DirPercor As String) As Boolean

        ' Verifica se la directory esiste
        If IO.Directory.Exists(DirPercor) Then
            Try
                'SE la directory esiste, la elimina e tutto ciò che contiene ( True )
                IO.Directory.Delete(DirPercor, True)
            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1134758))
            End Try
        End If

    End Function

    ''' <summary>
    ''' Builds a cleaned name from the trimmed, upper-cased input, replacing every character whose
    ''' Asc code is below 32 or above 122 with one fixed replacement string. Input that is empty
    ''' after trimming returns an empty Result.
    ''' </summary>
    Public Function SanitizeDbName(ByVal MyDbx As String) As String

        Dim Result As String = "", QPC As Object
        Dim PichObscur As String = Trim(UCase(MyDbx))

        ' Upper-casing happens first, so lowercase letters have already moved below 123 and only
        ' control characters and codes above 122 get replaced. For example, " ab" & Chr(9) & "c "
        ' becomes "AB", the replacement, "C".
        If Len(PichObscur) > 0 Then
            For QPC = 1 To Len(PichObscur)
                If Asc(Mid(PichObscur, QPC, 1)) < 32 Then
                    ' The Mid statement overwrites in place and never changes the string length,
                    ' so positions stay aligned as the loop goes on.
                    Mid(PichObscur, QPC, 1) = StringTable.GetString2(1308)
                End If
                If Asc(Mid(PichObscur, QPC, 1)) > 122 Then
                    Mid(PichObscur, QPC, 1) = StringTable.GetString2(1308)
                End If
            Next QPC
            Result = PichObscur
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Clears the company identity and reseeds the working tables. It overlaps RebuildMasterTables
    ''' but also blanks the company fields, stamps today's date and empties a longer list of tables,
    ''' without touching folders or exporting.
    ''' </summary>
    Public Sub ResetCompanyTables()
        Dim QPC As Integer, Prog As Integer
        Dim CodAu As String, Pers As String, Person As String

        ' The company text fields are cleared on whichever row the open leaves current, since no
        ' sx_Go is issued first. Only after that does the cursor move to row 2.
        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
        sx_Replace(StringTable.GetString2(79034), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(79050), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104080), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104088), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104096), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104104), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104112), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(174328), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(174336), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(174346), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(174356), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(425978), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(314550), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(314560), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(352148), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(450984), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(451040), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104120), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104130), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(104140), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308544), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308554), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308564), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308574), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308584), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308594), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308520), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(308532), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(426156), 1024, ByteConverter.ToDefaultBytes(""))

        ' Two numeric fields are set to 0 on that same current row. One text field is then cleared
        ' on row 2 as well before the table is closed.
        sx_PutDouble(StringTable.GetString2(1134806), 0)
        sx_PutDouble(StringTable.GetString2(1134828), 0)
        sx_Go(2)

        sx_Replace(StringTable.GetString2(426156), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Close()

        BatchRunner.ProcessSeventhBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        ' Same 13-blank-row rebuild, space padding and four-field zeroing as in
        ' RebuildMasterTables.
        BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Pack()
        For QPC = 1 To 13
            sx_AppendBlank()
        Next QPC
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnQTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            For QPC = 1 To 10
                Pers = StringTable.GetString2(1133982) & Trim(Str(QPC))
                Person = StringTable.GetString2(1133994) & Trim(Str(QPC))
                sx_Replace(Pers, 1024, ByteConverter.ToDefaultBytes(Space(15)))
                sx_Replace(Person, 1024, ByteConverter.ToDefaultBytes(Space(35)))
            Next QPC
            sx_Skip(1)
        Loop
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_PutDouble(StringTable.GetString2(127554), 0)
            sx_PutDouble(StringTable.GetString2(127564), 0)
            sx_PutDouble(StringTable.GetString2(127574), 0)
            sx_PutDouble(StringTable.GetString2(127584), 0)
            sx_Skip(1)
        Loop
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_PutDouble(StringTable.GetString2(127554), 0)
            sx_PutDouble(StringTable.GetString2(127564), 0)
            sx_PutDouble(StringTable.GetString2(127574), 0)
            sx_PutDouble(StringTable.GetString2(127584), 0)
            sx_Skip(1)
        Loop
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunSixthPass(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.ScanAlphaTags(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_PutDouble(StringTable.GetString2(134990), 0)
        sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
        sx_Commit()
        sx_CloseAll()

        For QPC = 16 To 24
            Prog = 0
            ModeRouter.ApplyMode(QPC, Prog, StringTable.GetString2(70))
            sx_Zap()
            sx_Commit()
            sx_Close()
        Next QPC
        sx_CloseAll()

        BatchRunner.ScanBetaTags(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_PutDouble(StringTable.GetString2(1133928), 0)
        sx_PutDouble(StringTable.GetString2(1133944), 0)
        sx_PutDouble(StringTable.GetString2(1133962), 0)
        ' Writes today's date as day, separator, month, separator, year, each part formatted with
        ' a fixed format string from the table.
        sx_Replace(StringTable.GetString2(630216), 1024, ByteConverter.ToDefaultBytes(Today.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Today.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Today.Year.ToString(StringTable.GetString2(486))))
        sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(Space(20)))
        sx_Replace(StringTable.GetString2(265202), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(265218), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        ' This field's value depends on LicenseChecks.DocumentType: one document type gets a
        ' specific value, any other gets the default.
        If LicenseChecks.DocumentType = StringTable.GetString2(690) Then
            sx_Replace(StringTable.GetString2(552558), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(396)))
        Else
            sx_Replace(StringTable.GetString2(552558), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        End If
        sx_Replace(StringTable.GetString2(129682), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(129660), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        For QPC = 1 To 4
            CodAu = StringTable.GetString2(129704) & Trim(Str(QPC))
            sx_Replace(CodAu, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            CodAu = StringTable.GetString2(129724) & Trim(Str(QPC))
            sx_Replace(CodAu, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        Next QPC
        ' This field is cleared on both row 1 and row 2 of the amount table.
        sx_Replace(StringTable.GetString2(264444), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Go(2)
        sx_Replace(StringTable.GetString2(264444), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Commit()
        sx_CloseAll()

        AppState.DefaultDateText = StringTable.GetString2(480)
        AppState.DefaultTimeText = StringTable.GetString2(480)

        BatchRunner.UseFirstArea(StringTable.GetString2(70))
        For QPC = 1 To 2
            sx_Go(QPC)
            If sx_Eof() Then
                sx_AppendBlank()
                sx_Go(QPC)
            End If
            sx_PutDouble(StringTable.GetString2(1134008), 0)
            sx_PutDouble(StringTable.GetString2(1134032), 0)
            sx_PutDouble(StringTable.GetString2(1134056), 0)
            sx_PutDouble(StringTable.GetString2(1134080), 0)
            sx_PutDouble(StringTable.GetString2(1134104), 0)
            sx_PutDouble(StringTable.GetString2(1134128), 0)
            sx_PutDouble(StringTable.GetString2(1134152), 0)
            sx_PutDouble(StringTable.GetString2(1134176), 0)
            sx_PutDouble(StringTable.GetString2(1134200), 0)
            sx_PutDouble(StringTable.GetString2(1134224), 0)
            sx_PutDouble(StringTable.GetString2(1134246), 0)
            sx_PutDouble(StringTable.GetString2(1134268), 0)
            sx_PutDouble(StringTable.GetString2(1134290), 0)
            sx_PutDouble(StringTable.GetString2(1134312), 0)
            sx_PutDouble(StringTable.GetString2(1134334), 0)
            sx_PutDouble(StringTable.GetString2(1134356), 0)
            sx_PutDouble(StringTable.GetString2(1134378), 0)
            sx_PutDouble(StringTable.GetString2(1134400), 0)
            sx_PutDouble(StringTable.GetString2(304944), 0)
            sx_PutDouble(StringTable.GetString2(304968), 0)
            sx_PutDouble(StringTable.GetString2(1134422), 0)
            sx_PutDouble(StringTable.GetString2(1134446), 0)
            sx_PutDouble(StringTable.GetString2(304992), 0)
            sx_PutDouble(StringTable.GetString2(305014), 0)
            sx_PutDouble(StringTable.GetString2(1134470), 0)
            sx_PutDouble(StringTable.GetString2(1134492), 0)
            sx_Commit()
        Next QPC
        sx_CloseAll()

        BatchRunner.RunFourthPass(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnSTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAHTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        ' From here on most tables are closed with sx_Close after their zap rather than committed.
        ' Only a few end with sx_CloseAll.
        BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnADTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.ProcessEighthBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.AcquireOrderLock(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnAPTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunScanSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunTertiaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunQuaternaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunQuinaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunSenaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_CloseAll()

        BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_CloseAll()

        BatchRunner.RunSeventhPass(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        ' The AG table is reseeded with 12 blank rows after being emptied. RegenerateIndexedTables
        ' instead updates rows 13 to 16 of this table in place.
        BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True)
        sx_Zap()
        For QPC = 1 To 12
            sx_AppendBlank()
        Next QPC
        sx_Close()

        BatchRunner.ProcessSixthBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAJTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunRouteSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunAreaSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_CloseAll()

        BatchRunner.RunOrderTwo(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunOrderThree(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnUTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.RunSecondaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenFileWithRetry(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.OpenAltFileWithRetry(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.AcquirePrimaryHandle(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.AcquireSecondaryHandle(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        ' Closing RunProcess call with an empty first argument, as in the other reset routines.
        LicenseVerifier.RunProcess("", False, False, False)
    End Sub

    ''' <summary>
    ''' Reset that keeps more configuration than the others: it zeroes and empties the working
    ''' tables, reseeds several header rows with starting values and runs the record migration for
    ''' AppState.ClientNote partway through the sequence.
    ''' </summary>
    Public Sub RegenerateIndexedTables()
        Dim QPC As Integer, Prog As Integer
        Dim CodAu As String, Pers As String, Person As String
        Dim Valore As String, CodMigrazione As String

        BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Pack()
        For QPC = 1 To 13
            sx_AppendBlank()
        Next QPC
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnQTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            For QPC = 1 To 10
                Pers = StringTable.GetString2(1133982) & Trim(Str(QPC))
                Person = StringTable.GetString2(1133994) & Trim(Str(QPC))
                sx_Replace(Pers, 1024, ByteConverter.ToDefaultBytes(Space(15)))
                sx_Replace(Person, 1024, ByteConverter.ToDefaultBytes(Space(35)))
                ' Unlike the other resets, this routine commits after every field pair and every
                ' row rather than once per table.
                sx_Commit()
            Next QPC
            sx_Skip(1)
        Loop
        sx_CloseAll()

        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_PutDouble(StringTable.GetString2(127554), 0)
            sx_PutDouble(StringTable.GetString2(127564), 0)
            sx_PutDouble(StringTable.GetString2(127574), 0)
            sx_PutDouble(StringTable.GetString2(127584), 0)
            sx_Commit()
            sx_Skip(1)
        Loop
        sx_CloseAll()

        BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_PutDouble(StringTable.GetString2(127554), 0)
            sx_PutDouble(StringTable.GetString2(127564), 0)
            sx_PutDouble(StringTable.GetString2(127574), 0)
            sx_PutDouble(StringTable.GetString2(127584), 0)
            sx_Commit()
            sx_Skip(1)
        Loop
        sx_CloseAll()

        BatchRunner.ScanAlphaTags(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunSixthPass(StringTable.GetString2(70), True)
        sx_Zap()

        BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_CloseAll()

        For QPC = 16 To 24
            Prog = 0
            ModeRouter.ApplyMode(QPC, Prog, StringTable.GetString2(70))
            sx_Zap()
            sx_Commit()
            sx_Close()
        Next QPC
        sx_CloseAll()

        BatchRunner.ScanBetaTags(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        ' The order is set to a named tag before the zap. Exactly one row is then appended,
        ' carrying two fixed text values.
        BatchRunner.ProcessSeventhBatch(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        sx_Zap()
        sx_AppendBlank()
        sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(317948)))
        sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(894)))
        sx_Close()

        BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While True
            If sx_Eof() Then Exit Do
            For QPC = 1 To 30
                Dim TestoCampoSelGiorno As String
                ' Blanks 30 numbered fields per row. Each name is a prefix plus the loop number
                ' formatted with a fixed format string, applied to fields 1 to 30.
                TestoCampoSelGiorno = StringTable.GetString2(779744) & QPC.ToString(StringTable.GetString2(498))
                sx_Replace(TestoCampoSelGiorno, 1024, ByteConverter.ToDefaultBytes(""))
            Next QPC
            sx_Skip(1)
        Loop
        sx_Close()

        BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_PutDouble(StringTable.GetString2(134990), 0)
        sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
        ' Nine counters on row 1 are set to 1 rather than 0. The two numeric fields cleared in
        ' ResetCompanyTables are set to 0 here.
        sx_PutDouble(StringTable.GetString2(453582), 1)
        sx_PutDouble(StringTable.GetString2(453602), 1)
        sx_PutDouble(StringTable.GetString2(453622), 1)
        sx_PutDouble(StringTable.GetString2(453642), 1)
        sx_PutDouble(StringTable.GetString2(453662), 1)
        sx_PutDouble(StringTable.GetString2(453682), 1)
        sx_PutDouble(StringTable.GetString2(453702), 1)
        sx_PutDouble(StringTable.GetString2(453722), 1)
        sx_PutDouble(StringTable.GetString2(233818), 1)
        sx_PutDouble(StringTable.GetString2(1134806), 0)
        sx_PutDouble(StringTable.GetString2(1134828), 0)
        sx_Commit()
        ' Copies one field into a second one unless the source is blank. For example, a blank
        ' source with "X" already in the target rewrites "X" unchanged, and a source of "Y"
        ' replaces it with "Y".
        Valore = sx_GetString(StringTable.GetString2(664362)).Trim()
        If Valore = "" Then Valore = sx_GetString(StringTable.GetString2(664386)).Trim()
        sx_Replace(StringTable.GetString2(664386), 1024, ByteConverter.ToDefaultBytes(Valore))
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_PutDouble(StringTable.GetString2(1133928), 0)
        sx_PutDouble(StringTable.GetString2(1133944), 0)
        sx_PutDouble(StringTable.GetString2(1133962), 0)
        ' The amount header gets AppState.CurrencySymbol in the field that ResetCompanyTables
        ' fills with today's date.
        sx_Replace(StringTable.GetString2(630216), 1024, ByteConverter.ToDefaultBytes(AppState.CurrencySymbol))
        sx_Replace(StringTable.GetString2(265202), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(265218), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(129682), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace(StringTable.GetString2(129660), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        For QPC = 1 To 4
            CodAu = StringTable.GetString2(129704) & Trim(CStr(QPC))
            sx_Replace(CodAu, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            CodAu = StringTable.GetString2(129724) & Trim(CStr(QPC))
            sx_Replace(CodAu, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        Next QPC
        sx_Replace(StringTable.GetString2(264444), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Go(2)
        sx_Replace(StringTable.GetString2(264444), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        ' Rows 1 to 4 of the amount table each get four numeric fields set to 0, committed once
        ' after the loop.
        For QPC = 1 To 4
            sx_Go(QPC)
            sx_PutDouble(StringTable.GetString2(776202), 0)
            sx_PutDouble(StringTable.GetString2(776244), 0)
            sx_PutDouble(StringTable.GetString2(776222), 0)
            sx_PutDouble(StringTable.GetString2(776262), 0)
        Next QPC
        sx_Commit()
        sx_CloseAll()

        AppState.DefaultDateText = StringTable.GetString2(480)
        AppState.DefaultTimeText = StringTable.GetString2(480)

        BatchRunner.UseFirstArea(StringTable.GetString2(70))
        For QPC = 1 To 2
            sx_Go(QPC)
            If sx_Eof() Then
                sx_AppendBlank()
                sx_Go(QPC)
            End If
            sx_PutDouble(StringTable.GetString2(1134008), 0)
            sx_PutDouble(StringTable.GetString2(1134032), 0)
            sx_PutDouble(StringTable.GetString2(1134056), 0)
            sx_PutDouble(StringTable.GetString2(1134080), 0)
            sx_PutDouble(StringTable.GetString2(1134104), 0)
            sx_PutDouble(StringTable.GetString2(1134128), 0)
            sx_PutDouble(StringTable.GetString2(1134152), 0)
            sx_PutDouble(StringTable.GetString2(1134176), 0)
            sx_PutDouble(StringTable.GetString2(1134200), 0)
            sx_PutDouble(StringTable.GetString2(1134224), 0)
            sx_PutDouble(StringTable.GetString2(1134246), 0)
            sx_PutDouble(StringTable.GetString2(1134268), 0)
            sx_PutDouble(StringTable.GetString2(1134290), 0)
            sx_PutDouble(StringTable.GetString2(1134312), 0)
            sx_PutDouble(StringTable.GetString2(1134334), 0)
            sx_PutDouble(StringTable.GetString2(1134356), 0)
            sx_PutDouble(StringTable.GetString2(1134378), 0)
            sx_PutDouble(StringTable.GetString2(1134400), 0)
            sx_PutDouble(StringTable.GetString2(304944), 0)
            sx_PutDouble(StringTable.GetString2(304968), 0)
            sx_PutDouble(StringTable.GetString2(1134422), 0)
            sx_PutDouble(StringTable.GetString2(1134446), 0)
            sx_PutDouble(StringTable.GetString2(304992), 0)
            sx_PutDouble(StringTable.GetString2(305014), 0)
            sx_PutDouble(StringTable.GetString2(1134470), 0)
            sx_PutDouble(StringTable.GetString2(1134492), 0)
            sx_Commit()
        Next QPC
        sx_CloseAll()

        BatchRunner.RunFourthPass(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnSTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAHTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnADTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.ProcessEighthBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.AcquireOrderLock(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnAPTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunScanSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunTertiaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunQuaternaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunQuinaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunSenaryScanWithRetry(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunSeventhPass(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        ' Only rows 13 to 16 are updated, each getting a fixed text value and a 0. The loop exits
        ' at the first missing row, so a 14-row table updates rows 13 and 14 only.
        BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True)
        For QPC = 13 To 16
            sx_Go(QPC)
            If sx_Eof() Then Exit For
            sx_Replace(StringTable.GetString2(77072), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
            sx_PutDouble(StringTable.GetString2(1134850), 0)
        Next QPC
        sx_Close()

        BatchRunner.ProcessSixthBatch(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnAJTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        ' Migration runs after the AJ table is emptied and before the route and area tables are,
        ' using AppState.ClientNote as the code.
        CodMigrazione = AppState.ClientNote
        DbfMigrator.MigrateRecords(CodMigrazione)

        BatchRunner.RunRouteSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Close()

        BatchRunner.RunAreaSequence(StringTable.GetString2(70), True)
        sx_Zap()
        sx_CloseAll()

        BatchRunner.RunOrderTwo(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        BatchRunner.OpenReportExtraColumnUTable(StringTable.GetString2(70), True)
        sx_Zap()
        sx_Commit()
        sx_CloseAll()

        ' Every row of this table keeps its data, but one text field is emptied and committed row
        ' by row.
        BatchRunner.RunSecondaryScanWithRetry(StringTable.GetString2(70), True)
        sx_GoTop()
        Do While Not sx_Eof()
            sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(""))
            sx_Commit()
            sx_Skip(1)
        Loop
        sx_CloseAll()

        ' Only row 1 of the AA table is touched, with twenty text fields emptied and one commit.
        BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
        sx_Go(1)
        sx_Replace(StringTable.GetString2(1134870), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(1134894), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753214), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753228), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753242), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753256), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753270), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753284), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753298), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753312), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753326), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753340), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(1134914), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(1134928), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(1134942), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(1134956), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753354), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753368), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753382), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Replace(StringTable.GetString2(753396), 1024, ByteConverter.ToDefaultBytes(""))
        sx_Commit()
        sx_Close()

        BatchRunner.OpenFileWithRetry(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.OpenAltFileWithRetry(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.AcquirePrimaryHandle(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        BatchRunner.AcquireSecondaryHandle(StringTable.GetString2(70))
        sx_Zap()
        sx_Close()

        ' Closing RunProcess call with an empty first argument, matching the other reset routines.
        LicenseVerifier.RunProcess("", False, False, False)

    End Sub

    ''' <summary>
    ''' Deletes one fixed-name file from the per-code folder for AppState.ClientNote. The whole path
    ''' is trimmed before use, and nothing happens if the folder does not exist.
    ''' </summary>
    Public Sub DeleteSourceFile()
        Dim DirPercor As String = "", NomeFN As String = ""
        DirPercor = Trim(AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & StringTable.GetString2(37186) & AppState.ClientNote)
        If IO.Directory.Exists(DirPercor) Then
            NomeFN = DirPercor & StringTable.GetString2(1134970)
            ' Kill raises an exception here because there is no On Error handler. The exception is
            ' caught and shown with the file path instead of stopping the calling reset.
            Try
                Kill(NomeFN)
            Catch ex As System.Exception
                ' The message box style is read from the string table and converted with CInt, so
                ' that table entry must parse as an integer or the conversion itself throws.
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message & StringTable.GetString2(1866) & NomeFN, CType(CInt(StringTable.GetString2(1134982)), MsgBoxStyle), "")
            End Try
        End If
    End Sub


End Module
End Namespace
