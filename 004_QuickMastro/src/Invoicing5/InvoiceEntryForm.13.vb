' Holds two handlers: toggling the rate checkbox refreshes the rate grid and focuses it, and the
' cmdCancella button runs an import, may export three archive records, then closes the form.
Imports System.Drawing.Printing
Imports System.Management

Imports MigraDoc
Imports MigraDoc.DocumentObjectModel

Imports MigraDoc.DocumentObjectModel.Tables

Imports MigraDoc.Rendering

Imports System.Net.Sockets

Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleRateFrameShown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRatei.CheckedChanged
        UpdateRateiGrid()

        ' Visibility is read after the refresh, so focus moves only when the frame is showing;
        ' SelectCell(0, 3) picks row 0, column 3.
        If frameRatei.Visible Then
            FlexRatei.Focus()
            FlexRatei.SelectCell(0, 3)
        End If
    End Sub

    Private Sub OnConfirmClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
        ' Records are exported only when ImportEntries(True) returns True and the session is
        ' read-only, but the form closes either way.
        If ImportEntries(True) Then
            If SessionState.AppState.IsReadOnly Then
                Dim s As Object = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                Dim a As New List(Of DataFileTools.FileHelper.RecordEntry)
                Dim b As DataFileTools.FileHelper.RecordEntry = New DataFileTools.FileHelper.RecordEntry()
                ' Each of the three entries takes one of Keys(0) to Keys(2) as its title, with the
                ' same detail string and document type.
                b.Title = Keys(0)
                b.Detail = Resources2.StringTable.GetString2(58)
                b.Note = SessionState.AppState.ArchiveDocumentType
                a.Add(b)

                b = New DataFileTools.FileHelper.RecordEntry()
                b.Title = Keys(1)
                b.Detail = Resources2.StringTable.GetString2(58)
                b.Note = SessionState.AppState.ArchiveDocumentType
                a.Add(b)

                b = New DataFileTools.FileHelper.RecordEntry()
                b.Title = Keys(2)
                b.Detail = Resources2.StringTable.GetString2(58)
                b.Note = SessionState.AppState.ArchiveDocumentType
                a.Add(b)
                DataFileTools.FileHelper.ExportRecords(CStr(s), a)
            End If
        End If

        IsClosing = True

        Me.Close()

    End Sub
End Class
End Namespace
