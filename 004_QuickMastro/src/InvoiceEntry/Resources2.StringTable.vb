' Checks and normalises the VAT date field, forwards a refresh request to one of two posting
' routines, and fills separator fields and record characters from two string-table entries.
' ApplyCharFormatting derives _decimalSeparator, _altDeskState and _altSeparator from _deskState.
' It then uses both states to stamp Part6 in two record arrays.
Namespace InvoiceEntry
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        Private Sub ValidateVatDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataIVA.Validating

            ' Works on a local copy of the cancel flag. Every path, including the error handler,
            ' ends at EndValidation, which writes it back to the event.
            Dim Cancel As Boolean = e.Cancel

            On Error GoTo ErrGestion


            Dim myc As New QuickMastro.DateFormatter

            ' The text is formatted before the IsDate check, so the check runs on the formatted
            ' text.
            txtDataIVA.Text = myc.Format(txtDataIVA.Text, Resources2.StringTable.GetString2(1090))

            If Not IsDate(txtDataIVA.Text) Then

                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(486756), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))

                ' An invalid entry is replaced with the session's current date text, and focus
                ' stays on the field.
                txtDataIVA.Text = SessionState.AppState.CurrentDateTimeText

                Cancel = True

                txtDataIVA.Focus()

                GoTo EndValidation

            End If

            GoTo EndValidation

' Any runtime error raised above jumps here, shows a different message and also cancels
' validation.
ErrGestion:

            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(28576), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))

            Cancel = True

            txtDataIVA.Focus()

EndValidation:

            e.Cancel = Cancel

        End Sub

        Private Sub RefreshValidity(ByRef OncambiaMese As Boolean)

            ' In read-only mode nothing is posted and the ByRef flag is left as passed.
            If _readOnlyMode Then
                Exit Sub
            End If

            ' The ByRef flag is forwarded, so either posting routine can change the caller's
            ' value.
            If IsLoading2 Then
                PostInvoiceJournal(OncambiaMese)
            Else
                PostInvoice(OncambiaMese)
            End If

        End Sub

        Private Sub ApplyCharFormatting(ByRef aDateScad() As Accounting.RecordExporter.FixedCharLayoutOne, ByRef aScadPag() As Accounting.RecordExporter.FixedCharLayoutOne)

            If _deskState = Resources2.StringTable.GetString2(64) Then
                _decimalSeparator = Resources2.StringTable.GetString2(46)
                _altDeskState = Resources2.StringTable.GetString2(46)
                _altSeparator = Resources2.StringTable.GetString2(64)
            Else
                _decimalSeparator = Resources2.StringTable.GetString2(64)
                _altDeskState = Resources2.StringTable.GetString2(64)
                _altSeparator = Resources2.StringTable.GetString2(46)
            End If

            Dim k As Integer = UBound(aDateScad)

            Dim i As Integer
            ' The loop starts at 1, so index 0 is never written, and an array whose upper bound is
            ' 0 is left unchanged.
            For i = 1 To k
                If _deskState = Resources2.StringTable.GetString2(64) Then
                    aDateScad(i).Part6 = CType(Resources2.StringTable.GetString2(46), Char())
                Else
                    aDateScad(i).Part6 = CType(Resources2.StringTable.GetString2(64), Char())
                End If
            Next

            Dim n As Integer = UBound(aScadPag)
            For j As Integer = 1 To n

                ' _altDeskState always holds the entry opposite to _deskState, so the two arrays
                ' get opposite values. For example, when _deskState equals entry 64, aDateScad
                ' gets entry 46 and aScadPag gets entry 64.
                If _altDeskState = Resources2.StringTable.GetString2(64) Then
                    aScadPag(j).Part6 = CType(Resources2.StringTable.GetString2(46), Char())
                Else
                    aScadPag(j).Part6 = CType(Resources2.StringTable.GetString2(64), Char())
                End If
            Next

        End Sub

    End Class
End Namespace
