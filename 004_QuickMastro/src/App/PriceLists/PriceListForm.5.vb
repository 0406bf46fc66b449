' Loads more grid rows when the selection reaches either end of FlexConti, and limits editing to
' the first column. RememberClickedRow stores the row being left, and OnRowPostPaint compares it
' with each painted row to tell which way the user moved. At an edge it calls MoveSelection. The
' SkipRefresh flag stops paints raised during that reload from starting another one.
Namespace App.PriceLists
Partial Friend Class PriceListForm
    Inherits System.Windows.Forms.Form

    Private Sub CloseClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub RememberClickedRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.RowLeave
        _lastRowIndex = e.RowIndex
    End Sub

    Private Sub MoveSelection(ByVal Posizione As Long, Optional ByVal Movimento As String = "DOWN")
        Dim RigaSearch As Integer
        Dim iText As String
        Dim Colonna As Integer
        Dim Spostamento As Integer
        If Not Visible Then
            Exit Sub
        End If
        If SkipRefresh Then
            Exit Sub
        End If
        ' SkipRefresh is set before the grid is touched, so any repaint caused by the reload exits
        ' early. Every exit path after this point must clear it again.
        SkipRefresh = True
        If FlexConti.CurrentCell Is Nothing Then
            SkipRefresh = False
            Exit Sub
        End If
        FlexConti.Row = Posizione
        Colonna = FlexConti.Col
        iText = FlexConti.TextMatrix(Posizione, 0)
        ' Upward case: LoadGridRows(-50, "") runs, then the grid looks up the first-column text
        ' saved before the reload to restore the position. If that text is not found, it falls
        ' back to row 1.
        If Movimento = Resources2.StringTable.GetString2(47186) Then
            If Posizione < 1L And Not SkipSearch Then
                LoadGridRows(-50, "")
                RigaSearch = FlexConti.FindRow(iText, -1, 0, False, False)
                If RigaSearch < 0 Then
                    RigaSearch = 1
                End If
                FlexConti.Row = RigaSearch - 1
                FlexConti.TopRow = RigaSearch - 1
                FlexConti.Rows(RigaSearch).Selected = True
                FlexConti.Focus()
            End If
        Else
            ' Downward case: at the last row, LoadGridRows(1, "") runs unless SkipFilter is set.
            If Posizione >= FlexConti.RowCount - 1 And Not SkipFilter Then
                LoadGridRows(1, "")
            Else
                Spostamento = FlexConti.Row + 1
            End If
        End If
        SkipRefresh = False
    End Sub

    Private Sub OnRowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles FlexConti.RowPostPaint
        Dim Movimento As String
        If SkipRefresh Then
            Exit Sub
        End If
        If _lastRowIndex = e.RowIndex Then
            Exit Sub
        End If
        ' Example: with _lastRowIndex 3 and RowCount 10, painting row 9 continues to the reload,
        ' while painting row 5 exits.
        If _lastRowIndex < e.RowIndex Then
            If e.RowIndex < FlexConti.RowCount - 1 Then
                Exit Sub
            End If
            Movimento = Resources2.StringTable.GetString2(47194)
        Else
            ' Upward reload needs both row 0 painted and the grid scrolled to the top.
            If e.RowIndex <> 0 Or FlexConti.TopRow <> 0 Then
                Exit Sub
            End If
            Movimento = Resources2.StringTable.GetString2(47186)
        End If
        MoveSelection(e.RowIndex, Movimento)
    End Sub

    Private Sub OnIdleTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlexConti.SelectionChanged
        If SkipRefresh Then
            Exit Sub
        End If
    End Sub

    Private Sub FocusGrid(sender As System.Object, e As System.EventArgs)
        Me.FlexConti.Select()
        Me.FlexConti.Focus()
    End Sub

    Private Sub CancelNonFirstColumnEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        ' Only column 0 may be edited; edits in every other column are cancelled before they
        ' start.
        If e.ColumnIndex <> 0 Then e.Cancel = True
    End Sub
End Class
End Namespace
