' Hands the row picked in the flexConti grid to the rest of the program through shared AppState
' fields, or resets those fields when the lookup is abandoned. ClearSettings and CaptureRowAndHide
' both start by blanking the same fields, so if no row can be read the reset values are what
' callers see. CaptureRowAndHide then copies the grid columns and hides the form. Closing the form
' by the user or after Escape resets the fields instead.
Imports Resources2
Imports SessionState

Namespace AccountLookup
Partial Friend Class AccountLookupForm
	Inherits System.Windows.Forms.Form
	
	Private Sub ClearSettings()
        ' ServerAddress is reset to string-table entry 360, not to an empty string.
        AppState.ServerAddress = StringTable.GetString2(360)
    AppState.CurrentField3 = ""
    AppState.CurrentFlag = False
    AppState.CurrentCode = ""
    AppState.CurrentDescription = ""
    AppState.CurrentReference = ""
    AppState.CurrentField5 = ""
    AppState.CurrentField6 = ""
    AppState.CurrentBarcode = ""
    AppState.CurrentUnit = ""
    AppState.CurrentVat = ""
    AppState.CurrentLocation = ""
    AppState.CurrentLot = ""
    AppState.CurrentField12 = ""
    AppState.CurrentField18 = ""
    AppState.CurrentField21 = ""
    AppState.CurrentField22 = ""
    AppState.CurrentNote = ""

    ' SelectedNote is cleared together with AppState.CurrentNote so the two stay in step.
    SelectedNote = ""
  End Sub
	
	Private Sub CaptureRowAndHide()
        AppState.ServerAddress = StringTable.GetString2(360)
    AppState.CurrentField3 = ""
    AppState.CurrentFlag = False
    AppState.CurrentCode = ""
    AppState.CurrentDescription = ""
    AppState.CurrentReference = ""
    AppState.CurrentField5 = ""
    AppState.CurrentField6 = ""
    AppState.CurrentBarcode = ""
    AppState.CurrentUnit = ""
    AppState.CurrentVat = ""
    AppState.CurrentLocation = ""
    AppState.CurrentLot = ""
    AppState.CurrentField12 = ""
    AppState.CurrentField18 = ""
    AppState.CurrentField21 = ""
    AppState.CurrentField22 = ""
    AppState.CurrentNote = ""

    SelectedNote = ""

    With flexConti
      If .RowCount > 0 Then
        ' Starts from .Row but uses CurrentRow's index when it exists and is non-negative; for
        ' example, Row -1 with CurrentRow index 3 copies row 3.
        Dim intRiga As Integer = .Row
        If Not .CurrentRow Is Nothing AndAlso .CurrentRow.Index >= 0 Then intRiga = .CurrentRow.Index
        If intRiga >= 0 Then
          AppState.CurrentCode = .TextMatrix(intRiga, 0)
          AppState.CurrentDescription = .TextMatrix(intRiga, 1)
          AppState.CurrentLot = .TextMatrix(intRiga, 2)
          AppState.CurrentField3 = .TextMatrix(intRiga, 3)
          ' Only the reference is upper-cased; the later columns are trimmed.
          AppState.CurrentReference = UCase(.TextMatrix(intRiga, 4))
          AppState.CurrentField5 = .TextMatrix(intRiga, 5)
          AppState.CurrentField6 = .TextMatrix(intRiga, 6)
          AppState.CurrentBarcode = .TextMatrix(intRiga, 7)
          AppState.CurrentUnit = .TextMatrix(intRiga, 8)
          AppState.CurrentVat = .TextMatrix(intRiga, 9)
          AppState.CurrentLocation = .TextMatrix(intRiga, 11)
          Dim tmpValore As String = Trim(.TextMatrix(intRiga, 19))
          ' The flag is True only when trimmed column 19 matches string entry 106 exactly.
          AppState.CurrentFlag = False : If tmpValore = StringTable.GetString2(106) Then AppState.CurrentFlag = True
          AppState.CurrentField18 = Trim(.TextMatrix(intRiga, 18))
          ' A column-18 value equal to string entry 1580 is stored as empty.
          If AppState.CurrentField18 = StringTable.GetString2(1580) Then AppState.CurrentField18 = ""
          AppState.CurrentField12 = Trim(.TextMatrix(intRiga, 12))
          AppState.CurrentNote = Trim(.TextMatrix(intRiga, 17))
          SelectedNote = AppState.CurrentNote
                AppState.ServerAddress = Trim(.TextMatrix(intRiga, 20))
                AppState.CurrentField21 = Trim(.TextMatrix(intRiga, 21))
                AppState.CurrentField22 = Trim(.TextMatrix(intRiga, 22))
            End If
      End If
    End With

    ' These run even when no row was copied.
    ActionCode = ""
AppState.LookupPending = False
Me.Hide()
  End Sub
	
	Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Or evaluates both tests, so either a user close or an earlier Escape key clears the
        ' selection.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Or AppState.LastKeyCode = System.Windows.Forms.Keys.Escape Then
            AppState.LastKeyCode = System.Windows.Forms.Keys.Escape
            ClearSettings()
        End If
		' Cancel is written back unchanged, so this handler never stops the form from closing.
		eventArgs.Cancel = Cancel
	End Sub
End Class
End Namespace
