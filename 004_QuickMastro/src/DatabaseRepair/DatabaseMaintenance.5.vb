' Rebuilds DBF tables whose structure is found to be out of date, using the Apollo xBase engine.
' Each method opens a live table through a BatchRunner helper, reads its field count and one
' field's width, then closes it. When a check fails, it copies a reference file to a randomly
' named temp file, empties that copy, appends the live records into it, and copies it back over
' the live file. A failed append leaves the live file untouched. The temp file is always deleted
' afterwards.
Imports vb = Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Runtime.CompilerServices
Imports Apollo.ApolloAPI
Imports QuickMastro
Namespace DatabaseRepair
Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Returns True whenever the structure check fails and a rebuild is attempted, even if the
    ''' append later copies nothing. Returns False when the table cannot be opened or already meets
    ''' both limits.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> Public Function RepairShortFieldTable() As Boolean
        RepairShortFieldTable = False
        ' A zero result means the table could not be opened, so the method returns False and
        ' touches nothing.
        If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            Dim conta As Long = sx_FieldCount()
            Dim lngW As Short = sx_FieldWidth(Resources2.StringTable.GetString2(113260))
            ' The live table must be closed here, because the rebuild later reads it as the append
            ' source and then overwrites its file.
            sx_Close()
            ' Or does not short-circuit, but both values are already read. With 13 fields and
            ' width 120, the count test alone triggers a rebuild. With 14 fields and width 100,
            ' nothing happens.
            If conta < 14 Or lngW < 100 Then
                RepairShortFieldTable = True
                ' The client code, region and a resource string are concatenated into the path of
                ' the reference file that gives the new table structure.
                Dim sResponso1 = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(1171892)
                ' GetRandomFileName gives a name such as "abcd1234.xyz". ChangeExtension then
                ' turns it into "abcd1234._dbf", adding the missing period itself. Combine puts
                ' that name in the user temp folder, so concurrent runs do not collide.
                Dim sTemp1 As String = System.IO.Path.GetRandomFileName
                sTemp1 = System.IO.Path.ChangeExtension(sTemp1, "_dbf")
                sTemp1 = System.IO.Path.Combine(System.IO.Path.GetTempPath(), sTemp1)
                ' The argument order is source then destination, as in the copy-back further down.
                FileUtilities.FileReplacer.ReplaceFile(sResponso1, sTemp1, Resources2.StringTable.GetString2(70))
                Dim xiUnita As Long
                ' Loops until the temp copy opens. OkCancel (1) Or YesNo (4) gives style 5, which
                ' shows Retry and Cancel buttons. Retry tries the open again, and Cancel asks the
                ' application to exit.
                While True
                    xiUnita = sx_Use(sTemp1, Resources2.StringTable.GetString2(1172298), 2, 3)
                    If (xiUnita <> 0) Then Exit While
                    If MsgBoxOverrides.MsgBox("Impossibile utilizzare il file temporaneo " & sTemp1, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                End While
                ' Zap and Pack clear every record the reference copy carried, so only the table
                ' layout remains to receive the appended rows.
                sx_Zap()
                sx_Pack()
                ' The temp work area is made current so that the append writes into it rather than
                ' into another open table.
                sx_Select(xiUnita)
                ' The append pulls records from the live file named in AppState, matching its data
                ' to the new layout. A zero result means nothing usable was appended.
                Dim yiUnita As Integer = sx_AppendFrom(SessionState.AppState.CountryName, 3, "")
                ' All areas are closed so neither the temp file nor the live file is still locked
                ' when one replaces the other.
                sx_CloseAll()
                'ESEGUO IL COPY DEL FILE TEMPORANEO SUL ORIGINALE
                If yiUnita <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sTemp1, SessionState.AppState.CountryName, Resources2.StringTable.GetString2(70))
                ' The temp file is removed whether or not it replaced the live table, so a failed
                ' append leaves no debris behind.
                If System.IO.File.Exists(sTemp1) Then System.IO.File.Delete(sTemp1)
                sx_CloseAll()
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rebuild as RepairShortFieldTable, against the table opened by OpenAltFileWithRetry,
    ''' with StateName as the live file. It uses a different reference file and a different field to
    ''' measure.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> Public Function RepairNarrowFieldTable() As Boolean
        RepairNarrowFieldTable = False
        If Data.BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            Dim conta As Long = sx_FieldCount()
            Dim lngW As Int32 = sx_FieldWidth(Resources2.StringTable.GetString2(113442))
            sx_Close()
            ' Here the width limit is 15. For example, 14 fields with width 10 triggers a rebuild,
            ' while 14 fields with width 15 does not.
            If conta < 14 Or lngW < 15 Then
                RepairNarrowFieldTable = True
                Dim sResponso1 = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(1171914)
                Dim sTemp1 As String = System.IO.Path.GetRandomFileName
                sTemp1 = System.IO.Path.ChangeExtension(sTemp1, "_dbf")
                sTemp1 = System.IO.Path.Combine(System.IO.Path.GetTempPath(), sTemp1)
                FileUtilities.FileReplacer.ReplaceFile(sResponso1, sTemp1, Resources2.StringTable.GetString2(70))
                Dim xiUnita As Long
                While True
                    ' The alias passed to sx_Use differs from the one the other width-checking
                    ' methods use.
                    xiUnita = sx_Use(sTemp1, Resources2.StringTable.GetString2(1172310), 2, 3)
                    If (xiUnita <> 0) Then Exit While
                    If MsgBoxOverrides.MsgBox("Impossibile utilizzare il file temporaneo " & sTemp1, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                End While
                sx_Zap()
                sx_Pack()
                sx_Select(xiUnita)
                Dim yiUnita As Integer = sx_AppendFrom(SessionState.AppState.StateName, 3, "")
                sx_CloseAll()
                'ESEGUO IL COPY DEL FILE TEMPORANEO SUL ORIGINALE
                If yiUnita <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sTemp1, SessionState.AppState.StateName, Resources2.StringTable.GetString2(70))
                If System.IO.File.Exists(sTemp1) Then System.IO.File.Delete(sTemp1)
                sx_CloseAll()
            End If
        End If
    End Function

    ''' <summary>
    ''' Unlike the first two methods, this rebuild depends only on the width test. The field count
    ''' is read but does not affect the decision.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> Public Function RepairNarrowFieldsOnly() As Boolean
        RepairNarrowFieldsOnly = False
        If Data.BatchRunner.AcquireSecondaryHandle(Resources2.StringTable.GetString2(70)) <> 0 Then
            Dim conta As Long = sx_FieldCount()
            Dim lngW As Int32 = sx_FieldWidth(Resources2.StringTable.GetString2(113442))
            sx_Close()
            ' A width of 14 or less triggers the rebuild, whatever the number of fields.
            If lngW < 15 Then
                RepairNarrowFieldsOnly = True
                ' This reference file differs from the one RepairNarrowFieldsByFlag uses, even
                ' though both test the same field and limit.
                Dim sResponso1 = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(1171958)
                Dim sTemp1 As String = System.IO.Path.GetRandomFileName
                sTemp1 = System.IO.Path.ChangeExtension(sTemp1, "_dbf")
                sTemp1 = System.IO.Path.Combine(System.IO.Path.GetTempPath(), sTemp1)
                FileUtilities.FileReplacer.ReplaceFile(sResponso1, sTemp1, Resources2.StringTable.GetString2(70))
                Dim xiUnita As Long
                While True
                    xiUnita = sx_Use(sTemp1, Resources2.StringTable.GetString2(1172298), 2, 3)
                    If (xiUnita <> 0) Then Exit While
                    If MsgBoxOverrides.MsgBox("Impossibile utilizzare il file temporaneo " & sTemp1, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                End While
                sx_Zap()
                sx_Pack()
                sx_Select(xiUnita)
                ' The live data here comes from the file named by FaxNumber, which the copy-back
                ' then overwrites.
                Dim yiUnita As Integer = sx_AppendFrom(SessionState.AppState.FaxNumber, 3, "")
                sx_CloseAll()
                'ESEGUO IL COPY DEL FILE TEMPORANEO SUL ORIGINALE
                If yiUnita <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sTemp1, SessionState.AppState.FaxNumber, Resources2.StringTable.GetString2(70))
                If System.IO.File.Exists(sTemp1) Then System.IO.File.Delete(sTemp1)
                sx_CloseAll()
            End If
        End If
    End Function

    ''' <summary>
    ''' Same width-only rebuild as RepairNarrowFieldsOnly, but it opens the table through
    ''' AcquirePrimaryHandle and replaces the file named by PhoneNumber.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> Public Function RepairNarrowFieldsByFlag() As Boolean
        RepairNarrowFieldsByFlag = False
        If Data.BatchRunner.AcquirePrimaryHandle(Resources2.StringTable.GetString2(70)) <> 0 Then
            Dim conta As Long = sx_FieldCount()
            Dim lngW As Int32 = sx_FieldWidth(Resources2.StringTable.GetString2(113442))
            sx_Close()
            If lngW < 15 Then
                RepairNarrowFieldsByFlag = True
                Dim sResponso1 = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(1171936)
                Dim sTemp1 As String = System.IO.Path.GetRandomFileName
                sTemp1 = System.IO.Path.ChangeExtension(sTemp1, "_dbf")
                sTemp1 = System.IO.Path.Combine(System.IO.Path.GetTempPath(), sTemp1)
                FileUtilities.FileReplacer.ReplaceFile(sResponso1, sTemp1, Resources2.StringTable.GetString2(70))
                Dim xiUnita As Long
                While True
                    xiUnita = sx_Use(sTemp1, Resources2.StringTable.GetString2(1172298), 2, 3)
                    If (xiUnita <> 0) Then Exit While
                    If MsgBoxOverrides.MsgBox("Impossibile utilizzare il file temporaneo " & sTemp1, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                End While
                sx_Zap()
                sx_Pack()
                sx_Select(xiUnita)
                ' A failed append (zero) leaves the PhoneNumber file as it was, but the method
                ' still returns True.
                Dim yiUnita As Integer = sx_AppendFrom(SessionState.AppState.PhoneNumber, 3, "")
                sx_CloseAll()
                'ESEGUO IL COPY DEL FILE TEMPORANEO SUL ORIGINALE
                If yiUnita <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sTemp1, SessionState.AppState.PhoneNumber, Resources2.StringTable.GetString2(70))
                If System.IO.File.Exists(sTemp1) Then System.IO.File.Delete(sTemp1)
                sx_CloseAll()
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks and rebuilds two tables one after the other, with the same procedure and a
    ''' field-count limit of 12. The result is True if either table needed a rebuild. The second
    ''' check runs even when the first table was rebuilt or could not be opened.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> Public Function RepairPairedTables() As Boolean
        RepairPairedTables = False
        ' This opener returns a Boolean, unlike the numeric handles tested in the other methods.
        If Data.BatchRunner.OpenReportExtraColumnAKTable(Resources2.StringTable.GetString2(70), True) Then
            sx_Go(1)
            Dim xfieldcount As Integer = sx_RecCount()
            Dim conta As Integer = sx_FieldCount()
            sx_Close()
            ' A table with 11 or fewer fields is rebuilt. One with 12 or more is left alone.
            If conta < 12 Then
                RepairPairedTables = True
                ' The reference path joins a prefix, a value from AppState and the fixed suffix
                ' "1392". The two tables in this method differ only in the middle part.
                Dim sResponso1 As String = SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.ButtonDetailsText & "1392"
                Dim sTemp1 As String = System.IO.Path.GetRandomFileName
                sTemp1 = System.IO.Path.ChangeExtension(sTemp1, "_dbf")
                sTemp1 = System.IO.Path.Combine(System.IO.Path.GetTempPath(), sTemp1)
                FileUtilities.FileReplacer.ReplaceFile(sResponso1, sTemp1, Resources2.StringTable.GetString2(70))
                Dim xiUnita As Integer
                While True
                    ' The alias here is a literal rather than a resource string, and both tables
                    ' use the same one.
                    xiUnita = sx_Use(sTemp1, "ACTDC00F", 2, 3)
                    If (xiUnita <> 0) Then Exit While
                    If MsgBoxOverrides.MsgBox("Impossibile utilizzare il file temporaneo " & sTemp1, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                End While
                sx_Zap()
                sx_Pack()
                sx_Select(xiUnita)
                Dim yiUnita As Integer = sx_AppendFrom(SessionState.AppState.ReportExtraColumnAK, 3, "")
                sx_CloseAll()
                'ESEGUO IL COPY DEL FILE TEMPORANEO SUL ORIGINALE
                If yiUnita <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sTemp1, SessionState.AppState.ReportExtraColumnAK, Resources2.StringTable.GetString2(70))
                ' Unlike the other methods, no sx_CloseAll follows the deletion. The areas were
                ' already closed just before the copy-back.
                If System.IO.File.Exists(sTemp1) Then Kill(sTemp1)
            End If
        End If
        ' The second table goes through the same steps with its own opener, reference file and
        ' live file (ReportExtraColumnAY). It can set the result to True independently of the
        ' first.
        If Data.BatchRunner.RunLaneSequence(Resources2.StringTable.GetString2(70), True) Then
            sx_Go(1)
            Dim xfieldcount As Integer = sx_RecCount()
            Dim conta As Integer = sx_FieldCount()
            sx_Close()
            If conta < 12 Then
                RepairPairedTables = True
                Dim sResponso1 As String = SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.ButtonPreviousText & "1392"
                Dim sTemp1 As String = System.IO.Path.GetRandomFileName
                sTemp1 = System.IO.Path.ChangeExtension(sTemp1, "_dbf")
                sTemp1 = System.IO.Path.Combine(System.IO.Path.GetTempPath(), sTemp1)
                FileUtilities.FileReplacer.ReplaceFile(sResponso1, sTemp1, Resources2.StringTable.GetString2(70))
                Dim xiUnita As Integer
                While True
                    xiUnita = sx_Use(sTemp1, "ACTDC00F", 2, 3)
                    If (xiUnita <> 0) Then Exit While
                    If MsgBoxOverrides.MsgBox("Impossibile utilizzare il file temporaneo " & sTemp1, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        AmountTools.AppHelpers.ExitApplication(False, "")
                    End If
                End While
                sx_Zap()
                sx_Pack()
                sx_Select(xiUnita)
                ' The records appended here come from ReportExtraColumnAY, which the copy-back
                ' below then replaces.
                Dim yiUnita As Integer = sx_AppendFrom(SessionState.AppState.ReportExtraColumnAY, 3, "")
                sx_CloseAll()
                'ESEGUO IL COPY DEL FILE TEMPORANEO SUL ORIGINALE
                If yiUnita <> 0 Then FileUtilities.FileReplacer.ReplaceFile(sTemp1, SessionState.AppState.ReportExtraColumnAY, Resources2.StringTable.GetString2(70))
                ' Kill removes the temp file only when it still exists, matching the File.Delete
                ' step in the other methods.
                If System.IO.File.Exists(sTemp1) Then Kill(sTemp1)
            End If
        End If
    End Function

End Module
End Namespace
