' Maintains several DBF tables through the Apollo API, choosing what to do from the stored
' DatabaseVersion and from each table's current field count. On databases older than 12.71, text
' fields are re-encoded in place with DataHelper.EncodeField, but only where a value is non-empty
' and lacks a marker prefix from the string table. Tables with too few fields are rebuilt the same
' way each time: a template DBF is copied to a random temp file and opened exclusively. The copy
' is emptied, filled with the live rows through sx_AppendFrom, and copied back over the live
' table. Each function opens and closes its own work area, so none relies on a table left open by
' another.
Imports Data
Imports Resources2
Imports ApolloFormatting
Imports CodeValues
Imports SessionState
Imports FileUtilities
Imports AmountTools

Namespace DatabaseRepair
Partial Module DatabaseMaintenance


    ''' <summary>
    ''' Re-encodes nine text fields in every record of the table opened by
    ''' OpenReportExtraColumnAGTable, only on databases older than 12.71. A record is rewritten when
    ''' at least one of the nine is non-empty and lacks the marker prefix. All nine fields are then
    ''' written back through EncodeField as default-encoding bytes with a width argument of 1024.
    ''' The function returns False in every path.
    ''' </summary>
    Public Function ConvertTableCharset() As Boolean
        Dim ritorno As Boolean = False

        ' Val reads the leading numeric part with "." as the decimal separator, so "12.7" gives
        ' 12.7 and runs the conversion, while "12.71" or "13" skip it.
        If Val(DatabaseVersion) < 12.71 Then
            If BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True) Then
                Apollo.ApolloAPI.sx_GoTop()
                Do
                    Dim tmp_ApoStr001 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117822))
                    Dim tmp_ApoStr002 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117842))
                    Dim tmp_ApoStr003 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117862))
                    Dim tmp_StrTbK1 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117882))
                    Dim tmp_StrTbK2 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117902))
                    Dim tmp_StrTbK3 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117922))
                    Dim tmp_StrTbK4 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117942))
                    Dim tmp_StrTbK5 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117960))
                    Dim tmp_StrTbK6 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(179136))

                    ' One unprefixed non-empty field is enough to rewrite the whole record;
                    ' records whose fields are all empty or all prefixed are left unchanged.
                    Dim aggiorna As Boolean = False
                    If tmp_ApoStr001 <> "" AndAlso Not tmp_ApoStr001.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_ApoStr002 <> "" AndAlso Not tmp_ApoStr002.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_ApoStr003 <> "" AndAlso Not tmp_ApoStr003.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_StrTbK1 <> "" AndAlso Not tmp_StrTbK1.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_StrTbK2 <> "" AndAlso Not tmp_StrTbK2.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_StrTbK3 <> "" AndAlso Not tmp_StrTbK3.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_StrTbK4 <> "" AndAlso Not tmp_StrTbK4.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_StrTbK5 <> "" AndAlso Not tmp_StrTbK5.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True
                    If tmp_StrTbK6 <> "" AndAlso Not tmp_StrTbK6.StartsWith(StringTable.GetString2(1172326)) Then aggiorna = True

                    If aggiorna Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117822), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_ApoStr001)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117842), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_ApoStr002)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117862), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_ApoStr003)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117882), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_StrTbK1)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117902), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_StrTbK2)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117922), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_StrTbK3)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117942), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_StrTbK4)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(117960), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_StrTbK5)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(179136), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(tmp_StrTbK6)))
                    End If

                    ' The Eof test comes after the move, so the record reached by sx_GoTop is
                    ' processed before any end-of-file check.
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                Loop
                Apollo.ApolloAPI.sx_Close()
            End If
        End If

        '
        Return ritorno
    End Function

    ''' <summary>
    ''' Re-encodes one trimmed field per record on databases older than 12.71, then reopens the
    ''' table to read its field count. It returns False when the table already has at least 74
    ''' fields, and True when it has fewer or when the second open fails.
    ''' </summary>
    Public Function TrimTextFields() As Boolean
        Dim ritorno As Boolean = False
        Dim RecCount As Integer
        Dim FieldCount As Integer

        If Val(DatabaseVersion) < 12.71 Then
            If BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True) Then
                '
                Apollo.ApolloAPI.sx_GoTop()
                Do
                    ' The value is trimmed before both the test and the write, so "  abc " is
                    ' stored as the encoded form of "abc"; untrimmed prefixed values are checked
                    ' after trimming too.
                    Dim CampoUnivoco As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(9258)).Trim
                    If CampoUnivoco <> "" AndAlso Not CampoUnivoco.StartsWith(StringTable.GetString2(1172326)) Then Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9258), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(CampoUnivoco)))
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                Loop
                Apollo.ApolloAPI.sx_Close()
            End If
        End If
        '
        If BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True) Then
            Apollo.ApolloAPI.sx_Go(1)
            RecCount = Apollo.ApolloAPI.sx_RecCount()
            FieldCount = Apollo.ApolloAPI.sx_FieldCount()
            Apollo.ApolloAPI.sx_Close()
            ' Example: 80 fields returns False here; 60 fields falls through to True.
            If FieldCount >= 74 Then Return ritorno
        End If
        ritorno = True
        Return ritorno
    End Function

    ''' <summary>
    ''' Guarantees ten records and re-encodes one field in each of them on old databases, then
    ''' rebuilds the table from a template when it lacks 161 fields or has no rows. After a rebuild
    ''' it may write default values into record 1. It returns True only when the rebuild runs.
    ''' </summary>
    Public Function UpgradeParameterTable() As Boolean
        Dim ritorno As Boolean = False
        Dim RecCount As Integer
        Dim FieldCount As Integer
        Dim cFilOriDBF As String
        Dim cFilDesDBF As String
        Dim nWrkUse As Integer
        Dim cTmpDbf As String
        Dim NumCpo As Integer
        If Val(DatabaseVersion) < 12.71 Then
            If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
                '
                '---------------------------------------------------------------------
                'Inseriamo 10 record vuoti
                '---------------------------------------------------------------------
                RecCount = Apollo.ApolloAPI.sx_RecCount()
                ' Example: with 7 records, records 8, 9 and 10 are appended blank; with 12 records
                ' nothing is appended and only records 1 to 10 are visited below.
                If RecCount < 10 Then
                    For I As Integer = RecCount + 1 To 10
                        Apollo.ApolloAPI.sx_AppendBlank()
                    Next
                End If
                For i As Integer = 1 To 10
                    Apollo.ApolloAPI.sx_Go(i)
                    '
                    Dim CampoUnivoco As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(9258)).Trim
                    If CampoUnivoco <> "" AndAlso Not CampoUnivoco.StartsWith(StringTable.GetString2(1172326)) Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9258), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(CampoUnivoco)))
                    End If
                Next
                Apollo.ApolloAPI.sx_Close()
            End If
        End If
        '
        If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
            Apollo.ApolloAPI.sx_Go(1)
            RecCount = Apollo.ApolloAPI.sx_RecCount()
            FieldCount = Apollo.ApolloAPI.sx_FieldCount()
            Apollo.ApolloAPI.sx_Close()
            ' Both conditions must hold to skip the rebuild: 161 fields with 0 records still
            ' rebuilds, as does 150 fields with 20 records.
            If FieldCount >= 161 And RecCount > 0 Then Return ritorno
        End If
        ritorno = True
        ' The template is copied to a random temp name with a DBF extension, so the template
        ' itself is never opened or altered.
        cFilOriDBF = AppState.PathSeparatorPrefix & AppState.ReportSourceText & StringTable.GetString2(90252)
        cTmpDbf = System.IO.Path.GetRandomFileName
        cTmpDbf = IO.Path.ChangeExtension(cTmpDbf, "DBF")
        cTmpDbf = IO.Path.Combine(IO.Path.GetTempPath, cTmpDbf)
        FileReplacer.ReplaceFile(cFilOriDBF, cTmpDbf, StringTable.GetString2(70))
        '
        Do
            ' sx_Use returns a work-area handle, and zero counts as failure; the loop keeps
            ' retrying until the temp file opens. Cancel in the dialog ends the application, and
            ' any other answer tries again.
            nWrkUse = Apollo.ApolloAPI.sx_Use(cTmpDbf, "APLTAB", 2, 3)
            If nWrkUse Then
                Exit Do
            Else
                Dim Msg As String
                Msg = "Andare in esclusivo sulla risorsa :" & vbLf & cTmpDbf
                If QuickMastro.MsgBoxOverrides.MsgBox(Msg, vbOKCancel Or vbQuestion Or vbYesNo, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
            End If
        Loop
        '
        '-- Svuoto il file
        Apollo.ApolloAPI.sx_Zap()
        ' Zap and Pack leave only the template's structure, so the rows appended next take the
        ' template's field layout.
        Apollo.ApolloAPI.sx_Pack()
        '
        Apollo.ApolloAPI.sx_Select(nWrkUse)
        'Appendo i dati della procedura
        NumCpo = Apollo.ApolloAPI.sx_AppendFrom(AppState.ReportKeyColumn, 3, "")
        '
        Apollo.ApolloAPI.sx_CloseAll()
        'Effettuo la trasformazione
        cFilOriDBF = AppState.ReportKeyColumn
        cFilDesDBF = cTmpDbf
        ' The temp file is copied over the live table only when sx_AppendFrom returned nonzero; a
        ' zero result leaves the live table as it was.
        If NumCpo <> 0 Then FileReplacer.ReplaceFile(cFilDesDBF, cFilOriDBF, StringTable.GetString2(70))

        ' The temp copy is deleted whether or not it replaced the live table.
        If System.IO.File.Exists(cTmpDbf) Then Kill(cTmpDbf)
        '
        If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
            Apollo.ApolloAPI.sx_Go(1)
            ' FieldCount and RecCount still hold the values read before the rebuild. Example: an
            ' old table with 80 fields gets the defaults, while one with 100 fields and rows keeps
            ' record 1 as appended.
            If FieldCount < 89 Or RecCount < 1 Then
                ' Each value written to record 1 is also copied into AppState, so the running
                ' session matches the table without reading it again.
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1172332), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(29994)))
                AppState.ParameterText40 = StringTable.GetString2(29994)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(695140), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(8586)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(695124), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(8586)))
                AppState.SecondaryTitle = StringTable.GetString2(8586)
                AppState.AttachmentsPath = StringTable.GetString2(8586)
            End If
            ' Commit comes before Close so the replacements made on record 1 are persisted.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Close()
        End If
        Return ritorno
        '
    End Function

    ''' <summary>
    ''' Opens the table through OpenReportExtraColumnAFTable and rebuilds it from a template when it
    ''' has fewer than 36 fields. It returns True only when the rebuild runs.
    ''' </summary>
    Private Function RebuildSmallTable() As Boolean
        Dim ritorno As Boolean = False
        BatchRunner.OpenReportExtraColumnAFTable("", True)
        Dim NumCpo As Integer
        Dim nWrkUse As Integer
        Dim cFilOriDBF As String
        Dim cTmpDbf As String
        '
        Dim FieldCount As Integer = Apollo.ApolloAPI.sx_FieldCount()
        ' Example: 34 fields means a rebuild plus the fill below; 35 means a rebuild only; 36 or
        ' more simply closes the table.
        If FieldCount < 36 Then
            ritorno = True
            ' The live table is closed first, because it is both the source of sx_AppendFrom and
            ' the file later overwritten.
            Apollo.ApolloAPI.sx_Close()
            ' The template path is built from PathSeparatorPrefix, ButtonNoneText and a
            ' string-table suffix.
            cFilOriDBF = AppState.PathSeparatorPrefix & AppState.ButtonNoneText & StringTable.GetString2(90252)
            cTmpDbf = System.IO.Path.GetRandomFileName
            cTmpDbf = IO.Path.ChangeExtension(cTmpDbf, "DBF")

            cTmpDbf = IO.Path.Combine(IO.Path.GetTempPath, cTmpDbf)

            FileReplacer.ReplaceFile(cFilOriDBF, cTmpDbf, StringTable.GetString2(70))

            Do
                ' Same exclusive-open retry as in UpgradeParameterTable: zero means the open
                ' failed, and Cancel in the dialog ends the application.
                nWrkUse = Apollo.ApolloAPI.sx_Use(cTmpDbf, "ANACAU", 2, 3)
                If nWrkUse Then
                    Exit Do
                Else
                    Dim Msg As String
                    Msg = "Andare in esclusivo sulla risorsa :" & vbLf & cTmpDbf
                    If QuickMastro.MsgBoxOverrides.MsgBox(Msg, vbOKCancel Or vbQuestion Or vbYesNo, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                End If
            Loop

            '-- Svuoto il file
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Pack()


            Apollo.ApolloAPI.sx_Select(nWrkUse)
            'Appendo i dati della procedura
            NumCpo = Apollo.ApolloAPI.sx_AppendFrom(AppState.ReportExtraColumnAF, 3, "")

            Apollo.ApolloAPI.sx_CloseAll()
            'Effettuo la trasformazione
            cFilOriDBF = cTmpDbf
            Dim cFilDesDBF As String = AppState.ReportExtraColumnAF


            ' The rebuilt temp file overwrites the live table only when the append reported rows.
            If NumCpo <> 0 Then FileReplacer.ReplaceFile(cFilOriDBF, cFilDesDBF, StringTable.GetString2(70))

            ' Dir returns an empty string when the file is absent, so Kill runs only on an
            ' existing temp copy.
            If Dir(cFilOriDBF) <> "" Then Kill(cFilOriDBF)

            ' When the old table had fewer than 35 fields, every record gets the same constant in
            ' one field after the rebuild.
            If FieldCount < 35 Then
                BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
                '
                Apollo.ApolloAPI.sx_GoTop()

                ' The Eof test sits at the top of this loop, so an empty table receives no writes.
                Do
                    If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(46262), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Close()

            End If


        Else
            Apollo.ApolloAPI.sx_Close()
        End If
        Return ritorno
    End Function

    ''' <summary>
    ''' Searches the table opened by OpenSecondFileNameTable for the first record whose trimmed,
    ''' uppercased field contains a string-table value. On a match it copies a template file over
    ''' ArchiveTablePath. It returns False whether or not the copy was made.
    ''' </summary>
    Private Function ExportMatchingRows() As Boolean
        Dim ritorno As Boolean = False

        If BatchRunner.OpenSecondFileNameTable("", True) Then
            Apollo.ApolloAPI.sx_GoTop()
            Do
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                Dim ApoStr As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256366)).Trim.ToUpper
                Dim AdjStr As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1170248)).Trim.ToUpper
                '
                If ApoStr.Contains(StringTable.GetString2(1172368)) Then
                    ' Scanning stops at the first match, and later records are not read.
                    ritorno = True
                    Exit Do
                End If
                '
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        End If
        If ritorno Then
            ' This is a plain file copy over the archive table, with no rows carried over, unlike
            ' the append-based rebuilds in the other functions.
            Dim cFilOriDBF As String = AppState.PathSeparatorPrefix & StringTable.GetString2(254760) & AppState.ArchiveFolderName & StringTable.GetString2(90252)
            FileReplacer.ReplaceFile(cFilOriDBF, AppState.ArchiveTablePath, StringTable.GetString2(70))
        End If
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the table opened by OpenQuinaryTablePathTable from a template in the descriptions
    ''' folder when it has fewer than 10 fields. It returns True only when that rebuild runs, and
    ''' False if the table does not open.
    ''' </summary>
    Private Function ReimportSmallTable() As Boolean
        Dim ritorno As Boolean = False
        '
        If BatchRunner.OpenQuinaryTablePathTable("", True) Then
            Dim NumCpo As Integer
            Dim nWrkUse As Integer
            Dim cFilOriDBF As String
            Dim cTmpDbf As String

            Dim FieldCount As Integer = Apollo.ApolloAPI.sx_FieldCount()
            If FieldCount < 10 Then
                ritorno = True
                '
                Apollo.ApolloAPI.sx_Close()
                cTmpDbf = System.IO.Path.GetRandomFileName
                cTmpDbf = IO.Path.ChangeExtension(cTmpDbf, "DBF")
                cTmpDbf = IO.Path.Combine(IO.Path.GetTempPath, cTmpDbf)
                ' The template path joins PathSeparatorPrefix, a string-table segment,
                ' DescriptionsFolderName and the suffix; it is copied to the temp name before any
                ' change.
                cFilOriDBF = AppState.PathSeparatorPrefix & StringTable.GetString2(254760) & AppState.DescriptionsFolderName & StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cFilOriDBF, cTmpDbf, StringTable.GetString2(70))

                Do
                    ' Same retry loop: a zero handle re-prompts, and Cancel exits the application.
                    nWrkUse = Apollo.ApolloAPI.sx_Use(cTmpDbf, "ANADES", 2, 3)
                    If nWrkUse Then
                        Exit Do
                    Else
                        Dim Msg As String
                        Msg = "Andare in esclusivo sulla risorsa :" & vbLf & cTmpDbf
                        If QuickMastro.MsgBoxOverrides.MsgBox(Msg, vbOKCancel Or vbQuestion Or vbYesNo, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                    End If
                Loop

                '-- Svuoto il file
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                '
                Apollo.ApolloAPI.sx_Select(nWrkUse)
                'Appendo i dati della procedura
                NumCpo = Apollo.ApolloAPI.sx_AppendFrom(AppState.DescriptionsTablePath, 3, "")

                Apollo.ApolloAPI.sx_CloseAll()
                'Effettuo la trasformazione
                Dim cFilDesDBF As String = AppState.DescriptionsTablePath
                cFilOriDBF = cTmpDbf

                ' The temp copy replaces DescriptionsTablePath only when sx_AppendFrom returned
                ' nonzero, and it is deleted afterwards in either case.
                If NumCpo <> 0 Then FileReplacer.ReplaceFile(cFilOriDBF, cFilDesDBF, StringTable.GetString2(70))
                If System.IO.File.Exists(cFilOriDBF) Then Kill(cFilOriDBF)
            Else
                Apollo.ApolloAPI.sx_Close()
            End If

        End If

        Return ritorno
    End Function

End Module
End Namespace
