' Exports the partner grid of the bank details form to a spreadsheet file chosen in a save dialog,
' then offers to open it. Pressing Escape closes the form.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports UC_FLEXGRID
Imports GemBox.Spreadsheet
Namespace AccountingTools
Partial Friend Class BankDetailsForm
	Inherits System.Windows.Forms.Form
    Private Sub ExportGridToFile(ByVal senderC As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click
		Dim nomefile As String
		Dim cmdHead As Boolean
		Dim dlg As SaveFileDialog
		Dim dl As DialogResult

		' The export stops here, before any dialog appears, unless the licence check allows the
		' action.
		If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(252476), False) = False Then Exit Sub
		dlg = New SaveFileDialog
		' The suggested name takes characters 1–2, 4–5 and 7–10 of the current date-time text,
		' skipping positions 3 and 6.
		dlg.FileName = SessionState.AppState.DefaultFileName & Resources2.StringTable.GetString2(453070) & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
		'file Excel
		dlg.Filter = Resources2.StringTable.GetString2(45016)
		dlg.Title = Resources2.StringTable.GetString2(16970)

		' From here on, a runtime error moves on to the next statement instead of raising.
		On Error Resume Next

		dl = dlg.ShowDialog
		If dl = DialogResult.OK And dlg.FileName.Trim <> "" Then
			nomefile = dlg.FileName
			cmdHead = CsvSupport.ExcelExport.ExportGridToFile(nomefile, flexSoci, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)
			If cmdHead = True Then
				' DefaultButton2 makes No the default, so the file opens only on an explicit Yes.
				If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
					AmountTools.AppHelpers.OpenFileExternally(dlg.FileName, "")
				End If
			End If
		End If
	End Sub
	'chiude form al tasto ESC
    Private Sub HandleKeyPress(ByVal senderC As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		' ASCII 27 is Escape.
		If KeyAscii = 27 Then
			Me.Close()
		End If
		' The character is written back unchanged.
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

    Private Sub HandleKeyDown(ByVal senderC As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.Down Or KeyCode = System.Windows.Forms.Keys.Enter Then

        End If
    End Sub
End Class
End Namespace
