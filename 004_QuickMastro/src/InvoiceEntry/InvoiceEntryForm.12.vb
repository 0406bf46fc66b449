' Handles two form events: a button click that posts entries, exports one record per rate period
' when the session is read-only, then closes the form; and a checkbox change that refreshes
' accruals and moves focus into the grid.
Namespace InvoiceEntry
Partial Class InvoiceEntryForm
    Inherits Form


    Private Sub SubmitSelection(sender As Object, e As EventArgs) Handles cmdCancella.Click

        ' The export runs only when PostEntries(True) returns True, but the form is closed either
        ' way.
        If PostEntries(True) Then


            If SessionState.AppState.IsReadOnly Then
                Dim db As Object = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                Dim lst As New List(Of DataFileTools.FileHelper.RecordEntry)

                ' RatePeriods(0) to (2) are read, so it needs at least three items; the three
                ' entries differ only in Title.
                Dim mSet As New DataFileTools.FileHelper.RecordEntry
                mSet.Title = RatePeriods(0)
                mSet.Detail = Resources2.StringTable.GetString2(58)
                mSet.Note = SessionState.AppState.ArchiveDocumentType
                lst.Add(mSet)

                mSet = New DataFileTools.FileHelper.RecordEntry
                mSet.Title = RatePeriods(1)
                mSet.Detail = Resources2.StringTable.GetString2(58)
                mSet.Note = SessionState.AppState.ArchiveDocumentType
                lst.Add(mSet)

                mSet = New DataFileTools.FileHelper.RecordEntry
                mSet.Title = RatePeriods(2)
                mSet.Detail = Resources2.StringTable.GetString2(58)
                mSet.Note = SessionState.AppState.ArchiveDocumentType
                lst.Add(mSet)

                DataFileTools.FileHelper.ExportRecords(CStr(db), lst)

            End If

        End If


        ' IsPrinting is set before Close, so it is already True while the form closes.
        IsPrinting = True
        Close()
    End Sub

    Private Sub FocusGridIfVisible(sender As Object, e As EventArgs) Handles chkRatei.CheckedChanged
        ' This runs on every change, checked or unchecked; focus goes to row 0, column 3 only if
        ' frameRatei is visible afterwards.
        UpdateAccruals()
        If frameRatei.Visible Then
            FlexRatei.Focus()
            FlexRatei.SelectCell(0, 3)
        End If

    End Sub

End Class
End Namespace
