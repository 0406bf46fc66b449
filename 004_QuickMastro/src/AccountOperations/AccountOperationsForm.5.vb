' Handlers that open the document whose id is in column 4 of the grid's current row, and that keep
' the date filter valid and no later than _filterTextOne.
Imports System.ComponentModel

Namespace AccountOperations
Partial Friend Class AccountOperationsForm
    Inherits System.Windows.Forms.Form

    Private Sub ProcessCurrentRowValue()
        Dim IdDocumentoTes As String
        With GridLibGio
            IdDocumentoTes = .TextMatrix(.CurrentCell.RowIndex, 4)
        End With
        ' Val gives 0 for empty or non-numeric text, so nothing opens.
        If Val(IdDocumentoTes) > 0 Then
            DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(IdDocumentoTes)
        End If
    End Sub

    Private Sub ValidateDateFilter(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataFiltro.Validating
        Dim filterText As String = CType(mskDataFiltro, TextBox).Text
        If Not IsDate(filterText) Then
            ' Cancelling keeps focus here until the text parses as a date.
            e.Cancel = True
            Exit Sub
        End If
        Dim dayDiff As Long = DateDiff(DateInterval.Day, CDate(filterText), CDate(_filterTextOne))
        ' Negative when the entered date follows _filterTextOne, e.g. 10th versus 5th gives -5;
        ' the field is reset, not cancelled.
        If dayDiff < 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(595694), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            CType(mskDataFiltro, TextBox).Text = _filterTextOne
        End If
    End Sub

End Class
End Namespace
