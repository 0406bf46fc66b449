' Runs a background worker that reports progress from 1 to 100 over and over until cancellation is
' requested.
Imports System
Imports System.IO.File
Imports System.Dynamic
Imports System.Windows
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json
Imports UC_FLEXGRID
Imports System.Drawing.Printing
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.RtfRendering
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.IO.Compression

Namespace BackupTool
Partial Friend Class BackupForm
    Inherits Form

    Private Sub WorkerDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MyBgWorker.DoWork
        ' This loop has no exit condition of its own, so only a cancellation request ends the
        ' work.
        Do
            For iProgress As Integer = 1 To 100
                If MyBgWorker.CancellationPending Then
                    e.Cancel = True
                    ' Exit Do leaves both loops at once, so the handler returns right after
                    ' setting the cancel flag.
                    Exit Do
                End If
                MyBgWorker.ReportProgress(iProgress)
                ' Wait blocks this worker thread on the returned task, pacing each progress step.
                Global.Data.BatchRunner.DelayAsync(300).Wait()
            Next
        Loop
    End Sub


End Class
End Namespace
