' Routes grid double-clicks and form key presses into selection handling: a double-click or Enter
' copies the grid's current cell into FlexConti's Row and Col before ApplySelection runs, while F2
' and F4 act on multi-selection only when FrameMulti is enabled.
Namespace ArticleLookup
Partial Friend Class ArticleSearchForm
	Inherits System.Windows.Forms.Form

    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        ' A double-click selects only when multi-select is off.
        If MultiSelect = False Then
            FlexConti.Row = e.RowIndex
            FlexConti.Col = e.ColumnIndex
            ApplySelection()
        End If
    End Sub

    Private Sub OnGridKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = CShort(e.KeyCode)
        ' Integer division drops the key code and leaves the modifier bits, so Ctrl+Enter
        ' (&H2000D) gives 2.
        Dim Shift As Short = CShort(e.KeyData \ &H10000)
        ' Every key is recorded in shared state and in ExitCode before any case runs.
        SessionState.AppState.LastKeyCode = KeyCode
        ExitCode = KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter selects only when the active control's name matches string-table entry
                ' 42102, and otherwise does nothing.
                If Me.ActiveControl.Name = Resources2.StringTable.GetString2(42102) Then
                    FlexConti.Row = FlexConti.CurrentCell.RowIndex
                    FlexConti.Col = FlexConti.CurrentCell.ColumnIndex
                    ApplySelection()
                Else
                End If
            Case System.Windows.Forms.Keys.F2
                If FrameMulti.Enabled = True Then
                    chkSelMulti.CheckState = System.Windows.Forms.CheckState.Checked
                End If
            Case System.Windows.Forms.Keys.F4
                If FrameMulti.Enabled = True Then
                    LoadSelectedRows()
                End If
            Case System.Windows.Forms.Keys.Escape
                ' Escape takes the same ApplySelection path, with ExitCode already holding its
                ' code.
                ApplySelection()
        End Select
    End Sub

End Class
End Namespace
