Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace Invoicing12
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	Private Sub FocusRateGrid(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRatei.CheckedChanged
		
        ' Runs on every toggle, whether the box is ticked or cleared.
        Call FillRateGrid()
		' Focus only moves while the frame is shown, since a hidden grid cannot take focus.
		If frameRatei.Visible Then
			FlexRatei.Focus()
			FlexRatei.SelectCell(0, 3)
		End If
	End Sub

    Private Sub cmdCancella_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
        ' Records are exported only when ImportEntries(True) succeeds and IsReadOnly is True.
        If ImportEntries(True) Then
            If SessionState.AppState.IsReadOnly Then
                Dim codok As Object
                codok = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                Dim lstRate As New List(Of DataFileTools.FileHelper.RecordEntry)
                Dim rta As New DataFileTools.FileHelper.RecordEntry
                ' DocumentKeys must hold at least four items here, or indexing throws.
                rta.Title = DocumentKeys(0)
                rta.Detail = Resources2.StringTable.GetString2(58)
                rta.Note = SessionState.AppState.ArchiveDocumentType
                lstRate.Add(rta)
                rta = New DataFileTools.FileHelper.RecordEntry
                rta.Title = DocumentKeys(1)
                rta.Detail = Resources2.StringTable.GetString2(58)
                rta.Note = SessionState.AppState.ArchiveDocumentType
                lstRate.Add(rta)
                rta = New DataFileTools.FileHelper.RecordEntry
                rta.Title = DocumentKeys(2)
                rta.Detail = Resources2.StringTable.GetString2(58)
                rta.Note = SessionState.AppState.ArchiveDocumentType
                lstRate.Add(rta)
                rta = New DataFileTools.FileHelper.RecordEntry
                rta.Title = DocumentKeys(3)
                rta.Detail = Resources2.StringTable.GetString2(58)
                rta.Note = SessionState.AppState.ArchiveDocumentType
                lstRate.Add(rta)
                DataFileTools.FileHelper.ExportRecords(CStr(codok), lstRate)
            End If
        End If
        ' Reached on every path, so the form is marked confirmed even when the import fails or
        ' nothing is exported.
        _isConfirmed = True
        Me.Close()
    End Sub

End Class
End Namespace
