' Holds a gated maintenance routine that rewrites stored text fields in place across several
' tables, and a helper that breaks a string into lines of bounded length. RunMaintenance asks for
' a confirmation word, then opens one table at a time through BatchRunner or ModeRouter and walks
' its records with sx_Go and sx_Eof. For each record it reads named fields with sx_GetString,
' reformats them, and writes them back with sx_Replace and sx_Commit. The module-level sx_ calls
' act on whichever table was opened last, so each pass must open, walk and sx_Close its table
' before the next pass opens another.
Imports System.Data.OleDb
Imports System.Management
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports Formatting
Imports Resources2
Imports Connections
Imports ProgressDialogs
Imports SessionState
Imports Data
Imports ModeRouting
Imports AmountTools
Imports ApolloFormatting

Namespace Formatting
    Partial Module AmountFormatter
        ''' <summary>
        ''' Nothing in the body assigns the function's result, so callers get the default Boolean
        ''' value whether or not the passes run.
        ''' </summary>
        Public Function RunMaintenance() As Boolean
            ' Only an answer that, once upper-cased and trimmed, equals the string-table entry
            ' starts the work; any other answer, including a cancelled prompt, skips the whole
            ' body.
            If InputBox(StringTable.GetString2(426710), StringTable.GetString2(426790)).ToUpper.Trim = StringTable.GetString2(418518) Then
                ' RunProcess is called with the same arguments before the passes and again after
                ' them, around the entire rewrite.
                LicenseVerifier.RunProcess("", False, False, False)
                Dim f2 As New ProgressForm
                f2.labeltop.Text = StringTable.GetString2(1056000)
                f2.Text = StringTable.GetString2(1056034)
                f2.labelfondo.Text = ""
                ' Marquee style is used because no pass knows its record count in advance; the
                ' form is only repainted by the periodic Refresh calls inside the loops.
                f2.ProgressBar.Style = ProgressBarStyle.Marquee
                f2.Show()
                f2.Refresh()


                AppState.IsTransformEnabled = True
                AppState.OperationCode = StringTable.GetString2(103462)

                ' Each block below follows the same pattern: open a table, walk it record by
                ' record, rewrite fields, commit each record, close it. A block is skipped when
                ' its opener returns False.
                If BatchRunner.OpenPrimaryTable(StringTable.GetString2(70), True) Then
                    ' Indexes are closed before walking, so sx_Go(i) is passed plain record
                    ' numbers starting at 1 rather than positions in a key order.
                    sx_CloseIndexes()
                    Dim i As Integer = 0
                    Dim s As Integer = 0
                    Do
                        i += 1
                        ' Repaints the progress form about every 41 records. With s at 0, the
                        ' first refresh happens at i = 41 and sets s to 41, so the next one comes
                        ' at i = 82.
                        If i > s + 40 Then
                            s = i
                            f2.Refresh()
                        End If
                        ' The loop ends only when sx_Eof reports true after positioning, so an
                        ' empty table exits on the first pass without touching any field.
                        sx_Go(i)
                        If sx_Eof() Then Exit Do

                        Dim RAGFIONE_01 As String = sx_GetString(StringTable.GetString2(322840))
                        Dim RAGFIONE_02 As String = sx_GetString(StringTable.GetString2(1312600))

                        Dim CITTA_01 As String = sx_GetString(StringTable.GetString2(320126))
                        Dim CITTA_02 As String = sx_GetString(StringTable.GetString2(320142))

                        ' Each rewritten value is passed through ByteConverter.ToDefaultBytes,
                        ' with 1024 given as the length argument of sx_Replace.
                        sx_Replace(StringTable.GetString2(322840), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(RAGFIONE_01)))
                        sx_Replace(StringTable.GetString2(1312600), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(RAGFIONE_02)))

                        ' The first city field is reformatted only when the second one does not
                        ' contain the marker string. Otherwise it is left exactly as stored.
                        If Not CITTA_02.Contains(StringTable.GetString2(320474)) Then
                            sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(CITTA_01)))
                        End If

                        ' This field holds parts separated by "#". Only records with at least four
                        ' parts are rewritten, and parts after the fourth are dropped. For
                        ' example, "a#b#c#d#e" splits into five parts and is written back from the
                        ' first four only.
                        Dim ibis As String = sx_GetString(StringTable.GetString2(135248))
                        Dim ta = ibis.Split("#")
                        If ta.Length > 3 Then
                            ' The first three parts are reformatted and rejoined with the
                            ' string-table separator, with one trailing space added. The fourth
                            ' part is only trimmed, unless the check below applies.
                            Dim ibisNew As String = FormatNumberText(ta(0).Trim) + StringTable.GetString2(1474) + FormatNumberText(ta(1).Trim) + StringTable.GetString2(1474) + FormatNumberText(ta(2).Trim) + StringTable.GetString2(1474) + ta(3).Trim + Space(1)
                            ' When the fourth part passes IsFormattedCode, it is reformatted as
                            ' well. The second pass below has no such check and always keeps the
                            ' fourth part trimmed only.
                            If AppHelpers.IsFormattedCode(ta(3).Trim) Then
                                ibisNew = FormatNumberText(ta(0).Trim) + StringTable.GetString2(1474) + FormatNumberText(ta(1).Trim) + StringTable.GetString2(1474) + FormatNumberText(ta(2).Trim) + StringTable.GetString2(1474) + FormatNumberText(ta(3).Trim) + Space(1)
                            End If
                            sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(ibisNew))
                        End If
                        ' Changes are committed per record, so an interruption leaves the records
                        ' already visited rewritten and the rest untouched.
                        sx_Commit()
                    Loop
                    sx_Close()

                End If

                ' Same rewrite as the pass above on the table opened by ScanAlphaTags, except that
                ' the fourth "#" part is never reformatted.
                If BatchRunner.ScanAlphaTags(StringTable.GetString2(70), True) Then
                    sx_CloseIndexes()
                    Dim i As Integer = 0
                    Dim s As Integer = 0
                    Do
                        i += 1
                        If i > s + 40 Then
                            s = i
                            f2.Refresh()
                        End If
                        sx_Go(i)
                        If sx_Eof() Then Exit Do

                        Dim RAGFIONE_01 As String = sx_GetString(StringTable.GetString2(322840))
                        Dim RAGFIONE_02 As String = sx_GetString(StringTable.GetString2(1312600))

                        Dim CITTA_01 As String = sx_GetString(StringTable.GetString2(320126))
                        Dim CITTA_02 As String = sx_GetString(StringTable.GetString2(320142))

                        sx_Replace(StringTable.GetString2(322840), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(RAGFIONE_01)))
                        sx_Replace(StringTable.GetString2(1312600), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(RAGFIONE_02)))

                        If Not CITTA_02.Contains(StringTable.GetString2(320474)) Then
                            sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(CITTA_01)))
                        End If

                        Dim ibis As String = sx_GetString(StringTable.GetString2(135248))
                        Dim ta = ibis.Split("#")
                        If ta.Length > 3 Then
                            Dim ibisNew As String = FormatNumberText(ta(0).Trim) + StringTable.GetString2(1474) + FormatNumberText(ta(1).Trim) + StringTable.GetString2(1474) + FormatNumberText(ta(2).Trim) + StringTable.GetString2(1474) + ta(3).Trim + Space(1)
                            sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(ibisNew))
                        End If
                        sx_Commit()
                    Loop
                    sx_Close()

                End If

                ' Visits modes 16 through 24, nine in all. ApplyMode is given the mode number and
                ' the variable s, and the table is processed only when s is not 3 after the call.
                For i = 16 To 24
                    Dim s As Integer = 0
                    ModeRouter.ApplyMode(i, s, StringTable.GetString2(70))
                    If s <> 3 Then
                        ' The table is made current by selecting BatchRunner.Setting144 rather
                        ' than through an opener's return value.
                        sx_Select(BatchRunner.Setting144)
                        sx_CloseIndexes()
                        Dim x As Integer = 0
                        Dim y As Integer = 0
                        Do
                            x += 1
                            If x > y + 40 Then
                                y = x
                                f2.Refresh()
                            End If
                            sx_Go(x)
                            If sx_Eof() Then Exit Do

                            Dim VEHICLE_01 As String = sx_GetString(StringTable.GetString2(322840))
                            Dim VEHICLE_02 As String = sx_GetString(StringTable.GetString2(1226660))

                            sx_Replace(StringTable.GetString2(322840), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_01)))
                            ' The second field goes through FormatNumber, not FormatNumberText as
                            ' the first does; the same split appears in the ScanBetaTags pass.
                            sx_Replace(StringTable.GetString2(1226660), 1024, ByteConverter.ToDefaultBytes(FormatNumber(VEHICLE_02)))
                            sx_Commit()
                        Loop
                        sx_Close()
                    End If

                Next

                ' The following passes use the same record walk and differ only in the opener and
                ' in which fields they rewrite with FormatNumberText.
                If BatchRunner.OpenSecondaryTable(StringTable.GetString2(70), True) Then
                    sx_CloseIndexes()
                    Dim x As Integer = 0
                    Dim y As Integer = 0
                    Do
                        x += 1
                        If x > y + 40 Then
                            y = x
                            f2.Refresh()
                        End If
                        sx_Go(x)
                        If sx_Eof() Then Exit Do

                        Dim VEHICLE_01 As String = sx_GetString(StringTable.GetString2(489956))
                        Dim VEHICLE_02 As String = sx_GetString(StringTable.GetString2(135524))

                        sx_Replace(StringTable.GetString2(489956), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_01)))
                        sx_Replace(StringTable.GetString2(135524), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_02)))
                        sx_Commit()
                    Loop
                    sx_Close()

                End If

                If BatchRunner.RunQuinaryOrderPass(StringTable.GetString2(70), True) Then
                    sx_CloseIndexes()
                    Dim x As Integer = 0
                    Dim y As Integer = 0
                    Do
                        x += 1
                        If x > y + 40 Then
                            y = x
                            f2.Refresh()
                        End If
                        sx_Go(x)
                        If sx_Eof() Then Exit Do

                        Dim VEHICLE_01 As String = sx_GetString(StringTable.GetString2(322840))

                        sx_Replace(StringTable.GetString2(322840), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_01)))

                        sx_Commit()
                    Loop
                    sx_Close()
                End If


                If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                    sx_CloseIndexes()
                    Dim x As Integer = 0
                    Dim y As Integer = 0
                    Do
                        x += 1
                        If x > y + 40 Then
                            y = x
                            f2.Refresh()
                        End If
                        sx_Go(x)
                        If sx_Eof() Then Exit Do

                        Dim VEHICLE_01 As String = sx_GetString(StringTable.GetString2(322840))
                        Dim VEHICLE_02 As String = sx_GetString(StringTable.GetString2(1222982))
                        Dim VEHICLE_03 As String = sx_GetString(StringTable.GetString2(1226660))

                        sx_Replace(StringTable.GetString2(322840), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_01)))
                        sx_Replace(StringTable.GetString2(1222982), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_02)))
                        sx_Replace(StringTable.GetString2(1226660), 1024, ByteConverter.ToDefaultBytes(FormatNumber(VEHICLE_03)))

                        sx_Commit()
                    Loop
                    sx_Close()

                End If

                If BatchRunner.OpenAuxiliaryTable(StringTable.GetString2(70), True) Then
                    sx_CloseIndexes()
                    Dim x As Integer = 0
                    Dim y As Integer = 0
                    Do
                        x += 1
                        If x > y + 40 Then
                            y = x
                            f2.Refresh()
                        End If
                        sx_Go(x)
                        If sx_Eof() Then Exit Do

                        Dim VEHICLE_01 As String = sx_GetString(StringTable.GetString2(489936))

                        sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_01)))

                        sx_Commit()
                    Loop
                    sx_Close()

                End If

                ' AcquirePrimaryHandle is called without the second True argument that the other
                ' openers receive.
                If BatchRunner.AcquirePrimaryHandle(StringTable.GetString2(70)) Then
                    sx_CloseIndexes()
                    Dim x As Integer = 0
                    Dim y As Integer = 0
                    Do
                        x += 1
                        If x > y + 40 Then
                            y = x
                            f2.Refresh()
                        End If
                        sx_Go(x)
                        If sx_Eof() Then Exit Do
                        Dim VEHICLE_01 As String = sx_GetString(StringTable.GetString2(59848))

                        sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(FormatNumberText(VEHICLE_01)))
                        sx_Commit()
                    Loop
                    sx_Close()
                End If

                ' All open tables are closed before the last step, so only the table opened next
                ' is current for sx_Go(5).
                sx_CloseAll()

                If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
                    ' Only record 5 is changed here: one field is overwritten with a fixed
                    ' string-table value instead of a reformatted copy of its contents.
                    sx_Go(5)
                    sx_Replace(StringTable.GetString2(425266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(425304)))
                    sx_Commit()
                    sx_Close()
                End If

                ' The progress form is closed before the final RunProcess call and the completion
                ' message, so it is gone when the message box appears.
                f2.Close()
                LicenseVerifier.RunProcess("", False, False, False)
                MsgBox(StringTable.GetString2(1312620), vbInformation, StringTable.GetString2(1720))

            End If
        End Function

        ''' <summary>
        ''' Returns the lines in order; the list is empty only when s yields no non-blank text.
        ''' </summary>
        Public Function WrapText(ByVal s As String, ByVal l As Integer) As List(Of String)

            Dim ris As New List(Of String)
            Dim rigaCorr As String = ""
            Do While True
                ' While s is at least l characters long and does not contain the string-table
                ' entry used later as the word separator, it is cut into hard chunks of exactly l
                ' characters. For example, with l = 10 and a 25-character string, two 10-character
                ' chunks are added and the last 5 characters go on to word wrapping.
                If s.Length >= l AndAlso s.IndexOf(StringTable.GetString2(480)) < 0 Then
                    ris.Add(Mid(s, 1, l))
                    s = s.Substring(l)
                Else
                    Exit Do
                End If
            Loop

            Dim words = s.Split(" ")

            For Each parola As String In words
                ' Flushes the current, non-empty line when adding the next word would pass l. A
                ' word longer than l is never split here and ends up on a line of its own, longer
                ' than l.
                If rigaCorr.Length > 0 AndAlso rigaCorr.Length + parola.Length > l Then
                    ris.Add(rigaCorr.Trim)
                    rigaCorr = ""
                End If

                ' The appended separator counts toward rigaCorr.Length in the overflow check
                ' above. It is removed by Trim only when a line is flushed.
                rigaCorr &= parola & StringTable.GetString2(480)

            Next
            ' The last partial line is added only if it is not blank after trimming.
            If rigaCorr.Trim.Length > 0 Then ris.Add(rigaCorr.Trim)

            Return ris
        End Function

    End Module
End Namespace
