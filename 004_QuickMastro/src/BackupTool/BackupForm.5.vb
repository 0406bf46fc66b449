' Queues by file name each pending job in one index range that is absent from, or changed against,
' the completed jobs, counting them in slot sup.
Namespace BackupTool
Partial Class BackupForm
    Inherits System.Windows.Forms.Form

    Private Async Sub CompareRange(sup As Integer, iStart As Integer, iEnd As Integer)
        _jobCounts(sup) = 0
        For i = iStart To iEnd - 1
            Dim target = _pendingJobs(i)
            ' Jobs with an empty Note are skipped.
            If target.Note = "" Then
                Continue For
            End If
            ' First completed job with the same name, or -1.
            Dim ar_Index As Integer = _completedJobs.FindIndex(Function(y) y.FileName = target.FileName)

            Dim New_Item As New BackupEntry
            New_Item.FileName = target.FileName

            If ar_Index < 0 Then
                'File presente solo nel DB
                _jobCounts(sup) += 1
                _jobQueues(sup).Add(New_Item)
            Else
                ' Rounded to whole seconds: a 3.4 s gap gives 3 and is not queued.
                Dim Diff_Sec As Integer = (_completedJobs(ar_Index).BackupDate - target.BackupDate).TotalSeconds
                If Diff_Sec < 0 Then Diff_Sec *= -1
                ' And binds before Or, so a version change alone queues it.
                If _completedJobs(ar_Index).BackupDate <> target.BackupDate And Diff_Sec > 3 Or
                        _completedJobs(ar_Index).Version <> target.Version Then
                    'File diverso
                    _jobCounts(sup) += 1
                    _jobQueues(sup).Add(New_Item)
                End If
            End If
        Next i
    End Sub

End Class
End Namespace
