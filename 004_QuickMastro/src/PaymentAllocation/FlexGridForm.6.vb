Namespace PaymentAllocation
Partial Class FlexGridForm
    Inherits Form

    Private Sub OnCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        If e.ColumnIndex <> 0 Then
            e.Cancel = True 'Cancel editing for all columns except the first one
        End If
    End Sub

    ' Edit mode of the allocation grid (no caller sets it, so an edit stays on its own row).
    Public ModalitaEdit As Boolean

    Private Sub SyncMatchingRows(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
        Dim maxrow As Integer
        Dim K As Integer
        Dim ARTI As String
        Dim DESC2 As String
        ' When ModalitaEdit is False, the edit stays on its own row and totals are not
        ' recalculated.
        If ModalitaEdit = True Then
            Dim row As Long = e.RowIndex
            With FlexConti
                Dim newcheck As String = .TextMatrix(row, 0)
                Dim oldcheck As String = ""
                Dim REP As String = .TextMatrix(row, 1)
                Dim DESCREP As String = .TextMatrix(row, 2)
                Dim IDRIGA As String = .TextMatrix(row, 6)
                maxrow = .RowCount - 1
                DESC2 = ""
                For K = 0 To maxrow
                    ARTI = .TextMatrix(K, 1)
                    DESC2 = .TextMatrix(K, 2)
                    oldcheck = .TextMatrix(K, 0)
                    ' Rows match only when both columns 1 and 2 are equal. The edited row matches
                    ' itself, and every match takes its column 0 value.
                    If ARTI = REP And DESC2 = DESCREP Then
                        .TextMatrix(K, 0) = newcheck
                    End If
                Next K
            End With
            ApplyPayment()
        End If
    End Sub

    Private Sub OnToggleCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellClick
        Dim row As Integer
        Dim col As Integer
        Dim newcheck As String
        Dim oldcheck As String
        Dim Cod As String
        Dim IDRIGA As String
        row = e.RowIndex
        col = e.ColumnIndex
        If e.ColumnIndex = 0 Then
            IDRIGA = FlexConti.TextMatrix(row, 6) ' --> 17-04-2023
            newcheck = FlexConti.TextMatrix(row, 0)
            oldcheck = ""
            ' Any value other than Chr(192), including an empty cell, becomes Chr(192), so a
            ' second click restores Chr(168).
            If newcheck = Chr(192) Then
                oldcheck = Chr(168)
            Else
                oldcheck = Chr(192)
            End If
            FlexConti.TextMatrix(row, 0) = oldcheck
            FlexConti.EndEdit()
            Call UpdateRowTotals(e.RowIndex, e.ColumnIndex)
            ApplyPayment()
        End If
    End Sub

    Private Sub cmdDeselNC_Click(sender As Object, e As EventArgs) Handles cmdDeselNC.Click
        With FlexConti
            For i As Long = 0 To .RowCount - 1
                Dim newcheck As String = .TextMatrix(i, 0)
                Dim IDRIGA As String = Trim(.TextMatrix(i, 8))
                Dim IDCONTO As String = Trim(.TextMatrix(i, 9))
                ' Only rows holding Chr(192) are changed, and only for the two paired values in
                ' columns 8 and 9, compared after trimming.
                If newcheck = Chr(192) Then
                    If (IDRIGA = "€" And IDCONTO = ".") Or (IDRIGA = "≤" And IDCONTO = "@") Then .TextMatrix(i, 0) = Chr(168)
                End If
            Next
        End With
        ' Totals are recalculated even when no row changed.
        ApplyPayment()
    End Sub
End Class
End Namespace
