' Validates the VAT date field and sets export routing and row markers for the invoice form. The
' date is masked and checked before focus may leave. Export is skipped in read-only mode, and
' SetRowMarkers derives opposite markers for two layout arrays from ModeFlag.
Namespace InvoiceEntry7
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        Private Sub ValidateVatDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataIVA.Validating
            ' Works on a copy of the cancel flag and writes it back on both exit paths, so a
            ' rejected date keeps focus in the field.
            Dim Cancel As Boolean = eventArgs.Cancel

            On Error GoTo ERR_txtDataIVA
            Dim cf As New QuickMastro.DateFormatter

            txtDataIVA.Text = cf.Format(txtDataIVA.Text, "##/##/##")

            If Not IsDate(txtDataIVA.Text) Then
                QuickMastro.MsgBoxOverrides.MsgBox("La data inserita non ? valida! Verificare la data inserita !", MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                ' Only this path resets the text to the current date; the error handler below
                ' leaves the typed text.
                txtDataIVA.Text = SessionState.AppState.CurrentDateTimeText
                Cancel = True
                txtDataIVA.Focus()
            End If
            eventArgs.Cancel = Cancel
            Exit Sub
ERR_txtDataIVA:
            QuickMastro.MsgBoxOverrides.MsgBox("La data inserita non ? valida! Verificare la data inserita !", MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Cancel = True
            txtDataIVA.Focus()
            eventArgs.Cancel = Cancel
        End Sub

        Private Sub RefreshDisplayState(ByRef ConDocAgg As Boolean)

            If IsReadOnly = True Then Exit Sub

            ' CanCancel picks the export routine, and ConDocAgg is passed on by reference.
            If CanCancel = True Then

                RunExport(ConDocAgg)
            Else
                ExportInvoice(ConDocAgg)
            End If


        End Sub

        Private Sub SetRowMarkers(ByRef a() As Accounting.RecordExporter.FixedCharLayoutOne, ByRef b() As Accounting.RecordExporter.FixedCharLayoutOne)

            PaymentTerms = ModeFlag
            ' When ModeFlag equals entry 64, PaymentTerms gets entry 64 and both other flags get
            ' entry 46; any other ModeFlag gives the reverse.
            If ModeFlag = Resources2.StringTable.GetString2(64) Then
                PreviousModeFlag = Resources2.StringTable.GetString2(46)
                AlternateModeFlag = Resources2.StringTable.GetString2(46)
                PaymentTerms = Resources2.StringTable.GetString2(64)
            Else
                PreviousModeFlag = Resources2.StringTable.GetString2(64)
                AlternateModeFlag = Resources2.StringTable.GetString2(64)
                PaymentTerms = Resources2.StringTable.GetString2(46)
            End If

            Dim i As Integer
            ' Starts at 1, so element 0 is never changed.
            For i = 1 To UBound(a, 1)
                If ModeFlag = Resources2.StringTable.GetString2(64) Then
                    a(i).Part6 = CType(Resources2.StringTable.GetString2(46), Char())
                Else
                    a(i).Part6 = CType(Resources2.StringTable.GetString2(64), Char())
                End If
            Next

            For j As Integer = 1 To UBound(b, 1)
                ' AlternateModeFlag is the reverse of ModeFlag's branch, so rows in b end with the
                ' marker opposite those in a.
                If AlternateModeFlag = Resources2.StringTable.GetString2(64) Then
                    b(j).Part6 = CType(Resources2.StringTable.GetString2(46), Char())
                Else
                    b(j).Part6 = CType(Resources2.StringTable.GetString2(64), Char())
                End If
            Next

        End Sub


    End Class
End Namespace
