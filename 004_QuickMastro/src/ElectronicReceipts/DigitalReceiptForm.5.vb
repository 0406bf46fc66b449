' Builds a plain-text receipt copy from the form's issuer fields, its recipient list and its
' stored amounts, then sends the lines to the printer named in cmbPrintersSCO. Each line is a
' string-table entry, alone or joined with trimmed text box values. Amounts share one format
' string and are padded left to 12 characters so they line up in a column. After printing, the
' form hides itself only when the print form's _isCancelled flag is set.
Imports Resources2.StringTable

Namespace ElectronicReceipts
Partial Friend Class DigitalReceiptForm
    Inherits System.Windows.Forms.Form

    Private Async Sub OnPrintClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnStampaCopia.ClickButtonArea
        Dim dati As New List(Of String)
        With dati
            .Add(GetString2(480))
            .Add(Me.txtDenominazione_Emi.Text.Trim)
            .Add(GetString2(174310) & Me.txtPIVA_Emi.Text.Trim)
            .Add(Me.txtIndirizzo_Emi.Text.Trim & GetString2(480) & Me.txtNumCivico_Emi.Text.Trim)
            .Add(Me.txtCAP_Emi.Text.Trim & GetString2(480) & Me.txtComune_Emi.Text.Trim & GetString2(480) & Me.txtProv_Emi.Text.Trim)
            .Add(GetString2(480))
            .Add(GetString2(1345884))
            .Add(GetString2(480))
            .Add(GetString2(1345960))
            .Add(GetString2(1346028))
            .Add(GetString2(480))
            .Add(GetString2(1346092))

            ' Entries that are empty or only whitespace are skipped, and kept entries are added
            ' untrimmed.
            For Each r As String In Me.Recipients
                If r.Trim <> "" Then
                    .Add(r)
                End If
            Next

            ' MaxAmount and TaxAmount always print, even when zero, while the four amounts below
            ' print only when non-zero.
            .Add(GetString2(1346180) & Me.MaxAmount.ToString(GetString2(1490)).PadLeft(12))
            .Add(GetString2(1346228) & Me.TaxAmount.ToString(GetString2(1490)).PadLeft(12))
            If Me.PaidAmount <> 0 Then
                .Add(GetString2(1346276) & Me.PaidAmount.ToString(GetString2(1490)).PadLeft(12))
            End If
            If Me.DiscountAmount2 <> 0 Then
                .Add(GetString2(1346324) & Me.DiscountAmount2.ToString(GetString2(1490)).PadLeft(12))
            End If
            If Me.TaxAmount2 <> 0 Then
                .Add(GetString2(1346372) & Me.TaxAmount2.ToString(GetString2(1490)).PadLeft(12))
            End If
            If Me.DiscountAmount <> 0 Then
                .Add(GetString2(1346420) & Me.DiscountAmount.ToString(GetString2(1490)).PadLeft(12))
            End If

            .Add(GetString2(480))
            ' Date and time come from two separate reads of Now at print time, not from the stored
            ' transaction.
            .Add(GetString2(275542) & Now.ToShortDateString & GetString2(480) & Now.ToShortTimeString)
            .Add(GetString2(233800) & Me.LastTransactionId & GetString2(1346468) & Me.LastProgressiveNumber)
            .Add(GetString2(1345884))
            .Add(GetString2(480))
            .Add(GetString2(480))
        End With

        Dim codiceScontrino As New ReportPrinting2.PrintPreviewForm
        ' The await means the _isCancelled check runs only after printing completes.
        Await codiceScontrino.PrintLinesAsync(Me.cmbPrintersSCO.Text, dati)

        If codiceScontrino._isCancelled Then
            Me.Hide()
        End If
    End Sub
End Class
End Namespace
