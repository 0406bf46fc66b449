' Grid keyboard shortcuts: F2 runs a report, F6 starts data editing, and F8, only when the license
' check allows it, shows the grid and then imports files.
Namespace Associations
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub ResetGridSelection(sender As Object, e As EventArgs)
        FlexGrid.Focus()
        FlexGrid.ShowCell(0, 0)
    End Sub

    Private Sub OnGridKeyDown(sender As Object, e As KeyEventArgs) Handles FlexGrid.KeyDown
        Dim KeyCode As Short = CShort(e.KeyCode)
        ' Modifier flags sit above the low 16 bits of KeyData, so dividing by &H10000 gives
        ' Shift=1, Ctrl=2, Alt=4.
        Dim Shift As Short = CShort(CInt(e.KeyData) \ &H10000)

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F2
                KeyCode = 0

                RunReport()
            Case System.Windows.Forms.Keys.F6
                KeyCode = 0

                EditData()
            Case System.Windows.Forms.Keys.F8
                If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(696192), False) Then
                    KeyCode = 0

                    ' The grid is shown before the import starts.
                    ShowFlexGrid()
                    ImportFiles()
                End If
        End Select
    End Sub
End Class
End Namespace
