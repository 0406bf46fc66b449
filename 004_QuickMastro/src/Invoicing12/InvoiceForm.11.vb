' Validates and normalises the date typed into txtDataIVA when the box loses focus, picks a save
' or posting routine from form flags, and sets the separator fields from DotSeparator.
' ApplyDelimitersToArrays also writes a one-character Part6 into each given layout array.
Imports QuickMastro

Namespace Invoicing12
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub ValidateIvaDateOnClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataIVA.Validating
        ' A working copy of e.Cancel is written back only at Fine, so every path, including the
        ' error handler, sets the event result in one place.
        Dim cancel As Boolean = e.Cancel
        On Error GoTo Errore
        Dim cls1 As New DateFormatter
        txtDataIVA.Text = cls1.Format(txtDataIVA.Text, LINGUA_dateFormat)
        If Not IsDate(txtDataIVA.Text) Then
            MsgBoxOverrides.MsgBox(LINGUA_messaggio_errore_data, MsgBoxStyle.Exclamation, LINGUA_attenzione)
            ' The bad entry is replaced with the current date-time text, and focus stays here, so
            ' the field never keeps an invalid date.
            txtDataIVA.Text = SessionState.AppState.CurrentDateTimeText
            cancel = True
            txtDataIVA.Focus()
            GoTo Fine
        End If
        GoTo Fine
' A runtime error from the formatter or the date check lands here with a different message and
' also cancels.
Errore:
        MsgBoxOverrides.MsgBox(LINGUA_messaggio_errore_data2, MsgBoxStyle.Exclamation, LINGUA_attenzione)
        cancel = True
        txtDataIVA.Focus()
Fine:
        e.Cancel = cancel
    End Sub

    Private Sub RunSelectedProcess(ByRef annulla As Boolean)
        ' A locked form does nothing. Otherwise SkipContoSync picks saving over posting, and
        ' annulla is passed by reference so the callee can set it.
        If IsLocked Then Exit Sub
        If SkipContoSync Then
            SaveInvoiceEntries(annulla)
        Else
            TryPostInvoices(annulla)
        End If
    End Sub

    Private Sub ApplyDelimitersToArrays(ByRef dd1 As Accounting.RecordExporter.FixedCharLayoutOne(), ByRef dd2 As Accounting.RecordExporter.FixedCharLayoutOne(), ByRef dd3 As Accounting.RecordExporter.FixedCharLayoutOne())
        SecondColumnSeparator = DotSeparator
        If DotSeparator = "." Then
            FirstColumnSeparator = ","
            ThirdColumnSeparator = ","
            FourthColumnSeparator = ","
            FifthColumnSeparator = "."
        Else
            FirstColumnSeparator = "."
            ThirdColumnSeparator = "."
            FourthColumnSeparator = "."
            FifthColumnSeparator = ","
        End If
        ' The loops start at 1, so index 0 is never set. Example: with DotSeparator ".", dd1 and
        ' dd3 get Part6 ",", while dd2 gets "." because FourthColumnSeparator is then ",".
        For k As Integer = 1 To UBound(dd1)
            If DotSeparator = "." Then dd1(k).Part6 = CType(",", Char()) Else dd1(k).Part6 = CType(".", Char())
        Next
        For k As Integer = 1 To UBound(dd3)
            If SecondColumnSeparator = "." Then dd3(k).Part6 = CType(",", Char()) Else dd3(k).Part6 = CType(".", Char())
        Next
        For k As Integer = 1 To UBound(dd2)
            If FourthColumnSeparator = "." Then dd2(k).Part6 = CType(",", Char()) Else dd2(k).Part6 = CType(".", Char())
        Next
    End Sub
End Class
End Namespace
