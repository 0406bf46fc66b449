' Helper routines for a desktop program that stores records in Apollo tables and keeps text files
' alongside them. The routines parse and normalize dates, remove duplicate records, attach files
' to records and edit them, switch the active two-character code, and compute a balance. Most of
' them share the same order of steps: a Data.BatchRunner call opens a table, an Apollo seek or
' walk reads or changes it, and the same routine closes it. File paths are built from
' SessionState.AppState fields, so FileContainsText, EditTextFile and SaveDocument all point at
' one folder for the current ClientNote.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Globalization
Imports Apollo


Namespace AmountTools
Partial Module AppHelpers
    Private _pendingFileName As String
    Private _pendingTitle As String

    Private Declare Function ShellExecuteA Lib "shell32.dll" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Private Declare Function GetDesktopWindow Lib "user32" () As Integer

    Private Declare Function FindWindowA Lib "user32.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    Private Declare Function SendMessageA Lib "user32" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Object) As Integer

    ''' <summary>
    ''' Overloads the String version above by parameter type; callers that pass Object values get
    ''' this public one.
    ''' </summary>
    Public Declare Function FindWindowA Lib "user32" (ByVal lpClassName As Object, ByVal lpWindowName As Object) As Integer

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report the cause after MoveWindow returns False.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)> Private Function MoveWindow(ByVal hWnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Boolean) As Boolean
    End Function

    Private Declare Function ShowWindow Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As WindowShowState) As Boolean
    ''' <summary>The nCmdShow values of ShowWindow.</summary>
    Private Enum WindowShowState
        Hide = 0
        ShowNormal = 1
        ShowMinimized = 2
        ShowMaximized = 3
        ShowNoActivate = 4
        Show = 5
        Minimize = 6
        Restore = 9
    End Enum

    Private Declare Function GetWindowTextA Lib "user32.dll" (ByVal hwnd As Long, ByVal lpString As String, ByVal cch As Long) As Long

    ''' <summary>
    ''' A handle from OpenProcess should be passed to CloseHandle once WaitForSingleObject is done
    ''' with it.
    ''' </summary>
    Private Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer

    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' Returns True, after showing a critical message, when SpacerTwenty holds a given table
    ''' string; callers should stop their action on True.
    ''' </summary>
    Public Function IsAccessBlocked() As Boolean
        If SessionState.AppState.SpacerTwenty.Contains(Resources2.StringTable.GetString2(695012)) Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1319820), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Walks the table in the order of one tag and deletes each record whose key equals the last
    ''' kept key; nothing happens when the batch call returns False.
    ''' </summary>
    Public Sub RemoveDuplicateRecords()
        If Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True) Then
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            ApolloAPI.sx_GoTop()
            Dim Et As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
            Dim Dv = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
            Do
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof Then Exit Do
                Dim Et1 As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
                Dim Dv1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
                ' Only 7-character keys are ever deleted. Et changes only when a record is kept,
                ' so for keys "ABC1234", "ABC1234", "ABC1234", "XYZ9876" the second and third are
                ' both removed.
                If Et.Length = 7 AndAlso Et1 = Et Then
                    ApolloAPI.sx_Delete()
                Else
                    Et = Et1
                End If
            Loop
            ' Pack physically removes the records marked by sx_Delete, so it has to run before the
            ' table is closed.
            ApolloAPI.sx_Pack()
            ApolloAPI.sx_Close()
            Connections.LicenseVerifier.RunProcess(SessionState.AppState.WebsiteUrl, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Parses the trimmed text against four table formats under the invariant culture and rewrites
    ''' it in the format of entry 1114. Because that format is also accepted, text that is already
    ''' normalized comes back unchanged. On failure it returns "", with a message only when c is
    ''' True.
    ''' </summary>
    Public Function NormalizeDateString(ByVal a As String, Optional ByVal c As Boolean = False) As String
        a = a.Trim
        Dim formats() As String = {Resources2.StringTable.GetString2(1390), Resources2.StringTable.GetString2(1320046), Resources2.StringTable.GetString2(1114), Resources2.StringTable.GetString2(820308)}

        Dim parsedDate As DateTime
        If DateTime.TryParseExact(a, formats, Globalization.CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
            Return parsedDate.ToString(Resources2.StringTable.GetString2(1114))
        Else
            If c Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1320058) & a, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(2244))
            End If

            Return ""
        End If
    End Function

    ''' <summary>
    ''' The date in the text (day first: dd/MM/yyyy, d/M/yyyy, dd/MM/yy, dd-MM-yyyy, ddMMyyyy or
    ''' yyyyMMdd, with an optional time), or Date.MinValue when it holds none; a message tells so
    ''' when c is True.
    ''' </summary>
    Public Function ParseDate(ByVal a As String, Optional ByVal c As Boolean = False) As Date
        Dim formats() As String = {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yy", "dd-MM-yyyy", "ddMMyyyy", "yyyyMMdd", "dd/MM/yyyy HH:mm", "dd/MM/yyyy HH:mm:ss"}
        Dim parsed As Date
        ' DateTimeStyles.None rejects surrounding spaces, which is why the text is trimmed.
        ' Formats are tried in list order, so an 8-digit text valid both ways reads day-first:
        ' "20121005" gives 20 Dec 1005, not 5 Oct 2012.
        If DateTime.TryParseExact(Trim(a), formats, Globalization.CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then Return parsed
        If c Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1320058) & a, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(2244))
        ' Callers tell failure apart by comparing with Date.MinValue.
        Return Date.MinValue
    End Function

    ''' <summary>
    ''' Serializes into memory and reads the copy back, so T and every object it references must be
    ''' serializable, or Serialize throws.
    ''' </summary>
    Public Function DeepClone(Of T)(ByVal source As T) As T
        Using c As New MemoryStream
            Dim m As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            m.Serialize(c, source)
            ' Rewinds the stream so Deserialize reads from the start of what was just written.
            c.Position = 0
            Return CType(m.Deserialize(c), T)
        End Using
    End Function

    ''' <summary>
    ''' True only when the second pattern matches and the first does not; a first-pattern match
    ''' excludes the text even if the second would match.
    ''' </summary>
    Public Function IsFormattedCode(ByVal a As String) As Boolean
        Dim RegularExpressionPattern As String = Resources2.StringTable.GetString2(1320114)
        Dim RegularExpressionPatternEXT As String = Resources2.StringTable.GetString2(1320142)

        If System.Text.RegularExpressions.Regex.IsMatch(a, RegularExpressionPattern) Then
            Return False
        ElseIf System.Text.RegularExpressions.Regex.IsMatch(a, RegularExpressionPatternEXT) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Looks up key a, takes the file name stored in that record, and searches that file
    ''' case-insensitively for c. The result is False for a blank key, an unknown key, a blank name,
    ''' a path without the required ending, or a missing file.
    ''' </summary>
    Public Function FileContainsText(ByVal a As String, ByVal c As String) As Boolean
        If a.Trim = "" Then Return False
        Dim m As Boolean
        Data.BatchRunner.RunOrderTwo("", True)
        If ApolloAPI.sx_Seek(a) Then
            Dim d = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113260)).Trim
            ' The table is closed before any file I/O on both branches, so no table stays open
            ' after this returns.
            ApolloAPI.sx_Close()
            If d.Trim <> "" Then
                Dim pt As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(37186) & SessionState.AppState.ClientNote) & Resources2.StringTable.GetString2(37208) & d
                If pt.ToUpper.EndsWith(Resources2.StringTable.GetString2(98330)) AndAlso IO.File.Exists(pt) Then
                    Dim s As String = System.IO.File.ReadAllText(pt)
                    ' InStr returns the start position when c is empty, so an empty c counts as
                    ' found in any existing file.
                    If InStr(1, s, c, CompareMethod.Text) > 0 Then
                        m = True
                    End If
                End If
            End If
        Else
            ApolloAPI.sx_Close()
            m = False
        End If
        Return m
    End Function

    ''' <summary>
    ''' Creates the folder and seeds a missing file with default text before the dialog opens, so
    ''' the file stays on disk even when the edit is abandoned. Returns the full path, or "" when
    ''' the dialog result equals a given value, the file is gone, it was saved blank, or an
    ''' exception was shown.
    ''' </summary>
    Public Function EditTextFile(ByVal a As String) As String
        Dim pt As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(37186) & SessionState.AppState.ClientNote) & Resources2.StringTable.GetString2(37208) & a
        Dim fr As String = ""

        Try
            Dim dir As String = Path.GetDirectoryName(pt)
            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If

            Dim testo As String = Resources2.StringTable.GetString2(480)
            If Not IO.File.Exists(pt) Then
                IO.File.WriteAllText(pt, testo)
            Else
                testo = IO.File.ReadAllText(pt)
            End If

            Dim fxx As New QuickMastro.frm_FT_Editor
            fxx.Left = 100 : fxx.Top = 100
            fxx.pubNomeFileFull = pt
            fxx.txtTestoFull.Text = testo
            fxx.ShowDialog()
            ' The checks after the dialog read the file again from disk, so they see whatever the
            ' dialog wrote to the path it was given.
            If fxx.pubResult = Resources2.StringTable.GetString2(63552) Then
                fr = ""
            Else
                fr = pt
                If Not File.Exists(pt) Then
                    fr = ""
                Else
                    Dim testov As String = IO.File.ReadAllText(pt)
                    ' A file left blank is deleted, so an empty edit detaches the text instead of
                    ' keeping an empty file.
                    If testov.Trim = "" Then
                        File.Delete(pt)
                        fr = ""
                    End If
                End If
            End If

        Catch ex As Exception : QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1320150))
        End Try

        Return fr
    End Function

    ''' <summary>
    ''' Looks at the frame two levels up the stack and returns Nothing when its method has no
    ''' declaring type. Otherwise it returns a list copy of Application.OpenForms, which can be
    ''' iterated while forms close without changing the collection under the loop.
    ''' </summary>
    Public Function GetOpenForms() As List(Of Form)
        Dim st As StackTrace = New StackTrace()
        Dim frame As StackFrame = st.GetFrame(2)
        Dim mname As Reflection.MethodBase = frame.GetMethod()
        Dim declaringType As Type = mname.DeclaringType
        If (declaringType Is Nothing) Then Return Nothing

        Dim fr As List(Of Form) = New List(Of Form)
        fr = Application.OpenForms.Cast(Of Form)().ToList
        Return fr
    End Function

    ''' <summary>
    ''' Takes characters 9–10 of a as a two-character code, for example "XY" from "12345678XY". When
    ''' the index file for that code is missing it shows a message and returns False, leaving all
    ''' state unchanged.
    ''' </summary>
    Public Function ActivateSelection(ByVal a As String) As Boolean
        Dim cf002 As String = Mid(a, 9, 2)
        Dim dirc As String = SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.SpacerTwenty
        Dim fil004 As String = dirc & SessionState.AppState.ReportSourceText & cf002 & Resources2.StringTable.GetString2(90252)
        If Not CodeValues.DataHelper.FileExists(fil004) Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1320176) & cf002 & Resources2.StringTable.GetString2(1320214) & cf002, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Return False
        End If

        SessionState.AppState.KeyInput = a
        SessionState.AppState.ClientNote = Mid(a, 9, 2)
        SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
        SessionState.AppState.CurrentDateTimeText = SessionState.AppState.KeyInput
        ' The Mid statement overwrites characters 9–10 in place, so both strings keep their length
        ' and only the embedded code changes.
        Mid(SessionState.AppState.CurrencyCode, 9, 2) = SessionState.AppState.ArchiveKey
        Mid(SessionState.AppState.CurrencySymbol, 9, 2) = SessionState.AppState.ArchiveKey

        ' Both setup calls run after every AppState field above is set, so anything they derive
        ' from AppState sees the new code.
        FileServices.FileSetup.rll_setfile()

        App.Launcher.Bootstrapper.InitializePaths()


        Return True
    End Function

    ''' <summary>
    ''' Builds the same path as ActivateSelection but from the stored ArchiveKey, so after a
    ''' successful ActivateSelection it tests the same file.
    ''' </summary>
    Public Function CheckDataFileExists() As Boolean
        Dim catindex As String = SessionState.AppState.ReportSourceText
        Dim folCF As String = SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.SpacerTwenty
        Dim CFIndice As String = folCF & SessionState.AppState.ReportSourceText & SessionState.AppState.ArchiveKey & Resources2.StringTable.GetString2(90252)

        If Not CodeValues.DataHelper.FileExists(CFIndice) Then Return False

        Return True

    End Function
    ''' <summary>
    ''' Splits the text at two separators, each one either of two table strings, so mixed separators
    ''' are accepted. It then rebuilds the text as day, month and year joined by the first
    ''' separator, each formatted with a table format. Returns "" when fewer than two separators are
    ''' found.
    ''' </summary>
    Public Function FormatPeriodEndDate(ByVal fineEsercizio As String) As String
        fineEsercizio &= Space(8)
        Dim fineEsercizioFormattato As String = ""
        Dim c1 As Integer = InStr(1, fineEsercizio, Resources2.StringTable.GetString2(666))
        Dim c2 As Integer = 0

        If c1 <= 0 Then c1 = InStr(1, fineEsercizio, Resources2.StringTable.GetString2(684))
        If c1 > 0 Then
            c2 = InStr(c1 + 1, fineEsercizio, Resources2.StringTable.GetString2(666))

            If c2 <= 0 Then c2 = InStr(c1 + 1, fineEsercizio, Resources2.StringTable.GetString2(684))
        End If

        If c1 > 0 And c2 > c1 Then
            ' Val reads only the leading number and skips spaces, so trailing padding or extra
            ' characters do not break the parse; a non-numeric part gives 0.
            Dim gg As Integer = Val(Mid(fineEsercizio, 1, c1 - 1))
            Dim mm As Integer = Val(Mid(fineEsercizio, c1 + 1, c2 - 1))
            Dim aa As Integer = Val(Mid(fineEsercizio, c2 + 1, 4))
            fineEsercizioFormattato = gg.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & mm.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & aa.ToString(Resources2.StringTable.GetString2(486))
        End If

        Return fineEsercizioFormattato
    End Function

    ''' <summary>
    ''' Seeks key a and returns the absolute difference between two sums of fields. For example,
    ''' (100 + 40) − (30 + 10) gives 100, and (10 + 0) − (50 + 0) gives 40. An unknown key gives 0.
    ''' </summary>
    Public Function CalculateBalance(ByVal a As Object) As Decimal
        CalculateBalance = 0
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        If ApolloAPI.sx_Seek(a) Then
            Dim ast1000 As Decimal = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127554))
            Dim ast1900 As Decimal = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127564))
            Dim pass1000 As Decimal = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127574))
            Dim pass1900 As Decimal = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127584))
            CalculateBalance = Math.Abs((ast1000 + pass1000) - (ast1900 + pass1900))
        End If
        ApolloAPI.sx_Close()

    End Function

    ''' <summary>
    ''' Attaches file a to the record with key c. An existing record first loses its previously
    ''' attached file, and an unknown non-blank key gets a new record. A blank a removes the record
    ''' instead. Returns True, except for a blank unknown key, which shows a message and returns the
    ''' default False.
    ''' </summary>
    Public Function SaveDocument(ByVal a As String, ByVal c As String) As Boolean
        Data.BatchRunner.RunOrderTwo(Resources2.StringTable.GetString2(70), True)
        If ApolloAPI.sx_Seek(c) Then
            Dim m = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113260)))
            If Trim(m) <> "" Then
                Dim l = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(37186) & SessionState.AppState.ClientNote) & Resources2.StringTable.GetString2(37208) & m

                If IO.File.Exists(l) Then Kill(l)

            End If
        Else
            If Trim(c) <> "" Then
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(c))
                ApolloAPI.sx_Commit()
            Else
                ApolloAPI.sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1320282), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Exit Function
            End If
        End If

        Dim pa1 As String = Trim(a)
        Dim pt As String

        If pa1 <> "" Then
            ' The stored name is the key, a separator, then the source file name, so files of
            ' different records can share one folder.
            Dim fr As String = Trim(c) & Resources2.StringTable.GetString2(1308) & IO.Path.GetFileName(a)
            pt = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(37186))
            ' Both folder levels are created one after the other, so the copy below has a place to
            ' land.
            If Not Directory.Exists(pt) Then Directory.CreateDirectory(pt)
            pt = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(37186) & SessionState.AppState.ClientNote)
            If Not Directory.Exists(pt) Then Directory.CreateDirectory(pt)
            Dim b As String
            b = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(37186) & SessionState.AppState.ClientNote) & Resources2.StringTable.GetString2(37208) & Trim(fr)
            If IO.File.Exists(b) Then Kill(b)
            If IO.File.Exists(pa1) Then IO.File.Copy(pa1, b, True)
            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113260), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fr))
        Else
            ' A blank a deletes and packs the current record, which is also the record just
            ' appended when the key was new.
            ApolloAPI.sx_Delete()
            ApolloAPI.sx_Pack()
        End If

        ' Commit writes any Replace or Append before the table is closed.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Close()

        Return True
    End Function

End Module
End Namespace
