' Rebuilds index tags on a fixed series of Apollo tables, then repairs cross-references between
' two of them and adds or removes single rows in another. RunMaintenance first deletes leftover
' files, then for each table waits until it is not locked, opens it with sx_Use, creates its tags
' with sx_IndexTag and closes it, updating an optional progress form between tables. A non-blank
' TimerMenu ends the run after one table, and only a full run ends by calling RepairTables. The
' three record routines each open a table through BatchRunner.WaitForTertiaryUse and seek a
' composite key under tag 92264. They then append or delete depending on whether the key is found,
' and close the table in every case.
Imports Apollo
Imports App.Launcher
Imports ApolloFormatting
Imports Data
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace App.Maintenance
    Module MaintenanceTasks

        ''' <summary>
        ''' With a blank TimerMenu the run deletes stale files, reindexes six tables in order and
        ''' then calls RepairTables. A TimerMenu equal to Bootstrapper.ThirdFolderName reindexes
        ''' only the table at FourthFolderPath, and any other non-blank value reindexes only the
        ''' first table. ShowProgress controls only the progress form, not the work done.
        ''' </summary>
        Public Sub RunMaintenance(Optional ByVal ShowProgress As Boolean = False, Optional ByVal TimerMenu As String = "")

            Dim PathDest As String
            Dim StringFileDest As String
            Dim Esito1, Esito2, Esito3, Esito4, Esito5, Esito6, Esito7 As Integer

            ' The delete sits in an empty Catch, so a missing directory entry or a failed Kill
            ' does not stop maintenance.
            If Trim(TimerMenu) = "" Then
                PathDest = AppState.LicenseOwner
                Try
                    If System.IO.Directory.Exists(PathDest) Then
                        Kill(PathDest & StringTable.GetString2(172906))
                    End If
                Catch ex As Exception

                End Try
            End If

            If Trim(TimerMenu) <> "" Then
                StringFileDest = ""
                ' A non-blank TimerMenu that matches no Case leaves StringFileDest empty and falls
                ' through to the first table's block, whose exit check then ends the run.
                Select Case TimerMenu
                    Case Bootstrapper.ThirdFolderName
                        StringFileDest = AppState.PathSeparatorPrefix & Trim(AppState.SpacerTwenty) & Bootstrapper.ThirdFolderName & AppState.ArchiveKey & StringTable.GetString2(177568)
                        If System.IO.File.Exists(StringFileDest) Then
                            Kill(StringFileDest)
                        End If
                        ' The jump skips the creation of the progress form, so frm is never set on
                        ' this path; the run exits right after the fourth-folder block, before any
                        ' line that uses frm.
                        GoTo L2
                End Select
            Else
                ' Dir returns an empty string when nothing matches, so each Kill runs only after
                ' Dir has found a file.
                If Dir(Bootstrapper.FirstFolderPath & StringTable.GetString2(177568)) <> "" Then
                    Kill(Bootstrapper.FirstFolderPath & StringTable.GetString2(177568))
                End If
                If Dir(Bootstrapper.SecondFolderPath & StringTable.GetString2(177568)) <> "" Then
                    Kill(Bootstrapper.SecondFolderBase & StringTable.GetString2(177568))
                End If
                If Dir(Bootstrapper.FourthFolderPath & StringTable.GetString2(177568)) <> "" Then
                    Kill(Bootstrapper.FourthFolderBase & StringTable.GetString2(177568))
                End If
                If Dir(Bootstrapper.FifthFolderPath & StringTable.GetString2(177568)) <> "" Then
                    Kill(Bootstrapper.FifthFolderBase & StringTable.GetString2(177568))
                End If
                If Dir(Bootstrapper.SixthFolderPath & StringTable.GetString2(177568)) <> "" Then
                    Kill(Bootstrapper.SixthFolderBase & StringTable.GetString2(177568))
                End If
                If Dir(Bootstrapper.SeventhFolderPath & StringTable.GetString2(177568)) <> "" Then
                    Kill(Bootstrapper.SeventhFolderBase & StringTable.GetString2(177568))
                End If
            End If

            ' The form is created on every run that gets this far but is shown only when
            ' ShowProgress is True.
            Dim frm As New ProgressForm

            If ShowProgress = True Then
                frm.labeltop.Text = StringTable.GetString2(1317758)
                frm.Text = StringTable.GetString2(1317838)

                frm.ProgressBar.Value = 1
                frm.ProgressBar.Maximum = 20
                ' The percentage is Int(Value / Maximum * 100): 1 of 20 gives 5, and Str adds a
                ' leading space, giving " 5". The later steps 5, 7, 10, 13 and 16 give 25, 35, 50,
                ' 65 and 80.
                frm.labelfondo.Text = Str(Int(frm.ProgressBar.Value / frm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                frm.Show()
                frm.Refresh()
            End If

L0:
            PathDest = Bootstrapper.FirstFolderFile
            ' This spins with no delay until BatchRunner reports the file free; a file that stays
            ' locked keeps the run at this line.
            If BatchRunner.IsFileLocked(PathDest, False) = True Then GoTo L0
            ' sx_Use returns 0 when the table cannot be opened; the error is shown, no tags are
            ' built for this table, and the run still moves on to the next one.
            If ApolloAPI.sx_Use(Bootstrapper.FirstFolderFile, StringTable.GetString2(1317906), 2, 3) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(37632) & Bootstrapper.FirstFolderFile, MsgBoxStyle.OkOnly, "")
            Else
                'crea tag
                StringFileDest = Bootstrapper.FirstFolderFile

                ' sx_IndexTag returns 0 on failure. The tag-name strings 30350, 30080 and so on
                ' recur in every table, each paired with that table's own key expression.
                Esito1 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30350), StringTable.GetString2(720114), 0, 0, "")
                If Esito1 = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & Bootstrapper.FirstFolderFile, MsgBoxStyle.OkOnly, "")
                End If
                Call ApolloAPI.sx_Close()
            End If

            ' This ends the run for a non-blank TimerMenu that did not match ThirdFolderName, so
            ' only the first table is reindexed.
            If Trim(TimerMenu) <> "" Then
                If ShowProgress = True Then frm.Close()
                Exit Sub
            End If

            If ShowProgress = True Then
                frm.ProgressBar.Value = 5
                frm.labelfondo.Text = Str(Int(frm.ProgressBar.Value / frm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                frm.Show()
                frm.Refresh()
            End If

L1:
            ' From the second table on, sx_Use opens the Path member while sx_IndexTag receives
            ' the matching Base member.
            PathDest = Bootstrapper.SecondFolderPath
            If BatchRunner.IsFileLocked(PathDest, False) = True Then GoTo L1
            If ApolloAPI.sx_Use(Bootstrapper.SecondFolderPath, StringTable.GetString2(1317916), 2, 3) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(37632) & Bootstrapper.SecondFolderPath, MsgBoxStyle.OkOnly, "")
            Else

                'crea tag
                StringFileDest = Bootstrapper.SecondFolderBase

                Esito1 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30350), StringTable.GetString2(31548), 0, 0, "")
                Esito2 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30080), StringTable.GetString2(31592), 0, 0, "")
                Esito3 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(46454), StringTable.GetString2(94182), 0, 0, "")
                ' All three results are already computed, so a single message covers any number of
                ' failed tags on this table.
                If Esito1 = 0 Or Esito2 = 0 Or Esito3 = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & Bootstrapper.SecondFolderPath, MsgBoxStyle.OkOnly, "")
                End If
                Call ApolloAPI.sx_Close()
            End If

            If Trim(TimerMenu) <> "" Then
                Exit Sub
            End If

            If ShowProgress = True Then
                frm.ProgressBar.Value = 7
                frm.labelfondo.Text = Str(Int(frm.ProgressBar.Value / frm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                frm.Show()
                frm.Refresh()
            End If

L2:
            PathDest = Bootstrapper.FourthFolderPath
            If BatchRunner.IsFileLocked(PathDest, False) = True Then GoTo L2
            If ApolloAPI.sx_Use(Bootstrapper.FourthFolderPath, StringTable.GetString2(1317926), 2, 3) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(37632) & Bootstrapper.FourthFolderPath, MsgBoxStyle.OkOnly, "")
            Else

                'crea tag
                StringFileDest = Bootstrapper.FourthFolderBase

                Esito1 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30350), StringTable.GetString2(1317936), 0, 0, "")
                Esito2 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30080), StringTable.GetString2(463644), 0, 0, "")
                Esito3 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(46454), StringTable.GetString2(1318042), 0, 0, "")
                Esito4 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(61350), StringTable.GetString2(463608), 0, 0, "")
                Esito5 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(190076), StringTable.GetString2(1318148), 0, 0, "")
                Esito6 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(92264), StringTable.GetString2(463608), 0, 0, "")
                Esito7 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(265860), StringTable.GetString2(1318168), 0, 0, "")
                If Esito1 = 0 Or Esito2 = 0 Or Esito3 = 0 Or Esito4 = 0 Or Esito5 = 0 Or Esito6 = 0 Or Esito7 = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & Bootstrapper.FourthFolderPath, MsgBoxStyle.OkOnly, "")
                End If
                Call ApolloAPI.sx_Close()
            End If

            ' This is the exit for the ThirdFolderName path, taken right after its single table.
            If Trim(TimerMenu) <> "" Then
                Exit Sub
            End If

            If ShowProgress = True Then
                frm.ProgressBar.Value = 10
                frm.labelfondo.Text = Str(Int(frm.ProgressBar.Value / frm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                frm.Show()
                frm.Refresh()
            End If

L3:
            PathDest = Bootstrapper.FifthFolderPath
            If BatchRunner.IsFileLocked(PathDest, False) = True Then GoTo L3
            If ApolloAPI.sx_Use(Bootstrapper.FifthFolderPath, StringTable.GetString2(1318238), 2, 3) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(37632) & Bootstrapper.FifthFolderPath, MsgBoxStyle.OkOnly, "")
            Else

                'crea tag
                StringFileDest = Bootstrapper.FifthFolderBase

                Esito1 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30350), StringTable.GetString2(1318248), 0, 0, "")
                Esito2 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30080), StringTable.GetString2(538200), 0, 0, "")
                Esito3 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(46454), StringTable.GetString2(538064), 0, 0, "")
                If Esito1 = 0 Or Esito2 = 0 Or Esito3 = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & Bootstrapper.FifthFolderPath, MsgBoxStyle.OkOnly, "")
                End If
                Call ApolloAPI.sx_Close()
            End If

            If Trim(TimerMenu) <> "" Then
                Exit Sub
            End If

            If ShowProgress = True Then
                frm.ProgressBar.Value = 13
                frm.labelfondo.Text = Str(Int(frm.ProgressBar.Value / frm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                frm.Show()
                frm.Refresh()
            End If

L4:
            PathDest = Bootstrapper.SixthFolderPath
            If BatchRunner.IsFileLocked(PathDest, False) = True Then GoTo L4
            If ApolloAPI.sx_Use(Bootstrapper.SixthFolderPath, StringTable.GetString2(1318274), 2, 3) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(37632) & Bootstrapper.SixthFolderPath, MsgBoxStyle.OkOnly, "")
            Else

                'crea tag
                StringFileDest = Bootstrapper.SixthFolderBase

                Esito1 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30350), StringTable.GetString2(1318284), 0, 0, "")
                Esito2 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30080), StringTable.GetString2(705940), 0, 0, "")
                If Esito1 = 0 Or Esito2 = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & Bootstrapper.SixthFolderPath, MsgBoxStyle.OkOnly, "")
                End If
                Call ApolloAPI.sx_Close()
            End If

            If Trim(TimerMenu) <> "" Then
                Exit Sub
            End If

' No progress update comes between the sixth and seventh tables; the bar moves from 13 to 16 only
' after the seventh.
L5:
            PathDest = Bootstrapper.SeventhFolderPath
            If BatchRunner.IsFileLocked(PathDest, False) = True Then GoTo L5
            If ApolloAPI.sx_Use(Bootstrapper.SeventhFolderPath, StringTable.GetString2(1318310), 2, 3) = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(37632) & Bootstrapper.SeventhFolderPath, MsgBoxStyle.OkOnly, "")
            Else

                'crea tag
                StringFileDest = Bootstrapper.SeventhFolderBase

                Esito1 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30350), StringTable.GetString2(1318320), 0, 0, "")
                Esito2 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(30080), StringTable.GetString2(1318386), 0, 0, "")
                Esito3 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(46454), StringTable.GetString2(1318462), 0, 0, "")
                Esito4 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(61350), StringTable.GetString2(257664), 0, 0, "")
                Esito5 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(190076), StringTable.GetString2(257794), 0, 0, "")
                Esito6 = ApolloAPI.sx_IndexTag(StringFileDest, StringTable.GetString2(92264), StringTable.GetString2(1318542), 0, 0, "")
                If Esito1 = 0 Or Esito2 = 0 Or Esito3 = 0 Or Esito4 = 0 Or Esito5 = 0 Or Esito6 = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & Bootstrapper.SeventhFolderPath, MsgBoxStyle.OkOnly, "")
                End If
                Call ApolloAPI.sx_Close()
            End If

            If Trim(TimerMenu) <> "" Then
                Exit Sub
            End If

            If ShowProgress = True Then
                frm.ProgressBar.Value = 16
                frm.labelfondo.Text = Str(Int(frm.ProgressBar.Value / frm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                frm.Show()
                frm.Refresh()
                ' The form closes before RepairTables runs, so the repair step shows no progress.
                frm.Close()
            End If

            ' Reached only when TimerMenu is blank, after all six tables have been reindexed.
            RepairTables()
        End Sub

        ''' <summary>
        ''' Cross-checks two tables in two passes. The first pass handles each SecondaryCursor row
        ''' whose number has no match in FifthFolderPathArea under tag 30080: it rewrites the row's
        ''' code field and zeroes its number. The second pass deletes FifthFolderPathArea rows whose
        ''' number is 0 or has no match in SecondaryCursor under tag 92264. Both tables are closed
        ''' at the end.
        ''' </summary>
        Public Sub RepairTables()

            Call BatchRunner.OpenFifthFolderPathTable(StringTable.GetString2(70), True)

            ' The order is set right after opening, while the area just opened is current; the
            ' seeks in the first loop use it.
            Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

            Call BatchRunner.OpenSecondaryTablePathTable(StringTable.GetString2(70), True)

            Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))

            ' GoTop places SecondaryCursor, the area opened last, on its first record in tag 92264
            ' order.
            Call ApolloAPI.sx_GoTop()

            Dim Parametro As Integer

            ' Every Apollo call acts on the currently selected work area. The loop therefore
            ' reselects SecondaryCursor before reading, testing Eof and skipping, because the seek
            ' on FifthFolderPathArea changes the current area.
            Do While True
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
                If ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If

                Dim CodCli As String

                CodCli = ApolloAPI.sx_GetString(StringTable.GetString2(463048))
                Parametro = ApolloAPI.sx_GetInteger(StringTable.GetString2(463608))

                Call ApolloAPI.sx_Select(BatchRunner.FifthFolderPathArea)

                ' A number of -9999 leaves the row untouched: no seek and no change.
                If Parametro = -9999 Then

                Else
                    ' The seek runs on whatever order is active on FifthFolderPathArea. Str puts a leading
                    ' space before positive numbers: Str(42) is " 42", and Trim makes the key
                    ' "42".
                    If ApolloAPI.sx_Seek(Str(Parametro).Trim) = 0 Then

                        ' A seek result of 0 means no FifthFolderPathArea row holds this number.
                        ' SecondaryCursor is reselected first because the writes go to the current
                        ' area.
                        Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
                        Dim Letto As String
                        ' The new code is the prefix string followed by the second character of
                        ' the old code; for "A7X" the result ends in "7", and a code shorter than
                        ' two characters adds nothing.
                        Letto = StringTable.GetString2(480) & Mid(CodCli, 2, 1)

                        Call ApolloAPI.sx_Replace(StringTable.GetString2(463048), 1024, ByteConverter.ToDefaultBytes(Letto))

                        ' The number is set to 0 rather than -9999, so a later run seeks "0" for
                        ' this row instead of skipping it.
                        Call ApolloAPI.sx_PutInteger(StringTable.GetString2(463608), 0)

                    End If
                End If

                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
                Call ApolloAPI.sx_Skip(1)
            Loop

            ' The first loop runs before this one, so references cleared there are settled before
            ' FifthFolderPathArea rows are tested against SecondaryCursor.
            Call ApolloAPI.sx_Select(BatchRunner.FifthFolderPathArea)
            Call ApolloAPI.sx_GoTop()
            Do While True
                If ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                Call ApolloAPI.sx_Select(BatchRunner.FifthFolderPathArea)
                Parametro = ApolloAPI.sx_GetInteger(StringTable.GetString2(538200))
                ' A number of 0 is deleted without any lookup.
                If Parametro = 0 Then
                    Call ApolloAPI.sx_Select(BatchRunner.FifthFolderPathArea)
                    ' sx_Delete marks the row, and sx_Pack removes all marked rows after the loop.
                    Call ApolloAPI.sx_Delete()
                Else
                    Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
                    ' The seek uses the tag 92264 order set on SecondaryCursor before the first
                    ' loop. Its return value is ignored, and sx_Found is tested instead.
                    Call ApolloAPI.sx_Seek(Str(Parametro).Trim)
                    If Not ApolloAPI.sx_Found() Then
                        Call ApolloAPI.sx_Select(BatchRunner.FifthFolderPathArea)
                        Call ApolloAPI.sx_Delete()
                    End If
                End If

                Call ApolloAPI.sx_Select(BatchRunner.FifthFolderPathArea)
                Call ApolloAPI.sx_Skip(1)
            Loop

            Call ApolloAPI.sx_Select(BatchRunner.FifthFolderPathArea)
            ' Pack runs only once the pass is done, so the loop walks a table whose rows are not
            ' removed while it moves through them.
            Call ApolloAPI.sx_Pack()
            Call ApolloAPI.sx_Close()

            Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
            Call ApolloAPI.sx_Close()

        End Sub

        ''' <summary>
        ''' Appends one row for a date span unless a row with the same 70-character key already
        ''' exists. The key joins two 10-character copies of string 246906 with a 50-character text
        ''' built from both dates, so only the dates tell keys apart. CODICECLI is stored but is not
        ''' part of the key.
        ''' </summary>
        Public Sub AddDailyRecord(ByVal CODICECLI As String, ByVal DATAINIZIO As String, ByVal DATAFINE As String)

            Dim campo11 As String
            Dim Letto0 As String = DATAINIZIO
            Dim OraInizio As String
            Dim Dataappunto As String
            Dim data11 As String
            Dim OraScrz As String
            Dim NoteAppt As String
            Dim Minuti As String
            Dim IMPEGNO As String
            Dim campo12 As String
            Dim Messaggio1 As New DateFormatter

            ' The current time is formatted with format string 1614; OraScrz later takes
            ' characters 1-2 and 4-5 of this text.
            OraInizio = Messaggio1.Format(TimeOfDay, StringTable.GetString2(1614))
            ' Mid(x, 4, 7) takes characters 4 to 10 of each date, so "05/03/2024" gives "03/2024".
            ' Appending Space(50) and keeping the first 50 characters pads a short text and cuts a
            ' long one, so this part is always 50 wide.
            Dataappunto = Mid(StringTable.GetString2(1318584) & Mid(DATAINIZIO, 4, 7) & StringTable.GetString2(684) & Mid(DATAFINE, 4, 7) & Space(50), 1, 50)

            ' The same pad-and-cut makes both parts 10 wide, so campo11 is 10 + 10 + 50 = 70
            ' characters.
            NoteAppt = Mid(StringTable.GetString2(246906) & Space(10), 1, 10)
            Minuti = Mid(StringTable.GetString2(246906) & Space(10), 1, 10)

            IMPEGNO = StringTable.GetString2(342)

            campo11 = NoteAppt & Minuti & Dataappunto

            campo12 = ""

            Dim ia As String

            'cerca indice
            Call BatchRunner.WaitForTertiaryUse(StringTable.GetString2(70))
            Call ApolloAPI.sx_Select(BatchRunner.Setting97)
            Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
            ' sx_Seek returns 0 when no row has this key, and only then is a row added; a found
            ' key leaves the table unchanged, keeping one row per key.
            If ApolloAPI.sx_Seek(campo11) = 0 Then
                ' Under tag 61350, GoBottom reaches the last row in that order, and its field
                ' 257664 gives the number the new row continues from. Eof right after GoBottom
                ' means the table is empty.
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                Call ApolloAPI.sx_GoBottom()
                If ApolloAPI.sx_Eof() <> 0 Then
                    ia = StringTable.GetString2(1580)
                Else
                    ia = ApolloAPI.sx_GetString(StringTable.GetString2(257664)).Trim
                End If

                ' Val reads leading digits and returns 0 for text it cannot read, so "41" gives
                ' 42, formatted with format string 103462, and an unreadable value gives 1.
                Dim IA1 As String = (Val(ia) + 1).ToString(StringTable.GetString2(103462))
                ' Characters 7-10, 4-5 and 1-2 reorder a day/month/year text: "05/03/2024" becomes
                ' "20240305".
                data11 = Mid(Letto0, 7, 4) & Mid(Letto0, 4, 2) & Mid(Letto0, 1, 2)

                ' The five spaces keep the Mid results full width when the formatted time is
                ' short; "14:07" yields "14", the separator, then "07".
                OraInizio = OraInizio & Space(5)
                OraScrz = Mid(OraInizio, 1, 2) & StringTable.GetString2(1202) & Mid(OraInizio, 4, 2)


                ' AppendBlank adds an empty row and makes it current. Each sx_Replace then fills
                ' one of its fields, and sx_Commit writes the row.
                Call ApolloAPI.sx_AppendBlank()
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257664), 1024, ByteConverter.ToDefaultBytes(IA1))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257688), 1024, ByteConverter.ToDefaultBytes(data11))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257712), 1024, ByteConverter.ToDefaultBytes(OraScrz))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(NoteAppt))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257734), 1024, ByteConverter.ToDefaultBytes(Dataappunto))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257794), 1024, ByteConverter.ToDefaultBytes(campo12))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257752), 1024, ByteConverter.ToDefaultBytes(CODICECLI))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257766), 1024, ByteConverter.ToDefaultBytes(Minuti))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257778), 1024, ByteConverter.ToDefaultBytes(IMPEGNO))
                Call ApolloAPI.sx_Commit()
            End If
            ' Close runs whether or not a row was added.
            Call ApolloAPI.sx_Close()

        End Sub

        ''' <summary>
        ''' Removes the row whose key is the client code padded to 10, the same 10-character string
        ''' 246906, and CodiceRif, which is the layout AddRecord uses. No sx_Select follows
        ''' WaitForTertiaryUse here, so the seek and delete act on whichever area that call leaves
        ''' current.
        ''' </summary>
        Public Sub DeleteRecord(ByVal CODICECLI As String, ByVal CodiceRif As String)

            ' Trim, then pad-and-cut to 10: " C12 " becomes "C12" plus seven spaces, and a longer
            ' code loses everything after its tenth character.
            CODICECLI = Mid(Trim(CODICECLI) & Space(10), 1, 10)

            Dim campo11 As String
            Dim Minuti As String = Mid(StringTable.GetString2(246906) & Space(10), 1, 10)

            campo11 = CODICECLI & Minuti & CodiceRif

            Call BatchRunner.WaitForTertiaryUse(StringTable.GetString2(70))
            Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
            If ApolloAPI.sx_Seek(campo11) <> 0 Then
                Call ApolloAPI.sx_Delete()
                ' Pack right after Delete removes the marked row at once, on every call that finds
                ' its key.
                Call ApolloAPI.sx_Pack()
            End If
            Call ApolloAPI.sx_Close()

        End Sub

        ''' <summary>
        ''' Works like AddDailyRecord, but keys the row on the client code and CodiceRif, keeping
        ''' one row per client and reference. The stored date comes from DATAFINE, while DATAINIZIO
        ''' is written unchanged to the field that AddDailyRecord fills with the client code.
        ''' </summary>
        Public Sub AddRecord(ByVal CODICECLI As String, ByVal CodiceRif As String, ByVal DATAINIZIO As String, ByVal DATAFINE As String, ByVal ORAIN As String)

            Dim campo11 As String
            Dim Letto0 As String = DATAFINE
            Dim OraInizio As String
            Dim data11 As String
            Dim OraScrz As String
            Dim Minuti As String
            Dim IMPEGNO As String
            Dim campo12 As String
            Dim Messaggio1 As New DateFormatter

            OraInizio = Messaggio1.Format(TimeOfDay, StringTable.GetString2(1614))

            CODICECLI = Mid(Trim(CODICECLI) & Space(10), 1, 10)

            Minuti = Mid(StringTable.GetString2(246906) & Space(10), 1, 10)

            IMPEGNO = StringTable.GetString2(342)

            ' CodiceRif is not padded, so the key length follows its length; DeleteRecord builds
            ' the same string from the same parts.
            campo11 = CODICECLI & Minuti & CodiceRif
            campo12 = ""

            Dim ia As String

            'cerca indice
            Call BatchRunner.WaitForTertiaryUse(StringTable.GetString2(70))
            Call ApolloAPI.sx_Select(BatchRunner.Setting97)
            Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
            If ApolloAPI.sx_Seek(campo11) = 0 Then
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                Call ApolloAPI.sx_GoBottom()
                If ApolloAPI.sx_Eof() <> 0 Then
                    ia = StringTable.GetString2(1580)
                Else
                    ia = ApolloAPI.sx_GetString(StringTable.GetString2(257664)).Trim
                End If

                Dim IA1 As String = (Val(ia) + 1).ToString(StringTable.GetString2(103462))
                ' This is the same reordering as in AddDailyRecord, applied here to DATAFINE:
                ' "31/12/2024" becomes "20241231".
                data11 = Mid(Letto0, 7, 4) & Mid(Letto0, 4, 2) & Mid(Letto0, 1, 2)

                OraInizio = OraInizio & Space(5)
                OraScrz = Mid(OraInizio, 1, 2) & StringTable.GetString2(1202) & Mid(OraInizio, 4, 2)


                Call ApolloAPI.sx_AppendBlank()
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257664), 1024, ByteConverter.ToDefaultBytes(IA1))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257688), 1024, ByteConverter.ToDefaultBytes(data11))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257712), 1024, ByteConverter.ToDefaultBytes(OraScrz))
                ' The three key parts go to fields 31266, 257766 and 257734, the same fields in
                ' which AddDailyRecord stores its own key parts.
                Call ApolloAPI.sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(CODICECLI))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257734), 1024, ByteConverter.ToDefaultBytes(CodiceRif))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257794), 1024, ByteConverter.ToDefaultBytes(campo12))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257752), 1024, ByteConverter.ToDefaultBytes(DATAINIZIO))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257766), 1024, ByteConverter.ToDefaultBytes(Minuti))
                Call ApolloAPI.sx_Replace(StringTable.GetString2(257778), 1024, ByteConverter.ToDefaultBytes(IMPEGNO))
                Call ApolloAPI.sx_Commit()
            End If
            ' The table is closed whether or not a row was added.
            Call ApolloAPI.sx_Close()

        End Sub

    End Module
End Namespace
