' Checks several xBase tables through the Apollo API and rebuilds any table that has fewer fields
' than a fixed minimum for that table. A rebuild closes the live table and places a template table
' under a random temporary name. It then opens that file, empties it and appends the old rows from
' the live path. When the append reports success, the result is put back over the live table. Each
' function returns True only when it started a rebuild, and False when the table already meets its
' minimum or the opening call fails.
Imports System.IO
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports FileUtilities
Imports AmountTools
Imports ApolloFormatting

Namespace DatabaseRepair
Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Rebuilds the payment table when it has fewer than 10 fields. A table with 9 fields is
    ''' rebuilt and True is returned, while a table with 10 fields is left alone and the function
    ''' returns its default False.
    ''' </summary>
    Private Function RepairPaymentTable() As Boolean
        If Data.BatchRunner.OpenFirstFileNameTable("", True) Then
            Dim fldcount As Integer, qq As Integer, cmp As String, fn As String
            ' The field count comes from the table that the BatchRunner call just opened, so that
            ' call must come first and must succeed.
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            If fldcount < 10 Then
                RepairPaymentTable = True
                ' The live table is closed here, before any file is copied to or over its path.
                Apollo.ApolloAPI.sx_Close()
                ' A random file name with the extension from the string table gives a per-run
                ' temporary file that is unlikely to clash with existing files.
                fn = Path.GetRandomFileName()
                fn = Path.ChangeExtension(fn, StringTable.GetString2(1171242))
                ' The template path joins the path prefix, a fixed string, a per-table AppState
                ' text and a closing string. Only the AppState part differs between the rebuild
                ' functions.
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ReportApprovedByText + StringTable.GetString2(90252)
                ' The template is placed at the temporary name, and every later work area
                ' operation acts on that name, not on the template path.
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
1203:
                ' sx_Use opens the temporary file and returns its work area number, and zero means
                ' the open failed.
                qq = Apollo.ApolloAPI.sx_Use(fn, StringTable.GetString2(1172388), 2, 3)
                ' On a failed open the user chooses. Cancel ends the application, and Retry falls
                ' through to the jump back to the label, which repeats the open.
                If qq = 0 Then If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + fn, vbRetryCancel + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                If qq = 0 Then GoTo 1203
                ' Emptying the copied template keeps its field layout but leaves room only for the
                ' rows appended next, which is how the old data gains the template's fields.
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                ' The new work area is selected explicitly, so the append targets it rather than
                ' whichever area was current.
                Apollo.ApolloAPI.sx_Select(CShort(qq))
                ' From here qq holds the append result instead of the work area number, and a
                ' nonzero value is treated as success below.
                qq = Apollo.ApolloAPI.sx_AppendFrom(AppState.PaymentTablePath, 3, "")
                ' Every area is closed so that both files are released before the rebuilt file is
                ' moved over the live path.
                Apollo.ApolloAPI.sx_CloseAll()
                cmp = AppState.PaymentTablePath
                ' Only a successful append replaces the live table, and on zero the original file
                ' is left as it was.
                If qq <> 0 Then FileReplacer.ReplaceFile(fn, cmp, StringTable.GetString2(70))
                ' Anything still at the temporary name is deleted, whether or not the replacement
                ' ran.
                If File.Exists(fn) Then Kill(fn)
            End If
        End If
    End Function

    ''' <summary>
    ''' Follows the same steps as the payment rebuild for the secondary table, with a minimum of 11
    ''' fields and its own template text.
    ''' </summary>
    Private Function RepairSecondaryTable() As Boolean
        If Data.BatchRunner.OpenTertiaryTablePathTable("", True) Then
            Dim fldcount As Integer, qq As Integer, cmp As String, fn As String
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            If fldcount < 11 Then
                RepairSecondaryTable = True
                Apollo.ApolloAPI.sx_Close()
                fn = Path.GetRandomFileName()
                fn = Path.ChangeExtension(fn, StringTable.GetString2(1171242))
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ReportBranchText + StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
1210:
                qq = Apollo.ApolloAPI.sx_Use(fn, StringTable.GetString2(1172388), 2, 3)
                If qq = 0 Then If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + fn, vbRetryCancel + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                If qq = 0 Then GoTo 1210
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Select(CShort(qq))
                ' Rows come from SecondaryTablePath, which is also the path that the rebuilt file
                ' replaces below.
                qq = Apollo.ApolloAPI.sx_AppendFrom(AppState.SecondaryTablePath, 3, "")
                Apollo.ApolloAPI.sx_CloseAll()
                cmp = AppState.SecondaryTablePath
                If qq <> 0 Then FileReplacer.ReplaceFile(fn, cmp, StringTable.GetString2(70))
                If File.Exists(fn) Then Kill(fn)
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the ledger table below 7 fields, and also seeds its first four rows when the old
    ''' file supplied too few.
    ''' </summary>
    Private Function RepairLedgerTable() As Boolean
        If Data.BatchRunner.RunSecondaryTagSync("", True) Then
            Dim fldcount As Integer, qq As Integer, cmp As String, fn As String
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            If fldcount < 7 Then
                RepairLedgerTable = True
                Apollo.ApolloAPI.sx_Close()
                fn = Path.GetRandomFileName()
                fn = Path.ChangeExtension(fn, StringTable.GetString2(1171242))
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ReportHeaderPrefix + StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
1203:
                qq = Apollo.ApolloAPI.sx_Use(fn, StringTable.GetString2(1172388), 2, 3)
                If qq = 0 Then If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + fn, vbRetryCancel + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                If qq = 0 Then GoTo 1203
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Select(CShort(qq))
                qq = Apollo.ApolloAPI.sx_AppendFrom(AppState.LedgerTablePath, 3, "")
                ' This repeats the outer check and always holds here, so seeding depends only on
                ' the row count after the append.
                If fldcount < 7 Then
                    ' With 3 rows appended, one blank row brings the total to 4, and rows 1 to 4
                    ' then each receive their own value.
                    If Apollo.ApolloAPI.sx_RecCount() < 4 Then
                        Apollo.ApolloAPI.sx_AppendBlank()
                        Apollo.ApolloAPI.sx_Go(1)
                        ' The field name and all four values come from the string table, and each
                        ' row gets a different value in the same field.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(820434), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1172400)))
                        Apollo.ApolloAPI.sx_Go(2)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(820434), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1172438)))
                        Apollo.ApolloAPI.sx_Go(3)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(820434), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1172476)))
                        Apollo.ApolloAPI.sx_Go(4)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(820434), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1172524)))
                    End If
                End If
                Apollo.ApolloAPI.sx_CloseAll()
                cmp = AppState.LedgerTablePath
                If qq <> 0 Then FileReplacer.ReplaceFile(fn, cmp, StringTable.GetString2(70))
                If File.Exists(fn) Then Kill(fn)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rebuild for the archive table, whose minimum is 22 fields.
    ''' </summary>
    Private Function RepairArchiveTable() As Boolean
        If Data.BatchRunner.SyncThirdStream("", True) Then
            Dim fldcount As Integer, qq As Integer, cmp As String, fn As String
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            If fldcount < 22 Then
                RepairArchiveTable = True
                Apollo.ApolloAPI.sx_Close()
                fn = Path.GetRandomFileName()
                fn = Path.ChangeExtension(fn, StringTable.GetString2(1171242))
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ReportFooterPrefix + StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
1203:
                qq = Apollo.ApolloAPI.sx_Use(fn, StringTable.GetString2(1172388), 2, 3)
                If qq = 0 Then If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + fn, vbRetryCancel + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                If qq = 0 Then GoTo 1203
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Select(CShort(qq))
                ' The archive rows are appended from ArchiveTablePath into the emptied template
                ' copy.
                qq = Apollo.ApolloAPI.sx_AppendFrom(AppState.ArchiveTablePath, 3, "")
                Apollo.ApolloAPI.sx_CloseAll()
                cmp = AppState.ArchiveTablePath
                If qq <> 0 Then FileReplacer.ReplaceFile(fn, cmp, StringTable.GetString2(70))
                If File.Exists(fn) Then Kill(fn)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rebuild for the audit table, triggered below 18 fields.
    ''' </summary>
    Private Function RepairAuditTable() As Boolean
        If Data.BatchRunner.OpenPrimaryTablePathTable("", True) Then
            Dim fldcount As Integer, qq As Integer, cmp As String, fn As String
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            If fldcount < 18 Then
                RepairAuditTable = True
                Apollo.ApolloAPI.sx_Close()
                fn = Path.GetRandomFileName()
                fn = Path.ChangeExtension(fn, StringTable.GetString2(1171242))
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ReportPeriodText + StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
1203:
                qq = Apollo.ApolloAPI.sx_Use(fn, StringTable.GetString2(1172388), 2, 3)
                If qq = 0 Then If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + fn, vbRetryCancel + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                If qq = 0 Then GoTo 1203
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Select(CShort(qq))
                ' The audit rows are appended from AuditTablePath, and the same path is replaced
                ' once the append succeeds.
                qq = Apollo.ApolloAPI.sx_AppendFrom(AppState.AuditTablePath, 3, "")
                Apollo.ApolloAPI.sx_CloseAll()
                cmp = AppState.AuditTablePath
                If qq <> 0 Then FileReplacer.ReplaceFile(fn, cmp, StringTable.GetString2(70))
                If File.Exists(fn) Then Kill(fn)
            End If
        End If
    End Function

    ''' <summary>
    ''' Unlike the other functions, this tests the row count rather than the field count. Below 96
    ''' rows the template is placed straight over the report text file, with no temporary copy and
    ''' no rows carried over.
    ''' </summary>
    Private Function CopyTemplateFile() As Boolean
        If Data.BatchRunner.OpenReportTextColumnTable("", True) Then
            Dim fldcount As Integer, recCount As Integer, cmp As String, fn As String
            ' Both counts are read before the close, because they need the table open, and the
            ' table is closed whatever the result.
            recCount = Apollo.ApolloAPI.sx_RecCount()
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            Apollo.ApolloAPI.sx_Close()
            If recCount < 96 Then
                CopyTemplateFile = True
                ' Here fn is the live report text path itself, not a temporary name.
                fn = AppState.ReportTextColumn
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ButtonAddText + StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rebuild for the index table when it has fewer than 8 fields.
    ''' </summary>
    Private Function RepairIndexTable() As Boolean
        If Data.BatchRunner.ProcessIndexBatch("", True) Then
            Dim fldcount As Integer, qq As Integer, cmp As String, fn As String
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            If fldcount < 8 Then
                RepairIndexTable = True
                Apollo.ApolloAPI.sx_Close()
                fn = Path.GetRandomFileName()
                fn = Path.ChangeExtension(fn, StringTable.GetString2(1171242))
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ReportRegionText + StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
1203:
                qq = Apollo.ApolloAPI.sx_Use(fn, StringTable.GetString2(1172388), 2, 3)
                If qq = 0 Then If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + fn, vbRetryCancel + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                If qq = 0 Then GoTo 1203
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Select(CShort(qq))
                ' Index rows come from IndexTablePath and are copied into the template's layout.
                qq = Apollo.ApolloAPI.sx_AppendFrom(AppState.IndexTablePath, 3, "")
                Apollo.ApolloAPI.sx_CloseAll()
                cmp = AppState.IndexTablePath
                If qq <> 0 Then FileReplacer.ReplaceFile(fn, cmp, StringTable.GetString2(70))
                If File.Exists(fn) Then Kill(fn)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rebuild for the summary table when it has fewer than 16 fields.
    ''' </summary>
    Private Function RepairSummaryTable() As Boolean
        If Data.BatchRunner.ProcessSummaryBatch("", True) Then
            Dim fldcount As Integer, qq As Integer, cmp As String, fn As String
            fldcount = Apollo.ApolloAPI.sx_FieldCount()
            If fldcount < 16 Then
                RepairSummaryTable = True
                Apollo.ApolloAPI.sx_Close()
                fn = Path.GetRandomFileName()
                fn = Path.ChangeExtension(fn, StringTable.GetString2(1171242))
                cmp = AppState.PathSeparatorPrefix + StringTable.GetString2(254760) + AppState.ReportSummaryText + StringTable.GetString2(90252)
                FileReplacer.ReplaceFile(cmp, fn, StringTable.GetString2(70))
1203:
                qq = Apollo.ApolloAPI.sx_Use(fn, StringTable.GetString2(1172388), 2, 3)
                If qq = 0 Then If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + fn, vbRetryCancel + vbQuestion, StringTable.GetString2(1720)) = vbCancel Then AppHelpers.ExitApplication(False, "")
                If qq = 0 Then GoTo 1203
                Apollo.ApolloAPI.sx_Zap()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_Select(CShort(qq))
                ' Summary rows are appended from SummaryTablePath, and a zero result leaves that
                ' file untouched.
                qq = Apollo.ApolloAPI.sx_AppendFrom(AppState.SummaryTablePath, 3, "")
                Apollo.ApolloAPI.sx_CloseAll()
                cmp = AppState.SummaryTablePath
                If qq <> 0 Then FileReplacer.ReplaceFile(fn, cmp, StringTable.GetString2(70))
                If File.Exists(fn) Then Kill(fn)
            End If
        End If
    End Function

End Module
End Namespace
