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
        ' Records are exported only when RefreshAssetTotals(True) succeeds and IsReadOnly is True.
        If RefreshAssetTotals(True) Then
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

    ''' <summary>
    ''' Opens a stored transfer (the four linked records of codes, see ImportInvoiceBatch) for
    ''' change or deletion, as the document list and DocumentDispatcher call it. ExitStatus holds
    ''' the current number: the navigation buttons show the one before (from 2 up) and after.
    ''' A silent delete (IsSilent with the delete action) runs the delete at once.
    ''' </summary>
    Public Sub SetModCancella(ByVal codes() As String)
        frameAvantiDietro.Visible = True
        btnPrecNum.Text = Resources2.StringTable.GetString2(60844)
        If Val(ExitStatus) > 1 Then btnPrecNum.Text = (Val(ExitStatus) - 1).ToString(SessionState.AppState.NumberFormat)
        btnNextNum.Text = (Val(ExitStatus) + 1).ToString(SessionState.AppState.NumberFormat)
        SessionState.AppState.ExportPath = ""
        Me.Text = Resources2.StringTable.GetString2(322236)
        cmdCancella.Visible = True
        Aborted = False
        _isConfirmed = False
        ImportInvoiceBatch(codes)
        _isLoading = False
        If IsSilent And ActionCode = Resources2.StringTable.GetString2(97136) And Not Aborted Then cmdCancella_Click(Me, EventArgs.Empty)
    End Sub

    ' The navigation buttons leave the number to open next in ExportPath for the caller's loop.
    Private Sub OnPrevNumberClick(sender As Object, e As EventArgs) Handles btnPrecNum.Click
        SessionState.AppState.ExportPath = btnPrecNum.Text
        Me.Hide()
    End Sub

    Private Sub OnNextNumberClick(sender As Object, e As EventArgs) Handles btnNextNum.Click
        SessionState.AppState.ExportPath = btnNextNum.Text
        Me.Hide()
    End Sub

End Class
End Namespace
