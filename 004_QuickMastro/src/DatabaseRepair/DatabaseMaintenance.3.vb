' Restores required support files that are missing on disk, records field widths and field counts
' from several Apollo tables, and converts legacy table data when the stored database version is
' below 12.35. CheckRequiredFiles copies each missing file from its template source and calls
' LicenseVerifier.RunProcess for it. It reads table layouts into module-level values, then runs
' RunMigration. MigrateLegacyRecords rebuilds one table from a template copy, then re-encodes
' selected fields record by record. Both methods act on whichever Apollo work area is currently
' open, so each open, read and close step must stay in its current order.
Imports System.IO
Imports System.Web
Imports QuickMastro.ThePort.dotNet
Imports QuickMastro.MsgBoxOverrides
Imports IWshRuntimeLibrary
Imports System.Runtime.InteropServices.Marshal
Imports QuickMastro.PrinterModule
Imports Resources2
Imports SessionState
Imports FileUtilities
Imports Connections
Imports Data
Imports CodeValues
Imports ApolloFormatting

Namespace DatabaseRepair
Partial Module DatabaseMaintenance
    ''' <summary>
    ''' Filled by CheckRequiredFiles from sx_FieldWidth and sx_FieldCount on the tables it opens;
    ''' the values are overwritten on every call.
    ''' </summary>
    Dim MajorVersion As Int64, MinorVersion As Int64,
        PatchLevel As Int64, ReleaseStage As Int64,
        UpdateWindow As Int64, BuildLimit As Int64,
        RetryDelay As Int64, TimeoutTicks As Int64,
        SyncCounter As Int64

    ''' <summary>
    ''' Each check follows the same pattern: if the target is missing, tell the user, copy a
    ''' template over it with FileReplacer.ReplaceFile, and usually call RunProcess for it.
    ''' missingFlag is set whenever any file had to be restored, so one final RunProcess call with
    ''' an empty argument follows all the individual restores.
    ''' </summary>
    Public Function CheckRequiredFiles() As Boolean
        Dim result As Boolean
        Dim entryCopy, sourcePath, targetPath As String
        Dim copyMode As Integer
        Dim filePath, entryName As String
        Dim index As Integer
        Dim missingFlag As String = ""

        ' Template sources are built from ClientCode and ClientRegion plus a per-file suffix.
        ' Unlike the four blocks after it, this file gets no RunProcess call of its own after it
        ' is copied.
        If Not IO.File.Exists(AppState.DefaultFilter) Then
            missingFlag = StringTable.GetString2(106)
            MsgBox(StringTable.GetString2(1171544) & AppState.DefaultFilter & StringTable.GetString2(1171632), MsgBoxStyle.Information, StringTable.GetString2(1720))
            sourcePath = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(1171870)
            targetPath = AppState.DefaultFilter
            FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
        End If
        ' From here on, each restored file is followed by RunProcess with a different AppState
        ' value, not with the file path itself.
        If Not IO.File.Exists(AppState.CountryName) Then
            missingFlag = StringTable.GetString2(106)
            MsgBox(StringTable.GetString2(1171544) & AppState.CountryName & StringTable.GetString2(1171632), MsgBoxStyle.Information, StringTable.GetString2(1720))
            sourcePath = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(1171892)
            targetPath = AppState.CountryName
            FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
            LicenseVerifier.RunProcess(AppState.ItemCategory, False, False, False)
        End If
        If Not IO.File.Exists(AppState.StateName) Then
            missingFlag = StringTable.GetString2(106)
            MsgBox(StringTable.GetString2(1171544) & AppState.StateName & StringTable.GetString2(1171632), MsgBoxStyle.Information, StringTable.GetString2(1720))
            sourcePath = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(1171914)
            targetPath = AppState.StateName
            FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
            LicenseVerifier.RunProcess(AppState.SupplierName, False, False, False)
        End If
        If Not IO.File.Exists(AppState.PhoneNumber) Then
            missingFlag = StringTable.GetString2(106)
            MsgBox(StringTable.GetString2(1171544) & AppState.PhoneNumber & StringTable.GetString2(1171632), MsgBoxStyle.Information, StringTable.GetString2(1720))
            sourcePath = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(1171936)
            targetPath = AppState.PhoneNumber
            FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
            LicenseVerifier.RunProcess(AppState.SupplierCode, False, False, False)
        End If
        If Not IO.File.Exists(AppState.FaxNumber) Then
            missingFlag = StringTable.GetString2(106)
            MsgBox(StringTable.GetString2(1171544) & AppState.FaxNumber & StringTable.GetString2(1171632), MsgBoxStyle.Information, StringTable.GetString2(1720))
            sourcePath = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(1171958)
            targetPath = AppState.FaxNumber
            FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
            LicenseVerifier.RunProcess(AppState.WarehouseName, False, False, False)
        End If
        If Not IO.File.Exists(AppState.EmailAddress) Then
            missingFlag = StringTable.GetString2(106)
            MsgBox(StringTable.GetString2(1171544) & AppState.EmailAddress & StringTable.GetString2(1171632), MsgBoxStyle.Information, StringTable.GetString2(1720))
            sourcePath = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(1171980)
            targetPath = AppState.EmailAddress
            FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
            LicenseVerifier.RunProcess(AppState.EmailTableName, False, False, False)
        End If

        ' Each table is opened, measured and closed before the next is opened, because the sx_
        ' calls read whichever table is current. Moving a read after its sx_Close, or opening two
        ' tables at once, would read the wrong layout.
        BatchRunner.OpenReportExtraColumnAETable("", True)
        MajorVersion = Apollo.ApolloAPI.sx_FieldWidth(StringTable.GetString2(91334))
        MinorVersion = Apollo.ApolloAPI.sx_FieldWidth(StringTable.GetString2(1172002))
        RetryDelay = Apollo.ApolloAPI.sx_FieldWidth(StringTable.GetString2(29694))
        PatchLevel = Apollo.ApolloAPI.sx_FieldCount()
        Apollo.ApolloAPI.sx_Close()
        BatchRunner.OpenReportExtraColumnADTable("", True)
        TimeoutTicks = Apollo.ApolloAPI.sx_FieldWidth(StringTable.GetString2(29694))
        ReleaseStage = Apollo.ApolloAPI.sx_FieldCount()
        Apollo.ApolloAPI.sx_Close()
        BatchRunner.OpenSecondaryTable("", True)
        UpdateWindow = Apollo.ApolloAPI.sx_FieldCount()
        Apollo.ApolloAPI.sx_Close()
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        BuildLimit = Apollo.ApolloAPI.sx_FieldCount()
        Apollo.ApolloAPI.sx_Close()
        BatchRunner.OpenReportExtraColumnAFTable("", True)
        SyncCounter = Apollo.ApolloAPI.sx_FieldWidth(StringTable.GetString2(1172018))
        Apollo.ApolloAPI.sx_Close()

        ' Walks entry slots 1 to 99. A slot with an empty message text, or a path that is blank
        ' after trimming, is skipped, so unused slots cost nothing.
        For index = 1 To 99
            entryName = GetMessageText(CShort(index))
            If entryName <> "" Then
                filePath = GetFilePath(CShort(index))
                If Len(Trim(filePath)) > 0 Then
                    If Not IO.File.Exists(filePath) Then
                        missingFlag = StringTable.GetString2(106)
                        MsgBox(StringTable.GetString2(1171544) & filePath & StringTable.GetString2(1171632), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        copyMode = 1
                        targetPath = GetFilePath(CShort(index))
                        sourcePath = GetMessageText(CShort(index))
                        entryCopy = sourcePath
                        ' The default template source is PathSeparatorPrefix, the entry text, then
                        ' a fixed suffix.
                        sourcePath = AppState.PathSeparatorPrefix & sourcePath & StringTable.GetString2(90252)
                        ' When CacheMinutes is 6 or 7, slots 1 to 4, 8, 9 and 13 take their
                        ' template name from a button text setting instead. For example, slot 3
                        ' with a non-empty ButtonApplyText gives prefix, fixed middle text,
                        ' ButtonApplyText, suffix. If the chosen button text is empty, the default
                        ' source built above is kept.
                        If (AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6) And (index >= 1 Or index <= 4 Or index = 8 Or index = 9 Or index = 13) Then
                            Dim buttonText As String = ""
                            Select Case index
                                Case 1
                                    buttonText = AppState.ButtonYesText
                                Case 2
                                    buttonText = AppState.ButtonNoText
                                Case 3
                                    buttonText = AppState.ButtonApplyText
                                Case 4
                                    buttonText = AppState.ButtonResetText
                                Case 8
                                    buttonText = AppState.ButtonSearchText
                                Case 9
                                    buttonText = AppState.ButtonAddText
                                Case 13
                                    buttonText = AppState.ButtonRemoveText
                            End Select
                            If buttonText <> "" Then sourcePath = AppState.PathSeparatorPrefix & StringTable.GetString2(254760) & buttonText & StringTable.GetString2(90252)
                        End If
                        FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
                        ' RunProcess receives entryCopy, the plain entry text, not the rewritten
                        ' source path.
                        LicenseVerifier.RunProcess(entryCopy, False, False, False)
                    End If
                End If
            End If
        Next

        ' One extra RunProcess call with an empty argument, made only if at least one file was
        ' restored anywhere above.
        If missingFlag = StringTable.GetString2(106) Then LicenseVerifier.RunProcess("", False, False, False)
        ' RunMigration runs after every restore, so it sees the complete set of files.
        RunMigration()
        Return result
    End Function

    ''' <summary>
    ''' Progress is tracked in _currentStep, set to 201 through 211, so the error box in the Catch
    ''' names the last step reached before a failure.
    ''' </summary>
    Public Function MigrateLegacyRecords() As Boolean
        Try
            _currentStep = 201
            ' Val reads only the leading numeric part. "12.3" runs the conversion, while "12.4" or
            ' "12.35x" skips it.
            If Val(DatabaseVersion) < 12.35 Then
                Dim basePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & StringTable.GetString2(37208) & AppState.VersionLabel
                ' A startup folder with a particular ending, compared after upper-casing, takes
                ' priority over the Program Files location.
                If Application.StartupPath.ToUpper().EndsWith(StringTable.GetString2(1172036)) Then basePath = Application.StartupPath & StringTable.GetString2(1172048)
                _currentStep = 202
                Dim sourceFile As String = basePath & StringTable.GetString2(1172058)
                ' GetTempFileName creates the file on disk. The Replace then rewrites part of its
                ' name, and the rewritten name is the path that is copied to and opened.
                Dim tempFile As String = IO.Path.GetTempFileName()
                tempFile = tempFile.Replace(StringTable.GetString2(268014), StringTable.GetString2(90252))
                FileReplacer.ReplaceFile(sourceFile, tempFile, StringTable.GetString2(70))
                _currentStep = 203
                ' A positive area id means the template copy opened. Any other value skips the
                ' whole conversion without raising an error.
                Dim areaId As Integer = BatchRunner.TryOpenUniqueFile(tempFile, StringTable.GetString2(70), StringTable.GetString2(396))
                If areaId > 0 Then
                    ' Zap and Pack empty the template copy, keeping its structure. AppendFrom then
                    ' pulls the records of ReportSpacerText into that structure.
                    Apollo.ApolloAPI.sx_Zap()
                    Apollo.ApolloAPI.sx_Pack()
                    Apollo.ApolloAPI.sx_Select(CShort(areaId))
                    Dim appended As Integer = Apollo.ApolloAPI.sx_AppendFrom(AppState.ReportSpacerText, 3, "")
                    Apollo.ApolloAPI.sx_CloseAll()
                    _currentStep = 204
                    ' Only a nonzero AppendFrom result lets the rebuilt copy replace
                    ' ReportSpacerText. Otherwise the existing file is left as it was and the temp
                    ' file is just deleted.
                    If appended <> 0 Then FileReplacer.ReplaceFile(tempFile, AppState.ReportSpacerText, StringTable.GetString2(70))
                    _currentStep = 205
                    If IO.File.Exists(tempFile) Then Kill(tempFile)
                    Dim recordNo As Integer
                    Dim header1, header2, header3, header4, header5, decoded1, decoded2, decoded3, decoded4, decoded5 As String
                    Dim tableName As String = StringTable.GetString2(70)
                    BatchRunner.EnsureFileReady(tableName)
                    recordNo = 0
                    ' Records are visited by number, starting at 1, until sx_Go lands at end of
                    ' file, so an empty table exits on the first pass.
                    Do
                        recordNo += 1
                        Apollo.ApolloAPI.sx_Go(recordNo)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                        _currentStep = 206
                        Dim firstValue As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(460942))
                        Dim secondValue As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(461048))
                        Dim thirdValue As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1172094))
                        _currentStep = 207
                        ' Each value is decoded, then cut with Mid to 5, 5 and 2 characters. A
                        ' decoded "ABCDEFG" becomes "ABCDE" for the first two fields and "AB" for
                        ' the third. Shorter values are kept whole.
                        Dim firstCode As String = Mid(DataHelper.DecodeFiscalCode(firstValue, False), 1, 5)
                        Dim secondCode As String = Mid(DataHelper.DecodeFiscalCode(secondValue, False), 1, 5)
                        Dim thirdCode As Object = Mid(DataHelper.DecodeFiscalCode(thirdValue, False), 1, 2)
                        _currentStep = 208
                        firstCode = DataHelper.EncodeWithMapper(firstCode)
                        secondCode = DataHelper.EncodeWithMapper(secondCode)
                        thirdCode = DataHelper.EncodeWithMapper(CStr(thirdCode))
                        _currentStep = 209
                        ' The re-encoded values are written back in place on the current record,
                        ' so the next sx_Go continues over the updated table.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(460942), 1024, ByteConverter.ToDefaultBytes(firstCode))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(461048), 1024, ByteConverter.ToDefaultBytes(secondCode))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1172094), 1024, ByteConverter.ToDefaultBytes(CStr(thirdCode)))
                    Loop
                    _currentStep = 210
                    Apollo.ApolloAPI.sx_CloseAll()
                    ' The table is reopened so the first record's five header fields can be
                    ' converted. Unlike the per-record fields, these are decoded and re-encoded
                    ' without truncation.
                    BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
                    Apollo.ApolloAPI.sx_Go(1)
                    header1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1172110))
                    header2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453446))
                    header3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(566656))
                    header4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1172130))
                    header5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1172154))
                    decoded1 = DataHelper.DecodeFiscalCode(header1, False)
                    decoded2 = DataHelper.DecodeFiscalCode(header2, False)
                    decoded3 = DataHelper.DecodeFiscalCode(header3, False)
                    decoded4 = DataHelper.DecodeFiscalCode(header4, False)
                    decoded5 = DataHelper.DecodeFiscalCode(header5, False)
                    decoded1 = DataHelper.EncodeWithMapper(decoded1)
                    decoded2 = DataHelper.EncodeWithMapper(decoded2)
                    decoded3 = DataHelper.EncodeWithMapper(decoded3)
                    decoded4 = DataHelper.EncodeWithMapper(decoded4)
                    decoded5 = DataHelper.EncodeWithMapper(decoded5)
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1172110), 1024, ByteConverter.ToDefaultBytes(decoded1))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(453446), 1024, ByteConverter.ToDefaultBytes(decoded2))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(566656), 1024, ByteConverter.ToDefaultBytes(decoded3))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1172130), 1024, ByteConverter.ToDefaultBytes(decoded4))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1172154), 1024, ByteConverter.ToDefaultBytes(decoded5))
                    Apollo.ApolloAPI.sx_CloseAll()
                    _currentStep = 211
                End If
            End If
        Catch ex As Exception
            Dim innerMessage As String = If(ex.InnerException IsNot Nothing, ex.InnerException.Message, "")
            ' The message joins the exception text, any inner exception text and the last
            ' _currentStep, separated by a fixed string. The error is shown to the user and not
            ' rethrown.
            MsgBox(ex.Message & StringTable.GetString2(1866) & innerMessage & StringTable.GetString2(1866) & _currentStep.ToString(), MsgBoxStyle.Critical, StringTable.GetString2(1172178))
        End Try
        Return False
    End Function

End Module
End Namespace
