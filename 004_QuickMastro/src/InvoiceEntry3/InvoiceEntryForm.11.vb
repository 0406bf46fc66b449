' Handles the rate grid FlexRatei, its checkbox chkRatei and the cmdCancella button on the invoice
' entry form. Before an edit starts, the grid allows only columns 3 and 4, and only on rows whose
' column 0 begins with a given marker. After an edit, the dates are normalized and checked, and
' the rows are recomputed through UpdateRateRows. The cancel path runs ImportEntries, may export
' one record, then closes the form.
Imports ICSharpCode.SharpZipLib.Zip

Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.Services.Protocols


Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm

   Inherits System.Windows.Forms.Form

   Private Sub FlexRateiCellValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
      If FlexRatei.Visible Then
         With Me.FlexRatei
            Dim row As Integer = eventArgs.RowIndex
            Dim col As Integer = eventArgs.ColumnIndex
            Dim sBarHint As String = .TextMatrix(row, 0).Trim
            ' Every column other than 3 and 4 is cancelled outright, without a message.
            If col = 3 Or col = 4 Then
               ' Appending a space makes an empty column 0 yield " " rather than an empty string,
               ' so exactly one character is always compared with the marker.
               If Mid(sBarHint & Space(1), 1, 1) <> Resources2.StringTable.GetString2(44972) Then
                  eventArgs.Cancel = True
                  QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(489254), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
               End If
            Else
               eventArgs.Cancel = True
            End If
         End With
      End If
   End Sub

   Private Sub FlexRateiCellValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit

      If FlexRatei.Visible Then
         With Me.FlexRatei

            Dim row As Integer = eventArgs.RowIndex
            Dim col As Integer = eventArgs.ColumnIndex

            If col = 3 Then
               'data inizio
               If chkRatei.Checked Then
                  Dim s As String = .TextMatrix(row, 3).Trim
                  ' Only values whose length is not exactly 10 go through NormalizeDate, and the
                  ' result is written back before IsDate tests it.
                  If s.Length <> 10 Then
                     s = DatabaseAccess.LedgerDatabase.NormalizeDate(s)
                     .TextMatrix(row, 3) = s
                  End If
                  If Not IsDate(s) Then
                     QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(227318), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                     ' An invalid start date is replaced with a session value, so the cell never
                     ' keeps the rejected text.
                     .TextMatrix(row, 3) = SessionState.AppState.CurrencyCode
                  End If
                  ' UpdateRateRows runs after every column 3 edit while chkRatei is checked,
                  ' including when the value was just reset.
                  UpdateRateRows()
               End If
            End If

            If col = 4 Then
               'data fine
               If chkRatei.Checked Then
                  Dim s As String = .TextMatrix(row, 4).Trim
                  If s.Length <> 10 Then
                     s = DatabaseAccess.LedgerDatabase.NormalizeDate(s)
                     .TextMatrix(row, 4) = s
                  End If
                  If Not IsDate(s) Then
                     QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(227318), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                     ' Unlike column 3, an invalid end date is reset from CurrencySymbol, not
                     ' CurrencyCode.
                     .TextMatrix(row, 4) = SessionState.AppState.CurrencySymbol
                  End If
                  UpdateRateRows()
               End If
            End If
         End With
      End If
   End Sub

   Private Sub FocusFlexRatei(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRatei.CheckedChanged
      ' UpdateRateRows runs on both checking and unchecking, before the visibility of frameRatei
      ' is tested.
      UpdateRateRows()
      If frameRatei.Visible Then
         FlexRatei.Focus()
         ' The cursor is placed on row 0 in column 3, the first cell the begin-edit handler lets
         ' the user edit.
         FlexRatei.SelectCell(0, 3)
      End If
   End Sub

   Private Sub SaveRateiAndClose(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
      ' The record is exported only when ImportEntries returns True and the session is read-only;
      ' the form closes in every case.
      If ImportEntries(True, True, False) Then

         If SessionState.AppState.IsReadOnly = True Then

            Dim json As Object = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ExportBaseName)

            Dim aInput As List(Of DataFileTools.FileHelper.RecordEntry) = New List(Of DataFileTools.FileHelper.RecordEntry)

            Dim mRow As DataFileTools.FileHelper.RecordEntry

            mRow = New DataFileTools.FileHelper.RecordEntry

            ' The single exported record takes its title from the current text of mskProgress.
            mRow.Title = mskProgress.Text
            mRow.Detail = Resources2.StringTable.GetString2(58)
            mRow.Note = SessionState.AppState.SessionNote

            aInput.Add(mRow)

            DataFileTools.FileHelper.ExportRecords(CStr(json), aInput)
         End If
      End If

      ' ClosedByEscape is set before Close, whatever ImportEntries returned.
      ClosedByEscape = True

      Me.Close()

   End Sub

End Class
End Namespace
