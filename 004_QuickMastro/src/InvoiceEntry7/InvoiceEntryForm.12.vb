' Handles three form events: a click in FlexFA column 7 reprocesses grid rows, toggling chkRatei
' recalculates rates, and clicking cmdCancella runs an import, sets IsConfirmed and closes the
' form. After a successful import in read-only state, the first three AttachmentNames are exported
' under a stamped name.
Imports SessionState
Imports DataFileTools
Imports Resources2

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexFA.CellClick
        ' ColumnIndex is zero-based, so only the eighth column reacts.
        If e.ColumnIndex = 7 Then
            ProcessGridRows(False, -1)
        End If
    End Sub
    Private Sub OnLoadRatingGrid(ByVal sender As Object, ByVal e As EventArgs) Handles chkRatei.CheckedChanged
        RecalculateRates()
        ' Rates are recalculated either way, but focus moves only when the frame shows.
        If frameRatei.Visible Then
            FlexRatei.Focus()

            FlexRatei.SelectCell(0, 3)
        End If
    End Sub

    Private Sub OnConfirmClick(sender As Object, e As EventArgs) Handles cmdCancella.Click
        ' The export needs both a True result and read-only state.
        If RunImport(True) Then
            If AppState.IsReadOnly Then
                Dim nID As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                Dim nList As List(Of FileHelper.RecordEntry) = New List(Of FileHelper.RecordEntry)
                Dim nRec As FileHelper.RecordEntry = New FileHelper.RecordEntry
                ' All three records share Detail and Note, and only Title differs.
                nRec.Title = AttachmentNames(0)

                nRec.Detail = StringTable.GetString2(58)
                nRec.Note = AppState.ArchiveDocumentType
                nList.Add(nRec)
                nRec = New FileHelper.RecordEntry
                nRec.Title = AttachmentNames(1)

                nRec.Detail = StringTable.GetString2(58)
                nRec.Note = AppState.ArchiveDocumentType
                nList.Add(nRec)
                nRec = New FileHelper.RecordEntry
                nRec.Title = AttachmentNames(2)

                nRec.Detail = StringTable.GetString2(58)
                nRec.Note = AppState.ArchiveDocumentType
                nList.Add(nRec)
                FileHelper.ExportRecords(CStr(nID), nList)

            End If
        End If
        ' This runs even when RunImport returns False.
        IsConfirmed = True
        Me.Close()
    End Sub
End Class
End Namespace
