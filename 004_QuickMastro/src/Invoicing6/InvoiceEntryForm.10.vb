' Event handlers for the invoice entry form. A click in grid column 7 re-runs entry validation,
' and toggling the installments checkbox refreshes the installments, then moves focus into their
' grid. The cancel button posts the entries and, when posting succeeds in read-only mode, exports
' three archive records before the form closes.
Imports DataFileTools
Imports Resources2
Imports SessionState

Namespace Invoicing6
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        'Click su una riga del FlexGrid
        Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexFA.CellClick
            ' Only column 7 triggers validation; clicks on other columns do nothing.
            If e.ColumnIndex = 7 Then
                ValidateEntries(False, -1)
            End If
        End Sub

        Private Sub OnFormShown(sender As Object, e As EventArgs) Handles chkRatei.CheckedChanged
            RefreshInstallments()
            ' Focus moves only if the frame is visible after the refresh, starting at row 0,
            ' column 3.
            If frameRatei.Visible Then
                FlexRatei.Focus()
                FlexRatei.SelectCell(0, 3)
            End If
        End Sub

        Private Sub OnSubmitClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancella.Click
            If PostEntries(True) Then
                ' Three records share detail string 58 and the archive document type; titles come
                ' from ItemCodes 0 to 2.
                If AppState.IsReadOnly Then
                    Dim archiveName As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim entries As New List(Of FileHelper.RecordEntry)
                    Dim entry As New FileHelper.RecordEntry
                    entry.Title = ItemCodes(0)
                    entry.Detail = StringTable.GetString2(58)
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)
                    entry = New FileHelper.RecordEntry
                    entry.Title = ItemCodes(1)
                    entry.Detail = StringTable.GetString2(58)
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)
                    entry = New FileHelper.RecordEntry
                    entry.Title = ItemCodes(2)
                    entry.Detail = StringTable.GetString2(58)
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)
                    FileHelper.ExportRecords(CStr(archiveName), entries)
                End If
            End If
            ' Reached whether or not posting succeeded, so the form always closes.
            IsClosing = True
            Close()
        End Sub
    End Class
End Namespace
