' Gathers backup helpers and button handlers for a backup form. Two private routines walk every
' record of a table opened through the Apollo API, looking for the first record whose decoded
' field, cut to five characters, equals the session's archive document type; one reads two values
' from that record and the other writes two values back. ShouldKeepFile decides from the file name
' and path whether a file is excluded because its two-digit year is older than the shared
' MaxProgress threshold. OnThresholdChanged sets that threshold from the year combo, so a file is
' judged against the latest selection. The button handlers reset IsPaused and IsFastMode before
' starting a scan or a single backup.
Imports System.ComponentModel
Imports System.IO
Imports Apollo

Namespace BackupTool
Partial Class BackupForm
    Inherits System.Windows.Forms.Form

    Private WithEvents BgBackup As System.ComponentModel.BackgroundWorker
    Private WithEvents BgWorkerProgBar As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Holds one backup's file name, version, timestamp and note; each field starts at a non-null
    ''' default, so readers need not check for Nothing.
    ''' </summary>
    Public Class BackupEntry
        Public FileName As String = ""
        Public Version As Integer = 0
        Public BackupDate As DateTime = New Date(2001, 1, 1)
        Public Note As String = ""
    End Class

    ''' <summary>
    ''' Both ByRef outputs are cleared first, so the caller receives empty strings when no record
    ''' matches or the table has no records.
    ''' </summary>
    Private Sub FindRecordByCode(ByRef SiglaAzienda As String, ByRef Azienda As String)
        SiglaAzienda = ""
        Azienda = ""


        Dim sSigla As String
        Dim sAzienda As String
        Dim i As Integer
        Dim c As Integer

        Dim sRic As String = ""

        Call Global.Data.BatchRunner.EnsureFileReady(sRic)

        c = ApolloAPI.sx_RecCount

        ' Records are visited by position from 1 to the count read above, and the loop stops at
        ' the first match, so later matching records are never read.
        For i = 1 To c

            ApolloAPI.sx_Go(i)

            sAzienda = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(416714))
            ' Only the first five characters of the decoded value are compared, and both sides are
            ' trimmed, so padding spaces do not prevent a match.
            sSigla = Mid(CodeValues.DataHelper.DecodeFiscalCode(sAzienda, False), 1, 5)

            If Trim(sSigla) = Trim(SessionState.AppState.ArchiveDocumentType) Then

                SiglaAzienda = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1109398)))
                Azienda = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1109416)))

                Exit For

            End If
        Next

        ' The table is closed after the loop whether or not a match was found.
        ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Uses the same search as FindRecordByCode but writes the two values into the first matching
    ''' record. If nothing matches, no record is changed.
    ''' </summary>
    Private Sub UpdateRecordValues(ByVal SiglaAzienda As String, ByVal Azienda As String)

        Dim sSigla As String
        Dim sAzienda As String
        Dim i As Integer
        Dim c As Integer

        Dim sRic As String = Resources2.StringTable.GetString2(70)

        Call Global.Data.BatchRunner.EnsureFileReady(sRic)

        c = ApolloAPI.sx_RecCount

        For i = 1 To c

            ApolloAPI.sx_Go(i)

            sAzienda = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(416714))
            sSigla = Mid(CodeValues.DataHelper.DecodeFiscalCode(sAzienda, False), 1, 5)

            If Trim(sSigla) = Trim(SessionState.AppState.ArchiveDocumentType) Then

                ' Each value is converted to bytes before sx_Replace stores it in the named field.
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1109398), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SiglaAzienda))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1109416), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Azienda))

                Exit For

            End If
        Next

        ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Returns True to keep a file and False to exclude it. Each rule takes a two-character year
    ''' and excludes the file when that year passes IsFormattedCode and its Val is below
    ''' MaxProgress. For example, with MaxProgress 22, "19" gives False and "23" keeps True. No step
    ''' sets ok back to True, so one matching rule is enough to exclude the file.
    ''' </summary>
    Public Shared Function ShouldKeepFile(ByVal File As String, ByVal Percorso As String) As Boolean

        Dim ok As Boolean = True

        ' For the first two endings the year is read only from the path, and the other rules are
        ' skipped.
        If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(425228)) Or File.ToUpper.EndsWith(Resources2.StringTable.GetString2(423406)) Then
            ' InStrRev with start -1 searches from the end, so the last separator is used. The
            ' year is the two characters just before it. Mid requires a start of 1 or more, so the
            ' separator must sit at position 3 or later.
            Dim p As Integer = InStrRev(Percorso, Resources2.StringTable.GetString2(584), -1)
            If p > 0 Then

                Dim sAnno As String = Mid(Percorso, p - 2, 2)
                If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                    ' singolo anno
                    If Val(sAnno) < MaxProgress Then
                        ok = False
                    End If
                End If
            End If
        Else
            ' In this branch the checks below are independent. Each is tested in turn, and any of
            ' them can exclude the file.
            If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(1109436)) Then
                Dim p As Integer = InStrRev(Percorso, Resources2.StringTable.GetString2(584), -1)
                If p > 0 Then

                    Dim sAnno As String = Mid(Percorso, p - 2, 2)
                    If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                        ' singolo anno
                        If Val(sAnno) < MaxProgress Then
                            ok = False
                        End If
                    End If
                End If
            Else
                If File.ToUpper.Contains(Resources2.StringTable.GetString2(1109436)) Then
                    Dim p As Integer = InStrRev(File, Resources2.StringTable.GetString2(1109454), -1)
                    If p > 0 Then
                        ' Here the year comes from the file name: the two characters starting nine
                        ' positions after the start of the last marker found.
                        Dim sAnno As String = Mid(File, p + 9, 2)
                        If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                            ' singolo anno
                            If Val(sAnno) < MaxProgress Then
                                ok = False
                            End If
                        End If
                    End If
                End If
            End If

            If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(1109476)) Then
                Dim p As Integer = InStrRev(Percorso, Resources2.StringTable.GetString2(584), -1)
                If p > 0 Then
                    Dim sAnno As String = Mid(Percorso, p - 2, 2)
                    If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                        ' singolo anno
                        If Val(sAnno) < MaxProgress Then
                            ok = False
                        End If
                    End If
                End If
            Else
                If File.ToUpper.Contains(Resources2.StringTable.GetString2(1109476)) Then
                    Dim p As Integer = InStrRev(File, Resources2.StringTable.GetString2(37208), -1)
                    If p > 0 Then

                        ' The year is the two characters right after the last separator in the
                        ' file name.
                        Dim sAnno As String = Mid(File, p + 1, 2)
                        If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                            ' singolo anno
                            If Val(sAnno) < MaxProgress Then
                                ok = False
                            End If
                        End If
                    End If
                End If
            End If

            If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(1109498)) Then
                Dim p As Integer = InStrRev(Percorso, Resources2.StringTable.GetString2(584), -1)
                If p > 0 Then

                    Dim sAnno As String = Mid(Percorso, p - 2, 2)
                    If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                        ' singolo anno
                        If Val(sAnno) < MaxProgress Then
                            ok = False
                        End If
                    End If
                End If
            Else
                If File.ToUpper.Contains(Resources2.StringTable.GetString2(1109498)) Then
                    Dim p As Integer = InStrRev(File, Resources2.StringTable.GetString2(37208), -1)
                    If p > 0 Then

                        Dim sAnno As String = Mid(File, p + 1, 2)
                        If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                            ' singolo anno
                            If Val(sAnno) < MaxProgress Then
                                ok = False
                            End If
                        End If
                    End If
                End If
            End If

            If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(362164)) Then
                Dim p As Integer = InStrRev(Percorso, Resources2.StringTable.GetString2(584), -1)
                If p > 0 Then

                    Dim sAnno As String = Mid(Percorso, p - 2, 2)
                    If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                        ' singolo anno
                        If Val(sAnno) < MaxProgress Then
                            ok = False
                        End If
                    End If
                End If
            End If


            If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(850240)) Then
                Dim p As Integer = InStrRev(Percorso, Resources2.StringTable.GetString2(584), -1)
                If p > 0 Then

                    Dim sAnno As String = Mid(Percorso, p - 2, 2)
                    If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                        ' singolo anno
                        If Val(sAnno) < MaxProgress Then
                            ok = False
                        End If
                    End If
                End If
            Else
                If File.ToUpper.Contains(Resources2.StringTable.GetString2(850240)) Then
                    Dim p As Integer = InStrRev(File, Resources2.StringTable.GetString2(37208), -1)
                    If p > 0 Then

                        Dim sAnno As String = Mid(File, p + 1, 2)
                        If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                            ' singolo anno
                            If Val(sAnno) < MaxProgress Then
                                ok = False
                            End If
                        End If
                    End If
                End If
            End If


            If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(234600)) Then
                ' Unlike the checks above, InStr finds the first occurrence of this marker in the
                ' path, not the last, and the year is taken from the two characters before it.
                Dim p As Integer = InStr(Percorso, Resources2.StringTable.GetString2(1308), CompareMethod.Binary)
                If p > 0 Then

                    Dim sAnno As String = Mid(Percorso, p - 2, 2)
                    If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                        ' singolo anno
                        If Val(sAnno) < MaxProgress Then
                            ok = False
                        End If
                    End If
                End If
            Else
                If File.ToUpper.Contains(Resources2.StringTable.GetString2(234600)) Then
                    Dim p As Integer = InStr(Percorso, Resources2.StringTable.GetString2(1308), CompareMethod.Binary)
                    If p > 0 Then

                        Dim sAnno As String = Mid(Percorso, p - 2, 2)
                        If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                            ' singolo anno
                            If Val(sAnno) < MaxProgress Then
                                ok = False
                            End If
                        End If
                    End If
                End If
            End If


            ' This last rule has no Contains fallback. It applies only when the name ends with the
            ' marker.
            If File.ToUpper.EndsWith(Resources2.StringTable.GetString2(214366)) Then
                Dim p As Integer = InStr(Percorso, Resources2.StringTable.GetString2(1308), CompareMethod.Binary)
                If p > 0 Then

                    Dim sAnno As String = Mid(Percorso, p - 2, 2)
                    If AmountTools.AppHelpers.IsFormattedCode(sAnno) Then
                        ' singolo anno
                        If Val(sAnno) < MaxProgress Then
                            ok = False
                        End If
                    End If
                End If
            End If
        End If

        Return ok


    End Function

    ''' <summary>
    ''' Creates the folder only when it is missing. CreateDirectory also builds any missing parent
    ''' folders.
    ''' </summary>
    Private Sub EnsureDirectory(ByVal a As String)
        If Not Directory.Exists(a) Then
            Directory.CreateDirectory(a)
        End If
    End Sub

    ''' <summary>
    ''' Repaints the options control and pumps pending window messages, so the form stays responsive
    ''' while the worker reports progress.
    ''' </summary>
    Private Sub OnWorkProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles MyBgWorker.ProgressChanged
        _options.Refresh() : Application.DoEvents()
    End Sub

    Private Sub OnCancelClicked(sender As Object, e As System.EventArgs) Handles cmdExit.Click

        ' The form is hidden, not closed, so the instance and its control values stay available to
        ' be shown again.
        IsLoaded = True
        Me.Hide()

    End Sub

    Private Sub OnStartClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBckVeloce.Click

        IsPaused = False
        IsFastMode = False
        ' Passes True together with the year combo's text. The global backup passes False and an
        ' empty string instead.
        Call ScanBackupDirectories(True, cmbUltimiAnni.Text)

    End Sub

    Private Sub OnThresholdChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUltimiAnni.SelectedIndexChanged

        ' Sets the oldest year to keep, counting the selected number of years back from the
        ' archive key, including the key's own year. For example, key 24 and selection 3 give 24 -
        ' 2 = 22, which keeps years 22, 23 and 24. Val returns 0 for non-numeric text.
        MaxProgress = Val(SessionState.AppState.ArchiveKey) - (Val(cmbUltimiAnni.Text) - 1)

    End Sub

    Private Async Sub OnAutoStartAsync(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBckGlobale.Click

        IsPaused = False
        IsFastMode = False
        ' Runs the same scan without a year limit, passing False and an empty filter.
        Call ScanBackupDirectories(False, "")

    End Sub

    Private Async Sub OnPathChangedAsync(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackupSingolo.Click

        ' Drops one trailing separator from the path, so "ABC\" becomes "ABC".
        If txtPathBackup.Text.EndsWith(Resources2.StringTable.GetString2(37208)) Then txtPathBackup.Text = Mid(txtPathBackup.Text, 1, txtPathBackup.Text.Length - 1)

        IsPaused = False
        IsFastMode = False
        ' A new list replaces any earlier pending list, so this single backup holds only the one
        ' code typed in the box.
        _pendingFiles = New List(Of String)
        ' The code is trimmed and every separator character is removed before it is queued.
        _pendingFiles.Add(txtSiglaAzienda.Text.Trim().Replace(Resources2.StringTable.GetString2(37208), ""))
        Call StartBackupAsync(False)

    End Sub

End Class
End Namespace
