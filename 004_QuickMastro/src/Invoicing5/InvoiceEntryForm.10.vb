' Normalizes and validates the form's VAT date field, picks which save routine runs, and sets the
' flag field of the fixed-width export records. FillOutputVarsForLUD writes the shared Prefix,
' SecondaryPrefix and _operationDescription fields before its loops, and the exempt-record loop
' reads SecondaryPrefix.
Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	
	Private SecondaryPrefix As String
	
	Private Sub ValidateInvoiceDate(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataIVA.Validating
		' Cancel is kept locally and written back only at EventExitSub, so every path, the error
		' handler included, ends there.
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error GoTo ErrorHandler
		
		Dim formatter As New QuickMastro.DateFormatter
		txtDataIVA.Text = formatter.Format(txtDataIVA.Text, Resources2.StringTable.GetString2(1090))
		
		If Not IsDate(txtDataIVA.Text) Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(486756), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
			' A date that can't be parsed is replaced with the current date text, and focus stays
			' in the field.
			txtDataIVA.Text = SessionState.AppState.CurrentDateTimeText
			Cancel = True
			txtDataIVA.Focus()
			GoTo EventExitSub
		End If
		
		GoTo EventExitSub
		
ErrorHandler: 
		QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(28576), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
		Cancel = True
		txtDataIVA.Focus()
		
EventExitSub: 
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub UpdateStatusFlag(ByRef bIsValid As Boolean)
		
		' While locked, neither save routine runs and bIsValid keeps its passed-in value.
		If _isLocked Then Exit Sub
		
		If AbortOnFailure Then
			SaveEntriesWithTransfer(bIsValid)
		Else
			SaveVatEntries(bIsValid)
		End If
	End Sub
	
	Private Sub FillOutputVarsForLUD(ByRef aTaxedData() As Accounting.RecordExporter.FixedCharLayoutOne, ByRef aExemptData() As Accounting.RecordExporter.FixedCharLayoutOne)
		
		Dim lCnt As Integer
		
		If CurrentStatus = Resources2.StringTable.GetString2(64) Then
			Prefix = Resources2.StringTable.GetString2(46)
			SecondaryPrefix = Resources2.StringTable.GetString2(46)
			_operationDescription = Resources2.StringTable.GetString2(64)
		Else
			Prefix = Resources2.StringTable.GetString2(64)
			SecondaryPrefix = Resources2.StringTable.GetString2(64)
			_operationDescription = Resources2.StringTable.GetString2(46)
		End If
		
		' Both loops start at index 1, so element 0 is never written and an array with upper bound
		' 0 is left unchanged.
		For lCnt = 1 To UBound(aTaxedData)
			If CurrentStatus = Resources2.StringTable.GetString2(64) Then
				aTaxedData(lCnt).Part6 = CType(Resources2.StringTable.GetString2(46), Char())
			Else
				aTaxedData(lCnt).Part6 = CType(Resources2.StringTable.GetString2(64), Char())
			End If
		Next 
		
		' Exempt rows flip SecondaryPrefix, not CurrentStatus: when CurrentStatus equals string 64
		' and the two strings differ, taxed rows get string 46 but exempt rows get string 64.
		For lIdx As Integer = 1 To UBound(aExemptData)
			If SecondaryPrefix = Resources2.StringTable.GetString2(64) Then
				aExemptData(lIdx).Part6 = CType(Resources2.StringTable.GetString2(46), Char())
			Else
				aExemptData(lIdx).Part6 = CType(Resources2.StringTable.GetString2(64), Char())
			End If
		Next 
		
	End Sub
	
End Class
End Namespace
