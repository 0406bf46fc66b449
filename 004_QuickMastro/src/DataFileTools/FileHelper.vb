' Reads, writes and appends line-based text files whose columns are separated by tabs. EncodeText
' and DecodeText return their input unchanged, so loaded text is used as stored. LoadSingleFile,
' ParseRecords and ReadLines each require the file to exist and hold more than 10 characters, and
' each applies the same StringTable replacement. ParseRecords also splits lines into RecordEntry
' columns. ExportRecords appends timestamped records under a lock and writes a header first when
' the file is new. LOG_WRITEALL overwrites a file through WriteFileWithRetry, which tries the
' write up to ten times.
Imports System.IO
Imports Resources2
Imports SessionState

Namespace DataFileTools
    Module FileHelper
        ''' <summary>
        ''' Serialises the append in ExportRecords between threads of this process; it does not
        ''' cover the other writers.
        ''' </summary>
        Private ReadOnly fileLock As New Object

        Public Function EncodeText(ByVal a As String) As String
            Return a
        End Function

        Public Function DecodeText(a As String) As String
            Return a
        End Function

        ''' <summary>
        ''' One parsed line, filled from columns 0–3 in the order Key, Title, Detail, Note. Note has
        ''' no initialiser and stays Nothing until it is assigned.
        ''' </summary>
        Public Class RecordEntry
            Public Key As String = ""
            Public Title As String = ""
            Public Note As String
            Public Detail As String = ""
        End Class

        ''' <summary>
        ''' Joins PathSeparatorPrefix, the trimmed join of SpacerTwenty and a table string, and then
        ''' the argument followed by a table suffix.
        ''' </summary>
        Public Function BuildStampedName(ByVal a As String) As String
            Dim suffix As String = a & StringTable.GetString2(1224530)
            Return AppState.PathSeparatorPrefix & Trim(AppState.SpacerTwenty & StringTable.GetString2(1134612)) & suffix
        End Function

        ''' <summary>
        ''' Returns "" for a missing file, a file of 10 or fewer characters, or any exception,
        ''' showing a different message box in each case.
        ''' </summary>
        Public Function LoadSingleFile(ByVal a As String) As String
            LoadSingleFile = ""
            Try
                If File.Exists(a) Then
                    Dim fileText As String = File.ReadAllText(a)
                    If fileText.Length > 10 Then
                        Dim decoded As String = DecodeText(fileText)
                        LoadSingleFile = decoded.Replace(StringTable.GetString2(31402), StringTable.GetString2(11550))
                    Else
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1224562), vbExclamation, StringTable.GetString2(2244))
                    End If
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1676) & a, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                End If
            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(2244))
            End Try
        End Function


        ''' <summary>
        ''' Splits on carriage return only, so CRLF text leaves a line feed at the start of every
        ''' later line. A line with fewer than four tab fields throws; the catch shows the error and
        ''' returns the entries parsed so far. For example, "a⇥b⇥c⇥d" followed by CR gives a
        ''' trailing empty line, which stops parsing with one entry. A missing or short file
        ''' silently gives an empty list.
        ''' </summary>
        Public Function ParseRecords(ByVal a As String) As List(Of RecordEntry)
            Dim result As New List(Of RecordEntry)
            If File.Exists(a) Then
                Dim fileText As String = File.ReadAllText(a)
                If fileText.Length > 10 Then
                    Dim decoded As String = DecodeText(fileText)
                    Dim lines() As String = decoded.Split(Chr(13))
                    For Each Riga As String In lines
                        Dim fields() As String = Riga.Replace(StringTable.GetString2(31402), StringTable.GetString2(11550)).Split(vbTab)
                        Dim entry As New RecordEntry
                        Try
                            entry.Key = fields(0)
                            entry.Title = fields(1)
                            entry.Detail = fields(2)
                            entry.Note = fields(3)
                            ' Each entry is added only after all four fields have been assigned,
                            ' so a failing line adds nothing.
                            result.Add(entry)
                        Catch ex As Exception
                            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Return result
                        End Try
                    Next
                    Return result
                Else
                    Return result
                End If
            Else
                Return result
            End If
        End Function


        ''' <summary>
        ''' Produces one string per CR-separated line, with the replacement applied, and no column
        ''' split. A missing or short file gives an empty list.
        ''' </summary>
        Public Function ReadLines(ByVal a As String) As List(Of String)
            Dim result As New List(Of String)
            If File.Exists(a) Then
                Dim fileText As String = File.ReadAllText(a)
                If fileText.Length > 10 Then
                    Dim decoded As String = DecodeText(fileText)
                    Dim lines() As String = decoded.Split(Chr(13))
                    For Each Riga As String In lines
                        Dim fields() As String = Riga.Replace(StringTable.GetString2(31402), StringTable.GetString2(11550)).Split(vbTab)
                        Dim x As String = Riga.Replace(StringTable.GetString2(31402), StringTable.GetString2(11550))
                        result.Add(x)
                    Next
                    Return result
                Else
                    Return result
                End If
            Else
                Return result
            End If
        End Function

        Public Function DefaultFileName() As String
            Dim decoded As String = StringTable.GetString2(1224618)
            Return decoded
        End Function

        Public Function ExportRecords(a As String, c As List(Of RecordEntry)) As String
            Dim kk As String
            Dim Content As String = ""
            ' The header from DefaultFileName is written only when the file is new. Its
            ' replacement mirrors the one applied when reading.
            If Not File.Exists(a) Then
                kk = DefaultFileName()
                kk = kk.Replace(StringTable.GetString2(31402), StringTable.GetString2(11550))
                Content = kk
            End If
            For Each Rec As RecordEntry In c
                ' Each line holds the date, a table string, the time, then Title, Detail and Note
                ' joined by the same separator that the readers replace. Key is not written.
                Dim TimeStamp As String = Now.ToShortDateString & StringTable.GetString2(684) & Now.ToShortTimeString & StringTable.GetString2(31402) & Rec.Title & StringTable.GetString2(31402) & Rec.Detail & StringTable.GetString2(31402) & Rec.Note
                Content &= StringTable.GetString2(2238) & TimeStamp
            Next

            SyncLock fileLock
                Try
                    ' With an empty list and an existing file, an empty string is appended.
                    ' Failures go only to the console, not to a message box.
                    File.AppendAllText(a, Content)
                Catch ex As Exception
                    Console.WriteLine(String.Format(StringTable.GetString2(1224680), ex.Message))
                End Try
            End SyncLock
        End Function

        ''' <summary>
        ''' Skips content that is blank after trimming. Any error text from WriteFileWithRetry, or
        ''' any exception, is shown in a message box. The file is overwritten, not appended.
        ''' </summary>
        Public Function LOG_WRITEALL(sNomefile As String, strContent As String) As Task
            If strContent.Trim() <> "" Then
                Try
                    Dim errore As String = WriteFileWithRetry(sNomefile, strContent)
                    If errore <> "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(errore, vbCritical, StringTable.GetString2(1224766))
                    End If
                Catch ex As Exception
                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, vbCritical, StringTable.GetString2(1224766))
                End Try
            End If
        End Function

        ''' <summary>
        ''' Makes up to ten attempts (ktry 0 to 9) and blocks for 100 ms after each failure,
        ''' including the last, so the worst case waits about one second. Returns "" on success, or
        ''' the last exception message.
        ''' </summary>
        Public Function WriteFileWithRetry(a As String, c As String) As String
            Dim errorText As String = ""
            Dim sw As StreamWriter = Nothing
            For ktry = 0 To 9
                Dim err As Boolean = False
                Try
                    File.WriteAllText(a, c)
                    ' Clearing the text here means a success after earlier failures returns ""
                    ' instead of a stale message.
                    errorText = ""
                Catch ex As Exception
                    err = True
                    errorText = ex.Message
                End Try
                If err Then
                    Task.Delay(100).Wait()
                Else
                    Exit For
                End If
            Next
            Return errorText
        End Function

    End Module
End Namespace
